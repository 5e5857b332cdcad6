' Launches a follow-up program, named by the shared string FolgeProgramm, as a modal dialog on top
' of this project form, then brings this form back up to date. The current project number and
' display strings go into shared variables first. When program selection is checked, the user may
' first delete their stored default record for that program in KAVOR. A long If/ElseIf chain maps
' the program name to a form object and records LetzteVariante, plus LetztesDruckProgramm for
' print programs. The dialog runs while this form is disabled; afterwards a company change is
' acted on, the project number is kept in dtAUTAR, the display is rebuilt and the user's temp
' folder is removed.
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTree
Imports System.Windows.Forms.ScrollBar
Imports GlobalTypes
Imports System.Math
Imports CW6_ITEMCOLLECTION
Imports GL

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs after FolgeProgramm has been set; it always clears FolgeProgramm before returning,
    ''' except that a program set during the dialog itself stays set after it closes.
    ''' </summary>
    Private Sub L_AUFRUF_QUICKY()
        ' At ebene 2 the F8 button's click handler runs first, so everything below reads the
        ' fields as they stand after it.
        If ebene = 2 Then
            F8.PerformClick()
        End If
        ' Reset so that only the ASK prompt below can give DollarStatus a new value.
        DollarStatus = 0
        ' Project number and display strings are copied from the screen fields into shared
        ' variables before any dialog is shown.
        PROJEKT_AKT = H_NUMMER.Value
        PROJEKT_ANZ = H_NUMMER.Value & " " & A_PROJEKT.Value
        BAUHERR_ANZ = "Bauherr: " & BAUHERR.Value
        ' The delete offer only appears when the program selection menu item is checked; otherwise
        ' the program starts straight away.
        If tsm_Programmauswahl.Checked Then
            ' ASKText is emptied before being filled, so no items from an earlier prompt remain.
            ' Keys T0 to T5 carry text lines and B0 to B5 button captions; unused slots are set to
            ' empty.
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm '" & FolgeProgramm & "' wird jetzt aktiv!")
            PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "Ja (Löschen)")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")

            ' Reset again right before ASK so that the value tested below can only come from this
            ' prompt.
            DollarStatus = 0

            ASK()

            ' The code treats a DollarStatus of 2 as the choice to delete, which here is the
            ' second button, "Ja (Löschen)".
            If DollarStatus = 2 Then
                Dim myCommand As New OdbcCommand
                Try
                    myCommand.Connection = cnnPGMKAIBS
                    myCommand.Parameters.Clear()
                    ' ODBC matches parameters by position, not by name, so the two Add calls must
                    ' stay in the same order as the two ? placeholders: user first, program
                    ' second.
                    myCommand.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                    myCommand.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                    myCommand.Parameters.Add("PROGRAMM", OdbcType.Char).Value = FolgeProgramm
                    myCommand.CommandType = CommandType.Text
                    ' Any rows for this user and program are removed. An error is swallowed by the
                    ' empty Catch, and the program is still launched.
                    myCommand.ExecuteNonQuery()
                Catch ex As Exception

                Finally
                    If Not myCommand Is Nothing Then myCommand.Dispose()
                End Try
            End If
        End If

        ' The company number is saved before the dialog so a change made inside it can be detected
        ' afterwards.
        Dim nFirma As Integer
        nFirma = PR_FIRMA

        Dim myForm111 As Form

        ' In VB, comparing a string with Nothing treats Nothing as an empty string, so both
        ' Nothing and "" skip the whole launch block.
        If FolgeProgramm <> Nothing Then
            iBS_SetStatusText("Das Programm '" & FolgeProgramm & "' wird gestartet...")
            Refresh()

            ' A plain new Form is the fallback. If no branch below matches the name, this empty
            ' form is shown and disposed instead.
            myForm111 = New Form()

            If FolgeProgramm = "KASFT001" Then
                iBS_SetStatusText("Das Programm '001 Firmentabellen' wird gestartet...")
                Refresh()
                ' Each branch replaces the fallback with the form for that program and records the
                ' number that the tooltip at the end shows.
                myForm111 = KASFT001
                LetzteVariante = 1
            ElseIf FolgeProgramm = "GLME" Then
                iBS_SetStatusText("Das Programm '003 Mengeneinheiten' wird gestartet...")
                Refresh()
                ' GLME and GLADRESSEN are opened through their menu items' click handlers instead.
                ' FolgeProgramm is cleared and the Sub returns early, which skips the dtAUTAR
                ' update, the display refresh and the temp folder deletion below.
                tsm_GLME.PerformClick()
                FolgeProgramm = ""
                Exit Sub
            ElseIf FolgeProgramm = "GLADRESSEN" Then
                iBS_SetStatusText("Das Programm 'Adressverwaltung' wird gestartet...")
                Refresh()
                tsm_GLADRESSEN.PerformClick()
                FolgeProgramm = ""
                Exit Sub
            ElseIf FolgeProgramm = "KASPA004" Then
                iBS_SetStatusText("Das Programm '004 Positionsarten' wird gestartet...")
                Refresh()
                myForm111 = KASPA004
                LetzteVariante = 4
            ElseIf FolgeProgramm = "KASGW006" Then 'Zusatzmodul
                iBS_SetStatusText("Das Programm '006 Gewerke·Warengruppen...' wird gestartet...")
                Refresh()
                myForm111 = KASGW006
                LetzteVariante = 6
            ElseIf FolgeProgramm = "KASST007" Then
                iBS_SetStatusText("Das Programm '007 Projektstati' wird gestartet...")
                Refresh()
                myForm111 = KASST007
                LetzteVariante = 7
            ElseIf FolgeProgramm = "KASBK008" Then
                iBS_SetStatusText("Das Programm '008 Belegkreise' wird gestartet...")
                Refresh()
                myForm111 = KASBK008
                LetzteVariante = 8
            ElseIf FolgeProgramm = "KASTX009" Then    '12.07.02
                ' For the text and position programs, RTF_AKTIV is switched on when the RTF menu
                ' item is checked. Nothing here ever switches it back off.
                If tsm_RTF.Checked = True And RTF_AKTIV = False Then
                    RTF_AKTIV = True
                End If
                iBS_SetStatusText("Das Programm '009 Textbausteine' wird gestartet...")
                Refresh()
                myForm111 = KASTX009
                LetzteVariante = 9
            ElseIf FolgeProgramm = "KASKA010" Then
                iBS_SetStatusText("Das Programm '010 Kostenarten' wird gestartet...")
                Refresh()
                myForm111 = KASKA010
                LetzteVariante = 10
            ElseIf FolgeProgramm = "KASSA012" Then
                iBS_SetStatusText("Das Programm '012 Stammdatenarten' wird gestartet...")
                Refresh()
                myForm111 = KASSA012
                LetzteVariante = 12
            ElseIf FolgeProgramm = "KASKT015" Then
                iBS_SetStatusText("Das Programm '015 Kataloge' wird gestartet...")
                Refresh()
                myForm111 = KASKT015
                LetzteVariante = 15
            ElseIf FolgeProgramm = "KASMA020" Then
                iBS_SetStatusText("Das Programm '020 Materialstamm' wird gestartet...")
                Refresh()
                myForm111 = KASMA020
                LetzteVariante = 20
            ElseIf FolgeProgramm = "KASGE022" Then
                iBS_SetStatusText("Das Programm '022 Gerätestamm' wird gestartet...")
                Refresh()
                myForm111 = KASGE022
                LetzteVariante = 22
            ElseIf FolgeProgramm = "KASLO024" Then
                iBS_SetStatusText("Das Programm '024 Lohnstamm' wird gestartet...")
                Refresh()
                myForm111 = KASLO024
                LetzteVariante = 24
            ElseIf FolgeProgramm = "KASSM025" Then
                iBS_SetStatusText("Das Programm '025 Stammdatenmasken' wird gestartet...")
                Refresh()
                myForm111 = KASSM025
                LetzteVariante = 25
            ElseIf FolgeProgramm = "KASTL030" Then
                iBS_SetStatusText("Das Programm '030 Stammteilleistungen' wird gestartet...")
                Refresh()
                myForm111 = KASTL030
                LetzteVariante = 30
            ElseIf FolgeProgramm = "KASFO080" Then
                iBS_SetStatusText("Das Programm '080 Formelbausteine' wird gestartet...")
                Refresh()
                myForm111 = KASFO080
                LetzteVariante = 80
            ElseIf FolgeProgramm = "KABPO113" Then   '12.07.02
                If tsm_RTF.Checked = True And RTF_AKTIV = False Then
                    RTF_AKTIV = True
                End If
                iBS_SetStatusText("Das Programm '113 Positionsverwaltung' wird gestartet...")
                Refresh()
                myForm111 = KABPO113
                LetzteVariante = 113
            ElseIf FolgeProgramm = "KABGO115" Then
                iBS_SetStatusText("Das Programm '115 Ausschreibung' wird gestartet...")
                Refresh()
                myForm111 = KABGO115
                LetzteVariante = 115
            ElseIf FolgeProgramm = "KABSK210" Then
                iBS_SetStatusText("Das Programm '210 Schnellkalkulation' wird gestartet...")
                Refresh()
                myForm111 = KABSK210
                LetzteVariante = 210
            ElseIf FolgeProgramm = "KABKK213" Then
                iBS_SetStatusText("Das Programm '213 Kurzkalkulation' wird gestartet...")
                Refresh()
                myForm111 = KABKK213
                LetzteVariante = 213
            ElseIf FolgeProgramm = "KABTK215" Then
                iBS_SetStatusText("Das Programm '215 Tabellarische Kalkulation' wird gestartet...")
                Refresh()
                myForm111 = KABTK215
                LetzteVariante = 215
            ElseIf FolgeProgramm = "KABEN220" Then 'Zusatzmodul
                iBS_SetStatusText("Das Programm '220 EKT Kalkulation' wird gestartet...")
                Refresh()
                myForm111 = KABEN220
                LetzteVariante = 220
            ElseIf FolgeProgramm = "KAL250" Then
                iBS_SetStatusText("Das Programm '250 Angebotsschreibung' wird gestartet...")
                Refresh()
                myForm111 = KAL250
                ' Print programs also record their own name in LetztesDruckProgramm; the other
                ' programs leave it unchanged.
                LetztesDruckProgramm = "KAL250"
                LetzteVariante = 250
            ElseIf FolgeProgramm = "KABUR255" Then
                iBS_SetStatusText("Das Programm '255 Drucken der Kalkulation' wird gestartet...")
                Refresh()
                myForm111 = KABUR255
                LetztesDruckProgramm = "KABUR255"
                LetzteVariante = 255
            ElseIf FolgeProgramm = "KAL265" Then
                iBS_SetStatusText("Das Programm '265 Formblatt 221 [EFB 1]' wird gestartet...")
                Refresh()
                myForm111 = KAL265
                LetztesDruckProgramm = "KAL265"
                LetzteVariante = 265
            ElseIf FolgeProgramm = "KAL266" Then
                iBS_SetStatusText("Das Programm '266 Formblatt 223 [EFB Preis 2]' wird gestartet...")
                Refresh()
                myForm111 = KAL266
                LetztesDruckProgramm = "KAL266"
                LetzteVariante = 266
            ElseIf FolgeProgramm = "KAL268" Then
                iBS_SetStatusText("Das Programm '268 Nachunternehmerleistungen' wird gestartet...")
                Refresh()
                myForm111 = KAL268
                LetztesDruckProgramm = "KAL268"
                LetzteVariante = 268
            ElseIf FolgeProgramm = "KAL280" Then
                iBS_SetStatusText("Das Programm '280 Druck der Ausschreibung' wird gestartet...")
                Refresh()
                myForm111 = KAL280
                LetztesDruckProgramm = "KAL280"
                LetzteVariante = 280
            ElseIf FolgeProgramm = "KAL285" Then
                iBS_SetStatusText("Das Programm '285 Druck Preisspiegel' wird gestartet...")
                Refresh()
                myForm111 = KAL285
                LetztesDruckProgramm = "KAL285"
                LetzteVariante = 285
            ElseIf FolgeProgramm = "KAL113" Then
                iBS_SetStatusText("Das Programm '113 Druck der Positionen' wird gestartet...")
                Refresh()
                myForm111 = KAL113
                LetztesDruckProgramm = "KAL113"
                LetzteVariante = 113
            ElseIf FolgeProgramm = "KABRK300" Then
                iBS_SetStatusText("Das Programm '380 Allgemeinfaktura' wird gestartet...")
                Refresh()
                ' KABRK300 records 380, which matches its status text, so after this program the
                ' tooltip reads "… = 380".
                myForm111 = KABRK300        '300
                LetzteVariante = 380
            ElseIf FolgeProgramm = "KABGM300" Then
                iBS_SetStatusText("Das Programm '300 Gesamtmengenfaktura' wird gestartet...")
                Refresh()
                myForm111 = KABGM300
                LetzteVariante = 300
            ElseIf FolgeProgramm = "KABTM305" Then
                iBS_SetStatusText("Das Programm '305 Teilmengenfaktura' wird gestartet...")
                Refresh()
                myForm111 = KABTM305
                LetzteVariante = 305
            ElseIf FolgeProgramm = "KABME310" Then
                iBS_SetStatusText("Das Programm '310 Mengenermittlung' wird gestartet...")
                Refresh()
                myForm111 = KABME310
                LetzteVariante = 310
            ElseIf FolgeProgramm = "KABKO500" Then
                iBS_SetStatusText("Das Programm '500 Kostenerfassung' wird gestartet...")
                Refresh()
                ' KABKO500 and KABNK510, like KABDT111 and KABEU111, do not set LetzteVariante, so
                ' the tooltip keeps the value from the previous launch.
                myForm111 = KABKO500
            ElseIf FolgeProgramm = "KABNK510" Then
                iBS_SetStatusText("Das Programm '510 Nachkalkulation' wird gestartet...")
                Refresh()
                myForm111 = KABNK510
            ElseIf FolgeProgramm = "KAL350" Then
                iBS_SetStatusText("Das Programm '350 Rechnungsschreibung' wird gestartet...")
                Refresh()
                myForm111 = KAL350
                LetztesDruckProgramm = "KAL350"
                LetzteVariante = 500
            ElseIf FolgeProgramm = "KAL370" Then
                iBS_SetStatusText("Das Programm '370 Druck der Mengenermittlung' wird gestartet...")
                Refresh()
                myForm111 = KAL370
                LetztesDruckProgramm = "KAL370"
                LetzteVariante = 370
            ElseIf FolgeProgramm = "KAL373" Then
                iBS_SetStatusText("Das Programm '373 Mengen Soll/Istvergleich' wird gestartet...")
                Refresh()
                myForm111 = KAL373
                LetztesDruckProgramm = "KAL373"
                LetzteVariante = 373
            ElseIf FolgeProgramm = "KAL374" Then
                iBS_SetStatusText("Das Programm '374 Minder/Mehrmengen Ertragsliste' wird gestartet...")
                Refresh()
                myForm111 = KAL374
                LetztesDruckProgramm = "KAL374"
                LetzteVariante = 374
            ElseIf FolgeProgramm = "KABA8730" Then
                iBS_SetStatusText("Das Programm '730 Export GAEB' wird gestartet...")
                Refresh()
                myForm111 = KABA8730
                LetzteVariante = 730
            ElseIf FolgeProgramm = "KABAR700" Then
                iBS_SetStatusText("Das Programm '700 Projektarchivierung' wird gestartet...")
                Refresh()
                myForm111 = KABAR700
                LetzteVariante = 700
            ElseIf FolgeProgramm = "KABRA710" Then 'Zusatzmodul
                iBS_SetStatusText("Das Programm '710 Projektrearchivierung' wird gestartet...")
                Refresh()
                myForm111 = KABRA710
                LetzteVariante = 710
            ElseIf FolgeProgramm = "KABDT111" Then
                iBS_SetStatusText("Das Programm '720 Import GAEB' wird gestartet...")
                Refresh()
                myForm111 = KABDT111
            ElseIf FolgeProgramm = "KABEU111" Then
                iBS_SetStatusText("Das Programm '722 Import aus Excel' wird gestartet...")
                Refresh()
                myForm111 = KABEU111
            ElseIf FolgeProgramm = "KABIE790" Then
                iBS_SetStatusText("Das Programm '790 Export|Import von Stammdaten' wird gestartet...")
                Refresh()
                myForm111 = KABIE790
                LetzteVariante = 790
            ElseIf FolgeProgramm = "KABUB795" Then
                iBS_SetStatusText("Das Programm '795 Übergabe Sollkosten an Controlling' wird gestartet...")
                Refresh()
                myForm111 = KABUB795
                LetzteVariante = 795
            ElseIf FolgeProgramm = "KADFA900" Then
                iBS_SetStatusText("Das Programm '900 Benutzereintellungen' wird gestartet...")
                Refresh()
                myForm111 = KADFA900
                LetzteVariante = 900
            ElseIf FolgeProgramm = "KADGL920" Then
                iBS_SetStatusText("Das Programm '920 Globaleinstellungen' wird gestartet...")
                Refresh()
                myForm111 = KADGL920
                LetzteVariante = 920
            ElseIf FolgeProgramm = "KADPP995" Then
                iBS_SetStatusText("Das Programm '995 Prüfprogramme' wird gestartet...")
                Refresh()
                myForm111 = KADPP995
                LetzteVariante = 995
            ElseIf FolgeProgramm = "FTP999" Then
                iBS_SetStatusText("Das Programm '999 Nur für internen Gebrauch' wird gestartet...")
                Refresh()
                myForm111 = FTP999
                LetzteVariante = 999
            ElseIf FolgeProgramm = "KAL600" Then
                iBS_SetStatusText("Das Programm '600 DB Anlage 4.4' wird gestartet...")
                Refresh()
                myForm111 = KAL600
                LetztesDruckProgramm = "KAL600"
                LetzteVariante = 600
            ElseIf FolgeProgramm = "KAL601" Then
                iBS_SetStatusText("Das Programm '601 DB Anlage 4.1' wird gestartet...")
                Refresh()
                myForm111 = KAL601
                LetztesDruckProgramm = "KAL601"
                LetzteVariante = 601
            ElseIf FolgeProgramm = "KAL602" Then
                iBS_SetStatusText("Das Programm '602 DB Anlage 4.2' wird gestartet...")
                Refresh()
                myForm111 = KAL602
                LetztesDruckProgramm = "KAL602"
                LetzteVariante = 602
            ElseIf FolgeProgramm = "KAL603" Then
                iBS_SetStatusText("Das Programm '603 DB Anlage 4.6' wird gestartet...")
                Refresh()
                myForm111 = KAL603
                LetztesDruckProgramm = "KAL603"
                LetzteVariante = 603
            ElseIf FolgeProgramm = "KAL604" Then    '11.11.13
                iBS_SetStatusText("Das Programm '604 DB Anlage 4.6' wird gestartet...")
                Refresh()
                myForm111 = KAL604
                LetztesDruckProgramm = "KAL604"
                LetzteVariante = 604
            End If

            Dim ZeigeForm As Boolean
            ZeigeForm = False

            ' FolgeProgramm is cleared before the dialog opens. Any value found in it after the
            ' dialog returns must therefore have been set while the dialog was open, and the check
            ' for KASST007 below relies on that.
            FolgeProgramm = ""

            ' ZeigeForm is set to False just above, so this block runs on every pass.
            If ZeigeForm = False Then
                Try
                    ' This form is disabled while the dialog runs. The Finally block re-enables it
                    ' even when ShowDialog throws, so the form cannot stay locked.
                    Enabled = False
                    myForm111.AutoScroll = True
                    myForm111.ShowInTaskbar = False
                    myForm111.ShowDialog()
                    ' A form shown with ShowDialog is not disposed when it closes, so it is
                    ' released in Finally.
                Catch ex As Exception
                    ' Creating the Fehlermeldung object with the stack trace and exception is the
                    ' whole error handling. The Finally block still runs afterwards.
                    Dim FEHLER As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Finally
                    Enabled = True
                    myForm111.Dispose()
                End Try
            End If

            ' If the dialog named KASST007 as the next program, only L_HOLE_ST is called here.
            ' FolgeProgramm remains set when this Sub returns.
            If FolgeProgramm = "KASST007" Then
                L_HOLE_ST()
            End If

            ' When the dialog changed PR_FIRMA, for example from 1 to 2, the F3 button's click
            ' handler runs.
            If nFirma <> PR_FIRMA Then
                F3.PerformClick()
            End If
        End If

        ' The status text is cleared on every path that reaches this point, including when no
        ' program was named.
        iBS_SetStatusText("")
        Refresh()

        Dim Vorhanden As Boolean
        Vorhanden = False

        Try
            ' A linear scan for the project number. It does not stop at the first match, and
            ' several matches give the same result.
            For i As Integer = 0 To dtAUTAR.Rows.Count - 1
                If dtAUTAR.Rows(i).Item("NUMMER") = PROJEKT_NR Then
                    Vorhanden = True
                End If
            Next
        Catch ex As Exception

        End Try

        Try
            If Vorhanden = False Then
                ' Rows.Add with a single value fills the first column. For example, if dtAUTAR
                ' already holds 4711 and PROJEKT_NR is 4711, nothing is added; if PROJEKT_NR is
                ' 4712, a new row is added. A failing Add is ignored.
                dtAUTAR.Rows.Add(PROJEKT_NR)
            End If
        Catch ex As Exception

        End Try
        ' The display is rebuilt for the number now in H_NUMMER, which a launched program may have
        ' changed through the shared variables.
        L_DYN_AUS()
        L_ANZ_PRO(H_NUMMER.Value)
        ' The tooltip shows the recorded number, e.g. "Aufrufen der Letzten Programmvariante =
        ' 215" after KABTK215.
        tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante
        H_NUMMER.Focus()
        ' The path is built by plain concatenation, so TMPDIR must end with a path separator for
        ' this to be a per-user subfolder; otherwise it names a sibling such as "C:\tmpUSER".
        If IO.Directory.Exists(TMPDIR & AppVar.BENUTZER) Then
            Try
                ' Deleted recursively with all its contents after each launch. A failure, for
                ' example a file still open, is ignored and the folder stays.
                IO.Directory.Delete(TMPDIR & AppVar.BENUTZER, True)
            Catch ex As Exception

            End Try
        End If
    End Sub

End Class
