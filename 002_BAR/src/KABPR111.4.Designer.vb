Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABPR111))
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(280, 22)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'tsm_STANDARD
        '
        Me.tsm_STANDARD.Name = "tsm_STANDARD"
        Me.tsm_STANDARD.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsm_STANDARD.Size = New System.Drawing.Size(280, 22)
        Me.tsm_STANDARD.Text = "Letzes Programm"
        '
        'tsm_TP001
        '
        Me.tsm_TP001.Name = "tsm_TP001"
        Me.tsm_TP001.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.tsm_TP001.Size = New System.Drawing.Size(280, 22)
        Me.tsm_TP001.Text = "Paneltest"
        '
        'tsm_PAK
        '
        Me.tsm_PAK.Name = "tsm_PAK"
        Me.tsm_PAK.Size = New System.Drawing.Size(280, 22)
        Me.tsm_PAK.Text = "Programmaufrufaktivitätsanzeige"
        Me.tsm_PAK.Visible = False
        '
        'ToolStripSeparator45
        '
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        Me.ToolStripSeparator45.Size = New System.Drawing.Size(277, 6)
        '
        'tsm_DATEN
        '
        Me.tsm_DATEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator217, Me.tsm_QUI, Me.ToolStripSeparator94, Me.tsm_KABOZ111, Me.tsm_DT111, Me.tsm_EU111, Me.ToolStripSeparator27, Me.tsm_KABKD111, Me.tsm_KABZG111, Me.tsm_KABKA111, Me.tsm_KABPA111, Me.tsm_KABAT111, Me.tsm_KABAN111, Me.tsm_KABEA111, Me.ToolStripSeparator29, Me.tsm_KABAD111, Me.tsm_KABXR111, Me.tsm_KABSB111, Me.tsm_KABAZ111, Me.ToolStripSeparator30, Me.tsm_KABSP111, Me.ToolStripSeparator28, Me.tsm_KABKT111, Me.ToolStripSeparator54})
        Me.tsm_DATEN.Name = "tsm_DATEN"
        Me.tsm_DATEN.Size = New System.Drawing.Size(138, 22)
        Me.tsm_DATEN.Text = "&Weitere Projektdaten..."
        Me.tsm_DATEN.ToolTipText = "OZ Maske, Datenimport..., Kalkulationsdaten, Auftragsdaten..."
        '
        'ToolStripSeparator217
        '
        Me.ToolStripSeparator217.Name = "ToolStripSeparator217"
        Me.ToolStripSeparator217.Size = New System.Drawing.Size(262, 6)
        '
        'tsm_QUI
        '
        Me.tsm_QUI.Name = "tsm_QUI"
        Me.tsm_QUI.Size = New System.Drawing.Size(265, 22)
        Me.tsm_QUI.Text = "Programmfa&voriten"
        Me.tsm_QUI.ToolTipText = "Definition der Programmfavoriten"
        '
        'ToolStripSeparator94
        '
        Me.ToolStripSeparator94.Name = "ToolStripSeparator94"
        Me.ToolStripSeparator94.Size = New System.Drawing.Size(262, 6)
        '
        'tsm_KABOZ111
        '
        Me.tsm_KABOZ111.Name = "tsm_KABOZ111"
        Me.tsm_KABOZ111.Size = New System.Drawing.Size(265, 22)
        Me.tsm_KABOZ111.Text = "&OZ Maske"
        Me.tsm_KABOZ111.ToolTipText = "Definition der Ordnungszahl/Positionsnummer"
        '
        'tsm_DT111
        '
        Me.tsm_DT111.Name = "tsm_DT111"
        Me.tsm_DT111.Size = New System.Drawing.Size(265, 22)
        Me.tsm_DT111.Text = "720 Datenimport &GAEB"
        '
        'tsm_EU111
        '
        Me.tsm_EU111.Name = "tsm_EU111"
        Me.tsm_EU111.Size = New System.Drawing.Size(265, 22)
        Me.tsm_EU111.Text = "722 Datenimport E&xcel"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(262, 6)
        '
        'tsm_KABKD111
        '
        Me.tsm_KABKD111.Name = "tsm_KABKD111"
        Me.tsm_KABKD111.Size = New System.Drawing.Size(265, 22)
        Me.tsm_KABKD111.Text = "Kalkulations&daten"
        '
        'tsm_KABZG111
        '
        Me.tsm_KABZG111.Name = "tsm_KABZG111"
        Me.tsm_KABZG111.Size = New System.Drawing.Size(265, 22)
        Me.tsm_KABZG111.Text = "&Zuschläge"
        '
        'tsm_KABKA111
        '
        Me.tsm_KABKA111.Name = "tsm_KABKA111"
        Me.tsm_KABKA111.Size = New System.Drawing.Size(265, 22)
        Me.tsm_KABKA111.Text = "&Kostenarten"
        '
        'tsm_KABPA111
        '
        Me.tsm_KABPA111.Name = "tsm_KABPA111"
        Me.tsm_KABPA111.Size = New System.Drawing.Size(265, 22)
        Me.tsm_KABPA111.Text = "Positionsarten"
        '
        'tsm_KABAT111
        '
        Me.tsm_KABAT111.Name = "tsm_KABAT111"
        Me.tsm_KABAT111.Size = New System.Drawing.Size(265, 22)
        Me.tsm_KABAT111.Text = "Angebotste&xte | Ausschreibungtexte"
        '
        'tsm_KABAN111
        '
        Me.tsm_KABAN111.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_KABAN111.Name = "tsm_KABAN111"
        Me.tsm_KABAN111.Size = New System.Drawing.Size(265, 22)
        Me.tsm_KABAN111.Text = "Projekt&anschreiben"
        '
        'tsm_KABEA111
        '
        Me.tsm_KABEA111.Name = "tsm_KABEA111"
        Me.tsm_KABEA111.Size = New System.Drawing.Size(265, 22)
        Me.tsm_KABEA111.Text = "EP Aufteilung"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(262, 6)
        '
        'tsm_KABAD111
        '
        Me.tsm_KABAD111.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_KABAD111.Name = "tsm_KABAD111"
        Me.tsm_KABAD111.Size = New System.Drawing.Size(265, 22)
        Me.tsm_KABAD111.Text = "A&uftragsdaten"
        '
        'tsm_KABXR111
        '
        Me.tsm_KABXR111.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_KABXR111.Name = "tsm_KABXR111"
        Me.tsm_KABXR111.Size = New System.Drawing.Size(265, 22)
        Me.tsm_KABXR111.Text = "&XRechnung | ZUGFeRD"
        Me.tsm_KABXR111.ToolTipText = "Eingabe der Daten für XRechnung und ZUGFeRD"
        '
        'tsm_KABSB111
        '
        Me.tsm_KABSB111.Name = "tsm_KABSB111"
        Me.tsm_KABSB111.Size = New System.Drawing.Size(265, 22)
        Me.tsm_KABSB111.Text = "Projekt&nachlässe"
        '
        'tsm_KABAZ111
        '
        Me.tsm_KABAZ111.Name = "tsm_KABAZ111"
        Me.tsm_KABAZ111.Size = New System.Drawing.Size(265, 22)
        Me.tsm_KABAZ111.Text = "&Rechnungen"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(262, 6)
        '
        'tsm_KABSP111
        '
        Me.tsm_KABSP111.Name = "tsm_KABSP111"
        Me.tsm_KABSP111.Size = New System.Drawing.Size(265, 22)
        Me.tsm_KABSP111.Text = "&Bieterliste"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(262, 6)
        '
        'tsm_KABKT111
        '
        Me.tsm_KABKT111.Name = "tsm_KABKT111"
        Me.tsm_KABKT111.Size = New System.Drawing.Size(265, 22)
        Me.tsm_KABKT111.Text = "Kostenträger"
        '
        'ToolStripSeparator54
        '
        Me.ToolStripSeparator54.Name = "ToolStripSeparator54"
        Me.ToolStripSeparator54.Size = New System.Drawing.Size(262, 6)
        '
        'tsm_SPALTEN
        '
        Me.tsm_SPALTEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator167, Me.tsm_STATUS, Me.ToolStripSeparator12, Me.tsm_KUBEZ2, Me.tsm_KUBEZ3, Me.tsm_KUERZEL, Me.ToolStripSeparator13, Me.tsm_BAUHERR, Me.tsm_PLANER, Me.ToolStripSeparator14, Me.tsm_KALKULATOR, Me.tsm_KALKULIERT, Me.tsm_SUBMISSION, Me.tsm_DAT_ANL, Me.tsm_UHRZEIT, Me.tsm_KOSTENSTELLE, Me.ToolStripSeparator15, Me.tsm_GRUPPE, Me.tsm_LOESCHSPERRE, Me.ToolStripSeparator10})
        Me.tsm_SPALTEN.Name = "tsm_SPALTEN"
        Me.tsm_SPALTEN.Size = New System.Drawing.Size(58, 22)
        Me.tsm_SPALTEN.Text = "&Spalten"
        Me.tsm_SPALTEN.ToolTipText = "Diese Spalten können zusätzlich in der Listanzeige gewählt werden"
        '
        'ToolStripSeparator167
        '
        Me.ToolStripSeparator167.Name = "ToolStripSeparator167"
        Me.ToolStripSeparator167.Size = New System.Drawing.Size(175, 6)
        '
        'tsm_STATUS
        '
        Me.tsm_STATUS.AutoSize = False
        Me.tsm_STATUS.CheckOnClick = True
        Me.tsm_STATUS.Name = "tsm_STATUS"
        Me.tsm_STATUS.Size = New System.Drawing.Size(245, 22)
        Me.tsm_STATUS.Text = "Projektstatus"
        Me.tsm_STATUS.ToolTipText = "Aktiviert [Nur bei Listanzeige]: Es wird eine Spalte für den Projektstatus einge" & _
    "fügt"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(175, 6)
        '
        'tsm_KUBEZ2
        '
        Me.tsm_KUBEZ2.CheckOnClick = True
        Me.tsm_KUBEZ2.Name = "tsm_KUBEZ2"
        Me.tsm_KUBEZ2.Size = New System.Drawing.Size(178, 22)
        Me.tsm_KUBEZ2.Text = "Kurzbezeichnung 2"
        Me.tsm_KUBEZ2.ToolTipText = "Aktiviert [Nur bei Listanzeige]: Es wird eine Spalte für die 2. Projektbezeichnun" & _
    "g eingefügt"
        '
        'tsm_KUBEZ3
        '
        Me.tsm_KUBEZ3.CheckOnClick = True
        Me.tsm_KUBEZ3.Name = "tsm_KUBEZ3"
        Me.tsm_KUBEZ3.Size = New System.Drawing.Size(178, 22)
        Me.tsm_KUBEZ3.Text = "Kurzbezeichnung 3"
        Me.tsm_KUBEZ3.ToolTipText = "Aktiviert [Nur bei Listanzeige]: Es wird eine Spalte für die 3. Projektbezeichnun" & _
    "g eingefügt" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_KUERZEL
        '
        Me.tsm_KUERZEL.CheckOnClick = True
        Me.tsm_KUERZEL.Name = "tsm_KUERZEL"
        Me.tsm_KUERZEL.Size = New System.Drawing.Size(178, 22)
        Me.tsm_KUERZEL.Text = "Kürzel"
        Me.tsm_KUERZEL.ToolTipText = "Aktiviert [Nur bei Listanzeige]: Es wird eine Spalte für die 3. Projektbezeichnun" & _
    "g eingefügt" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(175, 6)
        '
        'tsm_BAUHERR
        '
        Me.tsm_BAUHERR.CheckOnClick = True
        Me.tsm_BAUHERR.Name = "tsm_BAUHERR"
        Me.tsm_BAUHERR.Size = New System.Drawing.Size(178, 22)
        Me.tsm_BAUHERR.Text = "Bauherr"
        Me.tsm_BAUHERR.ToolTipText = "Aktiviert [Nur bei Listanzeige]: Es wird eine Spalte für den Bauherrn/AG eingefüg" & _
    "t" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_PLANER
        '
        Me.tsm_PLANER.CheckOnClick = True
        Me.tsm_PLANER.Name = "tsm_PLANER"
        Me.tsm_PLANER.Size = New System.Drawing.Size(178, 22)
        Me.tsm_PLANER.Text = "Planer"
        Me.tsm_PLANER.ToolTipText = "Aktiviert [Nur bei Listanzeige]: Es wird eine Spalte für das Planungsbüro eingefü" & _
    "gt" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(175, 6)
        '
        'tsm_KALKULATOR
        '
        Me.tsm_KALKULATOR.CheckOnClick = True
        Me.tsm_KALKULATOR.Name = "tsm_KALKULATOR"
        Me.tsm_KALKULATOR.Size = New System.Drawing.Size(178, 22)
        Me.tsm_KALKULATOR.Text = "Kalkulator"
        Me.tsm_KALKULATOR.ToolTipText = "Aktiviert [Nur bei Listanzeige]: Es wird eine Spalte für den Kalkulator eingefügt" & _
    Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_KALKULIERT
        '
        Me.tsm_KALKULIERT.CheckOnClick = True
        Me.tsm_KALKULIERT.Name = "tsm_KALKULIERT"
        Me.tsm_KALKULIERT.Size = New System.Drawing.Size(178, 22)
        Me.tsm_KALKULIERT.Text = "Kalkulationssumme"
        Me.tsm_KALKULIERT.ToolTipText = "Aktiviert [Nur bei Listanzeige]: Es wird eine Spalte für die Kalkulationssumme e" & _
    "ingefügt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_SUBMISSION
        '
        Me.tsm_SUBMISSION.CheckOnClick = True
        Me.tsm_SUBMISSION.Name = "tsm_SUBMISSION"
        Me.tsm_SUBMISSION.Size = New System.Drawing.Size(178, 22)
        Me.tsm_SUBMISSION.Text = "Submissionsdatum"
        Me.tsm_SUBMISSION.ToolTipText = "Aktiviert [Nur bei Listanzeige]: Es wird eine Spalte für Submissionsdatum eingefü" & _
    "gt" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_DAT_ANL
        '
        Me.tsm_DAT_ANL.CheckOnClick = True
        Me.tsm_DAT_ANL.Name = "tsm_DAT_ANL"
        Me.tsm_DAT_ANL.Size = New System.Drawing.Size(178, 22)
        Me.tsm_DAT_ANL.Text = "Anlagedatum"
        Me.tsm_DAT_ANL.ToolTipText = "Aktiviert [Nur bei Listanzeige]: Es wird eine Spalte für das Anlagedatum eingefüg" & _
    "t" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_UHRZEIT
        '
        Me.tsm_UHRZEIT.CheckOnClick = True
        Me.tsm_UHRZEIT.Name = "tsm_UHRZEIT"
        Me.tsm_UHRZEIT.Size = New System.Drawing.Size(178, 22)
        Me.tsm_UHRZEIT.Text = "Submissionsuhrzeit"
        Me.tsm_UHRZEIT.ToolTipText = "Aktiviert [Nur bei Listanzeige]: Es wird eine Spalte für die Submissionsuhrzeit e" & _
    "ingefügt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_KOSTENSTELLE
        '
        Me.tsm_KOSTENSTELLE.CheckOnClick = True
        Me.tsm_KOSTENSTELLE.Name = "tsm_KOSTENSTELLE"
        Me.tsm_KOSTENSTELLE.Size = New System.Drawing.Size(178, 22)
        Me.tsm_KOSTENSTELLE.Text = "Kostenstelle"
        Me.tsm_KOSTENSTELLE.ToolTipText = "Aktiviert [Nur bei Listanzeige]: Es wird eine Spalte für die Kostenstellennummer" & _
    " eingefügt" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(175, 6)
        '
        'tsm_GRUPPE
        '
        Me.tsm_GRUPPE.CheckOnClick = True
        Me.tsm_GRUPPE.Name = "tsm_GRUPPE"
        Me.tsm_GRUPPE.Size = New System.Drawing.Size(178, 22)
        Me.tsm_GRUPPE.Text = "Gruppe"
        Me.tsm_GRUPPE.ToolTipText = "Aktiviert [Nur bei Listanzeige]: Es wird eine Spalte für die Gruppe eingefügt" & _
    Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_LOESCHSPERRE
        '
        Me.tsm_LOESCHSPERRE.CheckOnClick = True
        Me.tsm_LOESCHSPERRE.Name = "tsm_LOESCHSPERRE"
        Me.tsm_LOESCHSPERRE.Size = New System.Drawing.Size(178, 22)
        Me.tsm_LOESCHSPERRE.Text = "Löschsperre"
        Me.tsm_LOESCHSPERRE.ToolTipText = "Aktiviert [Nur bei Listanzeige]: Es wird eine Spalte für die Löschsperre eingefü" & _
    "gt" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(175, 6)
        '
        'tsm_MTEXTE
        '
        Me.tsm_MTEXTE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator168, Me.tst_Kennung, Me.tst_Kuerzel, Me.tst_Bauherr, Me.tst_Planung, Me.tst_Bieter, Me.ToolStripSeparator232, Me.tst_Kalkulator, Me.tst_Bauleiter, Me.ToolStripSeparator56, Me.tst_Zusatztext_1, Me.tst_Zusatztext_2, Me.tst_Zusatztext_3, Me.tst_Zusatztext_4, Me.tst_Zusatztext_5, Me.ToolStripSeparator95})
        Me.tsm_MTEXTE.Name = "tsm_MTEXTE"
        Me.tsm_MTEXTE.Size = New System.Drawing.Size(86, 22)
        Me.tsm_MTEXTE.Text = "Maskente&xte"
        Me.tsm_MTEXTE.ToolTipText = "Änderung von Maskentexten"
        '
        'ToolStripSeparator168
        '
        Me.ToolStripSeparator168.Name = "ToolStripSeparator168"
        Me.ToolStripSeparator168.Size = New System.Drawing.Size(257, 6)
        '
        'tst_Kennung
        '
        Me.tst_Kennung.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Kennung.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Kennung.ForeColor = System.Drawing.Color.Blue
        Me.tst_Kennung.MaxLength = 50
        Me.tst_Kennung.Name = "tst_Kennung"
        Me.tst_Kennung.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Kuerzel
        '
        Me.tst_Kuerzel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Kuerzel.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Kuerzel.ForeColor = System.Drawing.Color.Blue
        Me.tst_Kuerzel.MaxLength = 50
        Me.tst_Kuerzel.Name = "tst_Kuerzel"
        Me.tst_Kuerzel.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Bauherr
        '
        Me.tst_Bauherr.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Bauherr.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Bauherr.ForeColor = System.Drawing.Color.Blue
        Me.tst_Bauherr.MaxLength = 50
        Me.tst_Bauherr.Name = "tst_Bauherr"
        Me.tst_Bauherr.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Planung
        '
        Me.tst_Planung.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Planung.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Planung.ForeColor = System.Drawing.Color.Blue
        Me.tst_Planung.MaxLength = 50
        Me.tst_Planung.Name = "tst_Planung"
        Me.tst_Planung.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Bieter
        '
        Me.tst_Bieter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Bieter.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Bieter.ForeColor = System.Drawing.Color.Blue
        Me.tst_Bieter.MaxLength = 50
        Me.tst_Bieter.Name = "tst_Bieter"
        Me.tst_Bieter.Size = New System.Drawing.Size(200, 21)
        '
        'ToolStripSeparator232
        '
        Me.ToolStripSeparator232.Name = "ToolStripSeparator232"
        Me.ToolStripSeparator232.Size = New System.Drawing.Size(257, 6)
        '
        'tst_Kalkulator
        '
        Me.tst_Kalkulator.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Kalkulator.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Kalkulator.ForeColor = System.Drawing.Color.Blue
        Me.tst_Kalkulator.MaxLength = 50
        Me.tst_Kalkulator.Name = "tst_Kalkulator"
        Me.tst_Kalkulator.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Bauleiter
        '
        Me.tst_Bauleiter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Bauleiter.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Bauleiter.ForeColor = System.Drawing.Color.Blue
        Me.tst_Bauleiter.MaxLength = 50
        Me.tst_Bauleiter.Name = "tst_Bauleiter"
        Me.tst_Bauleiter.Size = New System.Drawing.Size(200, 21)
        '
        'ToolStripSeparator56
        '
        Me.ToolStripSeparator56.Name = "ToolStripSeparator56"
        Me.ToolStripSeparator56.Size = New System.Drawing.Size(257, 6)
        '
        'tst_Zusatztext_1
        '
        Me.tst_Zusatztext_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Zusatztext_1.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Zusatztext_1.ForeColor = System.Drawing.Color.Blue
        Me.tst_Zusatztext_1.MaxLength = 50
        Me.tst_Zusatztext_1.Name = "tst_Zusatztext_1"
        Me.tst_Zusatztext_1.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Zusatztext_2
        '
        Me.tst_Zusatztext_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Zusatztext_2.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Zusatztext_2.ForeColor = System.Drawing.Color.Blue
        Me.tst_Zusatztext_2.MaxLength = 50
        Me.tst_Zusatztext_2.Name = "tst_Zusatztext_2"
        Me.tst_Zusatztext_2.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Zusatztext_3
        '
        Me.tst_Zusatztext_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Zusatztext_3.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Zusatztext_3.ForeColor = System.Drawing.Color.Blue
        Me.tst_Zusatztext_3.MaxLength = 50
        Me.tst_Zusatztext_3.Name = "tst_Zusatztext_3"
        Me.tst_Zusatztext_3.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Zusatztext_4
        '
        Me.tst_Zusatztext_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Zusatztext_4.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Zusatztext_4.ForeColor = System.Drawing.Color.Blue
        Me.tst_Zusatztext_4.MaxLength = 50
        Me.tst_Zusatztext_4.Name = "tst_Zusatztext_4"
        Me.tst_Zusatztext_4.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Zusatztext_5
        '
        Me.tst_Zusatztext_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Zusatztext_5.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Zusatztext_5.ForeColor = System.Drawing.Color.Blue
        Me.tst_Zusatztext_5.MaxLength = 50
        Me.tst_Zusatztext_5.Name = "tst_Zusatztext_5"
        Me.tst_Zusatztext_5.Size = New System.Drawing.Size(200, 21)
        '
        'ToolStripSeparator95
        '
        Me.ToolStripSeparator95.Name = "ToolStripSeparator95"
        Me.ToolStripSeparator95.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator169, Me.tsm_BATCH, Me.tsm_LEPRO, Me.tsm_PROENDE, Me.ToolStripSeparator51, Me.tsm_ENTER, Me.tsm_SUBSORT, Me.tsm_PRLIST, Me.tsm_F_ST, Me.tsm_F_PERM, Me.ToolStripSeparator186, Me.tsm_SSL, Me.ToolStripSeparator112, Me.tsm_ADR, Me.ToolStripSeparator93, Me.tsm_OPT_MAS, Me.ToolStripSeparator172, Me.tsm_PROFAV, Me.ToolStripSeparator127, Me.tsm_DRUFA, Me.ToolStripSeparator126, Me.tsm_WIF, Me.tsm_AUS, Me.ToolStripSeparator117, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator24, Me.tsm_GRID, Me.tsm_DOCK, Me.ToolStripSeparator204, Me.tsm_Programmauswahl, Me.tsm_RTF, Me.tsm_SCHRIST1, Me.tsm_TT, Me.tsm_MELI, Me.ToolStripSeparator39, Me.tst_NEU, Me.tst_ANI, Me.ToolStripSeparator88})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(69, 22)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator169
        '
        Me.ToolStripSeparator169.Name = "ToolStripSeparator169"
        Me.ToolStripSeparator169.Size = New System.Drawing.Size(353, 6)
        '
        'tsm_BATCH
        '
        Me.tsm_BATCH.CheckOnClick = True
        Me.tsm_BATCH.Name = "tsm_BATCH"
        Me.tsm_BATCH.Size = New System.Drawing.Size(356, 22)
        Me.tsm_BATCH.Text = "Bei Programmstart: Projektliste im Hintergrund laden"
        Me.tsm_BATCH.ToolTipText = "Aktiviert: Beim Programmstart wird die Projektliste im Hintergrund geladen."
        Me.tsm_BATCH.Visible = False
        '
        'tsm_LEPRO
        '
        Me.tsm_LEPRO.CheckOnClick = True
        Me.tsm_LEPRO.Name = "tsm_LEPRO"
        Me.tsm_LEPRO.Size = New System.Drawing.Size(356, 22)
        Me.tsm_LEPRO.Text = "Bei Programmstart: Letztes Hauptprogramm aufrufen"
        Me.tsm_LEPRO.ToolTipText = "Aktiviert: Beim Programmstart wird automatisch das letzte Hauptprogramm aufgeruf" & _
    "en."
        '
        'tsm_PROENDE
        '
        Me.tsm_PROENDE.CheckOnClick = True
        Me.tsm_PROENDE.Name = "tsm_PROENDE"
        Me.tsm_PROENDE.Size = New System.Drawing.Size(356, 22)
        Me.tsm_PROENDE.Text = "Bei Programmende: Programmende abfragen"
        Me.tsm_PROENDE.ToolTipText = "Aktiviert: Beim Beenden des Programmes erfolgt eine zusätzliche Abfrage."
        '
        'ToolStripSeparator51
        '
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripSeparator51.Size = New System.Drawing.Size(353, 6)
        '
        'tsm_ENTER
        '
        Me.tsm_ENTER.CheckOnClick = True
        Me.tsm_ENTER.Name = "tsm_ENTER"
        Me.tsm_ENTER.Size = New System.Drawing.Size(356, 22)
        Me.tsm_ENTER.Text = "Gewähltes Projekt = Aktuelles Projekt"
        Me.tsm_ENTER.ToolTipText = "Aktiviert: Bei der Projektauswahl in der Projektliste wird das mit 'Enter' oder '" & _
    "Mausklick' gewählte Projekt sofort zum 'Aktuellen Projekt'."
        Me.tsm_ENTER.Visible = False
        '
        'tsm_SUBSORT
        '
        Me.tsm_SUBSORT.CheckOnClick = True
        Me.tsm_SUBSORT.Name = "tsm_SUBSORT"
        Me.tsm_SUBSORT.Size = New System.Drawing.Size(356, 22)
        Me.tsm_SUBSORT.Text = "Nach Submissionsdatum auflisten"
        Me.tsm_SUBSORT.ToolTipText = "Aktiviert: Die Projektliste wird nach dem Submissionsdatum absteigend sortiert."
        '
        'tsm_PRLIST
        '
        Me.tsm_PRLIST.CheckOnClick = True
        Me.tsm_PRLIST.Name = "tsm_PRLIST"
        Me.tsm_PRLIST.Size = New System.Drawing.Size(356, 22)
        Me.tsm_PRLIST.Text = "Keine Projektliste erstellen"
        Me.tsm_PRLIST.ToolTipText = "Aktiviert: Es wird keine Projektliste erstellt."
        '
        'tsm_F_ST
        '
        Me.tsm_F_ST.CheckOnClick = True
        Me.tsm_F_ST.Name = "tsm_F_ST"
        Me.tsm_F_ST.Size = New System.Drawing.Size(356, 22)
        Me.tsm_F_ST.Text = "Statisches Finden"
        Me.tsm_F_ST.ToolTipText = "Aktiviert: Suchbegriff eingeben, dann mit Enter auslösen. Deaktiviert: Dynamische" & _
    "s Suchen."
        '
        'tsm_F_PERM
        '
        Me.tsm_F_PERM.CheckOnClick = True
        Me.tsm_F_PERM.Name = "tsm_F_PERM"
        Me.tsm_F_PERM.Size = New System.Drawing.Size(356, 22)
        Me.tsm_F_PERM.Text = "Findeeingabe stehenlassen"
        Me.tsm_F_PERM.ToolTipText = "Aktiviert: Der Suchbegriff wird permanent angezeigt."
        '
        'ToolStripSeparator186
        '
        Me.ToolStripSeparator186.Name = "ToolStripSeparator186"
        Me.ToolStripSeparator186.Size = New System.Drawing.Size(353, 6)
        '
        'tsm_SSL
        '
        Me.tsm_SSL.CheckOnClick = True
        Me.tsm_SSL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator136, Me.tsm_SSL_01, Me.tsm_SSL_02, Me.tsm_SSL_03, Me.tsm_SSL_04, Me.tsm_SSL_05, Me.tsm_SSL_06, Me.tsm_SSL_07, Me.tsm_SSL_08, Me.tsm_SSL_09, Me.tsm_SSL_10, Me.tsm_SSL_11, Me.tsm_SSL_F9, Me.ToolStripSeparator135, Me.tsm_SSL_TX, Me.ToolStripSeparator229, Me.tsm_SSL_NR, Me.ToolStripSeparator230})
        Me.tsm_SSL.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_SSL.Name = "tsm_SSL"
        Me.tsm_SSL.Size = New System.Drawing.Size(356, 22)
        Me.tsm_SSL.Text = "Schnellstartleiste"
        Me.tsm_SSL.ToolTipText = "Aktiviert: Die Programmfavoriten werden unterhalb der Menüzeile angezeigt."
        '
        'ToolStripSeparator136
        '
        Me.ToolStripSeparator136.Name = "ToolStripSeparator136"
        Me.ToolStripSeparator136.Size = New System.Drawing.Size(307, 6)
        '
        'tsm_SSL_01
        '
        Me.tsm_SSL_01.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_SSL_01.Name = "tsm_SSL_01"
        Me.tsm_SSL_01.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.tsm_SSL_01.Size = New System.Drawing.Size(310, 22)
        Me.tsm_SSL_01.Text = "Programm 01"
        '
        'tsm_SSL_02
        '
        Me.tsm_SSL_02.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_SSL_02.Name = "tsm_SSL_02"
        Me.tsm_SSL_02.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.tsm_SSL_02.Size = New System.Drawing.Size(310, 22)
        Me.tsm_SSL_02.Text = "Programm 02"
        '
        'tsm_SSL_03
        '
        Me.tsm_SSL_03.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_SSL_03.Name = "tsm_SSL_03"
        Me.tsm_SSL_03.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D3), System.Windows.Forms.Keys)
        Me.tsm_SSL_03.Size = New System.Drawing.Size(310, 22)
        Me.tsm_SSL_03.Text = "Programm 03"
        '
        'tsm_SSL_04
        '
        Me.tsm_SSL_04.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_SSL_04.Name = "tsm_SSL_04"
        Me.tsm_SSL_04.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D4), System.Windows.Forms.Keys)
        Me.tsm_SSL_04.Size = New System.Drawing.Size(310, 22)
        Me.tsm_SSL_04.Text = "Programm 04"
        '
        'tsm_SSL_05
        '
        Me.tsm_SSL_05.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_SSL_05.Name = "tsm_SSL_05"
        Me.tsm_SSL_05.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D5), System.Windows.Forms.Keys)
        Me.tsm_SSL_05.Size = New System.Drawing.Size(310, 22)
        Me.tsm_SSL_05.Text = "Programm 05"
        '
        'tsm_SSL_06
        '
        Me.tsm_SSL_06.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_SSL_06.Name = "tsm_SSL_06"
        Me.tsm_SSL_06.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D6), System.Windows.Forms.Keys)
        Me.tsm_SSL_06.Size = New System.Drawing.Size(310, 22)
        Me.tsm_SSL_06.Text = "Programm 06"
        '
        'tsm_SSL_07
        '
        Me.tsm_SSL_07.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_SSL_07.Name = "tsm_SSL_07"
        Me.tsm_SSL_07.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D7), System.Windows.Forms.Keys)
        Me.tsm_SSL_07.Size = New System.Drawing.Size(310, 22)
        Me.tsm_SSL_07.Text = "Programm 07"
        '
        'tsm_SSL_08
        '
        Me.tsm_SSL_08.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_SSL_08.Name = "tsm_SSL_08"
        Me.tsm_SSL_08.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D8), System.Windows.Forms.Keys)
        Me.tsm_SSL_08.Size = New System.Drawing.Size(310, 22)
        Me.tsm_SSL_08.Text = "Programm 08"
        '
        'tsm_SSL_09
        '
        Me.tsm_SSL_09.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_SSL_09.Name = "tsm_SSL_09"
        Me.tsm_SSL_09.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D9), System.Windows.Forms.Keys)
        Me.tsm_SSL_09.Size = New System.Drawing.Size(310, 22)
        Me.tsm_SSL_09.Text = "Programm 09"
        '
        'tsm_SSL_10
        '
        Me.tsm_SSL_10.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_SSL_10.Name = "tsm_SSL_10"
        Me.tsm_SSL_10.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D0), System.Windows.Forms.Keys)
        Me.tsm_SSL_10.Size = New System.Drawing.Size(310, 22)
        Me.tsm_SSL_10.Text = "Programm 10"
        '
        'tsm_SSL_11
        '
        Me.tsm_SSL_11.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_SSL_11.Name = "tsm_SSL_11"
        Me.tsm_SSL_11.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.tsm_SSL_11.Size = New System.Drawing.Size(310, 22)
        Me.tsm_SSL_11.Text = "Programm direkt"
        '
        'tsm_SSL_F9
        '
        Me.tsm_SSL_F9.CheckOnClick = True
        Me.tsm_SSL_F9.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_SSL_F9.Name = "tsm_SSL_F9"
        Me.tsm_SSL_F9.Size = New System.Drawing.Size(310, 22)
        Me.tsm_SSL_F9.Text = "Statt 'Strg+F9' :F9 verwenden"
        '
        'ToolStripSeparator135
        '
        Me.ToolStripSeparator135.Name = "ToolStripSeparator135"
        Me.ToolStripSeparator135.Size = New System.Drawing.Size(307, 6)
        '
        'tsm_SSL_TX
        '
        Me.tsm_SSL_TX.CheckOnClick = True
        Me.tsm_SSL_TX.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_SSL_TX.Name = "tsm_SSL_TX"
        Me.tsm_SSL_TX.Size = New System.Drawing.Size(310, 22)
        Me.tsm_SSL_TX.Text = "Anzeige: Programmnummer + Text"
        Me.tsm_SSL_TX.ToolTipText = "Aktiviert: In der Schnellstartleiste werden Programmnummer und Text angezeigt. D" & _
    "eaktiviert: Nur die Nummer des Programmes."
        '
        'ToolStripSeparator229
        '
        Me.ToolStripSeparator229.Name = "ToolStripSeparator229"
        Me.ToolStripSeparator229.Size = New System.Drawing.Size(307, 6)
        '
        'tsm_SSL_NR
        '
        Me.tsm_SSL_NR.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tsm_SSL_NR.Items.AddRange(New Object() {"113 Positionsverwaltung", "115 Ausschreibung", "210 Festpreise", "213 Kurzkalkulation", "215 Tabellarische Kalkulation", "220 EKT Kalkulation", "250 Angebotschreibung", "255 Urkalkulation", "265 Formblatt 221 [EFB 1a]", "266 Formblatt 222 [EFB Preis 2]", "268 Nachunternehmerleistungen", "300 Gesamtmengenfaktura", "305 Teilmengenfaktura", "310 Mengenermittlung", "350 Rechnungsschreibung", "370 Druck Mengenermittlung", "373 Mengen Soll/Istvergleich", "374 Mehr|Mindermengenertrag", "380 Allgemeinfaktura", "500 Kostenerfassung", "510 Nachkalkulation", "700 Projektarchivierung", "710 Projektrearchivierung", "720 Import GAEB", "722 Import Excel", "730 Datenexport GAEB", "795 Sollkosten-->Controlling"})
        Me.tsm_SSL_NR.Name = "tsm_SSL_NR"
        Me.tsm_SSL_NR.Size = New System.Drawing.Size(250, 23)
        Me.tsm_SSL_NR.ToolTipText = "Programm wählen und dann in der Schnellstartleiste plazieren."
        '
        'ToolStripSeparator230
        '
        Me.ToolStripSeparator230.Name = "ToolStripSeparator230"
        Me.ToolStripSeparator230.Size = New System.Drawing.Size(307, 6)
        '
        'ToolStripSeparator112
        '
        Me.ToolStripSeparator112.Name = "ToolStripSeparator112"
        Me.ToolStripSeparator112.Size = New System.Drawing.Size(353, 6)
        '
        'tsm_ADR
        '
        Me.tsm_ADR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator175, Me.tsm_ADR_SUANF, Me.ToolStripSeparator121, Me.tsm_ADR_IDENT, Me.ToolStripSeparator122})
        Me.tsm_ADR.Name = "tsm_ADR"
        Me.tsm_ADR.Size = New System.Drawing.Size(356, 22)
        Me.tsm_ADR.Text = "Adressen"
        Me.tsm_ADR.ToolTipText = "Verschiedene Optionen für die Adressverwaltung"
        '
        'ToolStripSeparator175
        '
        Me.ToolStripSeparator175.Name = "ToolStripSeparator175"
        Me.ToolStripSeparator175.Size = New System.Drawing.Size(194, 6)
        '
        'tsm_ADR_SUANF
        '
        Me.tsm_ADR_SUANF.CheckOnClick = True
        Me.tsm_ADR_SUANF.Name = "tsm_ADR_SUANF"
        Me.tsm_ADR_SUANF.Size = New System.Drawing.Size(197, 22)
        Me.tsm_ADR_SUANF.Text = "Name beginnt mit..."
        Me.tsm_ADR_SUANF.ToolTipText = "Aktiviert: Beim Suchen nach Adressen beginnt der Suchbegriff mit dem Namensanfan" & _
    "g [Deaktiviert: Name enthält den Suchbegriff]"
        '
        'ToolStripSeparator121
        '
        Me.ToolStripSeparator121.Name = "ToolStripSeparator121"
        Me.ToolStripSeparator121.Size = New System.Drawing.Size(194, 6)
        '
        'tsm_ADR_IDENT
        '
        Me.tsm_ADR_IDENT.CheckOnClick = True
        Me.tsm_ADR_IDENT.Name = "tsm_ADR_IDENT"
        Me.tsm_ADR_IDENT.Size = New System.Drawing.Size(197, 22)
        Me.tsm_ADR_IDENT.Text = "Identnummer anzeigen"
        Me.tsm_ADR_IDENT.ToolTipText = "Aktiviert: Die Identnummer der Adressverwaltung werden angezeigt."
        '
        'ToolStripSeparator122
        '
        Me.ToolStripSeparator122.Name = "ToolStripSeparator122"
        Me.ToolStripSeparator122.Size = New System.Drawing.Size(194, 6)
        '
        'ToolStripSeparator93
        '
        Me.ToolStripSeparator93.Name = "ToolStripSeparator93"
        Me.ToolStripSeparator93.Size = New System.Drawing.Size(353, 6)
        '
        'tsm_OPT_MAS
        '
        Me.tsm_OPT_MAS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator174, Me.tsm_REB2009, Me.ToolStripSeparator133, Me.tsm_AUTOBLATT, Me.tsm_ME_RUND, Me.tsm_NK2_RUND, Me.tsm_SCHME, Me.tsm_ANL1, Me.ToolStripSeparator49, Me.tsm_BGLA, Me.ToolStripSeparator128, Me.tsm_LVM_NOTIZ, Me.tsm_VAM_NOTIZ, Me.ToolStripSeparator63, Me.tst_ADRESSEN, Me.ToolStripSeparator64})
        Me.tsm_OPT_MAS.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_OPT_MAS.Image = My.Resources.Resources.forwd_16
        Me.tsm_OPT_MAS.Name = "tsm_OPT_MAS"
        Me.tsm_OPT_MAS.Size = New System.Drawing.Size(356, 22)
        Me.tsm_OPT_MAS.Text = "Mengenermittlung"
        '
        'ToolStripSeparator174
        '
        Me.ToolStripSeparator174.Name = "ToolStripSeparator174"
        Me.ToolStripSeparator174.Size = New System.Drawing.Size(317, 6)
        '
        'tsm_REB2009
        '
        Me.tsm_REB2009.CheckOnClick = True
        Me.tsm_REB2009.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_REB2009.Name = "tsm_REB2009"
        Me.tsm_REB2009.Size = New System.Drawing.Size(320, 22)
        Me.tsm_REB2009.Text = "REB 2009"
        Me.tsm_REB2009.ToolTipText = "Aktiviert: Die REB 2009 Optionen werden aktiviert."
        '
        'ToolStripSeparator133
        '
        Me.ToolStripSeparator133.Name = "ToolStripSeparator133"
        Me.ToolStripSeparator133.Size = New System.Drawing.Size(317, 6)
        '
        'tsm_AUTOBLATT
        '
        Me.tsm_AUTOBLATT.CheckOnClick = True
        Me.tsm_AUTOBLATT.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_AUTOBLATT.Name = "tsm_AUTOBLATT"
        Me.tsm_AUTOBLATT.Size = New System.Drawing.Size(320, 22)
        Me.tsm_AUTOBLATT.Text = "Automatische Blattermittlung"
        Me.tsm_AUTOBLATT.ToolTipText = "Aktiviert: Für jede neu bearbeitete Position wird ein neues Aufmaßblatt angelegt" & _
    "." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_ME_RUND
        '
        Me.tsm_ME_RUND.CheckOnClick = True
        Me.tsm_ME_RUND.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_ME_RUND.Name = "tsm_ME_RUND"
        Me.tsm_ME_RUND.Size = New System.Drawing.Size(320, 22)
        Me.tsm_ME_RUND.Text = "ME Rundung"
        Me.tsm_ME_RUND.ToolTipText = "Aktiviert: Bei der Mengenermittlung wird nach den Anzahl Nachkommastellen der Men" & _
    "geneinheiten der Positionen gerundet, sonst auf 3 Nachkommastellen."
        '
        'tsm_NK2_RUND
        '
        Me.tsm_NK2_RUND.CheckOnClick = True
        Me.tsm_NK2_RUND.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_NK2_RUND.Name = "tsm_NK2_RUND"
        Me.tsm_NK2_RUND.Size = New System.Drawing.Size(320, 22)
        Me.tsm_NK2_RUND.Text = "Immer 2 NK"
        Me.tsm_NK2_RUND.ToolTipText = "Aktiviert: Das Ergebnis der Mengenermittlung wird immer auf 2 Nachkommastellen g" & _
    "erundet." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_SCHME
        '
        Me.tsm_SCHME.CheckOnClick = True
        Me.tsm_SCHME.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_SCHME.Name = "tsm_SCHME"
        Me.tsm_SCHME.Size = New System.Drawing.Size(320, 22)
        Me.tsm_SCHME.Text = "Schätzmengen zulassen"
        Me.tsm_SCHME.ToolTipText = "Aktiviert: Schätzmengen [KZ=S] können eingegeben werden. Diese werden dann automa" & _
    "tisch neutralisiert [KZ=*], wenn die 'richtigen' Mengen eingegeben werden." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_ANL1
        '
        Me.tsm_ANL1.CheckOnClick = True
        Me.tsm_ANL1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_ANL1.Name = "tsm_ANL1"
        Me.tsm_ANL1.Size = New System.Drawing.Size(320, 22)
        Me.tsm_ANL1.Text = "Erhaltene Zahlungen auf der 1.Seite"
        Me.tsm_ANL1.ToolTipText = "Aktiviert: Die erhaltenen Zahlungen werden nicht als Anlage, sondern auf der 1.Se" & _
    "ite [=Deckblatt] aufgeführt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator49
        '
        Me.ToolStripSeparator49.Name = "ToolStripSeparator49"
        Me.ToolStripSeparator49.Size = New System.Drawing.Size(317, 6)
        '
        'tsm_BGLA
        '
        Me.tsm_BGLA.CheckOnClick = True
        Me.tsm_BGLA.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_BGLA.Name = "tsm_BGLA"
        Me.tsm_BGLA.Size = New System.Drawing.Size(320, 22)
        Me.tsm_BGLA.Text = "Aufmassblattnummer = Adressnummer"
        Me.tsm_BGLA.ToolTipText = "Aktiviert: Bei Anlage eines neuen Aufmassblattes wird dieses als Adressblattnumme" & _
    "r verwandt."
        '
        'ToolStripSeparator128
        '
        Me.ToolStripSeparator128.Name = "ToolStripSeparator128"
        Me.ToolStripSeparator128.Size = New System.Drawing.Size(317, 6)
        '
        'tsm_LVM_NOTIZ
        '
        Me.tsm_LVM_NOTIZ.CheckOnClick = True
        Me.tsm_LVM_NOTIZ.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_LVM_NOTIZ.Name = "tsm_LVM_NOTIZ"
        Me.tsm_LVM_NOTIZ.Size = New System.Drawing.Size(320, 22)
        Me.tsm_LVM_NOTIZ.Text = "LV Mengenermittlung über Notizen"
        Me.tsm_LVM_NOTIZ.ToolTipText = "Aktiviert: In der Positionsverwaltung können die LV-Mengen über Ansätze in den P" & _
    "ositionsnotizen ermittelt/verwaltet werden [#...]."
        '
        'tsm_VAM_NOTIZ
        '
        Me.tsm_VAM_NOTIZ.CheckOnClick = True
        Me.tsm_VAM_NOTIZ.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_VAM_NOTIZ.Name = "tsm_VAM_NOTIZ"
        Me.tsm_VAM_NOTIZ.Size = New System.Drawing.Size(320, 22)
        Me.tsm_VAM_NOTIZ.Text = "VA Mengenermittlung über Notizen"
        Me.tsm_VAM_NOTIZ.ToolTipText = "Aktiviert: In der Positionsverwaltung können die VA-Mengen über Ansätze in den P" & _
    "ositionsnotizen ermittelt/verwaltet werden [#...]."
        '
        'ToolStripSeparator63
        '
        Me.ToolStripSeparator63.Name = "ToolStripSeparator63"
        Me.ToolStripSeparator63.Size = New System.Drawing.Size(317, 6)
        '
        'tst_ADRESSEN
        '
        Me.tst_ADRESSEN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_ADRESSEN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tst_ADRESSEN.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_ADRESSEN.ForeColor = System.Drawing.Color.Blue
        Me.tst_ADRESSEN.MaxLength = 26
        Me.tst_ADRESSEN.Name = "tst_ADRESSEN"
        Me.tst_ADRESSEN.Size = New System.Drawing.Size(260, 21)
        Me.tst_ADRESSEN.ToolTipText = "Adressbereich der REB"
        '
        'ToolStripSeparator64
        '
        Me.ToolStripSeparator64.Name = "ToolStripSeparator64"
        Me.ToolStripSeparator64.Size = New System.Drawing.Size(317, 6)
        '
        'ToolStripSeparator172
        '
        Me.ToolStripSeparator172.Name = "ToolStripSeparator172"
        Me.ToolStripSeparator172.Size = New System.Drawing.Size(353, 6)
        '
        'tsm_PROFAV
        '
        Me.tsm_PROFAV.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator173, Me.tsm_PROFAV_KUBEZ2, Me.tsm_PROFAV_KUBEZ3, Me.tsm_PROFAV_KUERZEL, Me.ToolStripSeparator171})
        Me.tsm_PROFAV.Name = "tsm_PROFAV"
        Me.tsm_PROFAV.Size = New System.Drawing.Size(356, 22)
        Me.tsm_PROFAV.Text = "Projektfavoriten"
        Me.tsm_PROFAV.ToolTipText = "Zusätzliche Anzeigeoptionen für die Anzeige der Projektfavoriten."
        '
        'ToolStripSeparator173
        '
        Me.ToolStripSeparator173.Name = "ToolStripSeparator173"
        Me.ToolStripSeparator173.Size = New System.Drawing.Size(171, 6)
        '
        'tsm_PROFAV_KUBEZ2
        '
        Me.tsm_PROFAV_KUBEZ2.CheckOnClick = True
        Me.tsm_PROFAV_KUBEZ2.Name = "tsm_PROFAV_KUBEZ2"
        Me.tsm_PROFAV_KUBEZ2.Size = New System.Drawing.Size(174, 22)
        Me.tsm_PROFAV_KUBEZ2.Text = "Kurzbezeichnung 2"
        Me.tsm_PROFAV_KUBEZ2.ToolTipText = "Aktiviert: Die Kurzbezeichnung 2 wird zusätzlich angezeigt."
        '
        'tsm_PROFAV_KUBEZ3
        '
        Me.tsm_PROFAV_KUBEZ3.CheckOnClick = True
        Me.tsm_PROFAV_KUBEZ3.Name = "tsm_PROFAV_KUBEZ3"
        Me.tsm_PROFAV_KUBEZ3.Size = New System.Drawing.Size(174, 22)
        Me.tsm_PROFAV_KUBEZ3.Text = "Kurzbezeichnung 3"
        Me.tsm_PROFAV_KUBEZ3.ToolTipText = "Aktiviert: Die Kurzbezeichnung 3 zusätzlich wird angezeigt."
        '
        'tsm_PROFAV_KUERZEL
        '
        Me.tsm_PROFAV_KUERZEL.CheckOnClick = True
        Me.tsm_PROFAV_KUERZEL.Name = "tsm_PROFAV_KUERZEL"
        Me.tsm_PROFAV_KUERZEL.Size = New System.Drawing.Size(174, 22)
        Me.tsm_PROFAV_KUERZEL.Text = "Kürzel"
        Me.tsm_PROFAV_KUERZEL.ToolTipText = "Aktiviert: Die Projektkürzel wird zusätzlich angezeigt."
        '
        'ToolStripSeparator171
        '
        Me.ToolStripSeparator171.Name = "ToolStripSeparator171"
        Me.ToolStripSeparator171.Size = New System.Drawing.Size(171, 6)
        '
        'ToolStripSeparator127
        '
        Me.ToolStripSeparator127.Name = "ToolStripSeparator127"
        Me.ToolStripSeparator127.Size = New System.Drawing.Size(353, 6)
        '
        'tsm_DRUFA
        '
        Me.tsm_DRUFA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator176, Me.tsm_DRUFA_250, Me.tsm_DRUFA_255, Me.ToolStripSeparator108, Me.tsm_DRUFA_350, Me.tsm_DRUFA_370, Me.ToolStripSeparator107, Me.tsm_DRUFA_DYN, Me.ToolStripSeparator109})
        Me.tsm_DRUFA.Image = CType(resources.GetObject("tsm_DRUFA.Image"), System.Drawing.Image)
        Me.tsm_DRUFA.Name = "tsm_DRUFA"
        Me.tsm_DRUFA.Size = New System.Drawing.Size(356, 22)
        Me.tsm_DRUFA.Text = "Druckfavorit"
        Me.tsm_DRUFA.ToolTipText = "Hier können Sie ihren Druckfavoriten [-->F11 Taste] hinterlegen [Angebotsschreibu" & _
    "ng....]."
        '
        'ToolStripSeparator176
        '
        Me.ToolStripSeparator176.Name = "ToolStripSeparator176"
        Me.ToolStripSeparator176.Size = New System.Drawing.Size(239, 6)
        '
        'tsm_DRUFA_250
        '
        Me.tsm_DRUFA_250.CheckOnClick = True
        Me.tsm_DRUFA_250.Name = "tsm_DRUFA_250"
        Me.tsm_DRUFA_250.Size = New System.Drawing.Size(242, 22)
        Me.tsm_DRUFA_250.Text = "250 Angebotsschreibung"
        '
        'tsm_DRUFA_255
        '
        Me.tsm_DRUFA_255.CheckOnClick = True
        Me.tsm_DRUFA_255.Name = "tsm_DRUFA_255"
        Me.tsm_DRUFA_255.Size = New System.Drawing.Size(242, 22)
        Me.tsm_DRUFA_255.Text = "255 Drucken der Kalkulation"
        '
        'ToolStripSeparator108
        '
        Me.ToolStripSeparator108.Name = "ToolStripSeparator108"
        Me.ToolStripSeparator108.Size = New System.Drawing.Size(239, 6)
        '
        'tsm_DRUFA_350
        '
        Me.tsm_DRUFA_350.CheckOnClick = True
        Me.tsm_DRUFA_350.Name = "tsm_DRUFA_350"
        Me.tsm_DRUFA_350.Size = New System.Drawing.Size(242, 22)
        Me.tsm_DRUFA_350.Text = "350 Drucken Rechnung"
        '
        'tsm_DRUFA_370
        '
        Me.tsm_DRUFA_370.CheckOnClick = True
        Me.tsm_DRUFA_370.Name = "tsm_DRUFA_370"
        Me.tsm_DRUFA_370.Size = New System.Drawing.Size(242, 22)
        Me.tsm_DRUFA_370.Text = "370 Drucken Mengenermittlung"
        '
        'ToolStripSeparator107
        '
        Me.ToolStripSeparator107.Name = "ToolStripSeparator107"
        Me.ToolStripSeparator107.Size = New System.Drawing.Size(239, 6)
        '
        'tsm_DRUFA_DYN
        '
        Me.tsm_DRUFA_DYN.CheckOnClick = True
        Me.tsm_DRUFA_DYN.Name = "tsm_DRUFA_DYN"
        Me.tsm_DRUFA_DYN.Size = New System.Drawing.Size(242, 22)
        Me.tsm_DRUFA_DYN.Text = "Dynamisch"
        Me.tsm_DRUFA_DYN.ToolTipText = "Aktiviert: Es wird immer das letzte Druckprogramm gespeichert."
        '
        'ToolStripSeparator109
        '
        Me.ToolStripSeparator109.Name = "ToolStripSeparator109"
        Me.ToolStripSeparator109.Size = New System.Drawing.Size(239, 6)
        '
        'ToolStripSeparator126
        '
        Me.ToolStripSeparator126.Name = "ToolStripSeparator126"
        Me.ToolStripSeparator126.Size = New System.Drawing.Size(353, 6)
        '
        'tsm_WIF
        '
        Me.tsm_WIF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator113, Me.tsm_WIF_STA, Me.tsm_WIF_KUE, Me.tsm_WIF_UPR, Me.ToolStripSeparator115, Me.tsm_WIF_BAU, Me.tsm_WIF_PLA, Me.tsm_WIF_BIE, Me.ToolStripSeparator118, Me.tsm_WIF_KAL, Me.tsm_WIF_BLE, Me.tsm_WIF_SUB, Me.tsm_WIF_UST, Me.tsm_WIF_REF, Me.tsm_WIF_GRU, Me.tsm_WIF_ART, Me.ToolStripSeparator119, Me.tsm_WIF_TE1, Me.tsm_WIF_TE2, Me.tsm_WIF_TE3, Me.tsm_WIF_TE4, Me.tsm_WIF_TE5, Me.ToolStripSeparator120, Me.tsm_WIF_BBO, Me.ToolStripSeparator114, Me.tsm_WIF_BAK, Me.ToolStripSeparator116})
        Me.tsm_WIF.Name = "tsm_WIF"
        Me.tsm_WIF.Size = New System.Drawing.Size(356, 22)
        Me.tsm_WIF.Text = "Kennzeichnung wichtiger Felder"
        '
        'ToolStripSeparator113
        '
        Me.ToolStripSeparator113.Name = "ToolStripSeparator113"
        Me.ToolStripSeparator113.Size = New System.Drawing.Size(189, 6)
        '
        'tsm_WIF_STA
        '
        Me.tsm_WIF_STA.CheckOnClick = True
        Me.tsm_WIF_STA.Name = "tsm_WIF_STA"
        Me.tsm_WIF_STA.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_STA.Text = "Status"
        '
        'tsm_WIF_KUE
        '
        Me.tsm_WIF_KUE.CheckOnClick = True
        Me.tsm_WIF_KUE.Name = "tsm_WIF_KUE"
        Me.tsm_WIF_KUE.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_KUE.Text = "Kürzel"
        '
        'tsm_WIF_UPR
        '
        Me.tsm_WIF_UPR.CheckOnClick = True
        Me.tsm_WIF_UPR.Name = "tsm_WIF_UPR"
        Me.tsm_WIF_UPR.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_UPR.Text = "Hauptprojekt"
        '
        'ToolStripSeparator115
        '
        Me.ToolStripSeparator115.Name = "ToolStripSeparator115"
        Me.ToolStripSeparator115.Size = New System.Drawing.Size(189, 6)
        '
        'tsm_WIF_BAU
        '
        Me.tsm_WIF_BAU.CheckOnClick = True
        Me.tsm_WIF_BAU.Name = "tsm_WIF_BAU"
        Me.tsm_WIF_BAU.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_BAU.Text = "Bauherr"
        '
        'tsm_WIF_PLA
        '
        Me.tsm_WIF_PLA.CheckOnClick = True
        Me.tsm_WIF_PLA.Name = "tsm_WIF_PLA"
        Me.tsm_WIF_PLA.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_PLA.Text = "Planung"
        '
        'tsm_WIF_BIE
        '
        Me.tsm_WIF_BIE.CheckOnClick = True
        Me.tsm_WIF_BIE.Name = "tsm_WIF_BIE"
        Me.tsm_WIF_BIE.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_BIE.Text = "Bieter"
        '
        'ToolStripSeparator118
        '
        Me.ToolStripSeparator118.Name = "ToolStripSeparator118"
        Me.ToolStripSeparator118.Size = New System.Drawing.Size(189, 6)
        '
        'tsm_WIF_KAL
        '
        Me.tsm_WIF_KAL.CheckOnClick = True
        Me.tsm_WIF_KAL.Name = "tsm_WIF_KAL"
        Me.tsm_WIF_KAL.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_KAL.Text = "Kalkulator"
        '
        'tsm_WIF_BLE
        '
        Me.tsm_WIF_BLE.CheckOnClick = True
        Me.tsm_WIF_BLE.Name = "tsm_WIF_BLE"
        Me.tsm_WIF_BLE.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_BLE.Text = "Bauleiter"
        '
        'tsm_WIF_SUB
        '
        Me.tsm_WIF_SUB.CheckOnClick = True
        Me.tsm_WIF_SUB.Name = "tsm_WIF_SUB"
        Me.tsm_WIF_SUB.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_SUB.Text = "Submission"
        '
        'tsm_WIF_UST
        '
        Me.tsm_WIF_UST.CheckOnClick = True
        Me.tsm_WIF_UST.Name = "tsm_WIF_UST"
        Me.tsm_WIF_UST.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_UST.Text = "Umsatzsteuerschlüssel"
        '
        'tsm_WIF_REF
        '
        Me.tsm_WIF_REF.CheckOnClick = True
        Me.tsm_WIF_REF.Name = "tsm_WIF_REF"
        Me.tsm_WIF_REF.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_REF.Text = "Referenz"
        '
        'tsm_WIF_GRU
        '
        Me.tsm_WIF_GRU.CheckOnClick = True
        Me.tsm_WIF_GRU.Name = "tsm_WIF_GRU"
        Me.tsm_WIF_GRU.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_GRU.Text = "Gruppe"
        '
        'tsm_WIF_ART
        '
        Me.tsm_WIF_ART.CheckOnClick = True
        Me.tsm_WIF_ART.Name = "tsm_WIF_ART"
        Me.tsm_WIF_ART.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_ART.Text = "Angebotsart"
        '
        'ToolStripSeparator119
        '
        Me.ToolStripSeparator119.Name = "ToolStripSeparator119"
        Me.ToolStripSeparator119.Size = New System.Drawing.Size(189, 6)
        '
        'tsm_WIF_TE1
        '
        Me.tsm_WIF_TE1.CheckOnClick = True
        Me.tsm_WIF_TE1.Name = "tsm_WIF_TE1"
        Me.tsm_WIF_TE1.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_TE1.Text = "Zusatztext 1"
        '
        'tsm_WIF_TE2
        '
        Me.tsm_WIF_TE2.CheckOnClick = True
        Me.tsm_WIF_TE2.Name = "tsm_WIF_TE2"
        Me.tsm_WIF_TE2.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_TE2.Text = "Zusatztext 2"
        '
        'tsm_WIF_TE3
        '
        Me.tsm_WIF_TE3.CheckOnClick = True
        Me.tsm_WIF_TE3.Name = "tsm_WIF_TE3"
        Me.tsm_WIF_TE3.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_TE3.Text = "Zusatztext 3"
        '
        'tsm_WIF_TE4
        '
        Me.tsm_WIF_TE4.CheckOnClick = True
        Me.tsm_WIF_TE4.Name = "tsm_WIF_TE4"
        Me.tsm_WIF_TE4.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_TE4.Text = "Zusatztext 4"
        '
        'tsm_WIF_TE5
        '
        Me.tsm_WIF_TE5.CheckOnClick = True
        Me.tsm_WIF_TE5.Name = "tsm_WIF_TE5"
        Me.tsm_WIF_TE5.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_TE5.Text = "Zusatztext 5"
        '
        'ToolStripSeparator120
        '
        Me.ToolStripSeparator120.Name = "ToolStripSeparator120"
        Me.ToolStripSeparator120.Size = New System.Drawing.Size(189, 6)
        '
        'tsm_WIF_BBO
        '
        Me.tsm_WIF_BBO.CheckOnClick = True
        Me.tsm_WIF_BBO.Name = "tsm_WIF_BBO"
        Me.tsm_WIF_BBO.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_BBO.Text = "Briefbogen"
        '
        'ToolStripSeparator114
        '
        Me.ToolStripSeparator114.Name = "ToolStripSeparator114"
        Me.ToolStripSeparator114.Size = New System.Drawing.Size(189, 6)
        '
        'tsm_WIF_BAK
        '
        Me.tsm_WIF_BAK.CheckOnClick = True
        Me.tsm_WIF_BAK.Name = "tsm_WIF_BAK"
        Me.tsm_WIF_BAK.Size = New System.Drawing.Size(192, 22)
        Me.tsm_WIF_BAK.Text = "Bauakte"
        '
        'ToolStripSeparator116
        '
        Me.ToolStripSeparator116.Name = "ToolStripSeparator116"
        Me.ToolStripSeparator116.Size = New System.Drawing.Size(189, 6)
        '
        'tsm_AUS
        '
        Me.tsm_AUS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator124, Me.tsm_AUS_KUE, Me.tsm_AUS_UPR, Me.tsm_AUS_KAL, Me.tsm_AUS_BLE, Me.tsm_AUS_SUB, Me.tsm_AUS_UHR, Me.tsm_AUS_REF, Me.tsm_AUS_GRU, Me.tsm_AUS_ART, Me.tsm_AUS_OZM, Me.tsm_AUS_UST, Me.tsm_AUS_TE1, Me.tsm_AUS_TE2, Me.tsm_AUS_TE3, Me.tsm_AUS_TE4, Me.tsm_AUS_TE5, Me.tsm_AUS_BBO, Me.ToolStripSeparator219})
        Me.tsm_AUS.Name = "tsm_AUS"
        Me.tsm_AUS.Size = New System.Drawing.Size(356, 22)
        Me.tsm_AUS.Text = "Ausblenden unwichtiger Felder"
        '
        'ToolStripSeparator124
        '
        Me.ToolStripSeparator124.Name = "ToolStripSeparator124"
        Me.ToolStripSeparator124.Size = New System.Drawing.Size(142, 6)
        '
        'tsm_AUS_KUE
        '
        Me.tsm_AUS_KUE.CheckOnClick = True
        Me.tsm_AUS_KUE.Name = "tsm_AUS_KUE"
        Me.tsm_AUS_KUE.Size = New System.Drawing.Size(145, 22)
        Me.tsm_AUS_KUE.Text = "Kürzel"
        '
        'tsm_AUS_UPR
        '
        Me.tsm_AUS_UPR.CheckOnClick = True
        Me.tsm_AUS_UPR.Name = "tsm_AUS_UPR"
        Me.tsm_AUS_UPR.Size = New System.Drawing.Size(145, 22)
        Me.tsm_AUS_UPR.Text = "Hauptprojekt"
        '
        'tsm_AUS_KAL
        '
        Me.tsm_AUS_KAL.CheckOnClick = True
        Me.tsm_AUS_KAL.Name = "tsm_AUS_KAL"
        Me.tsm_AUS_KAL.Size = New System.Drawing.Size(145, 22)
        Me.tsm_AUS_KAL.Text = "Kalkulator"
        '
        'tsm_AUS_BLE
        '
        Me.tsm_AUS_BLE.CheckOnClick = True
        Me.tsm_AUS_BLE.Name = "tsm_AUS_BLE"
        Me.tsm_AUS_BLE.Size = New System.Drawing.Size(145, 22)
        Me.tsm_AUS_BLE.Text = "Bauleiter"
        '
        'tsm_AUS_SUB
        '
        Me.tsm_AUS_SUB.CheckOnClick = True
        Me.tsm_AUS_SUB.Name = "tsm_AUS_SUB"
        Me.tsm_AUS_SUB.Size = New System.Drawing.Size(145, 22)
        Me.tsm_AUS_SUB.Text = "Submission"
        '
        'tsm_AUS_UHR
        '
        Me.tsm_AUS_UHR.CheckOnClick = True
        Me.tsm_AUS_UHR.Name = "tsm_AUS_UHR"
        Me.tsm_AUS_UHR.Size = New System.Drawing.Size(145, 22)
        Me.tsm_AUS_UHR.Text = "Uhrzeit"
        '
        'tsm_AUS_REF
        '
        Me.tsm_AUS_REF.CheckOnClick = True
        Me.tsm_AUS_REF.Name = "tsm_AUS_REF"
        Me.tsm_AUS_REF.Size = New System.Drawing.Size(145, 22)
        Me.tsm_AUS_REF.Text = "Referenz"
        '
        'tsm_AUS_GRU
        '
        Me.tsm_AUS_GRU.CheckOnClick = True
        Me.tsm_AUS_GRU.Name = "tsm_AUS_GRU"
        Me.tsm_AUS_GRU.Size = New System.Drawing.Size(145, 22)
        Me.tsm_AUS_GRU.Text = "Gruppe"
        '
        'tsm_AUS_ART
        '
        Me.tsm_AUS_ART.CheckOnClick = True
        Me.tsm_AUS_ART.Name = "tsm_AUS_ART"
        Me.tsm_AUS_ART.Size = New System.Drawing.Size(145, 22)
        Me.tsm_AUS_ART.Text = "Angebotsart"
        '
        'tsm_AUS_OZM
        '
        Me.tsm_AUS_OZM.CheckOnClick = True
        Me.tsm_AUS_OZM.Name = "tsm_AUS_OZM"
        Me.tsm_AUS_OZM.Size = New System.Drawing.Size(145, 22)
        Me.tsm_AUS_OZM.Text = "OZ Maske"
        '
        'tsm_AUS_UST
        '
        Me.tsm_AUS_UST.CheckOnClick = True
        Me.tsm_AUS_UST.Name = "tsm_AUS_UST"
        Me.tsm_AUS_UST.Size = New System.Drawing.Size(145, 22)
        Me.tsm_AUS_UST.Text = "Umsatzsteuer"
        '
        'tsm_AUS_TE1
        '
        Me.tsm_AUS_TE1.CheckOnClick = True
        Me.tsm_AUS_TE1.Name = "tsm_AUS_TE1"
        Me.tsm_AUS_TE1.Size = New System.Drawing.Size(145, 22)
        Me.tsm_AUS_TE1.Text = "Zusatztext 1"
        '
        'tsm_AUS_TE2
        '
        Me.tsm_AUS_TE2.CheckOnClick = True
        Me.tsm_AUS_TE2.Name = "tsm_AUS_TE2"
        Me.tsm_AUS_TE2.Size = New System.Drawing.Size(145, 22)
        Me.tsm_AUS_TE2.Text = "Zusatztext 2"
        '
        'tsm_AUS_TE3
        '
        Me.tsm_AUS_TE3.CheckOnClick = True
        Me.tsm_AUS_TE3.Name = "tsm_AUS_TE3"
        Me.tsm_AUS_TE3.Size = New System.Drawing.Size(145, 22)
        Me.tsm_AUS_TE3.Text = "Zusatztext 3"
        '
        'tsm_AUS_TE4
        '
        Me.tsm_AUS_TE4.CheckOnClick = True
        Me.tsm_AUS_TE4.Name = "tsm_AUS_TE4"
        Me.tsm_AUS_TE4.Size = New System.Drawing.Size(145, 22)
        Me.tsm_AUS_TE4.Text = "Zusatztext 4"
        '
        'tsm_AUS_TE5
        '
        Me.tsm_AUS_TE5.CheckOnClick = True
        Me.tsm_AUS_TE5.Name = "tsm_AUS_TE5"
        Me.tsm_AUS_TE5.Size = New System.Drawing.Size(145, 22)
        Me.tsm_AUS_TE5.Text = "Zusatztext 5"
        '
        'tsm_AUS_BBO
        '
        Me.tsm_AUS_BBO.CheckOnClick = True
        Me.tsm_AUS_BBO.Name = "tsm_AUS_BBO"
        Me.tsm_AUS_BBO.Size = New System.Drawing.Size(145, 22)
        Me.tsm_AUS_BBO.Text = "Briefbogen"
        '
        'ToolStripSeparator219
        '
        Me.ToolStripSeparator219.Name = "ToolStripSeparator219"
        Me.ToolStripSeparator219.Size = New System.Drawing.Size(142, 6)
        '
        'ToolStripSeparator117
        '
        Me.ToolStripSeparator117.Name = "ToolStripSeparator117"
        Me.ToolStripSeparator117.Size = New System.Drawing.Size(353, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator177, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator26, Me.tsm_QUER, Me.ToolStripSeparator123})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(356, 22)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator177
        '
        Me.ToolStripSeparator177.Name = "ToolStripSeparator177"
        Me.ToolStripSeparator177.Size = New System.Drawing.Size(188, 6)
        '
        'tsm_EXART_EXCEL
        '
        Me.tsm_EXART_EXCEL.CheckOnClick = True
        Me.tsm_EXART_EXCEL.Name = "tsm_EXART_EXCEL"
        Me.tsm_EXART_EXCEL.Size = New System.Drawing.Size(191, 22)
        Me.tsm_EXART_EXCEL.Text = "Excel"
        '
        'tsm_EXART_PDF
        '
        Me.tsm_EXART_PDF.CheckOnClick = True
        Me.tsm_EXART_PDF.Name = "tsm_EXART_PDF"
        Me.tsm_EXART_PDF.Size = New System.Drawing.Size(191, 22)
        Me.tsm_EXART_PDF.Text = "PDF"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(188, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(191, 22)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
    End Sub

End Class
