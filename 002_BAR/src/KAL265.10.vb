' Event handlers of the KAL265 form that guard and start printing, manage the comment stored in a
' print template, switch between the 2008 and 2017 output layouts, and keep the output-target
' checkboxes mutually exclusive. Every user dialog is built the same way: ASKText is filled item
' by item with PutItemID (texts T0–T5, buttons B0–B5, icon BI), DollarStatus is reset to 0, ASK()
' is shown, and the chosen button is read back from DollarStatus. The F8 print path first checks
' the project's fixed-price positions in KABPOS and only then calls L_DRUCKEN_AUF. The form-level
' flags LLDesignerAufrufen, A2017_Berechnung and A2017_Änderung are set here before the print
' routines run, so they must be assigned before those calls.
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports System.Drawing.Color
Imports System.Drawing
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports GL.iBSVariable
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Ionic.Zip
Imports Aloaha_ZUGFeRD
Imports combit.ListLabel27

Partial Class KAL265
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Print button. It flashes the button and resets the designer flag. It then either prints at
    ''' once (A2017_Änderung) or checks the fixed-price positions of the project, asks for
    ''' confirmation, and finally calls L_DRUCKEN_AUF.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click

        F8.BackColor = F8Farbe
        ' Refresh forces a repaint so the pressed colour is really visible during the 100 ms sleep
        ' before F8_FARBE_H is restored.
        Refresh()
        Threading.Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H

        ' A left click or keyboard activation must never open the designer; only the right-click
        ' path in F8_MouseDown sets this flag to True, and it goes through F5 instead of here.
        LLDesignerAufrufen = False
        ' In this state the form prints with L_DRUCKEN_AUS and closes, skipping the fixed-price
        ' checks entirely.
        If A2017_Änderung = True Then                                           ' Dann gleich ausdrucken.
            L_DRUCKEN_AUS()
            Me.Close()
            Exit Sub
        End If

        '#############################################################################################################################################
        Dim cmdKABPOS As New OdbcCommand
        cmdKABPOS.Parameters.Clear()
        cmdKABPOS.Connection = cnnPGMKAIBS
        ' Positions with EP_ZIEL other than 0 are the ones treated as fixed prices. ODBC uses
        ' positional ? markers, so the parameters must be added in the order FIRMA, PROJEKT,
        ' EP_ZIEL.
        cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND EP_ZIEL <> ? ORDER BY OZ"
        cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
        cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
        cmdKABPOS.Parameters.Add("EP_ZIEL", OdbcType.Decimal).Value = 0
        cmdKABPOS.CommandType = CommandType.Text
        daKABPOS.SelectCommand = cmdKABPOS
        ' A fresh DataTable on each click keeps rows from an earlier click from being counted
        ' twice.
        dtKABPOS = New DataTable
        daKABPOS.Fill(dtKABPOS)

        If dtKABPOS.Rows.Count > 0 Then

            Dim SummeFP As Decimal                              ' Festpreise
            SummeFP = 0
            ' Adds GP_KAL over all fixed-price rows, e.g. rows of 1200.00 and 300.50 give SummeFP
            ' = 1500.50.
            For i As Integer = 0 To dtKABPOS.Rows.Count - 1
                SummeFP = SummeFP + dtKABPOS.Rows(i)("GP_KAL")
            Next

            ' If the positions exist but their GP_KAL total is 0 or less, no dialog appears and
            ' printing starts directly.
            If SummeFP > 0 Then ' Projekt mit Festpreisen 
                ' The fixed-price total can only be split when the percentage total in H_SUM is
                ' exactly 100; any other value leads to the warning branch below, and nothing is
                ' printed.
                If H_SUM.Value = 100 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In diesem Projekt sind Festpreise vorhanden (Anzahl=" & dtKABPOS.Rows.Count & ")!")
                    PutItemID(ASKText, "T1", "Gesamtsumme der Festpreise: " & SummeFP.ToString("###,###,##0.00") & " €")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "Diese Gesamtsumme wird nach den eingegebenen Prozentanteilen aufgeteilt.")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Abbruch")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "I")

                    ' ASK returns the chosen button in DollarStatus, where 1 is B0 (OK); any value
                    ' above 1 means Abbruch and leaves the handler without printing.
                    DollarStatus = 0
                    ASK()
                    If DollarStatus > 1 Then Exit Sub
                    ' The total is stored in the shared field only after the user has confirmed
                    ' the split.
                    SummeFestpreise = SummeFP

                    If H_LO.Value <> 0 Then                                                                                ' % Anteil Lohnkosten
                        Dim WertLohnkostenAnteilFP As Decimal
                        ' Example: SummeFP 1500.50 with H_LO 30 gives 450.15. AwayFromZero matters
                        ' on exact halves: 300.05 at 50 % is 150.025 and becomes 150.03, where
                        ' banker's rounding would give 150.02.
                        WertLohnkostenAnteilFP = Math.Round((SummeFP * H_LO.Value) / 100, 2, MidpointRounding.AwayFromZero)
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Von diesen Festpreisen werden '" & WertLohnkostenAnteilFP.ToString("###,###,##0.00") & " €' (=" & H_LO.Value & "%) zusätzlich auf die Lohnkosten addiert!")
                        PutItemID(ASKText, "T1", "Dadurch wird die Gesamtstundenanzahl entsprechend erhöht!")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "Gesamtstunden (berechnet) = Summe Lohn / Mittellohn.")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "Tip: Um dieses ggf. zu vermeiden, den Lohnanteil auf 0 % setzen!")

                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "Abbruch")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "I")

                        ' This second confirmation appears only when a labour share is set,
                        ' because only then are the hours increased.
                        DollarStatus = 0
                        ASK()
                        If DollarStatus > 1 Then Exit Sub
                    End If

                Else
                    ' Percentages do not add up to 100. The user only gets a warning with a single
                    ' OK button, focus moves to the labour-share field H_LO for correction, and
                    ' the handler exits without printing.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In diesem Projekt sind Festpreise vorhanden (Anzahl=" & dtKABPOS.Rows.Count & ")!")
                    PutItemID(ASKText, "T1", "Gesamtsumme der Festpreise: " & SummeFP.ToString("###,###,##0.00") & " €")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "Die Aufteilung dieser Festpreis ist nicht definiert!")
                    PutItemID(ASKText, "T4", "Die Summe der Prozentsätze muß genau 100 % sein.")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0 : ASK()
                    H_LO.Focus()
                    Exit Sub
                End If
            End If
        End If
        '#############################################################################################################################################

        L_DRUCKEN_AUF()
    End Sub

    ''' <summary>
    ''' The right mouse button enables F5 and triggers it with the designer flag set. The left
    ''' button triggers the normal F8 click path with the flag cleared.
    ''' </summary>
    Private Sub F8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles F8.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                F5.Enabled = True
                LLDesignerAufrufen = True
                F5.PerformClick()
            Case Windows.Forms.MouseButtons.Left
                LLDesignerAufrufen = False
                F8.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' While the comment box has focus, the template dropdown DD_DV is hidden and the comment box
    ''' is moved to its X position and widened by its width. DRUVOR_KOM_Leave reverses this.
    ''' </summary>
    Private Sub DRUVOR_KOM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DRUVOR_KOM.Enter
        DD_DV.Hide()
        DRUVOR_KOM.Location = New Point(DD_DV.Location.X, DRUVOR_KOM.Location.Y)                '  (SW / H)
        DRUVOR_KOM.Width = DD_DV.Width + DRUVOR_KOM.Width
        LB_Druckvorlagen.Text = "Kommentar zu der aktuellen Druckvorlage"
        DRUVOR_KOM.Appearance.ForeColor = FARBE_AKT_V                               ' (SW / H)
        DRUVOR_KOM.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Zusatzkommentar für diese Druckvorlage eingeben, dann mit 'Enter' auslösen.")
        Refresh()
    End Sub


    ''' <summary>
    ''' Up, Down and Enter move focus to F8. That fires DRUVOR_KOM_Leave and therefore the prompt to
    ''' save the comment. The other listed keys are caught and do nothing.
    ''' </summary>
    Private Sub DRUVOR_KOM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DRUVOR_KOM.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                F8.Focus()
            Case Keys.Down
                F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                F8.Focus()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Restores the display colours and layout, then asks whether the typed comment should be
    ''' written into the currently selected template file.
    ''' </summary>
    Private Sub DRUVOR_KOM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DRUVOR_KOM.Leave
        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

        Dim clip As String()
        ' The template name is the part of DD_DV.Value before the first "-->", e.g.
        ' "KAL265_STD-->Standard" gives "KAL265_STD"; without a separator clip(0) is the whole
        ' value.
        clip = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

        ' The position 337 and width 160 are fixed here rather than saved on Enter, so they must
        ' match the designer layout for the swap to round-trip.
        DRUVOR_KOM.Location = New Point(337, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = 160
        DD_DV.Show()
        LB_Druckvorlagen.Text = "Druckvorlagen"

        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der eingegebene Kommentar")
        PutItemID(ASKText, "T1", "'" & DRUVOR_KOM.Text & "'")
        PutItemID(ASKText, "T2", "in der Druckvorlage")
        PutItemID(ASKText, "T3", "'" & clip(0) & "'")
        PutItemID(ASKText, "T4", "übernommen werden?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")

        DollarStatus = 0 : ASK()
        ' Only OK (DollarStatus 1) goes on to write the file; "Nein" or any other result leaves
        ' the template unchanged.
        If DollarStatus = 1 Then
            'Speichern des Kommentars in der Druckvorlage
        Else
            Exit Sub
        End If

        Dim neueVorlage As New GL.LLKommentar
        Dim fehlermeldung As String = ""
        ' The file path is DRUCKVORLAGEN plus "\" plus the template name plus ".LST", and the
        ' comment is trimmed before it is written.
        neueVorlage.SchreibeKommentar(DRUCKVORLAGEN & "\" & clip(0) & ".LST", GLDLLVar.LL_LicensingInfo, Trim(DRUVOR_KOM.Text), fehlermeldung)
    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        Call HardCopy(Me)
    End Sub

    Private Sub tsb_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_QUICKY.Click
        tsm_QUICKY.PerformClick()
    End Sub

    ''' <summary>
    ''' Opens the QUICKY dialog modally for this form. The form is disabled while the dialog is open
    ''' and re-enabled in Finally, so it comes back even if the dialog throws.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUICKY.Click
        Dim newForm As New QUICKY

        newForm.QUICKY_NAM = Me.Name
        newForm.QUICKY_BEZ = "265" & vbCrLf & "E F B  1a"

        newForm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            newForm.AutoScroll = True
            newForm.ShowInTaskbar = False
            newForm.ShowDialog()
            newForm.Dispose()
        Catch axException As Exception
            Dim msgBefehl As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, axException, False)
        Finally
            Me.Enabled = True
        End Try
        ' After the dialog, focus returns to F8 unless a follow-up program is set, in which case
        ' F7 is triggered.
        If FolgeProgramm = "" Then
            F8.Focus()
        Else
            F7.PerformClick()
        End If
    End Sub


    ''' <summary>
    ''' Reads the global settings row (PROGRAMM "GLOBAL", BENUTZER "ALLE") from KAVOR and takes the
    ''' INFO directory from its DRVOR item string. It builds PROGRAMM_INFO from that directory and
    ''' Me_Text, then opens the ANZINFO window without blocking this form.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim myCommand As New OdbcCommand
        myCommand.Parameters.Clear()
        Try
            myCommand.Connection = cnnPGMKAIBS
            myCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            myCommand.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            myCommand.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

            myCommand.CommandType = CommandType.Text

            daKAVOR.SelectCommand = myCommand

            ' Clearing first makes sure Rows(0) below is the row returned by this query and not a
            ' leftover.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim Vorlage As String = ""
            ' Without the global row the info directory is unknown, so an error dialog is shown
            ' and no info window is opened.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
                Exit Sub
            Else
                Vorlage = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' PROGRAMM_INFO is the trimmed INFO entry of the DRVOR string, then "\", then Me_Text.
            PROGRAMM_INFO = (iBSStr(UFModule.GetItemID(Vorlage, "INFO"))).Trim & "\" & Me_Text
        Catch axException As Exception
        Finally
            If myCommand IsNot Nothing Then
                myCommand.Dispose()
            End If
        End Try

        Dim newForm As New ANZINFO
        ' As an owned form the info window stays above this form and is closed together with it.
        Me.AddOwnedForm(newForm)
        newForm.ShowInTaskbar = True
        newForm.Text = Me.Text

        Try
            newForm.Show()
            newForm.Activate()
        Catch axException As Exception
            Dim msgBefehl As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, axException, False)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' When the handler runs, the click has already toggled Checked. Unchecking 2008 switches the
    ''' pair to 2017 and shows the extra fields, but GB_2017 stays hidden and the width stays 1010.
    ''' Checking 2008 hides those fields. The template reminder is shown in both cases.
    ''' </summary>
    Private Sub CB_2008_Click(sender As Object, e As EventArgs) Handles CB_2008.Click
        If CB_2008.Checked = False Then
            CB_2008.Checked = False
            CB_2017.Checked = True
            CB_ZUM.Checked = True
            LB_GEW.Visible = True
            H_GEW.Visible = True
            LB_BWA.Visible = True
            H_BWA.Visible = True
            LB_LWA.Visible = True
            H_LWA.Visible = True

            GB_2017.Visible = False
            Me.Width = 1010

        Else
            CB_2008.Checked = True
            CB_2017.Checked = False
            LB_GEW.Visible = False
            H_GEW.Visible = False
            LB_BWA.Visible = False
            H_BWA.Visible = False
            LB_LWA.Visible = False
            H_LWA.Visible = False
            GB_2017.Visible = False
            Me.Width = 1010
        End If
        ASKText = ""
        PutItemID(ASKText, "T0", "Sie haben die Ausgabeart (2008 oder 2017)  geändert.")
        PutItemID(ASKText, "T1", "Bitte passen Sie auch die Druckvorlage entsprechend an!")
        PutItemID(ASKText, "T2", "Ausgabe 2008: KAL265_STD")
        PutItemID(ASKText, "T3", "Ausgabe 2017: KAL265_STD_2017")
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
    End Sub

    ''' <summary>
    ''' Checking 2017 unchecks 2008, shows the extra fields and GB_2017, and widens the form to
    ''' 1400. It then runs the print routine in calculation mode followed by L_A2017. Unchecking it
    ''' returns the form to the narrow 2008 layout.
    ''' </summary>
    Private Sub CB_2017_Click(sender As Object, e As EventArgs) Handles CB_2017.Click
        If CB_2017.Checked = False Then
            CB_2017.Checked = False
            CB_2008.Checked = True
            LB_GEW.Visible = False
            H_GEW.Visible = False
            LB_BWA.Visible = False
            H_BWA.Visible = False
            LB_LWA.Visible = False
            H_LWA.Visible = False
            GB_2017.Visible = False
            Me.Width = 1010
        Else
            CB_2017.Checked = True
            CB_2008.Checked = False
            CB_ZUM.Checked = True
            LB_GEW.Visible = True
            H_GEW.Visible = True
            LB_BWA.Visible = True
            H_BWA.Visible = True
            LB_LWA.Visible = True
            H_LWA.Visible = True
            Me.Width = 1400
            GB_2017.Visible = True
            'Hervorhebung, nimmt das Label unten Facharbeiteranteil der GLeichwertige Erreichung
            A2017.Visible = False


            GB_2017.Visible = True
            'Hervorhebung, nimmt das Label unten Facharbeiteranteil der GLeichwertige Erreichung
            A2017.Visible = False

            ' A2017_Berechnung must be True only for the duration of L_DRUCKEN_AUF and be cleared
            ' again before L_A2017 runs, so a later normal print does not run in calculation mode.
            A2017_Berechnung = True
            L_DRUCKEN_AUF()
            A2017_Berechnung = False
            L_A2017()


        End If
        ASKText = ""
        PutItemID(ASKText, "T0", "Sie haben die Ausgabeart (2008 oder 2017)  geändert.")
        PutItemID(ASKText, "T1", "Bitte passen Sie auch die Druckvorlage entsprechend an!")
        PutItemID(ASKText, "T2", "Ausgabe 2008: KAL265_STD")
        PutItemID(ASKText, "T3", "Ausgabe 2017: KAL265_STD_2017")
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
    End Sub

    ''' <summary>
    ''' The output-target checkboxes work as a radio group. Clicking the checked one re-checks it,
    ''' and checking one clears the others. Only PDF can enable CB_BA, and only when BAUAKTE is not
    ''' empty.
    ''' </summary>
    Private Sub CB_PDF_Click(sender As Object, e As EventArgs) Handles CB_PDF.Click
        If CB_PDF.Checked = False Then
            CB_PDF.Checked = True
            Exit Sub
        Else
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            ' With no BAUAKTE set, CB_BA is left in whatever state it had.
            If BAUAKTE = "" Then Exit Sub
            ' Inside this branch CB_PDF has just been checked, so this enables CB_BA.
            If CB_PDF.Checked = True Then
                CB_BA.Enabled = True
            Else
                CB_BA.Enabled = False
            End If
        End If
    End Sub


    Private Sub CB_VOR_Click(sender As Object, e As EventArgs) Handles CB_VOR.Click
        If CB_VOR.Checked = False Then
            CB_VOR.Checked = True
            Exit Sub
        Else
            CB_PDF.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_EXL.Checked = False
            ' The preview target disables CB_BA, but only when BAUAKTE is set.
            If BAUAKTE = "" Then Exit Sub

            CB_BA.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Unlike PDF and preview, the DRD, DRW and EXL targets always disable CB_BA, whatever BAUAKTE
    ''' holds.
    ''' </summary>
    Private Sub CB_DRD_Click(sender As Object, e As EventArgs) Handles CB_DRD.Click
        If CB_DRD.Checked = False Then
            CB_DRD.Checked = True
            Exit Sub
        Else
            CB_DRW.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            CB_BA.Enabled = False
        End If
    End Sub

    Private Sub CB_DRW_Click(sender As Object, e As EventArgs) Handles CB_DRW.Click
        If CB_DRW.Checked = False Then
            CB_DRW.Checked = True
            Exit Sub
        Else
            CB_DRD.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            CB_BA.Enabled = False
        End If
    End Sub

    Private Sub CB_EXL_Click(sender As Object, e As EventArgs) Handles CB_EXL.Click
        If CB_EXL.Checked = False Then
            CB_EXL.Checked = True
            Exit Sub
        Else
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_BA.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Highlights the year checkbox and shows its status text while it has focus. CB_2008_Leave
    ''' restores the normal background.
    ''' </summary>
    Private Sub CB_2008_Enter(sender As Object, e As EventArgs) Handles CB_2008.Enter

        iBS_SetStatusText("Jahr der Ausgabe")
        Refresh()
        CB_2008.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Down and Enter move on to CB_ZUM, Up keeps focus on CB_2008, and the other listed keys are
    ''' caught and do nothing.
    ''' </summary>
    Private Sub CB_2008_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_2008.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_2008.Focus()
            Case Keys.Down
                CB_ZUM.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_ZUM.Focus()
            Case Keys.End
        End Select
    End Sub
    Private Sub CB_2008_Leave(sender As Object, e As EventArgs) Handles CB_2008.Leave
        iBS_SetStatusText("")
        Refresh()
        ' Restores an opaque light grey background in place of the focus colour FARBE_AKT_H.
        CB_2008.BackColor = Drawing.Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Same focus highlight and status text as CB_2008_Enter, applied to the 2017 checkbox.
    ''' </summary>
    Private Sub CB_2017_Enter(sender As Object, e As EventArgs) Handles CB_2017.Enter
        iBS_SetStatusText("Jahr der Ausgabe")
        Refresh()
        CB_2017.BackColor = FARBE_AKT_H
    End Sub

End Class
