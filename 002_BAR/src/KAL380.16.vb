' Prints invoices chosen in the grid RKANZ as paper, PDF, e-mail or e-invoice output. The form
' checks the output options, marks which rows to print, and then hands control to L_ABLAUF. It
' sets up its state in the constructor, loads it through L_START, and saves it through L_SETZE_VG
' when the form closes. The keys F5, F7/Escape and F8 are routed to buttons of the same name. F5
' runs L_ABLAUF with LLDesignerAufrufen set to True and F8 runs it with the flag False, so the
' same flow either opens the designer or prints.
Imports GL
Imports GL.iBSVariable

Partial Public Class KAL380
  Inherits CYLARIA.ENTW.iBS.iBSForm

  ''' <summary>
  ''' Every field gets its start value before InitializeComponent, so tables and adapters already
  ''' exist when control events fire during that call. StartMerker starts True for the first-paint
  ''' logic in KAL380_Paint, and AktuelleKopfzeile starts at -1, which is below any row index.
  ''' </summary>
  Public Sub New()
    Me_Text = "380 Druck Rechnung [01.05.2024]"
    AppVar = New AppVariable()
    AppFarbe = New AppFarben()
    cnnPGMDBIBS = New System.Data.Odbc.OdbcConnection()
    cnnPGMKAIBS = New System.Data.Odbc.OdbcConnection()
    x_pos = 0
    y_pos = 0
    daGLFIRMA = New System.Data.Odbc.OdbcDataAdapter()
    dtGLFIRMA = New DataTable()
    daGLADBEM = New System.Data.Odbc.OdbcDataAdapter()
    dtGLADBEM = New DataTable()
    daFISTAMM = New System.Data.Odbc.OdbcDataAdapter()
    dtFISTAMM = New DataTable()
    daFIPERSLAST = New System.Data.Odbc.OdbcDataAdapter()
    dtFIPERSLAST = New DataTable()
    daFIPERS = New System.Data.Odbc.OdbcDataAdapter()
    dtFIPERS = New DataTable()
    daFIBANK = New System.Data.Odbc.OdbcDataAdapter()
    dtFIBANK = New DataTable()
    daGLSL_UST = New System.Data.Odbc.OdbcDataAdapter()
    dtGLSL_UST = New DataTable()
    daGLZB = New System.Data.Odbc.OdbcDataAdapter()
    dtGLZB = New DataTable()
    daBBKSTK = New System.Data.Odbc.OdbcDataAdapter()
    dtBBKSTK = New DataTable()
    daBBTEXTE = New System.Data.Odbc.OdbcDataAdapter()
    dtBBTEXTE = New DataTable()
    glzb_text = ""
    glzb_tag1 = 0
    glzb_tag2 = 0
    glzb_tag3 = 0
    glzb_pro1 = 0D
    glzb_pro2 = 0D
    glzb_pro3 = 0D
    glzb_erg1 = 0D
    glzb_erg2 = 0D
    glzb_erg3 = 0D
    daKAVOR = New System.Data.Odbc.OdbcDataAdapter()
    dtKAVOR = New DataTable()
    daKASBKR = New System.Data.Odbc.OdbcDataAdapter()
    dtKASBKR = New DataTable()
    cbKASBKR = New System.Data.Odbc.OdbcCommandBuilder()
    daKABRKO = New System.Data.Odbc.OdbcDataAdapter()
    dtKABRKO = New DataTable()
    cbKABRKO = New System.Data.Odbc.OdbcCommandBuilder()
    daKABRKB = New System.Data.Odbc.OdbcDataAdapter()
    dtKABRKB = New DataTable()
    daKABRDA = New System.Data.Odbc.OdbcDataAdapter()
    dtKABRDA = New DataTable()
    cbKABRDA = New System.Data.Odbc.OdbcCommandBuilder()
    daKABPRO = New System.Data.Odbc.OdbcDataAdapter()
    dtKABPRO = New DataTable()
    daKABPRZ = New System.Data.Odbc.OdbcDataAdapter()
    dtKABPRZ = New DataTable()
    daKABPRN = New System.Data.Odbc.OdbcDataAdapter()
    dtKABPRN = New DataTable()
    dtKABPRA = New DataTable()
    daKABPRA = New System.Data.Odbc.OdbcDataAdapter()
    daKABPOS = New System.Data.Odbc.OdbcDataAdapter()
    dtKABPOS = New DataTable()
    dtRKO = New DataTable()
    dtPROTO = New DataTable()
    ' drPROTO is created from this first dtPROTO, which has no columns; the table that F8_Click
    ' builds for e-mail output is a new instance.
    drPROTO = dtPROTO.NewRow()
    P_TRE = True
    StartMerker = True
    gpn = 0D
    gpb = 0D
    ' Both VAT rates default to 19, and mwst_drau holds the matching display text in German
    ' decimal-comma form.
    mwst_satz = 19D
    mwst_satz_rko = 19D
    mwst_drau = "19,00 %"
    AktuelleKopfzeile = -1
    nachlass = 0D
    ichbinzugange = False
    empfängerbank_bez__ = ""
    empfängerbank_ort__ = ""
    empfängerbank_iban_ = ""
    empfängerbank_swift = ""
    ab_kname = ""
    ab_name1 = ""
    ab_name2 = ""
    ab_str = ""
    ab_lkz = ""
    ab_plz = ""
    ab_ort = ""
    ab_komplett = ""
    ab_ust_id = ""
    ab_plz__ = ""
    ab_tel__ = ""
    ab_fax__ = ""
    ab_mail_ = ""
    ab_glaeubiger_id = ""
    ab_ust_ident = ""
    ag_adresse = ""
    ag_kundennummer = ""
    ag_anrede = ""
    ag_name1 = ""
    ag_name2 = ""
    ag_name3 = ""
    ag_name4 = ""
    ag_str = ""
    ag_lkz = ""
    ag_plz = ""
    ag_ort = ""
    ag_fax = ""
    ag_tel = ""
    ag_mail = ""
    ag_mandatsreferenz = ""
    pl_adresse = ""
    pl_anrede = ""
    pl_name1 = ""
    pl_name2 = ""
    pl_name3 = ""
    pl_name4 = ""
    pl_str = ""
    pl_lkz = ""
    pl_plz = ""
    pl_ort = ""
    rko_kz__ = ""
    rko_kost = ""
    rko_sako = ""
    rko_btr1 = ""
    rko_rtf1 = ""
    rko_btr2 = ""
    rko_btr3 = ""
    rko_btr4 = ""
    rko_btr5 = ""
    rko_btr6 = ""
    rko_btr7 = ""
    rko_btr8 = ""
    rko_prnr = ""
    rko_bl_name = ""
    rko_bl_tele = ""
    rko_bl_mail = ""
    rko_bl_fax = ""
    P13_T = ""
    P14_T = ""
    ART_N = ""
    ART_A = ""
    ART_T = ""
    ART_S = ""
    ART_G = ""
    ART_O = ""
    ART_W = ""
    ANG_T = ""
    ART_K = ""
    ART_B = ""
    ART_L = ""
    LLDRUCK = New DataSet()
    LLDesignerAufrufen = False
    AktDatumZeit = Date.MinValue
    drucken_aktiv = False
    verteiler_nr = 0
    TEZEI = "#"
    dtRKOPF = New DataTable()
    dtRPOSI = New DataTable()
    dtSTEXT = New DataTable()
    dtUSSUM = New DataTable()
    kabrk300_anzeige = True
    Pfadname_Briefbogen = ""
    SummeAllerRechnungen = 0D
    AnzahlAllerRechnungen = 0
    SBX = New System.Text.StringBuilder()
    Barcode = ""
    alo = Nothing
    ZUG = Nothing
    ZUGFeRD_Netto = 0D
    ZUGFeRD_Mwst = 0D
    ZUGFeRD_Brutto = 0D
    ZUGFeRD_Erhalten = 0D
    ZUGFeRD_Nachlass = 0D
    ZUGFeRD_Anforderung = 0D
    ZUGFeRD_LfdNr = 0
    ' ZUGFeRD_OK stays True unless L_ZUGFeRD_Prüfen clears it, and F8_Click stops printing when it
    ' is False.
    ZUGFeRD_OK = True
    dtBESU = New DataTable()
    dtXRechnung_K = New DataTable()
    drXRechnung_K = dtXRechnung_K.NewRow()
    dtXRechnung_D = New DataTable()
    drXRechnung_D = dtXRechnung_D.NewRow()
    XRechnung_OK = True
    XRechnung_NR = 0
    RKANZ_AG01 = ""
    XR_Leitweg_ID = ""
    XR_Bestellnummer = ""
    XR_Vertragsnummer = ""
    XR_Vertragvom = ""
    XR_Ansprechpartner = ""
    XR_Telefon = ""
    XR_eMail = ""
    XR_Ansprechpartner_AG = ""
    XR_Telefon_AG = ""
    XR_eMail_AG = ""
    XR_GP = 0D
    XR_Netto = 0D
    InitializeComponent()
  End Sub

  ''' <summary>
  ''' Shows a closing summary only after at least one invoice was counted, and then always closes
  ''' the form.
  ''' </summary>
  Private Sub L_ENDE()
    If AnzahlAllerRechnungen > 0 Then
      ' And binds tighter than Or, so this reads (RESUM checked And sum > 0 And count > 1) Or
      ' CB_PDF_1 checked; with CB_PDF_1 checked, even a single invoice brings up the summary.
      If tsm_RESUM.Checked And SummeAllerRechnungen > 0 And AnzahlAllerRechnungen > 1 Or CB_PDF_1.Checked Then
        ' The number is formatted with the current culture's separators, so 1234.5 shows as
        ' 1.234,50 under a German culture and as 1,234.50 under an English one.
        PutItemID(ASKText, "T0", "Nettosumme aller '" & AnzahlAllerRechnungen & "' Rechnungen|Angebote: " & SummeAllerRechnungen.ToString("###,###,##0.00") & " €")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "OK und Verzeichnis öffnen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        ASK()
        ' DollarStatus gives the pressed button counting from 1, so 2 is B1, "OK und Verzeichnis
        ' öffnen".
        If DollarStatus = 2 Then
          Dim verzeichnis As New System.Diagnostics.Process
          Try
            If CB_BA.Checked Then
              ' The folder opened is the Bauakte path when that output is active, otherwise
              ' TMPDIR; errors from starting it are caught, and the form still closes.
              verzeichnis.StartInfo.FileName = BAUAKTE
            Else
              verzeichnis.StartInfo.FileName = TMPDIR
            End If
            verzeichnis.Start()
          Catch ex As Exception
          End Try
        End If
      End If
    End If
    MyBase.Close()
  End Sub

  Private Sub KAL380_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
    ' While range entry is active, every paint puts focus on RNR_VON, and B_NEU is not clicked
    ' from here.
    If tsm_RNRVON.Checked Then
      RNR_VON.Focus()
    Else
      If Not StartMerker OrElse ichbinzugange Then
        RKANZ.Focus()
      Else
        ' Paint fires often. StartMerker makes sure B_NEU runs only on the first paint, while
        ' focus is set again on every paint; a paint while B_NEU loads (ichbinzugange) clicks
        ' nothing.
        StartMerker = False
        B_NEU.PerformClick()
        RKANZ.Focus()
      End If
    End If
  End Sub

  Private Sub KAL380_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
    ' L_START runs before translation, so controls it creates or fills are translated too.
    L_START()
    GL.iBSTranslate.iBSTranslateControl(Me)
  End Sub

  Private Sub KAL380_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
    ' After the optional sound, the F7 flash gives visible feedback; L_SETZE_VG runs before
    ' Dispose, while the controls still exist, and the two ODBC connections are closed last.
    If tsm_TON.Checked Then KASOUT.SOUND(TonProgrammEnde, 1000)
    F7.BackColor = BAR_Global.F7Farbe : Me.Refresh() : Threading.Thread.Sleep(100) : F7.BackColor = BAR_Global.F7_FARBE_H
    L_SETZE_VG()
    MyBase.Dispose()
    cnnPGMDBIBS.Close()
    cnnPGMKAIBS.Close()
  End Sub

  Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
    ' The function keys and Escape are consumed (True) after focusing and clicking the matching
    ' button, so the focused control never sees them.
    Select Case keyData
      ' Control and End match but do nothing, so they fall through to the base handling.
      Case Keys.Control
      Case Keys.F5
        F5.Focus() : F5.PerformClick()
        Return True
      Case Keys.F7, Keys.Escape
        F7.Focus() : F7.PerformClick()
        Return True
      Case Keys.F8
        F8.Focus() : F8.PerformClick()
        Return True
      Case Keys.End
    End Select
    Return MyBase.ProcessDialogKey(keyData)
  End Function

  Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
    If keyData = Keys.Return Then
      ' A Return carrying the one LParam value checked here becomes a Tab and moves focus on;
      ' every other Return goes to the base handling.
      If CInt(msg.LParam) = 20080415 Then
        SendKeys.Send("{TAB}")
        Return True
      End If
    End If
    Return MyBase.ProcessCmdKey(msg, keyData)
  End Function

  Private Sub B_BA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles B_BA.Click
    '>> Bauakte wählen:
    ASKText = ""
    ' With no Bauakte yet, the dialog starts at the desktop; otherwise it preselects the current
    ' folder.
    If BAUAKTE = "" Then
      FBD.RootFolder = Environment.SpecialFolder.Desktop
    Else
      FBD.SelectedPath = BAUAKTE
    End If
    ' BAUAKTE changes only on OK, and the button text always mirrors it, empty if none was chosen.
    If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then BAUAKTE = FBD.SelectedPath
    B_BA.Text = BAUAKTE
  End Sub
  Private Sub F5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F5.Click
    '>> Parameter der Kontrollliste direkt im Designer anpassen.
    LLDesignerAufrufen = True
    Dim ucBF5 As Color = F5.BackColor
    F5.BackColor = F8Farbe
    Me.Refresh() : Threading.Thread.Sleep(100)
    F5.BackColor = ucBF5
    Try
      ' The template name is the text before the first "-->" in the dropdown value, so
      ' "RECH01-->Standard" gives RECH01.LST.
      Dim sA() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
      Dim neueLLDatei As New GL.LLKommentar
      Dim neuerString As String = ""
      Dim datum As String = Date.Now
      ' The stamp takes the first 10 characters of the current time string as the date and 5
      ' characters from position 11 as hours:minutes, for a format such as dd.MM.yyyy HH:mm:ss.
      ' Any failure while writing is caught, and L_ABLAUF still runs.
      neueLLDatei.SchreibeKommentar(DRUCKVORLAGEN & "\" & sA(0) & ".LST", GLDLLVar.LL_LicensingInfo, "[" & AppVar.BENUTZER & " · " & datum.Substring(0, 10) & " · " & datum.Substring(11, 5) & "]", neuerString)
    Catch ex As Exception
    End Try
    L_ABLAUF()
  End Sub
  Private Sub F7_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles F7.Click
    '>> ENDE
    F7.BackColor = BAR_Global.F7Farbe : Me.Refresh() : Threading.Thread.Sleep(100) : F7.BackColor = BAR_Global.F7_FARBE_H
    ' While printing is flagged active, F7 only clears the flag; only a press with the flag clear
    ' ends the form through L_ENDE.
    If drucken_aktiv Then
      drucken_aktiv = False : F7.BackColor = BAR_Global.F7_FARBE_H
    Else
      L_ENDE()
    End If
  End Sub
  Private Sub F8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F8.Click
    '>> Druck starten.
    F8.BackColor = BAR_Global.F8Farbe : Me.Refresh() : Threading.Thread.Sleep(100) : F8.BackColor = BAR_Global.F8_FARBE_H
    ' E-invoice output turns the Bauakte off before validating and forces tsm_ORG on. Because
    ' CB_BA is now False, a checked CB_EMAIL then fails the check below, so e-invoice and e-mail
    ' output can't be combined.
    If CB_ZUG.Checked Or CB_XRECHNUNG.Checked Then
      CB_BA.Checked = False
      L_ZUGFeRD_Prüfen()
      If ZUGFeRD_OK = False Then Exit Sub
      tsm_ORG.Checked = True
    End If
    ' The checks run in this order: the Bauakte needs PDF, and e-mail needs the Bauakte; each
    ' failure shows a message, focuses the option to change and stops.
    If CB_BA.Checked And CB_PDF.Checked = False Then
      ASKText = ""
      PutItemID(ASKText, "T0", "Die Übergabe in die 'Bauakte' ist aktiviert.")
      PutItemID(ASKText, "T1", "Für diese Übernahme muß die Ausgabe 'PDF' aktiviert sein!")
      PutItemID(ASKText, "T2", "")
      PutItemID(ASKText, "T3", "")
      PutItemID(ASKText, "T4", "")
      PutItemID(ASKText, "T5", "")
      PutItemID(ASKText, "B0", "OK")
      PutItemID(ASKText, "B1", "")
      PutItemID(ASKText, "B2", "")
      PutItemID(ASKText, "B3", "")
      PutItemID(ASKText, "B4", "")
      PutItemID(ASKText, "B5", "")
      PutItemID(ASKText, "BI", "I")
      DollarStatus = 0
      ASK()
      CB_PDF.Focus()
      Exit Sub
    ElseIf CB_EMAIL.Checked And CB_BA.Checked = False Then
      ASKText = ""
      PutItemID(ASKText, "T0", "Für den Rechnungsversand per 'OUTLOOK' muß die Bauakte aktiviert werden!")
      PutItemID(ASKText, "T1", "")
      PutItemID(ASKText, "T2", "")
      PutItemID(ASKText, "T3", "")
      PutItemID(ASKText, "T4", "")
      PutItemID(ASKText, "T5", "")
      PutItemID(ASKText, "B0", "OK")
      PutItemID(ASKText, "B1", "")
      PutItemID(ASKText, "B2", "")
      PutItemID(ASKText, "B3", "")
      PutItemID(ASKText, "B4", "")
      PutItemID(ASKText, "B5", "")
      PutItemID(ASKText, "BI", "I")
      DollarStatus = 0
      ASK()
      CB_BA.Focus()
      Exit Sub
    ElseIf CB_EMAIL.Checked Then
      ' E-mail output starts a fresh protocol table with a single TEXT column.
      dtPROTO = New DataTable("PROTO")
      dtPROTO.Columns.Add("TEXT", GetType(String))
    End If

    ' For the one user name checked here, printing several rows first asks for confirmation; only
    ' OK (DollarStatus 1) continues.
    If AppVar.BENUTZER = "xy" And RKANZ.Rows.Count > 1 Then
      ASKText = ""
      PutItemID(ASKText, "T0", "Sortierung angepasst?")
      PutItemID(ASKText, "T1", "")
      PutItemID(ASKText, "T2", "[Von Oben nach Unten!]")
      PutItemID(ASKText, "T3", "")
      PutItemID(ASKText, "T4", "")
      PutItemID(ASKText, "T5", "")
      PutItemID(ASKText, "B0", "OK")
      PutItemID(ASKText, "B1", "Abbruch")
      PutItemID(ASKText, "B2", "")
      PutItemID(ASKText, "B3", "")
      PutItemID(ASKText, "B4", "")
      PutItemID(ASKText, "B5", "")
      PutItemID(ASKText, "BI", "?")
      DollarStatus = 0
      ASK()
      If DollarStatus = 1 Then
      Else
        Exit Sub
      End If
    End If

    ' With both range fields empty, the rows already marked in DRUK are printed unchanged.
    If iBSStr(RNR_VON.Value).Trim = "" And iBSStr(RNR_BIS.Value).Trim = "" Then
      '>> Einfach alle Drucken...
    Else
      If RNR_VON.Value > RNR_BIS.Value Then
        '>> Wert.
        ASKText = ""
        PutItemID(ASKText, "T0", "Der Von-Wert ist größer als der Bis-Wert!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()
        RNR_BIS.Focus()
        Exit Sub
      Else '>> 22-11-15 Gezieltes Drucken einiger Rechnungen... 
        '          Genau die RENR sammeln und als DRUK setzen, die Abfrage wird danach gesetzt...
        For i% = 0 To RKANZ.Rows.Count - 1
          ' The range is inclusive, so VON 100 and BIS 105 mark RENR 100 through 105. Marks
          ' outside the range are not cleared, and each matching row is activated and scrolled
          ' into view.
          If RKANZ.Rows(i%).Cells("RENR").Value >= RNR_VON.Value And RKANZ.Rows(i%).Cells("RENR").Value <= RNR_BIS.Value Then
            RKANZ.Rows(i%).Cells("DRUK").Value = True
            RKANZ.Rows(i%).Activated = True : RKANZ.ActiveRowScrollRegion.ScrollRowIntoView(RKANZ.ActiveRow)
          End If
        Next
      End If
    End If
    ' For this customer key, PDF output allows exactly one marked row; the rows are counted and
    ' printing stops above one.
    If GLDLLVar.KundenKuerzel = "SOLDEVEL" And CB_PDF.Checked = True Then
      Dim anz_pdfd As Integer = 0
      For i% = 0 To RKANZ.Rows.Count - 1
        If RKANZ.Rows(i%).Cells("DRUK").Value = True Then
          anz_pdfd += 1
        End If
      Next i%
      If anz_pdfd > 1 Then
        ASKText = ""
        PutItemID(ASKText, "T0", "Sie haben mehr als eine Rechnung zum Drucken aktiviert!")
        PutItemID(ASKText, "T1", "Wegen der ELO Übergabe ist dieses aber nur für genau 'eine' Rechnung möglich!")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()
        Exit Sub
      End If
    End If
    ' The flag is reset here because a right-click on F8 may have left it True.
    LLDesignerAufrufen = False
    L_ABLAUF()
  End Sub
  Private Sub F8_MouseDown(sender As Object, e As MouseEventArgs) Handles F8.MouseDown
    Select Case e.Button
      ' A right-click opens the designer through F5.
      Case MouseButtons.Right
        ' F5 is enabled only with the designer right, as in L_START: PerformClick does nothing
        ' on a disabled button.
        F5.Enabled = AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner : LLDesignerAufrufen = True : F5.PerformClick()
        Exit Sub
      ' A left button falls through to the print call below, and any other button does nothing.
      Case MouseButtons.Left
      Case Else
        Exit Sub
    End Select
    LLDesignerAufrufen = False : F8.PerformClick()
  End Sub

  '>> Neues Verfahren seit WIN7 --> DRUVOR_KOM auswerten.
  Private Sub DRUVOR_KOM_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DRUVOR_KOM.Enter
    ' The template dropdown is hidden, and the comment field moves to its left edge and takes over
    ' its width for editing.
    DD_DV.Hide()
    DRUVOR_KOM.Location = New Point(DD_DV.Location.X, DRUVOR_KOM.Location.Y)
    DRUVOR_KOM.Width = DD_DV.Width + DRUVOR_KOM.Width
    LB_Druckvorlagen.Text = "Kommentar zu der aktuellen Druckvorlage"
    DRUVOR_KOM.Appearance.ForeColor = FARBE_AKT_V : DRUVOR_KOM.Appearance.BackColor = FARBE_AKT_H
    iBS_SetStatusText("Zusatzkommentar für diese Druckvorlage eingeben, dann mit 'Enter' auslösen.")
    Me.Refresh()
  End Sub
  Private Sub DRUVOR_KOM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DRUVOR_KOM.KeyDown
    Select Case e.KeyValue
      ' The key codes for Up (38), Down (40) and Enter (13) move focus to F8; Left, Right,
      ' PageDown, Home and End are caught and ignored.
      Case 38
        F8.Focus()
      Case 40
        F8.Focus()
      Case 39
      Case 37
      Case 34
      Case 36
      Case 13
        F8.Focus()
      Case 35
    End Select
  End Sub

End Class
