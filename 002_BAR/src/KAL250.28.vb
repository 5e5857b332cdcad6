' Handles keyboard navigation, highlighting and status hints for the print-option check boxes and
' header fields on the KAL250 form, and saves the EP factor. Each control's Enter handler calls
' L_SCHALTEN, shows a hint in the status bar and paints the active colours. Its Leave handler
' clears the hint and restores the idle colours. Where a matching tsm_WIF_* menu item is checked,
' WIFFarbe is applied last and replaces either colour. KeyDown handlers link each control to fixed
' neighbours for Up, Down and Enter. H_FAK's Leave handler validates the factor and writes it to
' the FAK_EP column of KABPRO.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Data.SqlClient
Imports GL
Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Checkboxen"
    ''' <summary>
    ''' Pattern shared by the Enter handlers below: L_SCHALTEN runs first, then the status hint,
    ''' then FARBE_AKT_H. The WIF test comes after the highlight so that WIFFarbe replaces the
    ''' active colour while tsm_WIF_MIL is checked.
    ''' </summary>
    Private Sub CB_LT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_LT.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Aktiviert: Die Langtexte der Positionen und Stufen (Lose, Titel...) werden gedruckt.")
        CB_LT.BackColor = FARBE_AKT_H
        If tsm_WIF_MIL.Checked = True Then CB_LT.BackColor = WIFFarbe
    End Sub
    Private Sub CB_LT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_LT.KeyDown
        ' KeyValue is the Windows key code: 38 is Up, 40 is Down and 13 is Enter, which moves
        ' forward like Down. The other listed codes (Right, Left, PageDown, Home, End and 127)
        ' have empty cases, so they match and do nothing, like any unlisted key.
        Select Case e.KeyValue
            Case 38
                POS_BIS.Focus()
            Case 40
                CB_LTS.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                CB_LTS.Focus()
            Case 127
        End Select
    End Sub
    ''' <summary>
    ''' Restores the idle grey 240,240,240. CB_LT and CB_LTS reapply WIFFarbe on Leave, while the
    ''' check boxes from CB_KT on do not look at tsm_WIF_MIL at all.
    ''' </summary>
    Private Sub CB_LT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_LT.Leave
        iBS_SetStatusText("")
        CB_LT.BackColor = Color.FromArgb(240, 240, 240)
        If tsm_WIF_MIL.Checked = True Then CB_LT.BackColor = WIFFarbe
    End Sub
    Private Sub CB_LTS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_LTS.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Aktiviert: Die Langtexte der Stufen (Lose, Titel...) werden 'nicht' gedruckt.")
        CB_LTS.BackColor = FARBE_AKT_H
        If tsm_WIF_MIL.Checked = True Then CB_LTS.BackColor = WIFFarbe
    End Sub
    Private Sub CB_LTS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_LTS.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_LT.Focus()
            Case 40
                CB_KT.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                CB_KT.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_LTS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_LTS.Leave
        iBS_SetStatusText("")
        CB_LTS.BackColor = Color.FromArgb(240, 240, 240)
        If tsm_WIF_MIL.Checked = True Then CB_LTS.BackColor = WIFFarbe
    End Sub
    ''' <summary>
    ''' From here on the check-box Enter handlers have no tsm_WIF_MIL test, so these boxes always
    ''' take FARBE_AKT_H when focused.
    ''' </summary>
    Private Sub CB_KT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_KT.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Aktiviert: Die Kurztexte der Positionen werden gedruckt.")
        CB_KT.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_KT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_KT.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_LTS.Focus()
            Case 40
                CB_VB.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                CB_VB.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_KT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_KT.Leave
        iBS_SetStatusText("")
        CB_KT.BackColor = Color.FromArgb(240, 240, 240)
    End Sub
    Private Sub CB_VB_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_VB.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Aktiviert: Die Vorbemerkungen aus den Positionen [-->Index: 1, 2...] werden gedruckt.")
        CB_VB.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_VB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_VB.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_KT.Focus()
            Case 40
                CB_ANSCH.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                CB_ANSCH.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_VB_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_VB.Leave
        iBS_SetStatusText("")
        CB_VB.BackColor = Color.FromArgb(240, 240, 240)
    End Sub
    Private Sub CB_ANSCH_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_ANSCH.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Aktiviert: Das Anschreiben wird gedruckt.")
        CB_ANSCH.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_ANSCH_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_ANSCH.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_VB.Focus()
            Case 40
                CB_EP.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                CB_EP.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_ANSCH_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_ANSCH.Leave
        iBS_SetStatusText("")
        CB_ANSCH.BackColor = Color.FromArgb(240, 240, 240)
    End Sub
    Private Sub CB_EP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EP.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Aktiviert: Alle relevanten Preise [EP+GP+Summen] werden gedruckt. Nicht aktiviert = Preisanfrage/Ausschreibung.")
        CB_EP.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_EP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_EP.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_ANSCH.Focus()
            Case 40
                CB_SS.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                CB_SS.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_EP_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EP.Leave
        iBS_SetStatusText("")
        CB_EP.BackColor = Color.FromArgb(240, 240, 240)
    End Sub
    Private Sub CB_SS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_SS.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Aktiviert: Es werden nur Stufensummen ausgewiesen, keine EP's und GP's!")
        CB_SS.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_SS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_SS.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_EP.Focus()
            Case 40
                CB_EPAUF.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                CB_EPAUF.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_SS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_SS.Leave
        iBS_SetStatusText("")
        CB_SS.BackColor = Color.FromArgb(240, 240, 240)
    End Sub
    ''' <summary>
    ''' Empty handler; the project check for this box runs in CB_EPAUF_Click.
    ''' </summary>
    Private Sub CB_EPAUF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_EPAUF.CheckedChanged
    End Sub
    Private Sub CB_EPAUF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_EPAUF.Click
        ' And binds tighter than Or, so this reads (checked And epauf_ver empty) Or (checked And
        ' epauf_knr(0) empty). The warning only appears while the box is checked and either value
        ' is empty; e.g. checked with epauf_ver filled but epauf_knr(0) empty still triggers it.
        ' VB's And/Or evaluate both sides, so epauf_knr needs at least one element whenever the
        ' box is clicked.
        If CB_EPAUF.Checked = True And epauf_ver = "" Or CB_EPAUF.Checked = True And epauf_knr(0) = "" Then
            ' The dialog is described by keyed entries in ASKText: T0 to T5 carry the message
            ' lines, B0 the OK label and BI the marker. ASKText is reset first and every key is
            ' written, unused ones as empty strings, before ASK() is called.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die EP Aufteilung kann nicht aktiviert werden, da im Projekt keine 'EP Aufteilung' definiert ist!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            ' The box is unchecked again after the warning, and focus goes back to the
            ' box.
            CB_EPAUF.Checked = False
            CB_EPAUF.Focus()
        End If
    End Sub
    Private Sub CB_EPAUF_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EPAUF.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Aktiviert: Die im Projekt definierte Einheitspreisaufteilung wird gedruckt.")
        CB_EPAUF.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up goes back to CB_EP rather than CB_SS, although CB_SS's Down leads to this box.
    ''' </summary>
    Private Sub CB_EPAUF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_EPAUF.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_EP.Focus()
            Case 40
                CB_EPEFB.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                CB_EPEFB.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_EPAUF_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EPAUF.Leave
        iBS_SetStatusText("")
        CB_EPAUF.BackColor = Color.FromArgb(240, 240, 240)
    End Sub
    Private Sub CB_EPEFB_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EPEFB.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Aktiviert: Die EP Aufteilung wird nur bei EFB Positionen gedruckt.")
        CB_EPEFB.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_EPEFB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_EPEFB.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_EPAUF.Focus()
            Case 40
                CB_SCHUETTELN.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                CB_SCHUETTELN.Focus()
            Case 127
        End Select
    End Sub
    ''' <summary>
    ''' Unlike CB_EPAUF_Click, this handler only warns and leaves the box checked. Its test uses
    ''' EPAUF_RKA rather than epauf_ver or epauf_knr.
    ''' </summary>
    Private Sub CB_EPEFB_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EPEFB.Leave
        iBS_SetStatusText("")
        CB_EPEFB.BackColor = Color.FromArgb(240, 240, 240)

        ' Any exception inside this Try is discarded, so a failure while building or showing the
        ' warning does not stop focus from leaving.
        Try
            If CB_EPEFB.Checked = True And EPAUF_RKA = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben die EP Aufteilung von 'EFB' gekennzeichneten Positionen aktiviert,")
                PutItemID(ASKText, "T1", "in diesem Projekt ist jedoch keine EP Aufteilung definiert (siehe EP Aufteilung)!")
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
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub CB_SCHUETTELN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_SCHUETTELN.Enter
        L_SCHALTEN()
        iBS_SetStatusText("Aktiviert: Die EP's der Positionen werden mit den ermittelten Faktoren bewertet.")
        CB_SCHUETTELN.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up leads to CB_EP, the same target as CB_EPAUF's Up; CB_EPEFB's Down and Enter lead here.
    ''' </summary>
    Private Sub CB_SCHUETTELN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_SCHUETTELN.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_EP.Focus()
            Case 40
                CB_STUSU.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                CB_STUSU.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_SCHUETTELN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_SCHUETTELN.Leave
        iBS_SetStatusText("")
        CB_SCHUETTELN.BackColor = Color.FromArgb(240, 240, 240)
    End Sub
    Private Sub CB_STUSU_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_STUSU.Enter
        L_SCHALTEN()
        ' This hint starts with 'Deaktiviert' and describes the unchecked state, while the other
        ' boxes describe what the checked state does.
        iBS_SetStatusText("Deaktiviert: Kein Druck der Stufenzusammenstellung am Ende.")
        CB_STUSU.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_STUSU_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_STUSU.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_SCHUETTELN.Focus()
            Case 40
                PAUSU.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                PAUSU.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_STUSU_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_STUSU.Leave
        iBS_SetStatusText("")
        CB_STUSU.BackColor = Color.FromArgb(240, 240, 240)
    End Sub
    ''' <summary>
    ''' PAUSU is coloured through Appearance, not through the plain ForeColor and BackColor used by
    ''' BIETER. The form is refreshed before the WIF colour is set.
    ''' </summary>
    Private Sub PAUSU_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PAUSU.Enter
        L_SCHALTEN()
        PAUSU.Appearance.ForeColor = FARBE_AKT_V
        PAUSU.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Pauschale Angebotssumme Netto. Es werden keine Preise gedruckt!")
        Me.Refresh()
        If tsm_WIF_PAU.Checked = True Then
            PAUSU.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    Private Sub PAUSU_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PAUSU.KeyDown
        Select Case e.KeyValue
            ' Up goes to CB_SCHUETTELN and passes over CB_STUSU, whose Down and Enter lead here.
            Case 38
                CB_SCHUETTELN.Focus()
            Case 40
                BIETER.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                BIETER.Focus()
            Case 35
        End Select
    End Sub
    Private Sub PAUSU_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PAUSU.Leave
        ' The entry is read through iBSDec and written back as text with group separators and
        ' exactly two decimals. For example, 1234.5 shows as 1,234.50 under an English culture,
        ' because ToString uses the current culture's separators.
        PAUSU.Value = iBSDec(PAUSU.Value).ToString("###,###,##0.00")
        PAUSU.Appearance.ForeColor = FARBE_ANZ_V
        PAUSU.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        If tsm_WIF_PAU.Checked = True Then
            PAUSU.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    Private Sub BIETER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BIETER.Enter
        L_SCHALTEN()
        BIETER.ForeColor = FARBE_AKT_V
        BIETER.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Absender.")
    End Sub
    Private Sub BIETER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BIETER.KeyDown
        Select Case e.KeyValue
            Case 38
                PAUSU.Focus()
            Case 40
                BAUHERR.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                BAUHERR.Focus()
            Case 127
        End Select
    End Sub
    Private Sub BIETER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BIETER.Leave
        BIETER.ForeColor = FARBE_ANZ_V
        BIETER.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
    ''' <summary>
    ''' The highlight goes to BackColor while WIFFarbe goes to Appearance.BackColor, two separate
    ''' colour settings of the control.
    ''' </summary>
    Private Sub H_DATUM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_DATUM.Enter
        L_SCHALTEN()
        H_DATUM.ForeColor = FARBE_AKT_V
        H_DATUM.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Druckdatum des Angebotes.")
        If tsm_WIF_DAT.Checked = True Then
            H_DATUM.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    Private Sub H_DATUM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_DATUM.KeyDown
        Select Case e.KeyValue
            Case 38
                BIETER.Focus()
            Case 40
                H_FAK.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                H_FAK.Focus()
            Case 127
        End Select
    End Sub
    Private Sub H_DATUM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_DATUM.Leave
        H_DATUM.ForeColor = FARBE_ANZ_V
        H_DATUM.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' The WIF colour is reapplied after the idle colours so the marked field keeps it after
        ' focus leaves.
        If tsm_WIF_DAT.Checked = True Then
            H_DATUM.Appearance.BackColor = WIFFarbe
        End If
    End Sub
    Private Sub H_FAK_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_FAK.Enter
        L_SCHALTEN()
        H_FAK.ForeColor = FARBE_AKT_V
        H_FAK.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Alle Einheitspreise werden mit diesem Faktor [linear] multipliziert..")
        If tsm_WIF_FAK.Checked = True Then H_FAK.Appearance.BackColor = WIFFarbe
    End Sub
    Private Sub H_FAK_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_FAK.KeyDown
        Select Case e.KeyValue
            Case 38
                H_DATUM.Focus()
            Case 40
                H_UZEI1.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35
            Case 13
                H_UZEI1.Focus()
            Case 127
        End Select
    End Sub
    ''' <summary>
    ''' Validates, formats and saves the EP factor. Traces: 0 becomes 1 and 1 is saved; 1.5 becomes
    ''' 1.50000000 and 1.5 is saved; 12 shows the warning, is reset to 1 and nothing is saved.
    ''' Exactly 9.999 passes, since the test is strictly greater.
    ''' </summary>
    Private Sub H_FAK_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_FAK.Leave
        H_FAK.Appearance.ForeColor = FARBE_ANZ_V
        H_FAK.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        If tsm_WIF_FAK.Checked = True Then H_FAK.Appearance.BackColor = WIFFarbe
        ' A zero entry is replaced by the text 1 without formatting. The save below still runs, so
        ' FAK_EP becomes 1.
        If iBSDec(H_FAK.Value) = 0 Then
            H_FAK.Value = "1"
        Else
            ' Only values above 9.999 are rejected. The entry is reset to 1 and Exit Sub skips the
            ' save, so FAK_EP keeps its previous value.
            If iBSDec(H_FAK.Value) > 9.999 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der eingegebene Faktor ist zu groß [Maximal 9,999]!")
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
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                H_FAK.Value = "1"
                Exit Sub
            End If
            ' Eight decimal places with the current culture's decimal separator; iBSDec reads this
            ' text again when the value is saved.
            H_FAK.Value = iBSDec(H_FAK.Value).ToString("0.00000000")
        End If
        ' The KABPRO row for the current firm and project is queried again before each save of the
        ' factor.
        Dim cmdKABPRO As New Odbc.OdbcCommand
        Try
            With cmdKABPRO
                .Connection = cnnPGMKAIBS
                ' ODBC binds the ? placeholders by position, not by name, so the Parameters.Add
                ' calls must stay in FIRMA, NUMMER order.
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .CommandType = CommandType.Text
                daKABPRO.SelectCommand = cmdKABPRO
                ' Fill adds the fetched rows to, or merges them into, whatever dtKABPRO already
                ' holds. Rows(0) below is the first row of that table.
                daKABPRO.Fill(dtKABPRO)
            End With
        Catch ex As Exception
            ' A failed load is reported through Fehlermeldung but does not end the method; the
            ' second Try then works with whatever dtKABPRO contains.
            Dim objError As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
        End Try
        Try
            With dtKABPRO
                ' With no row in dtKABPRO, Rows(0) throws. The Catch reports it and exits, and the
                ' Finally still runs.
                .Rows(0)("FAK_EP") = iBSDec(H_FAK.Value)
            End With
            ' Update writes the changed FAK_EP value back through daKABPRO. DataAdapter.Update
            ' needs an update command on the adapter for modified rows.
            daKABPRO.Update(dtKABPRO)
        Catch ex As Exception
            Dim objError As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Runs on the normal path and after the Exit Sub in the Catch, so the command is
            ' disposed either way.
            If Not cmdKABPRO Is Nothing Then cmdKABPRO.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Same Enter pattern as the other fields; tsm_WIF_UNZ decides whether WIFFarbe replaces the
    ''' highlight.
    ''' </summary>
    Private Sub H_UZEI1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_UZEI1.Enter
        L_SCHALTEN()
        H_UZEI1.ForeColor = FARBE_AKT_V
        H_UZEI1.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Unser Zeichen")
        If tsm_WIF_UNZ.Checked = True Then H_UZEI1.Appearance.BackColor = WIFFarbe
    End Sub
#End Region

End Class
