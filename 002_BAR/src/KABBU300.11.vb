' Handles the form's lifecycle, keyboard routing and input for booking or cancelling the invoices
' listed in the RKANZ grid. The constructor sets up every shared field before InitializeComponent:
' the ODBC adapters, tables, command builders, VAT defaults and counters. Load then runs L_START,
' and F7 or Escape leads to L_ENDE, which closes both ODBC connections and the form. Four flag
' checkboxes act as a mutually exclusive set and reload the list through L_RK_LIST whenever the
' selection really changes. F8 checks the flag, the marked rows and their invoice month against
' BUMO, asks for confirmation through ASK, and only then calls L_ABLAUF. The BA_* document-type
' fields share R_Belegart so that a field left empty gets its previous value back on Leave.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports BAR.GL

Partial Public Class KABBU300
    Inherits iBSForm

    ''' <summary>
    ''' Sets up the dropdown so that only the description column shows, without column headers. Any
    ''' exception is passed to Fehlermeldung together with the current stack trace, so a layout
    ''' failure does not stop the form.
    ''' </summary>
    Private Sub DD_BKR_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_BKR.InitializeLayout
        Try
            With e.Layout.Bands(0)
                ' Hot-track colours are set on the whole layout, not on band 0, so they apply to
                ' every band of the dropdown.
                DD_BKR.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                DD_BKR.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                .ColHeadersVisible = False
                Dim c As UltraGridColumn

                For Each c In .Columns
                    c.Header.Appearance.TextVAlign = VAlign.Middle
                    c.Header.Appearance.BackColor = HeaderFarbe
                    c.CellAppearance.TextVAlign = VAlign.Middle
                    ' Keys are compared in lower case, so any casing of "bez" matches here; every
                    ' other column is hidden.
                    Select Case c.Key.ToLower
                        Case "bez"
                            c.Header.Caption = "Bezeichnung"
                            c.Width = 300
                            c.CellAppearance.TextHAlign = HAlign.Left
                            c.CellAppearance.ForeColor = FARBE_ANZ_V
                            c.CellAppearance.BackColor = FARBE_ANZ_H
                        Case Else
                            c.Hidden = True
                    End Select
                Next
                ' i starts at -1 and is incremented before use, so BEZ gets visible position 0,
                ' the first slot.
                Dim i As Integer = -1
                i += 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = i

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim m As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub
    Private Sub L_ENDE()
        ' L_SETZE_VG runs first, while the form and its connections are still open; the
        ' connections are closed only after Dispose.
        Call L_SETZE_VG()

        Me.Dispose()

        ''''''''''''''''''''''''''''''''''''''''
        '' DB-Connection wieder schließen    ''
        ''''''''''''''''''''''''''''''''''''''''
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()
    End Sub
    Private Sub KABBU300_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' StartMerker is set True in the constructor, so only the first Paint reaches the reset
        ' below; every later paint returns at once.
        If StartMerker = False Then Exit Sub

        StartMerker = False
    End Sub

    Private Sub KABBU300_Load(sender As Object, e As EventArgs) Handles Me.Load
        L_START()
        ' Translation runs after L_START, so it also covers any control text that L_START sets.
        iBSTranslate.iBSTranslateControl(Me)
    End Sub
    Private Sub KABBU300_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Flashes F7 in its pressed colour for 100 ms before restoring its normal colour, the same
        ' visual feedback that F7_Click gives.
        F7.BackColor = F7Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
    End Sub

    Public Sub New()
        ' Every form-level field gets its starting value here, before InitializeComponent, because
        ' control events raised during initialisation may read them.
        Me_Text = "Buchen von Rechnungen [01.05.2024]"
        AppVar = New AppVariable()
        AppFarbe = New AppFarben()
        cnnPGMDBIBS = New OdbcConnection()
        cnnPGMKAIBS = New OdbcConnection()
        x_pos = 0
        y_pos = 0
        daGLFIRMA = New OdbcDataAdapter()
        dtGLFIRMA = New DataTable()
        daFIFIRMA = New OdbcDataAdapter()
        dtFIFIRMA = New DataTable()
        daGLSL_UST = New OdbcDataAdapter()
        dtGLSL_UST = New DataTable()
        daGLZB = New OdbcDataAdapter()
        dtGLZB = New DataTable()
        daFIEXBUCH = New OdbcDataAdapter()
        dtFIEXBUCH = New DataTable()
        cbFIEXBUCH = New OdbcCommandBuilder()
        daFIEINMAL = New OdbcDataAdapter()
        dtFIEINMAL = New DataTable()
        cbFIEINMAL = New OdbcCommandBuilder()
        dtF1 = New DataTable()
        daFISTAMM = New OdbcDataAdapter()
        dtFISTAMM = New DataTable()
        daKAVOR = New OdbcDataAdapter()
        dtKAVOR = New DataTable()
        daKASBKR = New OdbcDataAdapter()
        dtKASBKR = New DataTable()
        cbKASBKR = New OdbcCommandBuilder()
        daKABRKO = New OdbcDataAdapter()
        dtKABRKO = New DataTable()
        cbKABRKO = New OdbcCommandBuilder()
        daKABRDA = New OdbcDataAdapter()
        dtKABRDA = New DataTable()
        cbKABRDA = New OdbcCommandBuilder()
        dtPRO = New DataTable()
        ' These rows come from tables that have no columns yet, so the rows start with an empty
        ' schema.
        drPRO = dtPRO.NewRow()
        dtRKO = New DataTable()
        drRKO = dtRKO.NewRow()
        dtBKR = New DataTable()
        drBKR = dtBKR.NewRow()
        daBBKST1 = New OdbcDataAdapter()
        dtBBKST1 = New DataTable()
        StartMerker = True
        nichts_machen = False
        sum_n = 0D
        sum_b = 0D
        sum_m = 0D
        ' The numeric VAT rate of 19 and the display text "19,00 %" are set separately, so a
        ' change to one does not update the other.
        mwst_satz = 19D
        mwst_satz_rko = 19D
        mwst_drau = "19,00 %"
        nachlass = 0D
        ichbinzugange = False
        Uebergabe_Nr = 0
        Uebergabe_Monat = ""
        lfd_nr = 0
        anzahl_buch = 0
        misch_lfd_nr = 0
        misch_steuer = False
        akt_lfd_nr = 0
        Letzte_Kostenstelle = 0
        ' alles_ok starts True, and the counters and sums start at zero for the first booking run.
        alles_ok = True
        bu_text = ""
        R_Belegart = ""
        BKR_Buchen = 0
        Aktuelle_RNR = ""
        InitializeComponent()
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' F7 and Escape both trigger the F7 button and F8 triggers F8; returning True consumes the
        ' key. The Control and End cases, and any other key, fall through to the base handler.
        Select Case keyData
            Case Keys.Control
            Case Keys.F7, Keys.Escape
                F7.Focus()
                F7.PerformClick()
                Return True
            Case Keys.F8
                F8.Focus()
                F8.PerformClick()
                Return True
            Case Keys.End
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Only a Return whose LParam equals this exact value is turned into a Tab; any other
        ' Return goes to the base handler unchanged.
        If keyData = Keys.Return AndAlso CInt(msg.LParam) = 20080415 Then
            SendKeys.Send("{TAB}")
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Shows the pressed colour for 100 ms before L_ENDE runs. The colour reset afterwards touches
    ''' a form that L_ENDE has already disposed.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        L_ENDE()
        F7.BackColor = F7_FARBE_H
        Refresh()
    End Sub

    ''' <summary>
    ''' Runs the booking workflow. It blocks the 'Abgeschlossen' and 'Storniert' flags, requires at
    ''' least one marked row, and checks each marked invoice's month against the booking month. It
    ''' asks once for confirmation and calls L_ABLAUF only when ASK leaves DollarStatus at 1.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Refresh()
        Threading.Thread.Sleep(200)
        F8.BackColor = F8_FARBE_H
        Refresh()
        ' The ASK dialogs are built as keyed entries in ASKText: T0 to T5 hold message lines and
        ' B0 to B5 hold button captions. Each caption left empty is set explicitly, so no value
        ' from an earlier dialog survives.
        ASKText = ""
        If CB_KZ_A.Checked Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Kennzeichen für 'Abgeschlossen' kann nicht weiter verarbeitet werden!")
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
        ElseIf CB_KZ_S.Checked Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Kennzeichen für 'Storniert' kann nicht weiter verarbeitet werden!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
        Else
            ' aktion only fills the confirmation wording: "gebucht" for CB_KZ_D and "storniert"
            ' for CB_KZ_B. If neither box is checked, it stays empty.
            Dim aktion As String = ""
            If CB_KZ_D.Checked Then
                aktion = "gebucht"
            ElseIf CB_KZ_B.Checked Then
                aktion = "storniert"
            End If
            Dim anzahl As Integer = 0
            Dim rdat, bumo As String
            For Each row As UltraGridRow In RKANZ.Rows
                ' A row counts as marked if it is selected in the grid or if its DRUK cell is
                ' True.
                If row.Selected Or row.Cells("DRUK").Value = True Then anzahl += 1
            Next
            If anzahl = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben noch keine Rechnungen markiert!")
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
            Else
                rdat = ""
                ' Substring(3, 7) of a ten-character dd.mm.yyyy string gives the mm.yyyy part. The
                ' same slice is taken from each RDAT value, so the two are compared month by
                ' month.
                bumo = iBSDate(Me.BUMO.Value).ToString.Substring(3, 7)
                For Each row As UltraGridRow In RKANZ.Rows
                    If row.Selected Or row.Cells("DRUK").Value = True Then
                        rdat = CStr(row.Cells("RDAT").Value)
                        ' On the first mismatch the user chooses between Weiter and Abbruch.
                        ' DollarStatus 1 (Weiter) leaves the loop and goes on to the confirmation,
                        ' so the remaining rows are not checked; any other result aborts the whole
                        ' handler.
                        If rdat.Substring(3, 7) <> bumo Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Der Rechnungsmonat '" & rdat.Substring(3, 7) & "' entspricht nicht dem Buchungsmonat '" & bumo & "'!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "Rechnungsnummer = " & iBSStr(row.Cells("RENR").Value).Trim())
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "Weiter")
                            PutItemID(ASKText, "B1", "Abbruch")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "?")
                            DollarStatus = 0
                            ASK()
                            If DollarStatus = 1 Then
                                Exit For
                            End If
                            Exit Sub
                        End If
                    End If
                Next
                ASKText = ""
                ' anzahl is the count taken in the first pass, so the number shown here matches
                ' the rows that L_ABLAUF is about to process.
                PutItemID(ASKText, "T0", "Sollen die '" & CStr(anzahl) & "' markierten Rechnungen jetzt " & aktion & " werden?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Der Buchungsmonat ist '" & bumo & "'!")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Nein")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                If DollarStatus <> 1 Then Exit Sub
                L_ABLAUF()
            End If
        End If
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' MouseClick fires after the box has toggled. If the click unchecked the box, it is checked
    ''' again, so the four flags behave like radio buttons and one always stays on. Only a real
    ''' switch clears the other three and reloads the list.
    ''' </summary>
    Private Sub CB_KZ_D_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles CB_KZ_D.MouseClick
        If Not CB_KZ_D.Checked Then
            CB_KZ_D.Checked = True
        Else
            CB_KZ_B.Checked = False
            CB_KZ_S.Checked = False
            CB_KZ_A.Checked = False
            L_RK_LIST()
        End If
    End Sub

    ''' <summary>
    ''' Same radio-style logic as CB_KZ_D, for the CB_KZ_B flag.
    ''' </summary>
    Private Sub CB_KZ_B_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles CB_KZ_B.MouseClick
        If Not CB_KZ_B.Checked Then
            CB_KZ_B.Checked = True
        Else
            CB_KZ_D.Checked = False
            CB_KZ_S.Checked = False
            CB_KZ_A.Checked = False
            L_RK_LIST()
        End If
    End Sub

    ''' <summary>
    ''' Same radio-style logic as CB_KZ_D, for the CB_KZ_S flag.
    ''' </summary>
    Private Sub CB_KZ_S_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles CB_KZ_S.MouseClick
        If Not CB_KZ_S.Checked Then
            CB_KZ_S.Checked = True
        Else
            CB_KZ_D.Checked = False
            CB_KZ_B.Checked = False
            CB_KZ_A.Checked = False
            L_RK_LIST()
        End If
    End Sub

    ''' <summary>
    ''' Same radio-style logic as CB_KZ_D, for the CB_KZ_A flag.
    ''' </summary>
    Private Sub CB_KZ_A_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles CB_KZ_A.MouseClick
        If Not CB_KZ_A.Checked Then
            CB_KZ_A.Checked = True
        Else
            CB_KZ_D.Checked = False
            CB_KZ_B.Checked = False
            CB_KZ_S.Checked = False
            L_RK_LIST()
        End If
    End Sub

    Private Sub BA_RECHNUNG_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles BA_RECHNUNG.Enter
        ' Saves the value on entry so that Leave can restore it if the user clears the field. All
        ' BA_* fields share the single R_Belegart field, which is safe only because one field has
        ' focus at a time.
        R_Belegart = CStr(BA_RECHNUNG.Value)
        BA_RECHNUNG.Appearance.ForeColor = FARBE_AKT_V
        BA_RECHNUNG.Appearance.BackColor = FARBE_AKT_H
        MyBase.iBS_SetStatusText("Belegart für Normalrechnungen")
        Refresh()
    End Sub

    Private Sub BA_RECHNUNG_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles BA_RECHNUNG.KeyDown
        ' Key values 38 (Up) and 40 (Down) and 13 (Enter) move through the chain BA_RECHNUNG,
        ' BA_GUTSCHRIFT, BA_ARP, BA_SRP, BA_TSP. Up here stays on the first field, and 127
        ' triggers F7. The remaining listed keys do nothing.
        Select Case e.KeyValue
            Case 38
                BA_RECHNUNG.Focus()
            Case 40
                BA_GUTSCHRIFT.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                BA_GUTSCHRIFT.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub BA_RECHNUNG_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles BA_RECHNUNG.Leave
        ' An empty entry falls back to the value saved on Enter. The value is then normalised
        ' through iBSInt, after the display is reset.
        If BA_RECHNUNG.Value = "" Then BA_RECHNUNG.Value = R_Belegart
        BA_RECHNUNG.Appearance.ForeColor = FARBE_ANZ_V
        BA_RECHNUNG.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Refresh()
        BA_RECHNUNG.Value = iBSInt(BA_RECHNUNG.Value)
    End Sub

    Private Sub BA_GUTSCHRIFT_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles BA_GUTSCHRIFT.Enter
        ' Saves the current document type for Gutschriften so that BA_GUTSCHRIFT_Leave can restore
        ' it.
        R_Belegart = CStr(BA_GUTSCHRIFT.Value)
        BA_GUTSCHRIFT.Appearance.ForeColor = FARBE_AKT_V
        BA_GUTSCHRIFT.Appearance.BackColor = FARBE_AKT_H
        MyBase.iBS_SetStatusText("Belegart für Gutschriften")
        Refresh()
    End Sub

    Private Sub BA_GUTSCHRIFT_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles BA_GUTSCHRIFT.KeyDown
        ' Up returns to BA_RECHNUNG; Down and Enter go on to BA_ARP.
        Select Case e.KeyValue
            Case 38
                BA_RECHNUNG.Focus()
            Case 40
                BA_ARP.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                BA_ARP.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub BA_GUTSCHRIFT_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles BA_GUTSCHRIFT.Leave
        ' Restores the value saved on Enter if the field was cleared, then stores it as an integer
        ' via iBSInt.
        If BA_GUTSCHRIFT.Value = "" Then BA_GUTSCHRIFT.Value = R_Belegart
        BA_GUTSCHRIFT.Appearance.ForeColor = FARBE_ANZ_V
        BA_GUTSCHRIFT.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Refresh()
        BA_GUTSCHRIFT.Value = iBSInt(BA_GUTSCHRIFT.Value)
    End Sub

    Private Sub BA_ARP_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles BA_ARP.Enter
        ' Saves the current document type for Abschlagsrechnungen so that an emptied field can be
        ' restored on Leave.
        R_Belegart = CStr(BA_ARP.Value)
        BA_ARP.Appearance.ForeColor = FARBE_AKT_V
        BA_ARP.Appearance.BackColor = FARBE_AKT_H
        MyBase.iBS_SetStatusText("Belegart für Abschlagsrechnungen")
        Refresh()
    End Sub

    Private Sub BA_ARP_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles BA_ARP.KeyDown
        ' Up returns to BA_GUTSCHRIFT; Down and Enter go on to BA_SRP.
        Select Case e.KeyValue
            Case 38
                BA_GUTSCHRIFT.Focus()
            Case 40
                BA_SRP.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                BA_SRP.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub BA_ARP_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles BA_ARP.Leave
        ' Same restore-and-normalise steps as the other BA_* Leave handlers.
        If BA_ARP.Value = "" Then BA_ARP.Value = R_Belegart
        BA_ARP.Appearance.ForeColor = FARBE_ANZ_V
        BA_ARP.Appearance.BackColor = FARBE_ANZ_H
        MyBase.iBS_SetStatusText("")
        Refresh()
        BA_ARP.Value = iBSInt(BA_ARP.Value)
    End Sub

    Private Sub BA_SRP_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles BA_SRP.Enter
        ' Saves the current document type for Schlussrechnungen so that it can be restored on
        ' Leave.
        R_Belegart = CStr(BA_SRP.Value)
        BA_SRP.Appearance.ForeColor = FARBE_AKT_V
        BA_SRP.Appearance.BackColor = FARBE_AKT_H
        MyBase.iBS_SetStatusText("Belegart für Schlussrechnungen")
        Refresh()
    End Sub

    Private Sub BA_SRP_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles BA_SRP.KeyDown
        ' Up returns to BA_ARP; Down and Enter go on to BA_TSP, the next field in the chain.
        Select Case e.KeyValue
            Case 38
                BA_ARP.Focus()
            Case 40
                BA_TSP.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                BA_TSP.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

End Class
