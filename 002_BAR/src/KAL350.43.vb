' Drives keyboard navigation, focus highlighting and status-bar hints for the option boxes and
' input fields of the invoice print form ("350 Druck Rechnung"), plus its address, info and
' quick-access actions. Each Enter handler calls L_SCHALTEN, colours the control as active and
' shows a hint through iBS_SetStatusText, and the matching Leave handler clears the hint and
' restores the idle colour. KeyDown handlers send Up, Down and Enter along a fixed focus chain.
' Some branches depend on CB_AUF.Checked or on whether BAUAKTE is empty. B_BAUHERR_Click picks an
' address, asks how to store it and writes it into the project row of KABPRO through the
' class-wide daKABPRO and dtKABPRO. The menu items open the ANZINFO and QUICKY forms, the latter
' modally while this form is disabled.
Imports VB = Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinGrid

Imports System.Data.Odbc

Imports GL

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Uses standard virtual-key codes: Up (38) goes back to CB_AOZ, and Down (40) and Enter (13)
    ''' go forward to CB_AUF. Right, Left, Page Down, Home, End and code 127 are listed with no
    ''' action, so these keys keep the control's default handling; the later KeyDown handlers follow
    ''' the same layout.
    ''' </summary>
    Private Sub CB_ANL_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_ANL.KeyDown
        Select Case e.KeyValue
            Case 38
                CB_AOZ.Focus()

            Case 40
                CB_AUF.Focus()

            Case 39
            Case 37
            Case 34
            Case 36
            Case 35

            Case 13
                CB_AUF.Focus()

            Case 127

        End Select

    End Sub
    ''' <summary>
    ''' Resets to the fixed light gray used by most option-box Leave handlers here, not to
    ''' FARBE_ANZ_H, which the text fields restore.
    ''' </summary>
    Private Sub CB_ANL_Leave(sender As Object, e As EventArgs) Handles CB_ANL.Leave

        iBS_SetStatusText("")

        CB_ANL.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub
    ''' <summary>
    ''' Same pattern as the other option boxes: L_SCHALTEN runs first, then the hint and the
    ''' FARBE_AKT_H background are set.
    ''' </summary>
    Private Sub CB_BLASU_Enter(sender As Object, e As EventArgs) Handles CB_BLASU.Enter

        L_SCHALTEN()

        iBS_SetStatusText("Aktiviert: Ermittlung und Ausgabe der Blattsummen.")
        CB_BLASU.BackColor = FARBE_AKT_H

    End Sub
    ''' <summary>
    ''' Up returns to CB_ANL; Down and Enter both move on to CB_AUF.
    ''' </summary>
    Private Sub CB_BLASU_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BLASU.KeyDown

        Select Case e.KeyValue

            Case 38
                CB_ANL.Focus()

            Case 40
                CB_AUF.Focus()

            Case 39
            Case 37
            Case 34
            Case 36
            Case 35

            Case 13
                CB_AUF.Focus()

            Case 127

        End Select

    End Sub
    Private Sub CB_BLASU_Leave(sender As Object, e As EventArgs) Handles CB_BLASU.Leave

        iBS_SetStatusText("")

        CB_BLASU.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub
    Private Sub CB_AUF_Enter(sender As Object, e As EventArgs) Handles CB_AUF.Enter

        L_SCHALTEN()

        iBS_SetStatusText("Aktiviert: Bei Normal!- oder Blattrechnungen! [=Kleinrechnungen] wird die Bruttogesamtsumme nach dem eingegebenen Prozentsatz Lohn/Stoff berechnet und separat ausgewiesen.")
        CB_AUF.BackColor = FARBE_AKT_H

    End Sub
    ''' <summary>
    ''' Down and Enter go to the Lohn percentage AUF_LO only while CB_AUF is checked. When it is
    ''' unchecked, both skip AUF_LO, AUF_MA and BABZUG and land on BAUHERR.
    ''' </summary>
    Private Sub CB_AUF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_AUF.KeyDown

        Select Case e.KeyValue

            Case 38
                CB_BLASU.Focus()

            Case 40
                If CB_AUF.Checked = True Then
                    AUF_LO.Focus()
                Else
                    BAUHERR.Focus()
                End If

            Case 39
            Case 37
            Case 34
            Case 36
            Case 35

            Case 13
                If CB_AUF.Checked = True Then
                    AUF_LO.Focus()
                Else
                    BAUHERR.Focus()
                End If

            Case 127

        End Select

    End Sub
    Private Sub CB_AUF_Leave(sender As Object, e As EventArgs) Handles CB_AUF.Leave

        iBS_SetStatusText("")

        CB_AUF.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub
    ''' <summary>
    ''' Text fields switch both the fore and back colour to the active pair FARBE_AKT_V/FARBE_AKT_H.
    ''' Me.Refresh paints the change at once instead of at the next repaint.
    ''' </summary>
    Private Sub AUF_LO_Enter(sender As Object, e As EventArgs) Handles AUF_LO.Enter

        L_SCHALTEN()

        AUF_LO.ForeColor = FARBE_AKT_V
        AUF_LO.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Prozentsatz für Lohn.")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up goes back to CB_AUF, Down and Enter to AUF_MA; here End (35) sits after Enter but still
    ''' has no action.
    ''' </summary>
    Private Sub AUF_LO_KeyDown(sender As Object, e As KeyEventArgs) Handles AUF_LO.KeyDown

        Select Case e.KeyValue

            Case 38
                CB_AUF.Focus()

            Case 40
                AUF_MA.Focus()

            Case 39
            Case 37
            Case 34
            Case 36

            Case 13
                AUF_MA.Focus()

            Case 35

        End Select

    End Sub
    ''' <summary>
    ''' Restores the display pair FARBE_ANZ_V/FARBE_ANZ_H that AUF_LO_Enter replaced, and repaints
    ''' immediately.
    ''' </summary>
    Private Sub AUF_LO_Leave(sender As Object, e As EventArgs) Handles AUF_LO.Leave

        AUF_LO.ForeColor = FARBE_ANZ_V
        AUF_LO.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    Private Sub AUF_MA_Enter(sender As Object, e As EventArgs) Handles AUF_MA.Enter

        L_SCHALTEN()
        AUF_MA.ForeColor = FARBE_AKT_V
        AUF_MA.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Prozentsatz für Material/Stoff.")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Continues the chain AUF_LO, AUF_MA, BABZUG; Up returns to AUF_LO.
    ''' </summary>
    Private Sub AUF_MA_KeyDown(sender As Object, e As KeyEventArgs) Handles AUF_MA.KeyDown

        Select Case e.KeyValue

            Case 38
                AUF_LO.Focus()

            Case 40
                BABZUG.Focus()

            Case 39
            Case 37
            Case 34
            Case 36

            Case 13
                BABZUG.Focus()

            Case 35

        End Select

    End Sub
    Private Sub AUF_MA_Leave(sender As Object, e As EventArgs) Handles AUF_MA.Leave

        AUF_MA.ForeColor = FARBE_ANZ_V
        AUF_MA.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    Private Sub BABZUG_Enter(sender As Object, e As EventArgs) Handles BABZUG.Enter

        L_SCHALTEN()

        BABZUG.ForeColor = FARBE_AKT_V
        BABZUG.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Bruttoabzug, bei Gutschriften der Gutschriftsbetrag.")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Down and Enter leave the percentage block and go to BAUHERR, the same target CB_AUF uses
    ''' when it is unchecked.
    ''' </summary>
    Private Sub BABZUG_KeyDown(sender As Object, e As KeyEventArgs) Handles BABZUG.KeyDown

        Select Case e.KeyValue

            Case 38
                AUF_MA.Focus()

            Case 40
                BAUHERR.Focus()

            Case 39
            Case 37
            Case 34
            Case 36

            Case 13
                BAUHERR.Focus()

            Case 35

        End Select

    End Sub
    Private Sub BABZUG_Leave(sender As Object, e As EventArgs) Handles BABZUG.Leave

        ' Rewrites the entry as a number with group separators and two decimals. If iBSDec yields
        ' 1234.5, the field shows 1.234,50 under German culture settings or 1,234.50 under English
        ' ones.
        BABZUG.Value = iBSDec(BABZUG.Value).ToString("###,###,##0.00")

        BABZUG.ForeColor = FARBE_ANZ_V
        BABZUG.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Lets the user pick an address and passes it to L_LESE_AD with the tag "BH", then asks
    ''' whether to store it in the project. It re-reads the project row from KABPRO and writes the
    ''' address number, and for the first choice also the name, back through daKABPRO.
    ''' </summary>
    Private Sub B_BAUHERR_Click(sender As Object, e As EventArgs) Handles B_BAUHERR.Click

        ' *********************************************************
        ' *                                                       *
        ' * Merker, damit die Einstellung nicht fehlschlägt       *
        ' * durch Gridzugriff oder Buttonzugriff.                 *
        ' *                                                       *
        ' *********************************************************

        If StartMerker = True Then
            Exit Sub
        End If

        ' Nummer is handed to L_GLADRES and checked afterwards. A value of 0 ends the handler
        ' before any address is read or any question is asked.
        Dim Nummer As Integer

        L_GLADRES(Nummer)

        If Nummer = 0 Then
            Exit Sub
        End If

        L_LESE_AD(Nummer, "BH")

        ' ASKText is rebuilt from empty, with T0 to T5 as text lines and B0 to B5 as button
        ' captions (three used here). DollarStatus is reset to 0 so that the value read after ASK
        ' comes from this dialog.
        ASKText = ""

        PutItemID(ASKText, "T0", "Soll die gewählte Adresse im Projekt gespeichert werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")

        PutItemID(ASKText, "B0", "Als Bauherradresse")
        PutItemID(ASKText, "B1", "Als Planungsadresse")
        PutItemID(ASKText, "B2", "Nein")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0

        ASK()

        ' Only status values 0, 1 and 2 continue. Values 1 and 2 choose a column below, while 0
        ' reaches the update with no column changed.
        If DollarStatus > 2 Then
            Exit Sub
        End If

        ' This local string BAUHERR hides the BAUHERR text control for the rest of the method.
        ' Later uses of the name here mean the name read from dtGLADRES.
        Dim cmdk As New OdbcCommand
        Dim BAUHERR As String

        Try
            cmdk.Connection = cnnPGMKAIBS
            ' Loads the project row of firm PR_FIRMA and number PROJEKT_NR into dtKABPRO; Rows(0)
            ' is then treated as this project.
            cmdk.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmdk.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdk.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR

            cmdk.CommandType = CommandType.Text

            daKABPRO.SelectCommand = cmdk
            daKABPRO.Fill(dtKABPRO)

        Catch ex As Exception
            ' A failed read is reported through Fehlermeldung with the current stack trace, and
            ' L_ENDE is called.
            Dim st As New StackTrace()
            Dim KALFehler As New Fehlermeldung(st, ex, False)
            L_ENDE()
        Finally

        End Try

        ' *******************************************************
        ' *                                                     *
        ' * Name aus der Bauherradresse lesen.                  *
        ' *                                                     *
        ' *******************************************************

        BAUHERR = ""

        Try
            ' The name is taken from NAME1 in the first row of dtGLADRES. If that row or column
            ' cannot be read, the exception is swallowed and the name stays an empty string.
            BAUHERR = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
        Catch ex As Exception
        End Try

        ' Status 1 stores the address number in BAUHERR1 and the name in BAUHERR. Status 2 stores
        ' only the number in BAUHERR2.
        If DollarStatus = 1 Then

            dtKABPRO.Rows(0).Item("BAUHERR1") = Nummer
            dtKABPRO.Rows(0).Item("BAUHERR") = BAUHERR

        ElseIf DollarStatus = 2 Then

            dtKABPRO.Rows(0).Item("BAUHERR2") = Nummer

        End If

        Try
            ' Finally disposes cmdk on every path, including the early Exit Sub after an update
            ' error.
            daKABPRO.Update(dtKABPRO)
        Catch exkapr As Exception
            Dim stkapr As New StackTrace()
            Dim KALFehler As New Fehlermeldung(stkapr, exkapr, False)
            Exit Sub
        Finally
            If Not cmdk Is Nothing Then
                cmdk.Dispose()
            End If
        End Try

    End Sub
    Private Sub BAUHERR_Enter(sender As Object, e As EventArgs) Handles BAUHERR.Enter

        L_SCHALTEN()

        BAUHERR.ForeColor = FARBE_AKT_V
        BAUHERR.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Die hier eingegebene Anschrift wird projektbezogen gespeichert bzw. gedruckt.")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' No key is redirected, so inside the address field arrows, Home, End and Page Down keep their
    ''' normal editing behaviour.
    ''' </summary>
    Private Sub BAUHERR_KeyDown(sender As Object, e As KeyEventArgs) Handles BAUHERR.KeyDown

        Select Case e.KeyValue

            Case 38
            Case 40
            Case 39
            Case 37
            Case 34
            Case 36
            Case 35

        End Select

    End Sub
    Private Sub BAUHERR_Leave(sender As Object, e As EventArgs) Handles BAUHERR.Leave

        BAUHERR.ForeColor = FARBE_ANZ_V
        BAUHERR.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Counterpart of B_BAUHERR_Click for the planner field. After the same StartMerker guard, it
    ''' only passes the chosen address to L_LESE_AD with the tag "PL". It asks nothing and writes
    ''' nothing to KABPRO.
    ''' </summary>
    Private Sub B_PLANER_Click(sender As Object, e As EventArgs) Handles B_PLANER.Click

        ' *********************************************************
        ' *                                                       *
        ' * Merker, damit die Einstellung nicht fehlschlägt       *
        ' * durch Gridzugriff oder Buttonzugriff.                 *
        ' *                                                       *
        ' *********************************************************

        If StartMerker = True Then
            Exit Sub
        End If

        Dim Nummer As Integer

        L_GLADRES(Nummer)

        If Nummer > 0 Then
            L_LESE_AD(Nummer, "PL")
        Else
            Exit Sub
        End If

    End Sub
    Private Sub PLANER_Enter(sender As Object, e As EventArgs) Handles PLANER.Enter

        L_SCHALTEN()

        PLANER.ForeColor = FARBE_AKT_V
        PLANER.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Die hier eingegebene Anschrift wird projektbezogen gespeichert bzw. gedruckt.")
        Me.Refresh()

    End Sub
    Private Sub PLANER_Leave(sender As Object, e As EventArgs) Handles PLANER.Leave

        PLANER.ForeColor = FARBE_ANZ_V
        PLANER.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    Private Sub CB_PDF_Enter(sender As Object, e As EventArgs) Handles CB_PDF.Enter

        L_SCHALTEN()

        iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = FARBE_AKT_H

    End Sub
    ''' <summary>
    ''' Up goes to PLANER, Down and Enter to CB_DRD, starting the output chain CB_PDF, CB_DRD,
    ''' CB_VOR.
    ''' </summary>
    Private Sub CB_PDF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_PDF.KeyDown

        Select Case e.KeyValue

            Case 38
                PLANER.Focus()

            Case 40
                CB_DRD.Focus()

            Case 39
            Case 37
            Case 34
            Case 36
            Case 35

            Case 13
                CB_DRD.Focus()

            Case 127

        End Select

    End Sub

    Private Sub CB_PDF_Leave(sender As Object, e As EventArgs) Handles CB_PDF.Leave

        iBS_SetStatusText("")

        CB_PDF.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_DRD_Enter(sender As Object, e As EventArgs) Handles CB_DRD.Enter

        L_SCHALTEN()

        iBS_SetStatusText("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.")
        CB_DRD.BackColor = FARBE_AKT_H

    End Sub
    ''' <summary>
    ''' Middle of the output chain: Up returns to CB_PDF, Down and Enter go to CB_VOR.
    ''' </summary>
    Private Sub CB_DRD_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRD.KeyDown

        Select Case e.KeyValue

            Case 38
                CB_PDF.Focus()

            Case 40
                CB_VOR.Focus()

            Case 39
            Case 37
            Case 34
            Case 36
            Case 35

            Case 13
                CB_VOR.Focus()

            Case 127

        End Select

    End Sub
    Private Sub CB_DRD_Leave(sender As Object, e As EventArgs) Handles CB_DRD.Leave

        iBS_SetStatusText("")

        CB_DRD.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub
    Private Sub CB_VOR_Enter(sender As Object, e As EventArgs) Handles CB_VOR.Enter

        L_SCHALTEN()

        iBS_SetStatusText("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.")
        CB_VOR.BackColor = FARBE_AKT_H

    End Sub
    ''' <summary>
    ''' Down, Tab (9) and Enter go to CB_BA only when BAUAKTE holds a value. With an empty BAUAKTE,
    ''' the Bauakte box is skipped and focus goes straight to F8.
    ''' </summary>
    Private Sub CB_VOR_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_VOR.KeyDown

        Select Case e.KeyValue

            Case 38
                CB_DRD.Focus()

            Case 40
                If BAUAKTE = "" Then
                    F8.Focus()
                Else
                    CB_BA.Focus()
                End If

            Case 39
            Case 37
            Case 34
            Case 36
            Case 35

            Case 9
                If BAUAKTE = "" Then
                    F8.Focus()
                Else
                    CB_BA.Focus()
                End If

            Case 13
                If BAUAKTE = "" Then
                    F8.Focus()
                Else
                    CB_BA.Focus()
                End If

            Case 127

        End Select

    End Sub

    Private Sub CB_VOR_Leave(sender As Object, e As EventArgs) Handles CB_VOR.Leave

        iBS_SetStatusText("")

        CB_VOR.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub
    Private Sub CB_ZUG_Enter(sender As Object, e As EventArgs) Handles CB_ZUG.Enter

        L_SCHALTEN()

        iBS_SetStatusText("Aktiviert: ZUGFeRD Integration (=Zentraler User Guide des Forums elektronische Rechnung Deutschland)(=PDF mit integrierter XML) ")
        CB_ZUG.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Uses the same BAUAKTE branch as CB_VOR for Down, Tab and Enter; Up returns to CB_VOR.
    ''' </summary>
    Private Sub CB_ZUG_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_ZUG.KeyDown

        Select Case e.KeyValue

            Case 38
                CB_VOR.Focus()

            Case 40
                If BAUAKTE = "" Then
                    F8.Focus()
                Else
                    CB_BA.Focus()
                End If

            Case 39
            Case 37
            Case 34
            Case 36
            Case 35

            Case 9
                If BAUAKTE = "" Then
                    F8.Focus()
                Else
                    CB_BA.Focus()
                End If

            Case 13
                If BAUAKTE = "" Then
                    F8.Focus()
                Else
                    CB_BA.Focus()
                End If

            Case 127

        End Select

    End Sub

    Private Sub CB_ZUG_Leave(sender As Object, e As EventArgs) Handles CB_ZUG.Leave

        iBS_SetStatusText("")

        CB_ZUG.BackColor = Color.FromArgb(255, 240, 240, 240)

        ' Keeps ZUGFeRD and XRechnung exclusive when leaving: if both are ticked, CB_XRECHNUNG is
        ' cleared and CB_ZUG stays checked.
        If CB_ZUG.Checked And CB_XRECHNUNG.Checked Then
            CB_XRECHNUNG.Checked = False
        End If

    End Sub
    Private Sub CB_BA_Enter(sender As Object, e As EventArgs) Handles CB_BA.Enter

        L_SCHALTEN()

        iBS_SetStatusText("Aktiviert: Die PDF Datei wird in der Bauakte: " & BAUAKTE & "gespeichert.")
        ' While tsm_WIF_MBA is checked, the box takes WIFFarbe instead of the active colour.
        ' CB_BA_Leave applies the same test, so this colour stays when focus moves away.
        If tsm_WIF_MBA.Checked = True Then
            CB_BA.BackColor = WIFFarbe
        Else
            CB_BA.BackColor = FARBE_AKT_H
        End If

    End Sub
    ''' <summary>
    ''' Up returns to CB_VOR; Down and Enter go to F8.
    ''' </summary>
    Private Sub CB_BA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BA.KeyDown

        Select Case e.KeyValue

            Case 38
                CB_VOR.Focus()

            Case 40
                F8.Focus()

            Case 39
            Case 37
            Case 34
            Case 36
            Case 35

            Case 13
                F8.Focus()

            Case 127

        End Select

    End Sub

    Private Sub CB_BA_Leave(sender As Object, e As EventArgs) Handles CB_BA.Leave

        iBS_SetStatusText("")

        If tsm_WIF_MBA.Checked = True Then
            CB_BA.BackColor = WIFFarbe
        Else
            CB_BA.BackColor = Color.FromArgb(255, 240, 240, 240)
        End If

    End Sub

    Private Sub CB_GRAFIK_Enter(sender As Object, e As EventArgs) Handles CB_GRAFIK.Enter

        L_SCHALTEN()

        iBS_SetStatusText("Aktiviert: Das Kennzeichen für 'Mit_Grafik' wird auf 'J' gesetzt und dem Formulardesigner zur weiteren Bearbeitung übergeben. Nicht aktiviert: = 'N'.")
        CB_GRAFIK.BackColor = FARBE_AKT_H

    End Sub
    ''' <summary>
    ''' Up goes to CB_VOR; Down, Tab and Enter all go to F8 without checking BAUAKTE.
    ''' </summary>
    Private Sub CB_GRAFIK_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_GRAFIK.KeyDown

        Select Case e.KeyValue

            Case 38
                CB_VOR.Focus()

            Case 40
                F8.Focus()

            Case 39
            Case 37
            Case 34
            Case 36
            Case 35

            Case 9
                F8.Focus()

            Case 13
                F8.Focus()

            Case 127

        End Select

    End Sub
    Private Sub CB_GRAFIK_Leave(sender As Object, e As EventArgs) Handles CB_GRAFIK.Leave

        iBS_SetStatusText("")

        CB_GRAFIK.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub


    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click

        KAS111.KAS111_FASTVIEWER_CLIENT()

    End Sub
    ''' <summary>
    ''' Reads the global settings row (PROGRAMM "GLOBAL", BENUTZER "ALLE") from KAVOR and takes the
    ''' INFO entry of its DRVOR field to build PROGRAMM_INFO. It then opens ANZINFO as an owned,
    ''' non-modal window.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click


        Dim cmdk As New OdbcCommand
        cmdk.Parameters.Clear()

        Try

            cmdk.Connection = cnnPGMKAIBS
            cmdk.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdk.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdk.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

            cmdk.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdk
            ' dtKAVOR is cleared first, so Rows(0) is the row just read and not one left from an
            ' earlier fill.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim drvor As String = ""

            ' Without a settings row, a message is shown and the method ends before the info
            ' window opens; Finally still disposes cmdk.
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Exit Sub
            Else
                drvor = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' The trimmed INFO entry gets the program folder appended. For example, X:\INFO
            ' becomes X:\INFO\350 Druck Rechnung.
            PROGRAMM_INFO = iBSStr(GetItemID(drvor, "INFO")).Trim & "\" & "350 Druck Rechnung"

        Catch ex As Exception
        Finally
            If Not cmdk Is Nothing Then
                cmdk.Dispose()
            End If
        End Try

        Dim KFA As New ANZINFO

        ' As an owned form, KFA stays above this form and is minimised and closed together with
        ' it.
        Me.AddOwnedForm(KFA)

        KFA.ShowInTaskbar = True
        KFA.Text = Me.Text

        Try
            KFA.Show()
            KFA.Activate()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim KALFehler As New Fehlermeldung(st, ex, False)
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' The toolbar button forwards to the menu item, so both share one code path.
    ''' </summary>
    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click

        Me.tsm_QUICKY.PerformClick()

    End Sub

    ''' <summary>
    ''' Shows the QUICKY dialog modally while this form is disabled. Finally re-enables the form
    ''' even when showing the dialog throws, in which case the handler returns after reporting the
    ''' error.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click

        Dim KFA As New QUICKY

        KFA.QUICKY_NAM = Me.Name
        ' The caption is two lines: the program number, then the spaced-out title.
        KFA.QUICKY_BEZ = "350" & vbCrLf & "D r u c k  R e c h n u n g"
        KFA.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KFA.AutoScroll = True
            KFA.ShowInTaskbar = False
            KFA.ShowDialog()
            KFA.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' *************************************************************************
        ' *                                                                       *
        ' * Programm von der Quicky Form starten -                                *
        ' * hier wird das nächste Programm aufgerufen.                            *
        ' *                                                                       *
        ' *************************************************************************

        If FolgeProgramm = "" Then
            ' With no FolgeProgramm, focus simply returns to F8; otherwise the click handler of F7
            ' is run.
            F8.Focus()
        Else
            F7.PerformClick()
        End If

        ' *************************************************************************
        ' *                                                                       *
        ' * Wird die Befehlsschaltfläche verwendet, geht es direkt mit dem        *
        ' * KLICK Ereignis weiter - siehe weiter oben.                            *
        ' *                                                                       *
        ' *************************************************************************

    End Sub
    ''' <summary>
    ''' Swaps the texts of the builder and planner fields through a temporary copy; only the visible
    ''' contents change and nothing is saved.
    ''' </summary>
    Private Sub B_TAUSCHEN_Click(sender As Object, e As EventArgs) Handles B_TAUSCHEN.Click

        Dim TXT As String = PLANER.Text

        PLANER.Text = BAUHERR.Text
        BAUHERR.Text = TXT

    End Sub

End Class
