Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.tsm_EXCEL.ToolTipText = "DiePositionen werden nach Excel und/oder nach PDF ausgegeben."
        Me.ToolStripSeparator55.Name = "ToolStripSeparator55"
        Me.ToolStripSeparator55.Size = New System.Drawing.Size(178, 6)
        Me.tsm_STANDARD.Name = "tsm_STANDARD"
        Me.tsm_STANDARD.Size = New System.Drawing.Size(181, 22)
        Me.tsm_STANDARD.Text = "Standardliste"
        Me.tsm_STANDARD.ToolTipText = "Standardliste [OZ+Menge+Kurztext+EP+GP]"
        Me.ToolStripSeparator62.Name = "ToolStripSeparator62"
        Me.ToolStripSeparator62.Size = New System.Drawing.Size(178, 6)
        Me.tsm_EX_POS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_EX_POS_LV_MEN, Me.tsm_EX_POS_VA_MEN, Me.tsm_EX_POS_FA_MEN, Me.tsm_EX_POS_ME____, Me.tsm_EX_POS_POSART, Me.ToolStripSeparator27, Me.tsm_EX_POS_KT, Me.tsm_EX_POS_KT20ST, Me.tsm_EX_POS_KT40ST, Me.tsm_EX_POS_LT____, Me.ToolStripSeparator26, Me.tsm_EX_POS_EP_KAL, Me.tsm_EX_POS_EP_KOS, Me.tsm_EX_POS_KALKOS, Me.ToolStripSeparator31, Me.tsm_EX_POS_EP_ZIL, Me.tsm_EX_POS_EP_FAK, Me.ToolStripSeparator28, Me.tsm_EX_POS_STDVOR, Me.ToolStripSeparator34, Me.tsm_EX_POS_NACHLA, Me.ToolStripSeparator29})
        Me.tsm_EX_POS.Name = "tsm_EX_POS"
        Me.tsm_EX_POS.Size = New System.Drawing.Size(181, 22)
        Me.tsm_EX_POS.Text = "Eigene Positionsliste"
        Me.tsm_EX_POS_LV_MEN.CheckOnClick = True
        Me.tsm_EX_POS_LV_MEN.Name = "tsm_EX_POS_LV_MEN"
        Me.tsm_EX_POS_LV_MEN.Size = New System.Drawing.Size(186, 22)
        Me.tsm_EX_POS_LV_MEN.Text = "LV Menge"
        Me.tsm_EX_POS_VA_MEN.CheckOnClick = True
        Me.tsm_EX_POS_VA_MEN.Name = "tsm_EX_POS_VA_MEN"
        Me.tsm_EX_POS_VA_MEN.Size = New System.Drawing.Size(186, 22)
        Me.tsm_EX_POS_VA_MEN.Text = "VA Menge"
        Me.tsm_EX_POS_FA_MEN.CheckOnClick = True
        Me.tsm_EX_POS_FA_MEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator95, Me.tsm_EX_POS_FA_MEN_0, Me.ToolStripSeparator96})
        Me.tsm_EX_POS_FA_MEN.Name = "tsm_EX_POS_FA_MEN"
        Me.tsm_EX_POS_FA_MEN.Size = New System.Drawing.Size(186, 22)
        Me.tsm_EX_POS_FA_MEN.Text = "FA Menge"
        Me.tsm_EX_POS_FA_MEN.ToolTipText = "Fakturamenge"
        Me.ToolStripSeparator95.Name = "ToolStripSeparator95"
        Me.ToolStripSeparator95.Size = New System.Drawing.Size(176, 6)
        Me.tsm_EX_POS_FA_MEN_0.CheckOnClick = True
        Me.tsm_EX_POS_FA_MEN_0.Name = "tsm_EX_POS_FA_MEN_0"
        Me.tsm_EX_POS_FA_MEN_0.Size = New System.Drawing.Size(179, 22)
        Me.tsm_EX_POS_FA_MEN_0.Text = "Menge=0 überlesen"
        Me.tsm_EX_POS_FA_MEN_0.ToolTipText = "Positionen mit geleisteter Menge = 0 nicht auflisten"
        Me.ToolStripSeparator96.Name = "ToolStripSeparator96"
        Me.ToolStripSeparator96.Size = New System.Drawing.Size(176, 6)
        Me.tsm_EX_POS_ME____.CheckOnClick = True
        Me.tsm_EX_POS_ME____.Name = "tsm_EX_POS_ME____"
        Me.tsm_EX_POS_ME____.Size = New System.Drawing.Size(186, 22)
        Me.tsm_EX_POS_ME____.Text = "Mengeneinheit"
        Me.tsm_EX_POS_POSART.CheckOnClick = True
        Me.tsm_EX_POS_POSART.Name = "tsm_EX_POS_POSART"
        Me.tsm_EX_POS_POSART.Size = New System.Drawing.Size(186, 22)
        Me.tsm_EX_POS_POSART.Text = "Positionsart"
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(183, 6)
        Me.tsm_EX_POS_KT.CheckOnClick = True
        Me.tsm_EX_POS_KT.Name = "tsm_EX_POS_KT"
        Me.tsm_EX_POS_KT.Size = New System.Drawing.Size(186, 22)
        Me.tsm_EX_POS_KT.Text = "Kurztext"
        Me.tsm_EX_POS_KT20ST.CheckOnClick = True
        Me.tsm_EX_POS_KT20ST.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator97, Me.tsm_EX_POS_KT20ST_O, Me.ToolStripSeparator98})
        Me.tsm_EX_POS_KT20ST.Name = "tsm_EX_POS_KT20ST"
        Me.tsm_EX_POS_KT20ST.Size = New System.Drawing.Size(186, 22)
        Me.tsm_EX_POS_KT20ST.Text = "Kurztext [20 Stellen]"
        Me.ToolStripSeparator97.Name = "ToolStripSeparator97"
        Me.ToolStripSeparator97.Size = New System.Drawing.Size(157, 6)
        Me.tsm_EX_POS_KT20ST_O.CheckOnClick = True
        Me.tsm_EX_POS_KT20ST_O.Name = "tsm_EX_POS_KT20ST_O"
        Me.tsm_EX_POS_KT20ST_O.Size = New System.Drawing.Size(160, 22)
        Me.tsm_EX_POS_KT20ST_O.Text = "OZ-->Kurztext..."
        Me.tsm_EX_POS_KT20ST_O.ToolTipText = "Aktiviert: Druck Oz, dann Kurztext..."
        Me.ToolStripSeparator98.Name = "ToolStripSeparator98"
        Me.ToolStripSeparator98.Size = New System.Drawing.Size(157, 6)
        Me.tsm_EX_POS_KT40ST.CheckOnClick = True
        Me.tsm_EX_POS_KT40ST.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator99, Me.tsm_EX_POS_KT40ST_O, Me.ToolStripSeparator100})
        Me.tsm_EX_POS_KT40ST.Name = "tsm_EX_POS_KT40ST"
        Me.tsm_EX_POS_KT40ST.Size = New System.Drawing.Size(186, 22)
        Me.tsm_EX_POS_KT40ST.Text = "Kurztext [40 Stellen]"
        Me.ToolStripSeparator99.Name = "ToolStripSeparator99"
        Me.ToolStripSeparator99.Size = New System.Drawing.Size(157, 6)
        Me.tsm_EX_POS_KT40ST_O.CheckOnClick = True
        Me.tsm_EX_POS_KT40ST_O.Name = "tsm_EX_POS_KT40ST_O"
        Me.tsm_EX_POS_KT40ST_O.Size = New System.Drawing.Size(160, 22)
        Me.tsm_EX_POS_KT40ST_O.Text = "OZ-->Kurztext..."
        Me.tsm_EX_POS_KT40ST_O.ToolTipText = "Aktiviert: Druck Oz, dann Kurztext..."
        Me.ToolStripSeparator100.Name = "ToolStripSeparator100"
        Me.ToolStripSeparator100.Size = New System.Drawing.Size(157, 6)
        Me.tsm_EX_POS_LT____.CheckOnClick = True
        Me.tsm_EX_POS_LT____.Name = "tsm_EX_POS_LT____"
        Me.tsm_EX_POS_LT____.Size = New System.Drawing.Size(186, 22)
        Me.tsm_EX_POS_LT____.Text = "Langtext"
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(183, 6)
        Me.tsm_EX_POS_EP_KAL.CheckOnClick = True
        Me.tsm_EX_POS_EP_KAL.Name = "tsm_EX_POS_EP_KAL"
        Me.tsm_EX_POS_EP_KAL.Size = New System.Drawing.Size(186, 22)
        Me.tsm_EX_POS_EP_KAL.Text = "EP [Kalkuliert]"
        Me.tsm_EX_POS_EP_KOS.CheckOnClick = True
        Me.tsm_EX_POS_EP_KOS.Name = "tsm_EX_POS_EP_KOS"
        Me.tsm_EX_POS_EP_KOS.Size = New System.Drawing.Size(186, 22)
        Me.tsm_EX_POS_EP_KOS.Text = "EP [Kosten]"
        Me.tsm_EX_POS_KALKOS.CheckOnClick = True
        Me.tsm_EX_POS_KALKOS.Name = "tsm_EX_POS_KALKOS"
        Me.tsm_EX_POS_KALKOS.Size = New System.Drawing.Size(186, 22)
        Me.tsm_EX_POS_KALKOS.Text = "Differenzbetrag"
        Me.tsm_EX_POS_KALKOS.ToolTipText = "Differenzbetrag kalk.EP - Kosten"
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(183, 6)
        Me.tsm_EX_POS_EP_ZIL.CheckOnClick = True
        Me.tsm_EX_POS_EP_ZIL.Name = "tsm_EX_POS_EP_ZIL"
        Me.tsm_EX_POS_EP_ZIL.Size = New System.Drawing.Size(186, 22)
        Me.tsm_EX_POS_EP_ZIL.Text = "EP [Ziel-EP/Festpreis]"
        Me.tsm_EX_POS_EP_FAK.CheckOnClick = True
        Me.tsm_EX_POS_EP_FAK.Name = "tsm_EX_POS_EP_FAK"
        Me.tsm_EX_POS_EP_FAK.Size = New System.Drawing.Size(186, 22)
        Me.tsm_EX_POS_EP_FAK.Text = "EP [Rechnung]"
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(183, 6)
        Me.tsm_EX_POS_STDVOR.CheckOnClick = True
        Me.tsm_EX_POS_STDVOR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator102, Me.tsm_EX_POS_STDVOR_0, Me.ToolStripSeparator103})
        Me.tsm_EX_POS_STDVOR.Name = "tsm_EX_POS_STDVOR"
        Me.tsm_EX_POS_STDVOR.Size = New System.Drawing.Size(186, 22)
        Me.tsm_EX_POS_STDVOR.Text = "Vorgabestunden"
        Me.tsm_EX_POS_STDVOR.ToolTipText = "Stundenansatz der Position."
        Me.ToolStripSeparator102.Name = "ToolStripSeparator102"
        Me.ToolStripSeparator102.Size = New System.Drawing.Size(183, 6)
        Me.tsm_EX_POS_STDVOR_0.CheckOnClick = True
        Me.tsm_EX_POS_STDVOR_0.Name = "tsm_EX_POS_STDVOR_0"
        Me.tsm_EX_POS_STDVOR_0.Size = New System.Drawing.Size(186, 22)
        Me.tsm_EX_POS_STDVOR_0.Text = "Stunden=0 überlesen"
        Me.tsm_EX_POS_STDVOR_0.ToolTipText = "Es werden nur Positionen ausgegeben, bei denen ein Lohnanteil vorhanden ist."
        Me.ToolStripSeparator103.Name = "ToolStripSeparator103"
        Me.ToolStripSeparator103.Size = New System.Drawing.Size(183, 6)
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(183, 6)
        Me.tsm_EX_POS_NACHLA.CheckOnClick = True
        Me.tsm_EX_POS_NACHLA.Name = "tsm_EX_POS_NACHLA"
        Me.tsm_EX_POS_NACHLA.Size = New System.Drawing.Size(186, 22)
        Me.tsm_EX_POS_NACHLA.Text = "Nachlaß [%]"
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(183, 6)
        Me.ToolStripSeparator56.Name = "ToolStripSeparator56"
        Me.ToolStripSeparator56.Size = New System.Drawing.Size(178, 6)
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(300, 6)
        Me.tsm_PRNEU.Name = "tsm_PRNEU"
        Me.tsm_PRNEU.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.tsm_PRNEU.Size = New System.Drawing.Size(303, 22)
        Me.tsm_PRNEU.Text = "Projekt&wechsel"
        Me.tsm_PRNEU.ToolTipText = "Anderes Projekt aufrufen"
        Me.tsm_PRSUCH.Name = "tsm_PRSUCH"
        Me.tsm_PRSUCH.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.tsm_PRSUCH.Size = New System.Drawing.Size(303, 22)
        Me.tsm_PRSUCH.Text = "&Referenzprojekte"
        Me.tsm_REF.Name = "tsm_REF"
        Me.tsm_REF.Size = New System.Drawing.Size(303, 22)
        Me.tsm_REF.Text = "Referenzprojekt &wechseln"
        Me.tsm_REF.ToolTipText = "Aufsetzen mit den vorhandenen Referenzprojekten, dann mit den Pfeiltasten bzw. En" &
    "ter auswählen."
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(300, 6)
        Me.tsm_KABOZ111.Name = "tsm_KABOZ111"
        Me.tsm_KABOZ111.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.tsm_KABOZ111.Size = New System.Drawing.Size(303, 22)
        Me.tsm_KABOZ111.Text = "OZ &Maske"
        Me.tsm_KABOZ111.ToolTipText = "Definition der Ordnungszahl/Positionsnummer"
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(300, 6)
        Me.tsm_RTF_NORM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator52, Me.tsm_RTF_NORM_ARIAL, Me.tsm_RTF_NORM_COURIER, Me.ToolStripSeparator51, Me.tsm_RTF_UM, Me.tsm_RTF_CR, Me.ToolStripSeparator53})
        Me.tsm_RTF_NORM.Name = "tsm_RTF_NORM"
        Me.tsm_RTF_NORM.Size = New System.Drawing.Size(303, 22)
        Me.tsm_RTF_NORM.Text = "Langtexte normieren"
        Me.tsm_RTF_NORM.ToolTipText = "Normierung der 'RTF Langtexte' entweder von 'Arial'-->'Courier New' oder umgekeh" &
    "rt!"
        Me.ToolStripSeparator52.Name = "ToolStripSeparator52"
        Me.ToolStripSeparator52.Size = New System.Drawing.Size(196, 6)
        Me.tsm_RTF_NORM_ARIAL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator68, Me.tsm_RTF_NORM_ARIAL_09, Me.tsm_RTF_NORM_ARIAL_10, Me.tsm_RTF_NORM_ARIAL_11, Me.tsm_RTF_NORM_ARIAL_12, Me.ToolStripSeparator71})
        Me.tsm_RTF_NORM_ARIAL.Name = "tsm_RTF_NORM_ARIAL"
        Me.tsm_RTF_NORM_ARIAL.Size = New System.Drawing.Size(199, 22)
        Me.tsm_RTF_NORM_ARIAL.Text = "Arial"
        Me.tsm_RTF_NORM_ARIAL.ToolTipText = "Alle RTF Langtexte des aktuellen Projektes werden auf den Font 'Arial' in der Hö" &
    "he 10, 11 oder 12 CPI umgestellt."
        Me.ToolStripSeparator68.Name = "ToolStripSeparator68"
        Me.ToolStripSeparator68.Size = New System.Drawing.Size(104, 6)
        Me.tsm_RTF_NORM_ARIAL_09.CheckOnClick = True
        Me.tsm_RTF_NORM_ARIAL_09.Name = "tsm_RTF_NORM_ARIAL_09"
        Me.tsm_RTF_NORM_ARIAL_09.Size = New System.Drawing.Size(107, 22)
        Me.tsm_RTF_NORM_ARIAL_09.Text = "09 CPI"
        Me.tsm_RTF_NORM_ARIAL_10.CheckOnClick = True
        Me.tsm_RTF_NORM_ARIAL_10.Name = "tsm_RTF_NORM_ARIAL_10"
        Me.tsm_RTF_NORM_ARIAL_10.Size = New System.Drawing.Size(107, 22)
        Me.tsm_RTF_NORM_ARIAL_10.Text = "10 CPI"
        Me.tsm_RTF_NORM_ARIAL_11.CheckOnClick = True
        Me.tsm_RTF_NORM_ARIAL_11.Name = "tsm_RTF_NORM_ARIAL_11"
        Me.tsm_RTF_NORM_ARIAL_11.Size = New System.Drawing.Size(107, 22)
        Me.tsm_RTF_NORM_ARIAL_11.Text = "11 CPI"
        Me.tsm_RTF_NORM_ARIAL_12.CheckOnClick = True
        Me.tsm_RTF_NORM_ARIAL_12.Name = "tsm_RTF_NORM_ARIAL_12"
        Me.tsm_RTF_NORM_ARIAL_12.Size = New System.Drawing.Size(107, 22)
        Me.tsm_RTF_NORM_ARIAL_12.Text = "12 CPI"
        Me.ToolStripSeparator71.Name = "ToolStripSeparator71"
        Me.ToolStripSeparator71.Size = New System.Drawing.Size(104, 6)
        Me.tsm_RTF_NORM_COURIER.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator72, Me.tsm_RTF_NORM_COURIER_09, Me.tsm_RTF_NORM_COURIER_10, Me.tsm_RTF_NORM_COURIER_11, Me.tsm_RTF_NORM_COURIER_12, Me.ToolStripSeparator73})
        Me.tsm_RTF_NORM_COURIER.Name = "tsm_RTF_NORM_COURIER"
        Me.tsm_RTF_NORM_COURIER.Size = New System.Drawing.Size(199, 22)
        Me.tsm_RTF_NORM_COURIER.Text = "Courier New"
        Me.tsm_RTF_NORM_COURIER.ToolTipText = "Alle RTF Langtexte des aktuellen Projektes werden auf den Font 'Courier New' in " &
    "der Höhe 09, 10, 11 oder 12 CPI umgestellt." &
    vbCrLf
        Me.ToolStripSeparator72.Name = "ToolStripSeparator72"
        Me.ToolStripSeparator72.Size = New System.Drawing.Size(104, 6)
        Me.tsm_RTF_NORM_COURIER_09.CheckOnClick = True
        Me.tsm_RTF_NORM_COURIER_09.Name = "tsm_RTF_NORM_COURIER_09"
        Me.tsm_RTF_NORM_COURIER_09.Size = New System.Drawing.Size(107, 22)
        Me.tsm_RTF_NORM_COURIER_09.Text = "09 CPI"
        Me.tsm_RTF_NORM_COURIER_10.CheckOnClick = True
        Me.tsm_RTF_NORM_COURIER_10.Name = "tsm_RTF_NORM_COURIER_10"
        Me.tsm_RTF_NORM_COURIER_10.Size = New System.Drawing.Size(107, 22)
        Me.tsm_RTF_NORM_COURIER_10.Text = "10 CPI"
        Me.tsm_RTF_NORM_COURIER_11.CheckOnClick = True
        Me.tsm_RTF_NORM_COURIER_11.Name = "tsm_RTF_NORM_COURIER_11"
        Me.tsm_RTF_NORM_COURIER_11.Size = New System.Drawing.Size(107, 22)
        Me.tsm_RTF_NORM_COURIER_11.Text = "11 CPI"
        Me.tsm_RTF_NORM_COURIER_12.CheckOnClick = True
        Me.tsm_RTF_NORM_COURIER_12.Name = "tsm_RTF_NORM_COURIER_12"
        Me.tsm_RTF_NORM_COURIER_12.Size = New System.Drawing.Size(107, 22)
        Me.tsm_RTF_NORM_COURIER_12.Text = "12 CPI"
        Me.ToolStripSeparator73.Name = "ToolStripSeparator73"
        Me.ToolStripSeparator73.Size = New System.Drawing.Size(104, 6)
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripSeparator51.Size = New System.Drawing.Size(196, 6)
        Me.tsm_RTF_UM.Name = "tsm_RTF_UM"
        Me.tsm_RTF_UM.Size = New System.Drawing.Size(199, 22)
        Me.tsm_RTF_UM.Text = "Umlautprüfung"
        Me.tsm_RTF_UM.ToolTipText = "Die Langtexte werden dahingehend überprüft, ob es Zeilen gibt, die nur aus einem " &
    "einzigen Umlaut bestehen."
        Me.tsm_RTF_CR.Name = "tsm_RTF_CR"
        Me.tsm_RTF_CR.Size = New System.Drawing.Size(199, 22)
        Me.tsm_RTF_CR.Text = "Leerzeichenreduzierung"
        Me.tsm_RTF_CR.ToolTipText = "Bei den Langtexten werden überflüssige Leerzeichen (mehr als '2' hintereinander) " &
    "entfernt."
        Me.ToolStripSeparator53.Name = "ToolStripSeparator53"
        Me.ToolStripSeparator53.Size = New System.Drawing.Size(196, 6)
        Me.tsm_NOTIZ_NORM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator78, Me.tsm_NOTIZ_NORM_LI, Me.tsm_NOTIZ_NORM_RE, Me.ToolStripSeparator83, Me.ToolStripSeparator84})
        Me.tsm_NOTIZ_NORM.Name = "tsm_NOTIZ_NORM"
        Me.tsm_NOTIZ_NORM.Size = New System.Drawing.Size(303, 22)
        Me.tsm_NOTIZ_NORM.Text = "Notizen normieren (Trim)"
        Me.tsm_NOTIZ_NORM.ToolTipText = "Normierung der 'RTF Langtexte' entweder von 'Arial'-->'Courier New' oder umgekeh" &
    "rt!"
        Me.ToolStripSeparator78.Name = "ToolStripSeparator78"
        Me.ToolStripSeparator78.Size = New System.Drawing.Size(106, 6)
        Me.tsm_NOTIZ_NORM_LI.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator79, Me.tstb_NOTIZ_NORM_LI, Me.ToolStripSeparator80})
        Me.tsm_NOTIZ_NORM_LI.Name = "tsm_NOTIZ_NORM_LI"
        Me.tsm_NOTIZ_NORM_LI.Size = New System.Drawing.Size(109, 22)
        Me.tsm_NOTIZ_NORM_LI.Text = "Links"
        Me.tsm_NOTIZ_NORM_LI.ToolTipText = "Jede Zeile wird bis zur definierten Stelle (1,2,...) von vorne abgeschnitten (Tr" &
    "immstart!"
        Me.ToolStripSeparator79.Name = "ToolStripSeparator79"
        Me.ToolStripSeparator79.Size = New System.Drawing.Size(97, 6)
        Me.tstb_NOTIZ_NORM_LI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tstb_NOTIZ_NORM_LI.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstb_NOTIZ_NORM_LI.Name = "tstb_NOTIZ_NORM_LI"
        Me.tstb_NOTIZ_NORM_LI.Size = New System.Drawing.Size(40, 23)
        Me.ToolStripSeparator80.Name = "ToolStripSeparator80"
        Me.ToolStripSeparator80.Size = New System.Drawing.Size(97, 6)
        Me.tsm_NOTIZ_NORM_RE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator81, Me.tstb_NOTIZ_NORM_RE, Me.ToolStripSeparator82})
        Me.tsm_NOTIZ_NORM_RE.Name = "tsm_NOTIZ_NORM_RE"
        Me.tsm_NOTIZ_NORM_RE.Size = New System.Drawing.Size(109, 22)
        Me.tsm_NOTIZ_NORM_RE.Text = "Rechts"
        Me.tsm_NOTIZ_NORM_RE.ToolTipText = "Jede Zeile wird von der definierten Stelle (80,79,...) von hinten abgeschnitten " &
    "(Trimmend!"
        Me.ToolStripSeparator81.Name = "ToolStripSeparator81"
        Me.ToolStripSeparator81.Size = New System.Drawing.Size(97, 6)
        Me.tstb_NOTIZ_NORM_RE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tstb_NOTIZ_NORM_RE.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstb_NOTIZ_NORM_RE.Name = "tstb_NOTIZ_NORM_RE"
        Me.tstb_NOTIZ_NORM_RE.Size = New System.Drawing.Size(40, 23)
        Me.ToolStripSeparator82.Name = "ToolStripSeparator82"
        Me.ToolStripSeparator82.Size = New System.Drawing.Size(97, 6)
        Me.ToolStripSeparator83.Name = "ToolStripSeparator83"
        Me.ToolStripSeparator83.Size = New System.Drawing.Size(106, 6)
        Me.ToolStripSeparator84.Name = "ToolStripSeparator84"
        Me.ToolStripSeparator84.Size = New System.Drawing.Size(106, 6)
        Me.ToolStripSeparator85.Name = "ToolStripSeparator85"
        Me.ToolStripSeparator85.Size = New System.Drawing.Size(300, 6)
        Me.tsm_TXANZ.Name = "tsm_TXANZ"
        Me.tsm_TXANZ.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.tsm_TXANZ.Size = New System.Drawing.Size(303, 22)
        Me.tsm_TXANZ.Text = "Textbaustein übernehmen"
        Me.tsm_TXANZ.ToolTipText = "Textbausteine anzeigen und gewählten Textbaustein in die Zwischenablage übernehme" &
    "n."
        Me.tsm_MAS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tst_BNR})
        Me.tsm_MAS.Name = "tsm_MAS"
        Me.tsm_MAS.Size = New System.Drawing.Size(303, 22)
        Me.tsm_MAS.Text = "LV Mengenermittlungsübernahme"
        Me.tsm_MAS.ToolTipText = "Die in den Notizen erfolgte LV Mengenermittlung wird in die Mengenermittlung über" &
    "nommen."
        Me.tst_BNR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_BNR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tst_BNR.Font = New System.Drawing.Font("Segoe UI", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_BNR.ForeColor = System.Drawing.Color.Blue
        Me.tst_BNR.MaxLength = 10
        Me.tst_BNR.Name = "tst_BNR"
        Me.tst_BNR.Size = New System.Drawing.Size(100, 26)
        Me.tst_BNR.ToolTipText = "In dieses Aufmaßblatt wird die Mengenermittlung übernommen."
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(300, 6)
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(303, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(300, 6)
        Me.tsm_FARBE_PO113.Name = "tsm_FARBE_PO113"
        Me.tsm_FARBE_PO113.Size = New System.Drawing.Size(303, 22)
        Me.tsm_FARBE_PO113.Text = "Maskenhintergrund [240,240,240]"
        Me.tsm_FARBE_PO113.ToolTipText = "Festlegung der Maskenhintergrundfarbe"
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(300, 6)
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(303, 22)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(300, 6)
        Me.tsm_AUF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_OZEX, Me.tsm_POS, Me.ToolStripSeparator41, Me.tsm_REFOZ, Me.tsm_REFPR, Me.tsm_REFSU, Me.ToolStripSeparator40, Me.tsm_RF, Me.ToolStripSeparator59, Me.tsm_LEPO, Me.ToolStripSeparator63})
        Me.tsm_AUF.Name = "tsm_AUF"
        Me.tsm_AUF.Size = New System.Drawing.Size(101, 20)
        Me.tsm_AUF.Text = "&Aufsetzen mit..."
        Me.tsm_OZEX.Name = "tsm_OZEX"
        Me.tsm_OZEX.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsm_OZEX.Size = New System.Drawing.Size(242, 22)
        Me.tsm_OZEX.Text = "Positionse&xplorer"
        Me.tsm_POS.Name = "tsm_POS"
        Me.tsm_POS.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsm_POS.Size = New System.Drawing.Size(242, 22)
        Me.tsm_POS.Text = "&Positionsnummer"
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(239, 6)
        Me.tsm_REFOZ.Name = "tsm_REFOZ"
        Me.tsm_REFOZ.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.tsm_REFOZ.Size = New System.Drawing.Size(242, 22)
        Me.tsm_REFOZ.Text = "Referenzpositionen"
        Me.tsm_REFPR.Name = "tsm_REFPR"
        Me.tsm_REFPR.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.tsm_REFPR.Size = New System.Drawing.Size(242, 22)
        Me.tsm_REFPR.Text = "Referenzprojekte"
        Me.tsm_REFSU.Name = "tsm_REFSU"
        Me.tsm_REFSU.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D3), System.Windows.Forms.Keys)
        Me.tsm_REFSU.Size = New System.Drawing.Size(242, 22)
        Me.tsm_REFSU.Text = "Suchen Referenzprojekt"
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(239, 6)
        Me.tsm_RF.Name = "tsm_RF"
        Me.tsm_RF.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D5), System.Windows.Forms.Keys)
        Me.tsm_RF.Size = New System.Drawing.Size(242, 22)
        Me.tsm_RF.Text = "Aktivierungsreihenfolge"
        Me.ToolStripSeparator59.Name = "ToolStripSeparator59"
        Me.ToolStripSeparator59.Size = New System.Drawing.Size(239, 6)
        Me.tsm_LEPO.CheckOnClick = True
        Me.tsm_LEPO.Name = "tsm_LEPO"
        Me.tsm_LEPO.Size = New System.Drawing.Size(242, 22)
        Me.tsm_LEPO.Text = "Mit letzter Position aufsetzen"
        Me.tsm_LEPO.ToolTipText = "Beim Projektwechsel mit der letzten Position aufsetzen [statt mit der ersten]."
        Me.ToolStripSeparator63.Name = "ToolStripSeparator63"
        Me.ToolStripSeparator63.Size = New System.Drawing.Size(239, 6)
        Me.tsmSuchen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_WVL, Me.tsm_LVM, Me.tsm_FEST, Me.tsm_ALLE, Me.ToolStripSeparator48, Me.tsmUMSATZ, Me.tsmEP, Me.tsmLVMenge, Me.ToolStripSeparator49, Me.tsm_POSUCH, Me.ToolStripSeparator7, Me.tsm_TEXT})
        Me.tsmSuchen.Name = "tsmSuchen"
        Me.tsmSuchen.Size = New System.Drawing.Size(155, 20)
        Me.tsmSuchen.Text = "&Suchen nach Positionen..."
        Me.tsmSuchen.ToolTipText = "Suchen nach verschiedenen Kriterien [Positionen, Material...]"
        Me.tsm_WVL.Image = My.Resources.Resources.hist_32
        Me.tsm_WVL.Name = "tsm_WVL"
        Me.tsm_WVL.Size = New System.Drawing.Size(259, 22)
        Me.tsm_WVL.Text = "Zur Wiedervorlage"
        Me.tsm_LVM.Name = "tsm_LVM"
        Me.tsm_LVM.Size = New System.Drawing.Size(259, 22)
        Me.tsm_LVM.Text = "Nach LV Mengen"
        Me.tsm_LVM.ToolTipText = "Sortierung nach grössten LV Mengen abwärts"
        Me.tsm_FEST.Name = "tsm_FEST"
        Me.tsm_FEST.Size = New System.Drawing.Size(259, 22)
        Me.tsm_FEST.Text = "Mit Festpreisen"
        Me.tsm_ALLE.Name = "tsm_ALLE"
        Me.tsm_ALLE.Size = New System.Drawing.Size(259, 22)
        Me.tsm_ALLE.Text = "Alle anzeigen"
        Me.ToolStripSeparator48.Name = "ToolStripSeparator48"
        Me.ToolStripSeparator48.Size = New System.Drawing.Size(256, 6)
        Me.tsmUMSATZ.Name = "tsmUMSATZ"
        Me.tsmUMSATZ.Size = New System.Drawing.Size(259, 22)
        Me.tsmUMSATZ.Text = "Nach GP's"
        Me.tsmEP.Name = "tsmEP"
        Me.tsmEP.Size = New System.Drawing.Size(259, 22)
        Me.tsmEP.Text = "Nach EP's"
        Me.tsmEP.ToolTipText = "Sortierung nach kalkuliertem EP abwärts"
        Me.tsmLVMenge.Name = "tsmLVMenge"
        Me.tsmLVMenge.Size = New System.Drawing.Size(259, 22)
        Me.tsmLVMenge.Text = "Nach LV Mengen"
        Me.tsmLVMenge.ToolTipText = "Sortierung nach grössten LV Mengen abwärts"
        Me.ToolStripSeparator49.Name = "ToolStripSeparator49"
        Me.ToolStripSeparator49.Size = New System.Drawing.Size(256, 6)
        Me.tsm_POSUCH.Image = My.Resources.Resources.Search1
        Me.tsm_POSUCH.Name = "tsm_POSUCH"
        Me.tsm_POSUCH.Size = New System.Drawing.Size(259, 22)
        Me.tsm_POSUCH.Text = "Weitere Auf&findungsmöglichkeiten"
        Me.tsm_POSUCH.ToolTipText = "NEP Positionen, Positionsarten, Suchen nach..."
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(256, 6)
        Me.tsm_TEXT.AcceptsReturn = True
        Me.tsm_TEXT.AcceptsTab = True
        Me.tsm_TEXT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_TEXT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tsm_TEXT.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsm_TEXT.Name = "tsm_TEXT"
        Me.tsm_TEXT.Size = New System.Drawing.Size(170, 23)
        Me.tsm_TEXT.ToolTipText = "Suchen nach einem bestimmten Text im gesamten LV"
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_EPF, Me.tsm_EPZ, Me.ToolStripSeparator8, Me.tsm_EXAUS, Me.tsm_NAKT, Me.tsm_NUSTU, Me.tsm_DYNDS, Me.ToolStripSeparator101, Me.tsm_EXPAND, Me.tsm_KEIHT, Me.ToolStripSeparator11, Me.tsm_POLI, Me.tsm_KABLT113, Me.ToolStripSeparator38, Me.tsm_REF_ALL, Me.tsm_REF_AUS, Me.tsm_REF_KT, Me.tsm_TXANZ_HINWEIS, Me.tsm_REFKOP_HINWEIS, Me.ToolStripSeparator33, Me.tsm_OZANZ, Me.ToolStripSeparator57, Me.tsm_SF_MENGE, Me.ToolStripSeparator36, Me.tsm_KAL, Me.ToolStripSeparator13, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator14, Me.tsm_ME, Me.ToolStripSeparator86, Me.tsm_GEWERK, Me.tsm_SCHRIST, Me.tsm_SCHRITT, Me.tsm_TT, Me.tsm_TON, Me.ToolStripSeparator2, Me.tsm_RTF, Me.ToolStripSeparator37, Me.tsm_TRACE})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(69, 20)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        Me.tsm_EPF.CheckOnClick = True
        Me.tsm_EPF.Name = "tsm_EPF"
        Me.tsm_EPF.Size = New System.Drawing.Size(356, 22)
        Me.tsm_EPF.Text = "Festpreis-->EP Faktura"
        Me.tsm_EPF.ToolTipText = "Der eingegebene Ziel-EP [=Festpreis] wird sofort in den EP Faktura übertragen"
        Me.tsm_EPZ.CheckOnClick = True
        Me.tsm_EPZ.Name = "tsm_EPZ"
        Me.tsm_EPZ.Size = New System.Drawing.Size(356, 22)
        Me.tsm_EPZ.Text = "EP Faktura-->Festpreis"
        Me.tsm_EPZ.ToolTipText = "Der eingegebene 'EP Faktura' wird sofort in den 'Ziel-EP' [=Festpreis] übertragen" &
    "."
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(353, 6)
        Me.tsm_EXAUS.CheckOnClick = True
        Me.tsm_EXAUS.Name = "tsm_EXAUS"
        Me.tsm_EXAUS.Size = New System.Drawing.Size(356, 22)
        Me.tsm_EXAUS.Text = "Positionsexplorer Ausschalten"
        Me.tsm_NAKT.CheckOnClick = True
        Me.tsm_NAKT.Name = "tsm_NAKT"
        Me.tsm_NAKT.Size = New System.Drawing.Size(356, 22)
        Me.tsm_NAKT.Text = "Nur Positionen der aktuellen Stufe anzeigen"
        Me.tsm_NUSTU.CheckOnClick = True
        Me.tsm_NUSTU.Name = "tsm_NUSTU"
        Me.tsm_NUSTU.Size = New System.Drawing.Size(356, 22)
        Me.tsm_NUSTU.Text = "Nur Stufen (Lose, Titel...) anzeigen"
        Me.tsm_NUSTU.ToolTipText = "Aktiviert: Es wird nur die Baumstruktur des LV's ohne Positionen angezeigt. Deakt" &
    "iviert: Es wird wieder alles angezeigt."
        Me.tsm_DYNDS.CheckOnClick = True
        Me.tsm_DYNDS.Name = "tsm_DYNDS"
        Me.tsm_DYNDS.Size = New System.Drawing.Size(356, 22)
        Me.tsm_DYNDS.Text = "Dynamische Aktualisierung der Baumstruktur"
        Me.tsm_DYNDS.ToolTipText = "Aktiviert: Die Anzeige der Baumstruktur erfolgt dynamisch (Achtung: Nur der Baums" &
    "truktur, nicht bei der Listanzeige!)."
        Me.ToolStripSeparator101.Name = "ToolStripSeparator101"
        Me.ToolStripSeparator101.Size = New System.Drawing.Size(353, 6)
        Me.tsm_EXPAND.CheckOnClick = True
        Me.tsm_EXPAND.Name = "tsm_EXPAND"
        Me.tsm_EXPAND.Size = New System.Drawing.Size(356, 22)
        Me.tsm_EXPAND.Text = "Positionsexplorer auf | zuklappen"
        Me.tsm_EXPAND.ToolTipText = "Aktiviert: Es werden alle Positionen auf einmal angezeigt."
        Me.tsm_KEIHT.CheckOnClick = True
        Me.tsm_KEIHT.Name = "tsm_KEIHT"
        Me.tsm_KEIHT.Size = New System.Drawing.Size(356, 22)
        Me.tsm_KEIHT.Text = "Hinweistextpositionen überlesen"
        Me.tsm_KEIHT.ToolTipText = "Aktiviert: In der List- oder Baumstrukturanzeige werden Hinweistextpositionen übe" &
    "rlesen."
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(353, 6)
        Me.tsm_POLI.CheckOnClick = True
        Me.tsm_POLI.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator65, Me.tsm_POLI_1, Me.tsm_POLI_2, Me.ToolStripSeparator67, Me.tscb_POLI, Me.ToolStripSeparator94, Me.ToolStripSeparator66})
        Me.tsm_POLI.Name = "tsm_POLI"
        Me.tsm_POLI.Size = New System.Drawing.Size(356, 22)
        Me.tsm_POLI.Text = "Anzeige LV als Liste"
        Me.tsm_POLI.ToolTipText = "Aktiviert: Das LV wird generell als Liste angezeigt."
        Me.ToolStripSeparator65.Name = "ToolStripSeparator65"
        Me.ToolStripSeparator65.Size = New System.Drawing.Size(264, 6)
        Me.tsm_POLI_1.CheckOnClick = True
        Me.tsm_POLI_1.Name = "tsm_POLI_1"
        Me.tsm_POLI_1.Size = New System.Drawing.Size(267, 22)
        Me.tsm_POLI_1.Text = "Nach Änderung die Anzeige +1 Zeile"
        Me.tsm_POLI_2.CheckOnClick = True
        Me.tsm_POLI_2.Name = "tsm_POLI_2"
        Me.tsm_POLI_2.Size = New System.Drawing.Size(267, 22)
        Me.tsm_POLI_2.Text = "Nach Änderung die Anzeige +2 Zeile"
        Me.ToolStripSeparator67.Name = "ToolStripSeparator67"
        Me.ToolStripSeparator67.Size = New System.Drawing.Size(264, 6)
        Me.tscb_POLI.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tscb_POLI.Items.AddRange(New Object() {"Beige", "Blau", "Dunkelrot", "Gelb", "Grün", "Rot", "Standard"})
        Me.tscb_POLI.Name = "tscb_POLI"
        Me.tscb_POLI.Size = New System.Drawing.Size(200, 21)
        Me.tscb_POLI.Sorted = True
        Me.tscb_POLI.Text = "LV"
        Me.tscb_POLI.ToolTipText = "Hintergrundfarbe der aktiven Position."
        '
        'ToolStripSeparator94
        '
        Me.ToolStripSeparator94.Name = "ToolStripSeparator94"
        Me.ToolStripSeparator94.Size = New System.Drawing.Size(264, 6)
        '
        'ToolStripSeparator66
        '
        Me.ToolStripSeparator66.Name = "ToolStripSeparator66"
        Me.ToolStripSeparator66.Size = New System.Drawing.Size(264, 6)
        Me.tsm_KABLT113.CheckOnClick = True
        Me.tsm_KABLT113.Name = "tsm_KABLT113"
        Me.tsm_KABLT113.Size = New System.Drawing.Size(356, 22)
        Me.tsm_KABLT113.Text = "Anzeige Langtext in eigener Maske"
        Me.tsm_KABLT113.ToolTipText = "Aktiviert: Der Langtext [RTF] wird in einer eigenen Maske angezeigt und verwalte" &
    "t wenn mit F1 der Langtext aktiviert wurde."
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(353, 6)
        Me.tsm_REF_ALL.CheckOnClick = True
        Me.tsm_REF_ALL.Name = "tsm_REF_ALL"
        Me.tsm_REF_ALL.Size = New System.Drawing.Size(356, 22)
        Me.tsm_REF_ALL.Text = "Referenzprojekte = Alle Projekte"
        Me.tsm_REF_ALL.ToolTipText = "Alle Projekte sind Referenzprojekte"
        Me.tsm_REF_AUS.CheckOnClick = True
        Me.tsm_REF_AUS.Name = "tsm_REF_AUS"
        Me.tsm_REF_AUS.Size = New System.Drawing.Size(356, 22)
        Me.tsm_REF_AUS.Text = "Referenzprojekte ausblenden"
        Me.tsm_REF_AUS.ToolTipText = "Aktiviert: Die Referenzprojekte zum Kopieren werden ausgeblendet."
        Me.tsm_REF_KT.CheckOnClick = True
        Me.tsm_REF_KT.Name = "tsm_REF_KT"
        Me.tsm_REF_KT.Size = New System.Drawing.Size(356, 22)
        Me.tsm_REF_KT.Text = "Vorhandene Kurztexte überschreiben"
        Me.tsm_REF_KT.ToolTipText = "Aktiviert: Beim Kopieren aus dem Referenzprojekt werden vorhandene Kurztexte in d" &
    "er Zielposition überschrieben."
        Me.tsm_TXANZ_HINWEIS.CheckOnClick = True
        Me.tsm_TXANZ_HINWEIS.Name = "tsm_TXANZ_HINWEIS"
        Me.tsm_TXANZ_HINWEIS.Size = New System.Drawing.Size(356, 22)
        Me.tsm_TXANZ_HINWEIS.Text = "Meldung, wenn Textbaustein in Zwischenablage"
        Me.tsm_TXANZ_HINWEIS.ToolTipText = "Aktiviert: Es wird eine Meldung ausgegeben, wenn der Textbaustein in der Zwische" &
    "nablage [Mausklick] gespeichert wurde."
        Me.tsm_REFKOP_HINWEIS.CheckOnClick = True
        Me.tsm_REFKOP_HINWEIS.Name = "tsm_REFKOP_HINWEIS"
        Me.tsm_REFKOP_HINWEIS.Size = New System.Drawing.Size(356, 22)
        Me.tsm_REFKOP_HINWEIS.Text = "Meldung, wenn aus dem Referenzprojekt kopiert wird"
        Me.tsm_REFKOP_HINWEIS.ToolTipText = "Aktiviert: Es wird eine Meldung ausgegeben, wenn der Textbaustein in der Zwische" &
    "nablage [Mausklick] gespeichert wurde."
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(353, 6)
        Me.tsm_OZANZ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator54, Me.tsm_OZANZ_LV, Me.tsm_OZANZ_EP, Me.ToolStripSeparator35})
        Me.tsm_OZANZ.Name = "tsm_OZANZ"
        Me.tsm_OZANZ.Size = New System.Drawing.Size(356, 22)
        Me.tsm_OZANZ.Text = "Zusatzfelder Positionsanzeige"
        Me.ToolStripSeparator54.Name = "ToolStripSeparator54"
        Me.ToolStripSeparator54.Size = New System.Drawing.Size(162, 6)
        Me.tsm_OZANZ_LV.CheckOnClick = True
        Me.tsm_OZANZ_LV.Name = "tsm_OZANZ_LV"
        Me.tsm_OZANZ_LV.Size = New System.Drawing.Size(165, 22)
        Me.tsm_OZANZ_LV.Text = "LV Menge"
        Me.tsm_OZANZ_EP.CheckOnClick = True
        Me.tsm_OZANZ_EP.Name = "tsm_OZANZ_EP"
        Me.tsm_OZANZ_EP.Size = New System.Drawing.Size(165, 22)
        Me.tsm_OZANZ_EP.Text = "EP [wie Angebot]"
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(162, 6)
        Me.ToolStripSeparator57.Name = "ToolStripSeparator57"
        Me.ToolStripSeparator57.Size = New System.Drawing.Size(353, 6)
        Me.tsm_SF_MENGE.CheckOnClick = True
        Me.tsm_SF_MENGE.Name = "tsm_SF_MENGE"
        Me.tsm_SF_MENGE.Size = New System.Drawing.Size(356, 22)
        Me.tsm_SF_MENGE.Text = "Eingabe Schnellfakturamenge"
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(353, 6)
        Me.tsm_KAL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator47, Me.tsm_215, Me.tsm_220, Me.ToolStripSeparator32})
        Me.tsm_KAL.Name = "tsm_KAL"
        Me.tsm_KAL.Size = New System.Drawing.Size(356, 22)
        Me.tsm_KAL.Text = "Kalkulationsvariante"
        Me.ToolStripSeparator47.Name = "ToolStripSeparator47"
        Me.ToolStripSeparator47.Size = New System.Drawing.Size(221, 6)
        Me.tsm_215.CheckOnClick = True
        Me.tsm_215.Name = "tsm_215"
        Me.tsm_215.Size = New System.Drawing.Size(224, 22)
        Me.tsm_215.Text = "215 Tabellarische Kalkulation"
        Me.tsm_220.CheckOnClick = True
        Me.tsm_220.Name = "tsm_220"
        Me.tsm_220.Size = New System.Drawing.Size(224, 22)
        Me.tsm_220.Text = "220 EKT Kalkulation"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(221, 6)
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(353, 6)
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator44, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator15, Me.tsm_QUER, Me.ToolStripSeparator87})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(356, 22)
        Me.tsm_EXART.Text = "Exportart"
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(188, 6)
        Me.tsm_EXART_EXCEL.CheckOnClick = True
        Me.tsm_EXART_EXCEL.Name = "tsm_EXART_EXCEL"
        Me.tsm_EXART_EXCEL.Size = New System.Drawing.Size(191, 22)
        Me.tsm_EXART_EXCEL.Text = "Excel"
        Me.tsm_EXART_PDF.CheckOnClick = True
        Me.tsm_EXART_PDF.Name = "tsm_EXART_PDF"
        Me.tsm_EXART_PDF.Size = New System.Drawing.Size(191, 22)
        Me.tsm_EXART_PDF.Text = "PDF"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(188, 6)
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(191, 22)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        Me.ToolStripSeparator87.Name = "ToolStripSeparator87"
        Me.ToolStripSeparator87.Size = New System.Drawing.Size(188, 6)
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator69, Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12, Me.ToolStripSeparator70})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(356, 22)
        Me.tsm_GRAD.Text = "Schriftgrad [Export]"
        '
        'ToolStripSeparator69
        '
        Me.ToolStripSeparator69.Name = "ToolStripSeparator69"
        Me.ToolStripSeparator69.Size = New System.Drawing.Size(123, 6)
        Me.tsm_08.CheckOnClick = True
        Me.tsm_08.Name = "tsm_08"
        Me.tsm_08.Size = New System.Drawing.Size(126, 22)
        Me.tsm_08.Text = "8 Punkte"
        Me.tsm_09.CheckOnClick = True
        Me.tsm_09.Name = "tsm_09"
        Me.tsm_09.Size = New System.Drawing.Size(126, 22)
        Me.tsm_09.Text = "9 Punkte"
        Me.tsm_10.CheckOnClick = True
        Me.tsm_10.Name = "tsm_10"
        Me.tsm_10.Size = New System.Drawing.Size(126, 22)
        Me.tsm_10.Text = "10 Punkte"
        Me.tsm_11.CheckOnClick = True
        Me.tsm_11.Name = "tsm_11"
        Me.tsm_11.Size = New System.Drawing.Size(126, 22)
        Me.tsm_11.Text = "11 Punkte"
        Me.tsm_12.CheckOnClick = True
        Me.tsm_12.Name = "tsm_12"
        Me.tsm_12.Size = New System.Drawing.Size(126, 22)
        Me.tsm_12.Text = "12 Punkte"
        '
        'ToolStripSeparator70
        '
        Me.ToolStripSeparator70.Name = "ToolStripSeparator70"
        Me.ToolStripSeparator70.Size = New System.Drawing.Size(123, 6)
        Me.tsm_SW.CheckOnClick = True
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_SW.Size = New System.Drawing.Size(356, 22)
        Me.tsm_SW.Text = "Schwarz/Weiß"
        Me.tsm_SW.ToolTipText = "Anzeige der Positionen schwarz/weiß z.B. für die Übergabe nach Excel"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(353, 6)
        Me.tsm_ME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator46, Me.tsm_ME_GR, Me.tsm_ME_KL, Me.tsm_ME_WE, Me.ToolStripSeparator45})
        Me.tsm_ME.Name = "tsm_ME"
        Me.tsm_ME.Size = New System.Drawing.Size(356, 22)
        Me.tsm_ME.Text = "Mengeneinheiten"
        '
        'ToolStripSeparator46
        '
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        Me.ToolStripSeparator46.Size = New System.Drawing.Size(206, 6)
        Me.tsm_ME_GR.CheckOnClick = True
        Me.tsm_ME_GR.Name = "tsm_ME_GR"
        Me.tsm_ME_GR.Size = New System.Drawing.Size(209, 22)
        Me.tsm_ME_GR.Text = "ME immer Großschreiben"
        Me.tsm_ME_KL.CheckOnClick = True
        Me.tsm_ME_KL.Name = "tsm_ME_KL"
        Me.tsm_ME_KL.Size = New System.Drawing.Size(209, 22)
        Me.tsm_ME_KL.Text = "ME immer Kleinschreiben"
        Me.tsm_ME_WE.CheckOnClick = True
        Me.tsm_ME_WE.Name = "tsm_ME_WE"
        Me.tsm_ME_WE.Size = New System.Drawing.Size(209, 22)
        Me.tsm_ME_WE.Text = "ME wie eingegeben"
        Me.tsm_ME_WE.ToolTipText = "Die Mengeneinheit wird genauso gespeichert, wie sie eingegeben wurde (Groß-bzw. " &
    "Kleinschreibung)."
        '
        'ToolStripSeparator45
        '
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        Me.ToolStripSeparator45.Size = New System.Drawing.Size(206, 6)
        '
        'ToolStripSeparator86
        '
        Me.ToolStripSeparator86.Name = "ToolStripSeparator86"
        Me.ToolStripSeparator86.Size = New System.Drawing.Size(353, 6)
        Me.tsm_GEWERK.CheckOnClick = True
        Me.tsm_GEWERK.Name = "tsm_GEWERK"
        Me.tsm_GEWERK.Size = New System.Drawing.Size(356, 22)
        Me.tsm_GEWERK.Text = "Gewerkesortierung nach Bezeichnung"
        Me.tsm_GEWERK.ToolTipText = "Aktiviert: Die Gewerke werden aufsteigend nach Bezeichnung angezeigt. Deaktivier" &
    "t: Nach Gewerkenummer.."
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(356, 22)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        Me.tsm_SCHRITT.CheckOnClick = True
        Me.tsm_SCHRITT.Name = "tsm_SCHRITT"
        Me.tsm_SCHRITT.Size = New System.Drawing.Size(356, 22)
        Me.tsm_SCHRITT.Text = "Schrittweite immer '0'"
        Me.tsm_SCHRITT.ToolTipText = "Aktiviert: Die Schrittweite zum Hochzählen der Positionsnummer wird beim Program" &
    "mstart auf '0' gesetzt."
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(356, 22)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        Me.tsm_TON.CheckOnClick = True
        Me.tsm_TON.Name = "tsm_TON"
        Me.tsm_TON.Size = New System.Drawing.Size(356, 22)
        Me.tsm_TON.Text = "Programmendeton"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(353, 6)
        Me.tsm_RTF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator104, Me.tsm_RTF_ARIAL, Me.tsm_RTF_COURIER, Me.tsm_RTF_XX, Me.ToolStripSeparator105})
        Me.tsm_RTF.Name = "tsm_RTF"
        Me.tsm_RTF.Size = New System.Drawing.Size(356, 22)
        Me.tsm_RTF.Text = "RTF Einstellung [Textverarbeitung]"
        Me.tsm_RTF.ToolTipText = "Einstellung der 'RTF Langtexte' bei Neuanlage einer Position"
        '
        'ToolStripSeparator104
        '
        Me.ToolStripSeparator104.Name = "ToolStripSeparator104"
        Me.ToolStripSeparator104.Size = New System.Drawing.Size(161, 6)
        Me.tsm_RTF_ARIAL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator106, Me.tsm_RTF_ARIAL_09, Me.tsm_RTF_ARIAL_10, Me.tsm_RTF_ARIAL_11, Me.tsm_RTF_ARIAL_12, Me.ToolStripSeparator107})
        Me.tsm_RTF_ARIAL.Name = "tsm_RTF_ARIAL"
        Me.tsm_RTF_ARIAL.Size = New System.Drawing.Size(164, 22)
        Me.tsm_RTF_ARIAL.Text = "Arial"
        '
        'ToolStripSeparator106
        '
        Me.ToolStripSeparator106.Name = "ToolStripSeparator106"
        Me.ToolStripSeparator106.Size = New System.Drawing.Size(104, 6)
        Me.tsm_RTF_ARIAL_09.CheckOnClick = True
        Me.tsm_RTF_ARIAL_09.Name = "tsm_RTF_ARIAL_09"
        Me.tsm_RTF_ARIAL_09.Size = New System.Drawing.Size(107, 22)
        Me.tsm_RTF_ARIAL_09.Text = "09 CPI"
        Me.tsm_RTF_ARIAL_10.CheckOnClick = True
        Me.tsm_RTF_ARIAL_10.Name = "tsm_RTF_ARIAL_10"
        Me.tsm_RTF_ARIAL_10.Size = New System.Drawing.Size(107, 22)
        Me.tsm_RTF_ARIAL_10.Text = "10 CPI"
        Me.tsm_RTF_ARIAL_11.CheckOnClick = True
        Me.tsm_RTF_ARIAL_11.Name = "tsm_RTF_ARIAL_11"
        Me.tsm_RTF_ARIAL_11.Size = New System.Drawing.Size(107, 22)
        Me.tsm_RTF_ARIAL_11.Text = "11 CPI"
        Me.tsm_RTF_ARIAL_12.CheckOnClick = True
        Me.tsm_RTF_ARIAL_12.Name = "tsm_RTF_ARIAL_12"
        Me.tsm_RTF_ARIAL_12.Size = New System.Drawing.Size(107, 22)
        Me.tsm_RTF_ARIAL_12.Text = "12 CPI"
        '
        'ToolStripSeparator107
        '
        Me.ToolStripSeparator107.Name = "ToolStripSeparator107"
        Me.ToolStripSeparator107.Size = New System.Drawing.Size(104, 6)
        Me.tsm_RTF_COURIER.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator108, Me.tsm_RTF_COURIER_09, Me.tsm_RTF_COURIER_10, Me.tsm_RTF_COURIER_11, Me.tsm_RTF_COURIER_12, Me.ToolStripSeparator109})
        Me.tsm_RTF_COURIER.Name = "tsm_RTF_COURIER"
        Me.tsm_RTF_COURIER.Size = New System.Drawing.Size(164, 22)
        Me.tsm_RTF_COURIER.Text = "Courier New"
        '
        'ToolStripSeparator108
        '
        Me.ToolStripSeparator108.Name = "ToolStripSeparator108"
        Me.ToolStripSeparator108.Size = New System.Drawing.Size(104, 6)
        Me.tsm_RTF_COURIER_09.CheckOnClick = True
        Me.tsm_RTF_COURIER_09.Name = "tsm_RTF_COURIER_09"
        Me.tsm_RTF_COURIER_09.Size = New System.Drawing.Size(107, 22)
        Me.tsm_RTF_COURIER_09.Text = "09 CPI"
        Me.tsm_RTF_COURIER_10.CheckOnClick = True
        Me.tsm_RTF_COURIER_10.Name = "tsm_RTF_COURIER_10"
        Me.tsm_RTF_COURIER_10.Size = New System.Drawing.Size(107, 22)
        Me.tsm_RTF_COURIER_10.Text = "10 CPI"
        Me.tsm_RTF_COURIER_11.CheckOnClick = True
        Me.tsm_RTF_COURIER_11.Name = "tsm_RTF_COURIER_11"
        Me.tsm_RTF_COURIER_11.Size = New System.Drawing.Size(107, 22)
        Me.tsm_RTF_COURIER_11.Text = "11 CPI"
        Me.tsm_RTF_COURIER_12.CheckOnClick = True
        Me.tsm_RTF_COURIER_12.Name = "tsm_RTF_COURIER_12"
        Me.tsm_RTF_COURIER_12.Size = New System.Drawing.Size(107, 22)
        Me.tsm_RTF_COURIER_12.Text = "12 CPI"
        '
        'ToolStripSeparator109
        '
        Me.ToolStripSeparator109.Name = "ToolStripSeparator109"
        Me.ToolStripSeparator109.Size = New System.Drawing.Size(104, 6)
        Me.tsm_RTF_XX.CheckOnClick = True
        Me.tsm_RTF_XX.Name = "tsm_RTF_XX"
        Me.tsm_RTF_XX.Size = New System.Drawing.Size(164, 22)
        Me.tsm_RTF_XX.Text = "Keine Einstellung"
        '
        'ToolStripSeparator105
        '
        Me.ToolStripSeparator105.Name = "ToolStripSeparator105"
        Me.ToolStripSeparator105.Size = New System.Drawing.Size(161, 6)
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(353, 6)
        Me.tsm_TRACE.CheckOnClick = True
        Me.tsm_TRACE.Name = "tsm_TRACE"
        Me.tsm_TRACE.Size = New System.Drawing.Size(356, 22)
        Me.tsm_TRACE.Text = "Trace Ein|Aus"
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator16, Me.tsm_FAVI, Me.ToolStripSeparator6})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(24, 20)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(141, 22)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(138, 6)
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(141, 22)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(138, 6)
        Me.cmnAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoeschen})
        Me.cmnAnzeige.Name = "cmnAnzeige"
        Me.cmnAnzeige.Size = New System.Drawing.Size(140, 26)
        '
        'tsmiLoeschen
        '
        Me.tsmiLoeschen.Name = "tsmiLoeschen"
        Me.tsmiLoeschen.Size = New System.Drawing.Size(139, 22)
        Me.tsmiLoeschen.Text = "Satz löschen"
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'ROANZ
        '
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ROANZ.DisplayLayout.Appearance = Appearance21
        Me.ROANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ROANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.BorderColor = System.Drawing.SystemColors.Window
        Me.ROANZ.DisplayLayout.GroupByBox.Appearance = Appearance1
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ROANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance2
        Me.ROANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance3.BackColor2 = System.Drawing.SystemColors.Control
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ROANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance3
        Me.ROANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.ROANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ROANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance4
        Appearance5.BackColor = System.Drawing.SystemColors.Highlight
        Appearance5.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ROANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance5
        Me.ROANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ROANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Me.ROANZ.DisplayLayout.Override.CardAreaAppearance = Appearance6
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ROANZ.DisplayLayout.Override.CellAppearance = Appearance7
        Me.ROANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
    End Sub

End Class
