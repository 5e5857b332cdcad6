' Runs the closing, keyboard and F7/F8 button logic of the form and holds the ODBC adapters,
' tables and status fields that its other methods share. Loading calls L_START and then translates
' the controls. Function keys and Escape are passed to their buttons. F7 either closes the SUPOS
' overlay, cancels an open EKTTL entry, or runs L_ENDE, which can copy EP_KAL into EP_FAK before
' calling Me.Close. F8 saves the field named in AKT_FELD, exports the DRANZ grid when DRANZ_MERKER
' is set, or saves the position in the mode set by ErfassungsArt. FormClosed then logs the user
' off, closes both connections, disposes the form and tells the menu the program has ended.
Imports System.Data.Odbc
Imports System.IO
Imports GL
Imports CYLARIA.ENTW.iBS
Partial Public Class KABTK215

    Inherits iBSForm

    Dim Me_Text As String = "215 TL-Kalkulation [03.03.2024]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    '
    ' ---------------------------------------------------------------------
    ' ------------------------------ DB-Verbindungsdaten ------------------
    ' ---------------------------------------------------------------------
    '
    Dim cnnPGMDBIBS As New OdbcConnection 'Datenbank iBSCommon IBSDB
    ''' <summary>
    ''' KABTK215_FormClosed closes both connections, but only when VerboteneVarianten does not
    ''' contain "215"; otherwise that close is skipped.
    ''' </summary>
    Dim cnnPGMKAIBS As New OdbcConnection 'Datenbank iBSGrunddaten
    ' ----------------------------------------------------------------
    Dim tl_gesperrt As String = ""
    Dim mima_stamm As Boolean = False
    '
    '---------------------------------------------
    '   Gemeinsame Daten
    '---------------------------------------------
    '
    Dim daGLME As New OdbcDataAdapter
    Dim dtGLME As New DataTable
    '
    Dim daKASKAT As New OdbcDataAdapter
    Dim dtKASKAT As New DataTable
    '
    '   Gewerketabelle
    '
    Dim daKASGEW As New OdbcDataAdapter
    Dim dtKASGEW As New DataTable
    '
    Dim cbKASMAT As New OdbcCommandBuilder
    '
    '
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    '
    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    '
    Dim daKABPRZ As New OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim cbKABPRZ As New OdbcCommandBuilder
    '
    Dim daKABPOS As New OdbcDataAdapter
    Dim daKABPOS_STUFE As New OdbcDataAdapter
    ''' <summary>
    ''' L_ENDE reads and edits only row 0 of dtKABPOS and writes it back through daKABPOS.Update, so
    ''' this table is expected to hold the current position when the form closes.
    ''' </summary>
    Dim dtKABPOS As New DataTable
    Dim dtKABPOS_STUFE As New DataTable
    Dim cbKABPOS As New OdbcCommandBuilder
    Dim daKABPOS_REF As New OdbcDataAdapter
    Dim dtKABPOS_REF As New DataTable
    '
    Dim daKABPON As New OdbcDataAdapter
    Dim dtKABPON As New DataTable
    '
    Dim daKABTL As New OdbcDataAdapter
    Dim dtKABTL As New DataTable
    Dim cbKABTL As New OdbcCommandBuilder
    '
    Dim daKABTL_REF As New OdbcDataAdapter
    Dim dtKABTL_REF As New DataTable
    '
    Dim daKABEKT As New OdbcDataAdapter
    Dim dtKABEKT As New DataTable
    Dim cbKABEKT As New OdbcCommandBuilder
    '
    Dim dtKABPOA1 As New DataTable
    Dim daKABPOA1 As New OdbcDataAdapter
    Dim StartMerker As Boolean = True
    Dim StartBatch As Boolean = False
    Dim BatchMeldung As String = ""
    '
    '------------------------------------------------------------------------------------
    Dim DRANZ_MERKER As Boolean = False 'Drucksteuerung DanzahlTabelle
    Dim P_SORT As String = ""
    Dim P_TREE As Boolean = True
    ''' <summary>
    ''' Copied into WieVorPos during a standard TL save in F8 and shown, after KAS113_LSHIFT has
    ''' split it, as the "Wie Vor Position" label.
    ''' </summary>
    Dim LEPO As String = ""
    Dim NochNichtGespeichert As String = ""
    Dim AufSetzenMit As String = "TL"
    Dim kopieren_aktiv As Boolean = False
    '----------------------------------------------------------------------------------------------------------------
    Dim BAUAKTE_PROJEKT As String = ""
    Dim TL_ANZ As Integer = 0
    '
    Dim k1_bez As String = ""
    Dim k2_bez As String = ""
    Dim k3_bez As String = ""
    Dim k4_bez As String = ""
    Dim k5_bez As String = ""
    Dim k6_bez As String = ""
    Dim k7_bez As String = ""
    Dim k8_bez As String = ""
    Dim k9_bez As String = ""
    '
    Dim k1_mln As Decimal = 1
    Dim k1_mlb As Decimal = 1
    '
    Dim k2_zuf As Decimal = 1
    Dim k3_zuf As Decimal = 1
    Dim k4_zuf As Decimal = 1
    Dim k5_zuf As Decimal = 1
    Dim k6_zuf As Decimal = 1
    Dim k7_zuf As Decimal = 1
    Dim k8_zuf As Decimal = 1
    Dim k9_zuf As Decimal = 1
    '
    Dim k2_zfa As Decimal = 1
    Dim k3_zfa As Decimal = 1
    Dim k4_zfa As Decimal = 1
    Dim k5_zfa As Decimal = 1
    Dim k6_zfa As Decimal = 1
    Dim k7_zfa As Decimal = 1
    Dim k8_zfa As Decimal = 1
    Dim k9_zfa As Decimal = 1
    '
    Dim k1_mfa As String = ""
    Dim k2_mfa As String = ""
    Dim k3_mfa As String = ""
    Dim k4_mfa As String = ""
    Dim k5_mfa As String = ""
    Dim k6_mfa As String = ""
    Dim k7_mfa As String = ""
    Dim k8_mfa As String = ""
    Dim k9_mfa As String = ""
    '
    Dim k1_mls As String = ""
    Dim k2_mls As String = ""
    Dim k3_mls As String = ""
    Dim k4_mls As String = ""
    Dim k5_mls As String = ""
    Dim k6_mls As String = ""
    Dim k7_mls As String = ""
    Dim k8_mls As String = ""
    Dim k9_mls As String = ""
    '
    Dim PROREF(9) As String
    Dim PROZUF(100) As String
    Dim stamm_anz As String = ""
    Dim anz_tl As Boolean = False
    Dim KeineEvents As Boolean = True
    ''' <summary>
    ''' F8 checks for "NOTIZ" and "EP_ZIEL" here to save only that field, and then resets it to an
    ''' empty string.
    ''' </summary>
    Dim AKT_FELD As String = ""
    '
    Dim uk_tl As String = ""
    Dim uk_ma As String = ""
    Dim uk_ge As String = ""
    Dim uk_lo As String = ""
    '
    '
    Private rltre As Boolean = True '	Radiololing TLGruppen    (TL-EKT)
    '
    '   Materialstammtabelle
    '
    Dim daKASMAT As New OdbcDataAdapter
    Dim dtKASMAT As New DataTable
    Dim daKASMAT_ALL As New OdbcDataAdapter
    Dim dtKASMAT_ALL As New DataTable
    '
    Dim magru As Boolean = False 'Material Gruppe ?
    Dim matre As Boolean = True
    Dim mast1 As Short = 0
    Dim mast2 As Short = 0 '	Status der Materialstamm Tabellen
    Dim mast3 As Short = 0 '	liest die MAT-Daten, alle Untergruppen
    Dim mast4 As Short = 0 '	liest nur ste Teilmenge
    Dim mast5 As Short = 0 '
    Dim mazae As Short = 0 'zuletzt benutzte Anzahl Datensätze, bezogen auf veränderte SQL
    '
    '
    '   Lohnstammtabelle
    '
    Dim daKASLON As New OdbcDataAdapter
    Dim dtKASLON As New DataTable
    Dim daKASLON_ALL As New OdbcDataAdapter
    Dim dtKASLON_ALL As New DataTable
    '
    Dim logru As Boolean = False 'Lohn Gruppe?
    Dim lotre As Boolean = True
    Dim lost1 As Short = 0
    Dim lost2 As Short = 0 '	Status der Lohn Tabellen
    Dim lost3 As Short = 0 '	liest die Lohn-Daten, alle Untergruppen
    Dim lost4 As Short = 0 '	liest nur ste Teilmenge
    Dim lost5 As Short = 0 '
    Dim lozae As Short = 0 'zuletzt benutzte Anzahl Datensätze, bezogen auf veränderte SQL
    '
    '   Gerätestammtabelle
    '
    Dim daKASGER As New OdbcDataAdapter
    Dim dtKASGER As New DataTable
    Dim daKASGER_ALL As New OdbcDataAdapter
    Dim dtKASGER_ALL As New DataTable
    '
    Dim getre As Boolean = True 'unbenutzt
    Dim gegru As Boolean = False 'Geräte Gruppe?
    '
    Dim gest1 As Short = 0
    Dim gest2 As Short = 0 '	Status der Gerät Tabellen
    Dim gest3 As Short = 0 '	liest die Gerät-Daten, alle Untergruppen
    Dim gest4 As Short = 0 '	liest nur ste Teilmenge
    Dim gest5 As Short = 0 '
    Dim ge_nr As String = "" 'Nummer unter der die Gruppe steht
    Dim gezae As Short = 0 'zuletzt benutzte Anzahl Datensätze, bezogen auf veränderte SQL
    '
    '   Teilleistungsstammtabelle
    '
    Dim daKASTL As New OdbcDataAdapter
    Dim dtKASTL As New DataTable
    Dim daKASTL_ALL As New OdbcDataAdapter
    Dim dtKASTL_ALL As New DataTable
    ' '
    '
    Dim daKASEKT As New OdbcDataAdapter
    Dim dtKASEKT As New DataTable
    '
    Dim tlgru As Boolean = False 'TL	  Gruppe ?
    Private tltre As Boolean = True
    '
    Dim tlst1 As Short = 0
    Dim tlst2 As Short = 0 '	Status der Teilleistung Tabellen
    Dim tlst3 As Short = 0 '	liest die TL-Daten, alle Untergruppen
    Dim tlst4 As Short = 0 '	liest nur ste Teilmenge
    Dim tlst5 As Short = 0 '
    Dim tlzae As Short = 0 'zuletzt benutzte Anzahl Datensätze, bezogen auf veränderte SQL
    '   '
    '---------------------- ERFASSUNGS-VARIANTE = TL oder EP erst mal bis jetzt immer TL
    '
    Public ErfassungsArt As String = "T" 'E = EKT, T = Standard-TL-Erfassung
    '
    Public splitter_ekt_dis As Integer = 480
    '
    Dim tlekt_loe As Integer = 0

    '
    Dim tlekt_akt As Integer = 0
    Dim tlekt_tnr_akt As Integer = 0
    Dim tlekt_tnr_neu As Integer = 0
    Dim tlekt_bez_akt As String = ""
    Dim tlekt_bez_neu As String = ""
    Dim tlekt_me__akt As String = ""
    Dim tlekt_me__neu As String = ""
    Dim tlekt_raf_akt As String = ""
    Dim tlekt_raf_neu As String = ""
    Dim tlekt_ral_akt As String = ""
    Dim tlekt_ral_neu As String = ""
    '
    Dim letzte_ka As String = ""
    Dim WieVorPos As String = ""

    ' Vorgabe aus Parameter!
    Dim TK215_HR As Integer = 240
    Dim TK215_HG As Integer = 240
    Dim TK215_HB As Integer = 240

    Dim StammTLAktiv As Boolean = False
    '
    ' '--------------------------- celldized kalk.ep
    Dim OZZuLetzt As String = ""
    Dim ozanz_zh As Integer = 25
    ' '--------------------------------------------------------------------
    Dim SnrOrg_TL As String = ""
    Dim SnrOrg_EK As String = ""
    Dim DS_MA As New DataSet
    Dim DS_TL As New DataSet
    Dim TLVorgabe As Integer = 99
    Dim RSplitter_VLI As Integer = 0 'Verhältnis Splitter im Raster vert-links
    Dim EKT_i As Integer = -1
    Dim AktuelleGruppe As String = "A"
    '
    '
    Dim dtPOS As New DataTable '   zur Ausgabe berechneter Daten
    ''' <summary>
    ''' NewRow builds a detached row from the columns dtPOS has at that moment; the row is not in
    ''' dtPOS.Rows until it is added.
    ''' </summary>
    Dim drPOS As DataRow = dtPOS.NewRow
    '
    Private Sub L_ENDE()
        '
        'EKP_NEU wird nächste EP
        '
        Try

            ' The price question appears only when dtKASPST has a first row with KATEGORIE "A",
            ' position row 0 has NACH_NR above 0, and EP_KAL differs from a nonzero EP_FAK. For
            ' example, EP_KAL 12.50 against EP_FAK 12.00 asks, while EP_FAK 0 never asks. If
            ' dtKABPOS is empty, Rows(0) throws; the outer empty Catch swallows that, so the form
            ' still closes.
            If dtKASPST.Rows.Count > 0 Then
                If iBSStr(dtKASPST.Rows(0)!KATEGORIE).Trim = "A" Then
                    If iBSInt(dtKABPOS.Rows(0)!NACH_NR) > 0 Then
                        '
                        '
                        If iBSDec(dtKABPOS.Rows(0)!EP_KAL) <> iBSDec(dtKABPOS.Rows(0)!EP_FAK) And
                           iBSDec(dtKABPOS.Rows(0)!EP_FAK) <> 0 Then
                            '
                            ASKText = ""
                            ' PutItemID fills ASKText with text lines T0 to T5 and button labels
                            ' B0 to B5, and ASK shows them. The format ###,###,##0.00 gives 1234.5
                            ' as 1,234.50 or 1.234,50, depending on the current culture.
                            PutItemID(ASKText, "T0", "Der kalkulierte EP '" & iBSDec(dtKABPOS.Rows(0)!EP_KAL).ToString("###,###,##0.00") _
                                & "' ist ungleich dem EP Faktura '" & iBSDec(dtKABPOS.Rows(0)!EP_FAK).ToString("###,###,##0.00") & "'!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "EP Faktura mit kalk.EP überschreiben")
                            PutItemID(ASKText, "B1", "Nichts machen")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "?")
                            ' DollarStatus is cleared before ASK, so a value left over from an
                            ' earlier dialog cannot be read as this answer. The code treats 1 as
                            ' the first button (B0) and higher values as later buttons.
                            DollarStatus = 0
                            ASK()
                            '
                            If DollarStatus = 1 Then
                                Try
                                    ' The calculated price replaces the invoice price in the row,
                                    ' and Update writes the change back. If that fails, only an
                                    ' error dialog appears, and Me.Close still follows.
                                    dtKABPOS.Rows(0)!EP_FAK = dtKABPOS.Rows(0)!EP_KAL
                                    daKABPOS.Update(dtKABPOS)
                                Catch ex As Exception
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Fehler beim Zurückschreiben der Position!")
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
                                    PutItemID(ASKText, "BI", "F")
                                    DollarStatus = 0
                                    ASK()
                                End Try
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        '
        Me.Close() '
        '
    End Sub

    Private Sub KABTK215_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    Private Sub KABTK215_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

    End Sub

    ''' <summary>
    ''' L_START runs before translation, so the translation pass sees the controls as L_START left
    ''' them.
    ''' </summary>
    Private Sub KABTK215_Load(sender As Object, e As EventArgs) Handles Me.Load
        L_START()
        iBSTranslate.iBSTranslateControl(Me)
    End Sub


    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Maps F1 to F8, F11 and Escape onto button clicks; Escape behaves exactly like F7. keyData
    ''' carries modifier bits, so Ctrl+F2 is a different value from Keys.F2 and goes to the base
    ''' handler. The Keys.Control, Enter, Return and End cases do nothing special and reach the same
    ''' base call as unmapped keys.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        Select Case keyData
            Case Keys.Control
                Return MyBase.ProcessDialogKey(keyData)
            Case Keys.F7, Keys.Escape
                ' Focusing the button first moves focus off the current editor before the click
                ' handler runs.
                F7.Focus()
                F7.PerformClick()
                Return True
            Case Keys.F1
                F1.Focus()
                F1.PerformClick()
                Return True
            Case Keys.F2
                F2.Focus()
                F2.PerformClick()
                Return True
            Case Keys.F3
                F3.Focus()
                F3.PerformClick()
                Return True
            Case Keys.F4
                F4.Focus()
                F4.PerformClick()
                Return True
            Case Keys.F5
                F5.Focus()
                F5.PerformClick()
                Return True
            Case Keys.F6
                F6.Focus()
                F6.PerformClick()
                Return True
            Case Keys.F8
                F8.Focus()
                F8.PerformClick()
                Return True
            Case Keys.F11
                F11.Focus()
                F11.PerformClick()
                Return True
            Case Keys.Enter, Keys.Return
            Case Keys.End

        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function
    ''' <summary>
    ''' Enter is turned into a Tab only when the message's LParam equals the fixed value compared
    ''' here; every other Enter, and every other key, goes on to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData

            Case Keys.Enter, Keys.Return
                If CType(msg.LParam, Integer) = 20080415 Then
                    SendKeys.Send("{TAB}")
                    Return True
                End If


        End Select

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Sends the menu's end item through the F7 click, so menu and keyboard take the same closing
    ''' path.
    ''' </summary>
    Private Sub tsm_ENDE_Click(sender As System.Object, e As System.EventArgs) Handles tsm_ENDE.Click
        F7.PerformClick()

    End Sub

    ''' <summary>
    ''' The button shows F7Farbe for 100 ms and then goes back to F7_FARBE_H. Refresh paints the
    ''' colour first, because Sleep blocks the UI thread.
    ''' </summary>
    Private Sub F7_Click(sender As System.Object, e As System.EventArgs) Handles F7.Click
        '
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' While the SUPOS overlay is visible, F7 only hides and clears it and brings back OZANZ in
        ' place of FIANZ; the form stays open.
        If SUPOS.Visible = True Then

            SUPOS.Visible = False
            SUPOS.Text = ""
            OZANZ.Show()
            FIANZ.Hide()
        Else

            ' The caption "F7: Abbruch" works as the flag for an EKTTL entry in progress. The test
            ' is on the exact caption string, so changing that text changes which branch runs.
            If F7.Text = "F7: Abbruch" Then
                F7.Text = "F7: Ende"
                TLEKT.Focus()
                ' If either KA_ or EIN is blank on the active EKTTL row, both are blanked and the
                ' cell is deactivated, so no half-filled pair stays behind.
                If iBSStr(EKTTL.ActiveRow.Cells("KA_").Value).Trim = "" _
                    Or iBSStr(EKTTL.ActiveRow.Cells("EIN").Value).Trim = "" Then
                    EKTTL.ActiveRow.Cells("KA_").Value = ""
                    EKTTL.ActiveRow.Cells("EIN").Value = ""

                    EKTTL.ActiveCell.Activated = False
                End If
            Else
                ' L_ENDE always ends with Me.Close, so this path also runs KABTK215_FormClosed.
                L_ENDE()
            End If
        End If
        '
    End Sub
    '
    Private Sub F8_Click(sender As System.Object, e As System.EventArgs) Handles F8.Click
        ' For NOTIZ and EP_ZIEL, F8 saves just that field through L_UP_NO or L_UP_OZ. The button
        ' turns red during the call, AKT_FELD is cleared, and the rest of the handler is skipped.
        If AKT_FELD = "NOTIZ" Then
            F8.BackColor = Color.Red
            L_UP_NO()
            F8.BackColor = F8_FARBE_H
            AKT_FELD = ""
            Exit Sub
        ElseIf AKT_FELD = "EP_ZIEL" Then
            F8.BackColor = Color.Red
            L_UP_OZ()
            F8.BackColor = F8_FARBE_H
            AKT_FELD = ""
            Exit Sub
        Else
            ' Splits OZAktuell into the shared G_ values; only G_IND is read afterwards, and "HT"
            ' triggers the warning below.
            KAS113.KAS113_LSHIFT(OZAktuell, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            '
            If G_IND = "HT" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Achtung: Sie wollen Daten für eine Hinweisposition speichern!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Aktuelle Position: " & OZAktuell)
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Abbruch")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                ' Anything above 1 means a later button than OK, here Abbruch, so nothing is
                ' exported or saved. A result of 1 goes on.
                If DollarStatus > 1 Then
                    Exit Sub
                End If
            End If
            '
            '--------------------------------------------------------------
            Dim DRANZ_EXCEL As String = "" 'komplette Pfad/bnu.xls
            '
            If DRANZ_MERKER Then
                '
                DRANZ_PANEL.Show()
                DRANZ.Show()
                Me.Refresh()
                '
                DRANZ_PANEL.Width = SPLITTER_VER.SplitterDistance
                DRANZ_PANEL.Height = SPLITTER_HLI.SplitterDistance
                '
                DRANZ_PANEL.Location = New Point(0, 0)
                '
                DRANZ_EXCEL = TMPDIR & AppVar.BENUTZER & ".xls" 'logischer Name
                '
                Try
                    ' An old file for the same user is deleted first. If it is locked, a message
                    ' appears, but the export below is still attempted.
                    If File.Exists(DRANZ_EXCEL) = True Then
                        File.Delete(DRANZ_EXCEL)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & DRANZ_EXCEL & "'kann nicht geöffnet werden!")
                    PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                End Try
                '
                '
                '   Infragistics-Export nach XLS
                '
                Try
                    iBS_SetStatusText("Starten von Excel aktiv...[-->" & DRANZ_EXCEL & "]")
                    Me.Refresh()
                    ' The grid is written to the path, which is quoted for excel.exe so that paths
                    ' with spaces stay a single argument. Any failure in export or launch shows
                    ' the same message as a failed delete.
                    UltraGridExcelExporter.Export(DRANZ, DRANZ_EXCEL)
                    System.Diagnostics.Process.Start("excel.exe", """" & DRANZ_EXCEL & """")
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & DRANZ_EXCEL & "'kann nicht geöffnet werden!")
                    PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
                End Try
                '
                DRANZ_MERKER = False
                ' DRANZ_MERKER has just been reset, so the next F8 saves normally. The export
                ' panel and grid are hidden again.
                DRANZ_PANEL.Hide()
                DRANZ.Hide()
            Else
                ' ErfassungsArt "E" saves through L_SPEICHERN_TLEKT. Any other value, "T" by
                ' default, takes the standard TL path below.
                If ErfassungsArt = "E" Then
                    L_SPEICHERN_TLEKT()
                Else
                    WieVorPos = LEPO
                    ' Splitting LEPO overwrites the G_ values computed earlier from OZAktuell;
                    ' G_DROZ then supplies the label text.
                    KAS113.KAS113_LSHIFT(WieVorPos, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    '
                    WieVorPosition.Value = "Wie Vor Position: " & G_DROZ
                    '
                    F8.BackColor = F8Farbe
                    Me.Refresh()
                    Threading.Thread.Sleep(100)
                    ' L_SPEICHERN_TL runs before L_AUF_MIT, both inside the button flash, which is
                    ' restored only after both return.
                    L_SPEICHERN_TL()
                    L_AUF_MIT()
                    F8.BackColor = F8_FARBE_H
                End If
                '
            End If
        End If
        '
    End Sub

    ''' <summary>
    ''' When "215" is not in VerboteneVarianten, cleanup runs in this order: an optional end sound,
    ''' the F7 flash, L_SETZE_VG, logoff for the current user, then closing of both connections.
    ''' </summary>
    Private Sub KABTK215_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If VerboteneVarianten.IndexOf("215") < 0 Then
            If tsm_TON.Checked = True Then
                KASOUT.SOUND(TonProgrammEnde, 1000)
            End If
            F7.BackColor = F7Farbe
            Me.Refresh()
            Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H
            L_SETZE_VG()
            L_ABMELDEN(AppVar.BENUTZER)
            cnnPGMDBIBS.Close() 'Datenbank schließen
            cnnPGMKAIBS.Close() 'Datenbank schließen
        End If
        ' ----------------------------------------------------------------

        '
        Try
            ' Modal and Name are read after Dispose. For a non-modal form, the menu gets PGMEnde
            ' with the form's name. Any exception here is swallowed, so a failed notification
            ' passes silently.
            Dispose()

            If (Modal = False) Then
                If (AppVar.MENU IsNot Nothing) Then
                    With AppVar.MENU
                        .PGMEnde(Name)
                    End With

                End If
            End If

        Catch ex As Exception
            '
        End Try
        '

    End Sub

End Class
