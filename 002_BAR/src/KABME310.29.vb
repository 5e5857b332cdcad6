' Backs the quantity-determination screen of this form class: it holds the ODBC connections,
' adapters and data tables the form works with, many form-level flags and counters, and the
' handlers for the F7 and F8 keys and several toolbar and menu items. F8 first handles a pending
' short-text edit. Otherwise it checks that an address and a sheet exist and that the active BLANZ
' row is neither deactivated nor locked, then hands the entry to L_ME_OK or L_ME_REB and may
' pre-fill the last formula. F7 steps back one level: it closes the SUEIN input, aborts a running
' entry, or closes the form. Ten menu items under tsm_AUFMIT behave as a one-of-many choice, and
' F8 reads one of them to decide where focus goes next.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics
Imports GL
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System
Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '   Mengenermittlung (Stammblatt)

#Region "Deklarationsteil"
#Region "Formular- und Klassendeklarationen"
    Public Me_Text As String = "310 Mengenermittlung [20.06.2024]"
    ' Verwendet Blatt ? - Grafik ? - Aus ?

#End Region

    '[Leistungsauszug retten]

#Region "Formularklassen- und Modulklassendeklarationen"
    Public AppVar As New BAR.AppVariable
    ' Instanz von Klasse AppVariable.
    Public AppFarbe As New BAR.AppFarben
    ' Instanz von Klasse AppFarben.
#End Region

#Region "DB2-Datenbankverbindungsvariablen"
    ''' <summary>
    ''' Both connections are created closed. OdbcDataAdapter.Fill opens a closed connection itself
    ''' and closes it again afterwards, but a command executed directly needs the connection opened
    ''' first.
    ''' </summary>
    Public cnnPGMDBIBS As New System.Data.Odbc.OdbcConnection
    ' DB2-Standard-Datenbankverbindung iBS (z.B. KART etc.).
    Public cnnPGMKAIBS As New System.Data.Odbc.OdbcConnection
    ' DB2-Predefined-Datenbankverbindung Material (iBSDBTEMP DB2).
#End Region

#Region "DB2-Datenadapterdeklarationen"
    Public daGLME As New System.Data.Odbc.OdbcDataAdapter
    ' Mengenermittlung
#End Region

#Region "DB2-Datentabellendeklarationen"
    Public dtGLME As New System.Data.DataTable
    ' Mengenermittlung
#End Region

#Region "DB2-Datenadapterdeklarationen"
    Public daKAVOR As New System.Data.Odbc.OdbcDataAdapter
    Public daKABMEK As New System.Data.Odbc.OdbcDataAdapter
    ' Mengenermittlung Kopfdaten
    Public daKASFIT As New System.Data.Odbc.OdbcDataAdapter
    ' Adress-Positionen
    Public daKASFOR As New System.Data.Odbc.OdbcDataAdapter
    ' Adress-Positionen
#End Region

#Region "DB2-Datentabellendeklarationen"
    Public dtKAVOR As New System.Data.DataTable
    Public dtKASFIT As New System.Data.DataTable
    ' Adress-Positionen
    Public dtKASFOR As New System.Data.DataTable
    ' Adress-Positionen
#End Region
#Region "DB2-Datenadapterdeklarationen"
    Public daKABPRO As New System.Data.Odbc.OdbcDataAdapter
    '[Produktion]
#End Region

#Region "DB2-Datentabellendeklarationen"
    Public dtKABPRO As New System.Data.DataTable
    '[Produktion]
#End Region
#Region "DB2-Datenadapterdeklarationen"
    Public daKABPRZ As New System.Data.Odbc.OdbcDataAdapter

    ''' <summary>
    ''' An OdbcCommandBuilder only generates insert, update and delete commands once its DataAdapter
    ''' property is set, and this declaration does not set it. The generated commands also need the
    ''' adapter's select to return a key or unique column.
    ''' </summary>
    Public cbKABPRZ As New System.Data.Odbc.OdbcCommandBuilder
    ' Adressen-Produktion
#End Region

#Region "DB2-Datentabellendeklarationen"
    Public dtKABPRZ As New System.Data.DataTable
    ' Adressen-Produktion
#End Region

#Region "DB2-Datenadapterdeklarationen"
    Public daKABPOA1 As New System.Data.Odbc.OdbcDataAdapter

    Public daKABPOS As New System.Data.Odbc.OdbcDataAdapter
    Public daKABPOS1 As New System.Data.Odbc.OdbcDataAdapter
    Public daKABPOS2 As New System.Data.Odbc.OdbcDataAdapter
    Public daKABPON As New System.Data.Odbc.OdbcDataAdapter
    ' Positionen
#End Region

#Region "DB2-Datentabellendeklarationen"
    Public dtKABPOA1 As New System.Data.DataTable

    Public dtKABPOS As New System.Data.DataTable
    Public dtKABPOS1 As New System.Data.DataTable
    Public dtKABPOS2 As New System.Data.DataTable
    Public dtKABPON As New System.Data.DataTable
    ' Positionen
#End Region

#Region "DB2-Datenadapterdeklarationen"

    Public daKABMED As New System.Data.Odbc.OdbcDataAdapter
    ' Mehrfachermittlung
    Public daKABME1 As New System.Data.Odbc.OdbcDataAdapter
    ' Mengenermittlung Zahlenhilfen
    Public daKABME4 As New System.Data.Odbc.OdbcDataAdapter
    Public daKABKTR As New System.Data.Odbc.OdbcDataAdapter
#End Region

#Region "DB2-Datentabellendeklarationen"

    Public dtKABMEK As New System.Data.DataTable
    Public dtKABMED As New System.Data.DataTable
    ' Mehrfachermittlung
    Public dtKABME1 As New System.Data.DataTable
    ' Mengenermittlung Zahlenhilfen
    Public dtKABME4 As New System.Data.DataTable
    Public dtKABKTR As New System.Data.DataTable
    ''' <summary>
    ''' dtKOM, dtMEK and dtMED have no adapter declared beside them, so they start with no columns
    ''' and no rows until they are built or filled.
    ''' </summary>
    Public dtKOM As New System.Data.DataTable
    Public dtMEK As New System.Data.DataTable
    Public dtMED As New System.Data.DataTable
    Public dtADR As New System.Data.DataTable
    ' Adressen-Bereiche
    Public daADR As New System.Data.Odbc.OdbcDataAdapter
    Public dtAUS As New System.Data.DataTable
    ' Adressen-Bereiche
    Public dtBPO As New System.Data.DataTable
    ' Adressen-Bereiche
    Public dtBOZ As New System.Data.DataTable
    Public daBOZ As New System.Data.Odbc.OdbcDataAdapter
    Public dtZMA As New System.Data.DataTable

    Public dtPOS As New System.Data.DataTable
#End Region

    ''' <summary>
    ''' Field initializers run in declaration order, so dtPOS already exists when NewRow is called.
    ''' The returned row is detached and is not part of dtPOS.Rows until it is added.
    ''' </summary>
    Public drPOS As System.Data.DataRow = dtPOS.NewRow
    Public AKPR As String = ""
    Public LEPO As String = ""
    Public MEMA As String = ""

    'Wenn das letzte Feld angesprungen wird, soll eine neue Zeile entstehen in der Eingabe
    ' Formel=ENTER und Letzte Formel=JA


#End Region

#Region "Formular-Variablen"
    Public letztesFeld As Boolean = False
    ''' <summary>
    ''' Read by F8_Click after each commit: when CB_FOWI is checked and this is not empty, its value
    ''' is copied into FNR and shown again through L_FO_ANZ.
    ''' </summary>
    Public LetzteFormel As String = ""
    Public FormelBindingPOZ As String
    Public FormelBindingLEI As String

    Public P_TREE As Boolean = True
    Public rltre As Boolean = True
    ''' <summary>
    ''' Declared with upper bound 9, so PROREF holds ten entries, indices 0 through 9, each Nothing
    ''' until assigned.
    ''' </summary>
    Public PROREF(9) As String
    Public OZ_REF As String = ""
    Public zprojekt As String = ""
    Public AdressBereich As String = ""
    Public StartMerker As Boolean = True
    Public DRANZ_MERKER As Boolean = False
    Public ebene As Integer = 1
    Public nicht_da_oz As Boolean = True
    Public nicht_da_no As Boolean = True
    Public NichtsMachen As Boolean = False
    Public art_vmm As String
    Public boxtexthoch As Integer
    Public len_lt As Integer = 0
    ''' <summary>
    ''' F8_Click treats the value "KURZ" as a request to save the short text instead of committing a
    ''' quantity line, and resets this field to empty afterwards.
    ''' </summary>
    Public AKT_FELD As String = ""
    Public KeineTrigger As Boolean = False
    Public zh_sav As String
    Public HITS As Integer = 0
    Public X_POS As Integer = 100
    Public Y_POS As Integer = 100
    Public tmerker As Boolean = False
    Public dranz_zh As Integer = 25
    Public oz_von As String = ""
    Public oz_bis As String = ""
#End Region

#Region "iBS-Datenbankvariablen"
#End Region

#Region "Listlabel-Variablen"
    Public LL_LSTName As String = "KAL113"
    ' Name der Liste ohne Endung LST!
    Public PfadLLVorlage As String = ""
    ' Pfad zum Listenlabelordner z.B. "C:\Listenlabel"
    Public LLdsDRUCK As New DataSet
    ' Wenn Dataset erzeugt werden muß um Unterberichte mit einzubinden
    Public LLDesignerAufrufen As Boolean = False
    ' Listlabel-Designer bzw. Vorschau aufrufen
#End Region

#Region "Formular-Variablen"
    Public LB_Blatt As String = "Blatt"
    Public LB_Aufmassblatt As String = "Aufmassblatt"
    Public LB_Adresse As String = "Adresse"
    Public AdresseHoch As String = ""
    Public OZZuLetzt As String = ""
    Public BLAktuell As String = ""
    Public BLZuLetzt As String = ""
    Public PRZuLetzt As String = ""

    ''' <summary>
    ''' Upper bound 5 gives atab and ttab six slots each, indices 0 to 5.
    ''' </summary>
    Public atab(5) As String
    Public ttab(5) As String


    Public nako As Integer = 3 ' Anzahl der Nachkommastellen
    Public nako_oz As Boolean = False
    Public BglA As Boolean = False
    Public NochKeinBLATT As Boolean = False
    Public LetzteAdresse As String = ""
    Public AnzahlVariable As Integer = 0
    Public LetzteAdresseStrgM As String = ""
#End Region

#Region "Farbvariablen"
    Public ME310_HR As Integer = 240
    Public ME310_HG As Integer = 240
    Public ME310_HB As Integer = 240
    Public MEANZ_HR As Integer = 0
    Public MEANZ_HG As Integer = 0
    Public MEANZ_HB As Integer = 0
#End Region

#Region "PRT-Datei-,Pfad-,TextdateiVariable"
    Public Code_Page As Integer = 1252
    Public dtPROTO As New System.Data.DataTable
    ''' <summary>
    ''' As with drPOS, dtPROTO is constructed first because of declaration order, and drPROTO stays
    ''' a detached row until it is added.
    ''' </summary>
    Public drPROTO As System.Data.DataRow = dtPROTO.NewRow
    Public SATZ_EIN As String = ""
    Public Kostentraeger As String = ""
    Public SummeBlatt As String = ""

#End Region

    Public ozanz_zh As Integer = 25
    Public SchmeOK As Boolean = False ' Schlussmengenermittlung ist OK.
    Public REB2009 As Boolean = False ' Anzeigeänderung in Mengenermittlung
    Public BlattScharfMachen As Boolean = False
    Public AdressePlus1 As String = ""
    Public RBANZ_ZH As Integer = 120
    Public DD_KTR_Y As Integer = 0
    Public Anzeige_ARNR As Boolean = False
    Public AktuellerIndex As Integer = 0
    Public AktuelleAdresse As String = ""
    Public GridShift As Integer = 0
    Public ImportAnz As Integer = 0
    Public ImportFel As Integer = 0
    Public ExportAktiv As Boolean = False
    Public MEANZ_ZH As Integer = 25
    Public MEANZ_ME As String = "E"
    Public Rett_Grafik As String = ""

#Region "Vererbte Sachen"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

#End Region

    ''' <summary>
    ''' Handles F7 as a step back whose effect depends on the current state, checked in a fixed
    ''' order: an open SUEIN input first, then a running entry (caption "F7:Abbruch"), and otherwise
    ''' closing the form.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        ' Flashes the button in F7Farbe for 100 ms. Refresh is needed so the colour is painted
        ' before the UI thread sleeps, and the button is then set to F7_FARBE_H.
        System.Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H
        If SUEIN.Visible Then
            ' Hiding SUEIN also discards its text, brings back the three check boxes and shows the
            ' OZANZ grid in place of FIANZ.
            SUEIN.Visible = False
            SUEIN.Text = ""
            CB_FH.Visible = True
            CB_FOWI.Visible = True
            CB_OFF.Visible = True
            OZANZ.Show()
            FIANZ.Hide()
        ElseIf F7.Text = "F7:Abbruch" Then
            ' Clears KZ, TERM and FNR and restores the "F7:Ende" caption before the follow-up
            ' calls, so the next F7 press takes the close branch unless those calls change the
            ' caption again.
            KZ.Value = ""
            TERM.Value = ""
            FNR.Value = ""
            F7.Text = "F7:Ende"
            ' PerformClick runs F11's click handler synchronously, so it completes before
            ' L_EIN_INI and L_AUF_MIT are called.
            F11.PerformClick()
            L_EIN_INI()
            L_AUF_MIT()
        Else
            ' Closing through MyBase.Close raises the form's normal FormClosing and FormClosed
            ' events.
            MyBase.Close()
        End If
    End Sub

    ''' <summary>
    ''' Tries each blocking condition in turn and stops at the first that applies; the entry is
    ''' committed only when none does. F7.PerformClick in the deactivated and locked branches
    ''' re-enters F7_Click, whose outcome depends on its own state checks.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        ' With the short-text field active, F8 calls L_UP_OZ instead of the commit path, and none
        ' of the address or sheet checks below run.
        If AKT_FELD = "KURZ" Then
            F8.BackColor = Color.GreenYellow
            L_UP_OZ()
            F8.BackColor = BAR_Global.F8_FARBE_H
            AKT_FELD = ""
            ' Copies the short text into KURZ1 with each CR-LF pair turned into one space, e.g.
            ' "Wall" & vbCrLf & "north" becomes "Wall north". A lone CR or LF is left as it is.
            KURZ1.Value = KURZ.Value.Replace(vbCrLf, " ")
        ElseIf ADRESSE.Value = "" Then
            ' ASKText is emptied first so that only the keys written here reach BAR_Subs.ASK. T0
            ' to T5 hold the text lines, B0 to B5 the button texts, and BI a one-letter code.
            BAR_Global.ASKText = ""
            UFModule.PutItemID(BAR_Global.ASKText, "T0", "Achtung: Es ist keine Adresse vorhanden!")
            UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B0", "Die höchste Adresse ermitteln")
            UFModule.PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
            UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
            ' DollarStatus is zeroed before ASK so that a value left from an earlier dialog cannot
            ' be read as this dialog's result. Only a result of exactly 1 triggers F11.
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            If BAR_Global.DollarStatus = 1 Then F11.PerformClick()
            ' Focus goes back to ADRESSE whichever answer was given, including after F11 has run.
            ADRESSE.Focus()
        ElseIf BLATT.Value = "" Then
            BAR_Global.ASKText = ""
            UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sie haben keine Blattnummer eingegeben!")
            UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            ' This message has a single button, so DollarStatus is not examined and the user is
            ' returned to BLATT.
            BLATT.Focus()
        ElseIf BLANZ.ActiveRow.Cells("AKT").Value = False Then
            BAR_Global.ASKText = ""
            UFModule.PutItemID(BAR_Global.ASKText, "T0", "Das aktuelle Aufmaßblatt '" & GLModule.iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim() & "' ist deaktiviert!")
            UFModule.PutItemID(BAR_Global.ASKText, "T1", "Es können keine Ansätze dafür erfasst werden.")
            UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            ' Re-enters F7_Click. With SUEIN hidden and the caption not "F7:Abbruch", that handler
            ' closes the form; with caption "F7:Abbruch" it only clears the entry.
            F7.PerformClick()
        ElseIf BLANZ.ActiveRow.Cells("ERL").Value = "T" Then
            BAR_Global.ASKText = ""
            UFModule.PutItemID(BAR_Global.ASKText, "T0", "Das aktuelle Aufmaßblatt '" & GLModule.iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim() & "' ist gesperrt!")
            UFModule.PutItemID(BAR_Global.ASKText, "T1", "Es können keine Ansätze dafür erfasst oder geändert werden.")
            UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            F7.PerformClick()
        Else
            ' When no OZ is current, KAS113_RSHIFT is called with it, an empty string, and the
            ' seven hidden fields H_ST5 down to H_ST1, H_POS and H_IND, each converted with CStr.
            If BAR_Global.OZAktuell = "" Then
                KAS113.KAS113_RSHIFT(BAR_Global.OZAktuell, "", CStr(H_ST5.Value), CStr(H_ST4.Value), CStr(H_ST3.Value), CStr(H_ST2.Value), CStr(H_ST1.Value), CStr(H_POS.Value), CStr(H_IND.Value))
            End If
            ' For KZ "S", only formula 91 or no formula is accepted. Any other FNR shows the
            ' message, puts focus on KZ and leaves before F8 is flashed or anything is committed.
            If KZ.Value = "S" Then
                If FNR.Value = "91" Or FNR.Value = Nothing Then
                Else
                    BAR_Global.ASKText = ""
                    UFModule.PutItemID(BAR_Global.ASKText, "T0", "Bei dem Kennzeichen 'S' [=Schätzmengen] darf nur die Formel '91' benutzt werden!")
                    UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                    UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    KZ.Focus()
                    Exit Sub
                End If
            End If
            ' Same flash as in F7_Click, here in F8Farbe. The colour stays on during the commit
            ' and is reset to F8_FARBE_H only after the commit returns.
            F8.BackColor = BAR_Global.F8Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            ' Chooses the commit routine. FNR "" gives L_ME_OK whatever TERM holds; FNR "91" with
            ' TERM "" gives L_ME_REB; FNR "91" with TERM "2*3" gives L_ME_OK.
            If FNR.Value = "" Or TERM.Value <> "" Then
                L_ME_OK()
            Else
                L_ME_REB()
            End If
            F8.BackColor = BAR_Global.F8_FARBE_H
            ' After the commit, when CB_FOWI is checked and a last formula is known, FNR is
            ' pre-filled with that formula and L_FO_ANZ is called for it.
            If CB_FOWI.Checked And LetzteFormel <> "" Then
                FNR.Value = LetzteFormel
                L_FO_ANZ(LetzteFormel, "")
                ' A negative DollarStatus after L_FO_ANZ ends the handler before focus is moved.
                If BAR_Global.DollarStatus < 0 Then Exit Sub
                ' tsm_KOM_9 is one of the ten exclusive menu options below. Only this option
                ' changes where focus lands; with any other choice, focus goes to E01.
                If tsm_KOM_9.Checked Then
                    KOM_9.Focus()
                Else
                    E01.Focus()
                End If
            ElseIf tsm_F8.Checked Then
                tsb_BSU.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes directly, without the SUEIN or "F7:Abbruch" checks that F7_Click applies first.
    ''' </summary>
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        MyBase.Close()
    End Sub

    Private Sub tsb_Umschalten_Click(sender As Object, e As EventArgs) Handles tsb_Umschalten.Click
        ' Only delegates to L_ANZ_UM; all of the switching happens there.
        L_ANZ_UM()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        BAR_Subs.RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        BAR_Subs.EDITOR()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        GLModule.HardCopy(Me)
    End Sub

    ''' <summary>
    ''' Routes the toolbar button through the menu item's click, so both run the same handler.
    ''' </summary>
    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click
        tsm_QUICKY.PerformClick()
    End Sub

    ''' <summary>
    ''' Ten menu items share this pattern: tsm_BLATT, tsm_KZ, tsm_KOM_9, tsm_TERM, tsm_TERM_ADR,
    ''' tsm_OZ_TERM, tsm_TERM_OZ, tsm_TERM_ST, tsm_FAKTOR and tsm_FORMELNUMMER. Each handler clears
    ''' the other nine, so after a click on a checked item it is the only one checked.
    ''' </summary>
    Private Sub tsm_BLATT_Click(sender As Object, e As EventArgs) Handles tsm_BLATT.Click
        ' If the item arrives unchecked, it is set to checked again and the drop-down is reopened
        ' with the others untouched. A click therefore never leaves the clicked item unchecked.
        If tsm_BLATT.Checked Then
        Else
            tsm_BLATT.Checked = True
            tsm_AUFMIT.ShowDropDown()
            Exit Sub
        End If
        tsm_KZ.Checked = False
        tsm_KOM_9.Checked = False
        tsm_TERM.Checked = False
        tsm_TERM_ADR.Checked = False
        tsm_OZ_TERM.Checked = False
        tsm_TERM_OZ.Checked = False
        tsm_TERM_ST.Checked = False
        tsm_FAKTOR.Checked = False
        tsm_FORMELNUMMER.Checked = False
        ' Reopening tsm_AUFMIT keeps its drop-down open after the choice is made.
        tsm_AUFMIT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same exclusive-choice pattern as tsm_BLATT_Click, here for tsm_KZ.
    ''' </summary>
    Private Sub tsm_KZ_Click(sender As Object, e As EventArgs) Handles tsm_KZ.Click
        If tsm_KZ.Checked Then
        Else
            tsm_KZ.Checked = True
            tsm_AUFMIT.ShowDropDown()
            Exit Sub
        End If
        tsm_BLATT.Checked = False
        tsm_KOM_9.Checked = False
        tsm_TERM.Checked = False
        tsm_TERM_ADR.Checked = False
        tsm_OZ_TERM.Checked = False
        tsm_TERM_OZ.Checked = False
        tsm_TERM_ST.Checked = False
        tsm_FAKTOR.Checked = False
        tsm_FORMELNUMMER.Checked = False
        tsm_AUFMIT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern for tsm_KOM_9, the option F8_Click reads to send focus to KOM_9 after a
    ''' carried-over formula.
    ''' </summary>
    Private Sub tsm_KOM_9_Click(sender As Object, e As EventArgs) Handles tsm_KOM_9.Click
        If tsm_KOM_9.Checked Then
        Else
            tsm_KOM_9.Checked = True
            tsm_AUFMIT.ShowDropDown()
            Exit Sub
        End If
        tsm_BLATT.Checked = False
        tsm_KZ.Checked = False
        tsm_TERM.Checked = False
        tsm_TERM_ADR.Checked = False
        tsm_OZ_TERM.Checked = False
        tsm_TERM_OZ.Checked = False
        tsm_TERM_ST.Checked = False
        tsm_FAKTOR.Checked = False
        tsm_FORMELNUMMER.Checked = False
        tsm_AUFMIT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern for tsm_TERM. Its clearing list is in a different order but covers the same
    ''' nine items.
    ''' </summary>
    Private Sub tsm_TERM_Click(sender As Object, e As EventArgs) Handles tsm_TERM.Click
        If tsm_TERM.Checked Then
        Else
            tsm_TERM.Checked = True
            tsm_AUFMIT.ShowDropDown()
            Exit Sub
        End If
        tsm_BLATT.Checked = False
        tsm_KZ.Checked = False
        tsm_KOM_9.Checked = False
        tsm_OZ_TERM.Checked = False
        tsm_TERM_OZ.Checked = False
        tsm_TERM_ST.Checked = False
        tsm_FAKTOR.Checked = False
        tsm_FORMELNUMMER.Checked = False
        tsm_TERM_ADR.Checked = False
        tsm_AUFMIT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern for tsm_FAKTOR; it clears all nine other options when reached checked.
    ''' </summary>
    Private Sub tsm_FAKTOR_Click(sender As Object, e As EventArgs) Handles tsm_FAKTOR.Click
        If tsm_FAKTOR.Checked Then
        Else
            tsm_FAKTOR.Checked = True
            tsm_AUFMIT.ShowDropDown()
            Exit Sub
        End If
        tsm_BLATT.Checked = False
        tsm_KZ.Checked = False
        tsm_KOM_9.Checked = False
        tsm_TERM.Checked = False
        tsm_TERM_ADR.Checked = False
        tsm_OZ_TERM.Checked = False
        tsm_TERM_OZ.Checked = False
        tsm_TERM_ST.Checked = False
        tsm_FORMELNUMMER.Checked = False
        tsm_AUFMIT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern for tsm_FORMELNUMMER; it clears all nine other options when reached checked.
    ''' </summary>
    Private Sub tsm_FORMELNUMMER_Click(sender As Object, e As EventArgs) Handles tsm_FORMELNUMMER.Click
        If tsm_FORMELNUMMER.Checked Then
        Else
            tsm_FORMELNUMMER.Checked = True
            tsm_AUFMIT.ShowDropDown()
            Exit Sub
        End If
        tsm_BLATT.Checked = False
        tsm_KZ.Checked = False
        tsm_KOM_9.Checked = False
        tsm_TERM.Checked = False
        tsm_TERM_ADR.Checked = False
        tsm_OZ_TERM.Checked = False
        tsm_TERM_OZ.Checked = False
        tsm_TERM_ST.Checked = False
        tsm_FAKTOR.Checked = False
        tsm_AUFMIT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern for tsm_TERM_ADR, which tsm_TERM_Click also clears.
    ''' </summary>
    Private Sub tsm_TERM_ADR_Click(sender As Object, e As EventArgs) Handles tsm_TERM_ADR.Click
        If tsm_TERM_ADR.Checked Then
        Else
            tsm_TERM_ADR.Checked = True
            tsm_AUFMIT.ShowDropDown()
            Exit Sub
        End If
        tsm_BLATT.Checked = False
        tsm_KZ.Checked = False
        tsm_KOM_9.Checked = False
        tsm_TERM.Checked = False
        tsm_OZ_TERM.Checked = False
        tsm_TERM_OZ.Checked = False
        tsm_TERM_ST.Checked = False
        tsm_FAKTOR.Checked = False
        tsm_FORMELNUMMER.Checked = False
        tsm_AUFMIT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern for tsm_OZ_TERM; it and tsm_TERM_OZ clear each other.
    ''' </summary>
    Private Sub tsm_OZ_TERM_Click(sender As Object, e As EventArgs) Handles tsm_OZ_TERM.Click
        If tsm_OZ_TERM.Checked Then
        Else
            tsm_OZ_TERM.Checked = True
            tsm_AUFMIT.ShowDropDown()
            Exit Sub
        End If
        tsm_BLATT.Checked = False
        tsm_KZ.Checked = False
        tsm_KOM_9.Checked = False
        tsm_TERM.Checked = False
        tsm_TERM_ADR.Checked = False
        tsm_FAKTOR.Checked = False
        tsm_TERM_OZ.Checked = False
        tsm_TERM_ST.Checked = False
        tsm_FORMELNUMMER.Checked = False
        tsm_AUFMIT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern for tsm_TERM_OZ; it and tsm_OZ_TERM clear each other.
    ''' </summary>
    Private Sub tsm_TERM_OZ_Click(sender As Object, e As EventArgs) Handles tsm_TERM_OZ.Click
        If tsm_TERM_OZ.Checked Then
        Else
            tsm_TERM_OZ.Checked = True
            tsm_AUFMIT.ShowDropDown()
            Exit Sub
        End If
        tsm_BLATT.Checked = False
        tsm_KZ.Checked = False
        tsm_KOM_9.Checked = False
        tsm_TERM.Checked = False
        tsm_TERM_ADR.Checked = False
        tsm_FAKTOR.Checked = False
        tsm_OZ_TERM.Checked = False
        tsm_TERM_ST.Checked = False
        tsm_FORMELNUMMER.Checked = False
        tsm_AUFMIT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern for tsm_TERM_ST, the last of the ten exclusive options.
    ''' </summary>
    Private Sub tsm_TERM_ST_Click(sender As Object, e As EventArgs) Handles tsm_TERM_ST.Click
        If tsm_TERM_ST.Checked Then
        Else
            tsm_TERM_ST.Checked = True
            tsm_AUFMIT.ShowDropDown()
            Exit Sub
        End If
        tsm_BLATT.Checked = False
        tsm_KZ.Checked = False
        tsm_KOM_9.Checked = False
        tsm_TERM.Checked = False
        tsm_TERM_ADR.Checked = False
        tsm_FAKTOR.Checked = False
        tsm_OZ_TERM.Checked = False
        tsm_TERM_OZ.Checked = False
        tsm_FORMELNUMMER.Checked = False
        tsm_AUFMIT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Only moves focus to ADRESSE; nothing is loaded or checked here.
    ''' </summary>
    Private Sub tsm_ADRDIR_Click(sender As Object, e As EventArgs) Handles tsm_ADRDIR.Click
        ADRESSE.Focus()
    End Sub

    ''' <summary>
    ''' Only moves focus to BLATT, the field F8_Click requires to be non-empty.
    ''' </summary>
    Private Sub tsm_BLADIR_Click(sender As Object, e As EventArgs) Handles tsm_BLADIR.Click
        BLATT.Focus()
    End Sub

    ''' <summary>
    ''' Delegates to the toolbar button, so the menu and the toolbar share tsb_POSUCH's handler.
    ''' </summary>
    Private Sub tsm_POSUCH_Click(sender As Object, e As EventArgs) Handles tsm_POSUCH.Click
        tsb_POSUCH.PerformClick()
    End Sub

End Class
