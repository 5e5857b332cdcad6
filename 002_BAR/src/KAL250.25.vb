' Handles the F8 release button: it walks the user through confirmation dialogs about the chosen
' print options, checks the selected print template and e-mail settings, then prints and
' optionally starts a DA84 request. Every dialog follows one pattern: ASKText is cleared, filled
' through PutItemID with text lines T0–T5, button captions B0–B5 and an icon code BI, DollarStatus
' is reset to 0, and ASK is called. The code then reads DollarStatus as the 1-based number of the
' pressed button, so B0 gives 1 and B1 gives 2. After the checks it counts the marked OZANZ rows,
' may clear the KABGOZ trade assignments, and prints by one of three paths: a range of supplement
' numbers, one print per selected address, or a single print. Form-level state such as
' AnzahlAusdrucke, MerkerGewerk and DruckVorlage is set here before L_DRUCKEN runs.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Excel
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTree
Imports System.IO
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports GL

Imports VB = Microsoft.VisualBasic
Imports Aloaha_ZUGFeRD
Imports combit.ListLabel27
Imports Infragistics.Win.Misc

Partial Public Class KAL250
    Inherits iBSForm

#Region "Freigabebutton gedrückt"
    ''' <summary>
    ''' Any cancel returns early and leaves the form open, so the later checks and the print never
    ''' run. Later steps rely on settings this method changes on the way, such as CB_EP, CB_ANSCH
    ''' and the MARK cells.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click

        ' PLANER is emptied only when IBSLabel8 currently shows the position texts, so that text
        ' is not carried into the printout.
        If IBSLabel8.Text.IndexOf("Texte der Position") >= 0 Then
            PLANER.Text = ""
        End If
        ' Warns that only the calculated unit prices are used. A result of 0 or 1 continues, and
        ' any later button cancels.
        If tsm_EP_KALK.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie habenn die Option:")
            PutItemID(ASKText, "T1", "Keine Ziel-EP's berücksichtigen aktiviert!")
            PutItemID(ASKText, "T2", "Das heißt, es werden nur die kalkulierten EP's der Positionen berücksichtigt!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")

            DollarStatus = 0
            ASK()

            If DollarStatus > 1 Then Exit Sub
        End If

        ' A non-zero PAUSU forces price output on. Because this runs before the CB_EP check below,
        ' the "printed without prices" question is then skipped.
        If iBSDec(PAUSU.Value) <> 0D And CB_EP.Checked = False Then
            CB_EP.Checked = True
        End If
        ' Shown when the project has order status. It tells the user that the positions' unit
        ' prices are not copied into the price used for invoicing.
        If IstKeinAuftrag = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Hinweis:")
            PutItemID(ASKText, "T1", "Der Status dieses Projektes hat den Status 'Auftrag'!")
            PutItemID(ASKText, "T2", "Das heißt, die EP's der Positionen werden 'nicht' in den zu fakturierenden EP")
            PutItemID(ASKText, "T3", "(maßgebend für die Rechnungsschreibung) übernommen!")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")

            DollarStatus = 0
            ASK()

            If DollarStatus > 1 Then Exit Sub
        End If

        ' The price question and the EFB check below sit in empty Try/Catch blocks, so any error
        ' inside them is dropped and the method carries on to the next check.
        Try
            ' If the user cancels here, focus returns to CB_EP so prices can be switched on
            ' straight away.
            If CB_EP.Checked = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Hinweis: Das Angebot wird ohne Preise gedruckt!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Abbruch")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")

                DollarStatus = 0
                ASK()

                If DollarStatus > 1 Then
                    CB_EP.Focus()
                    Exit Sub
                End If
            End If
        Catch ex As Exception

        End Try

        Try
            ' Asks only when EFB price splitting is switched on but the project has no split
            ' defined, which EPAUF_RKA being empty shows.
            If CB_EPEFB.Checked = True And EPAUF_RKA = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben die EP Aufteilung von 'EFB' gekennzeichneten Positionen aktiviert,")
                PutItemID(ASKText, "T1", "in diesem Projekt ist jedoch keine EP Aufteilung definiert (siehe EP Aufteilung)!")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Abbruch")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")

                DollarStatus = 0
                ASK()

                If DollarStatus > 1 Then
                    Exit Sub
                End If
            End If
        Catch ex As Exception

        End Try

        ' Unlike the other notices, this one uses Select Case, so only an exact 1 continues. A
        ' result of 0 cancels here, while elsewhere it continues.
        If tsm_MH_VA.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Hinweis: Die Ausgabe erfolgt mit den eingegebenen VA Mengen!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")

            DollarStatus = 0
            ASK()

            Select Case DollarStatus
                Case 1
                    'Weiter
                Case Else
                    'Abbruch
                    Exit Sub
            End Select

        End If

        ' The combined case is tested first, so the user sees a single notice when both skip
        ' options are on, instead of two dialogs.
        If tsm_EP0.Checked = True And tsm_LV0.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Hinweis: Die Optionen 'EP = 0 überlesen' und 'Menge = 0 überlesen' ist aktiviert!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")

            DollarStatus = 0
            ASK()

            If DollarStatus > 1 Then Exit Sub
        ElseIf tsm_EP0.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Hinweis: Die Option 'EP = 0 überlesen' ist aktiviert!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")

            DollarStatus = 0
            ASK()

            If DollarStatus > 1 Then Exit Sub
        ElseIf tsm_LV0.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Hinweis: Die Option 'Menge = 0 überlesen' ist aktiviert!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")

            DollarStatus = 0
            ASK()

            If DollarStatus > 1 Then Exit Sub
        End If

        ' Reads the whole template file <DRUCKVORLAGEN>\<DD_DV.Text>.LST. No Try surrounds this
        ' call, so a missing or unreadable file ends the handler with an exception before anything
        ' is printed.
        Dim DVDaten As String = File.ReadAllText(DRUCKVORLAGEN & "\" & DD_DV.Text & ".LST")
        If EPiWo = True Then
            ' The search is run on a lowercased copy, so the text is matched whatever its case. An
            ' empty Then branch means the template is fine, and only a missing entry raises the
            ' warning.
            If DVDaten.ToLower.IndexOf("text=position.ep_in_worten") >= 0 Then
            Else
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben im Projekt die Option 'EP in Worten' aktiviert.")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "In der gewählten Druckvorlage '" & DD_DV.Text & "'")
                PutItemID(ASKText, "T3", "fehlt aber die Druckgruppe '311' [=EP in Worten]!")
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
                If DollarStatus > 1 Then Exit Sub
            End If
        End If
        DVDaten = Nothing

        ' The same file is read a second time. Whatever CB_ANSCH showed before, both branches
        ' leave it checked exactly when the template contains "table:anschreiben", so the cover
        ' letter option always follows the template.
        DVDaten = File.ReadAllText(DRUCKVORLAGEN & "\" & DD_DV.Text & ".LST")
        If CB_ANSCH.Checked = True Then
            If DVDaten.ToLower.IndexOf("table:anschreiben") >= 0 Then
            Else
                CB_ANSCH.Checked = False
            End If
        Else
            If DVDaten.ToLower.IndexOf("table:anschreiben") >= 0 Then
                CB_ANSCH.Checked = True
            End If
        End If
        DVDaten = Nothing

        ' Refresh forces the repaint, so the first colour is really visible during the 150 ms
        ' pause before the button takes F8_FARBE_H.
        F8.BackColor = F8Farbe
        Refresh()
        Threading.Thread.Sleep(150)
        F8.BackColor = F8_FARBE_H

        ' For e-mail output the mail text file must be set and exist. Each failure shows a
        ' single-OK warning, moves focus to CB_EM and stops.
        If CB_EM.Checked = True Then
            If PfadnameMail = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben eMail gewählt, es ist aber kein Pfadname für den eMailtext vorhanden!")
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
                CB_EM.Focus()
                Exit Sub
            End If
            Try
                If File.Exists(PfadnameMail) = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie haben eMail gewählt, die gewählte Datei für den eMailtext ist aber nícht (mehr) vorhanden!")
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
                    CB_EM.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben eMail gewählt, die gewählte Datei für den eMailtext ist aber nícht (mehr) vorhanden!")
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
                CB_EM.Focus()
                Exit Sub
            End Try
        End If

        ' Mailing needs PDF output. This check always stops without offering to continue, and it
        ' puts focus on CB_PDF.
        If CB_PDF.Checked = False And CB_EM.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Wenn Sie die Druckausgabe per Mail versenden möchten, müßen Sie die Ausgabe 'PDF' wählen!")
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
            CB_PDF.Focus()
            Exit Sub
        End If

        ' Counts the rows whose MARK cell is True. If a row's MARK value cannot be read or
        ' compared, the loop stops and the count covers only the rows seen so far.
        AnzahlMarkierterPositionen = 0
        For Each zeile As UltraGridRow In OZANZ.Rows
            Try
                If zeile.Cells("MARK").Value = True Then
                    AnzahlMarkierterPositionen += 1
                End If
            Catch ex As Exception
                Exit For
            End Try
        Next

        ' HilfsText stays empty unless Anzahl_LVM is positive, so T3 shows the changed-quantity
        ' count only when there is one.
        If AnzahlMarkierterPositionen > 0 Then
            Dim HilfsText As String = ""
            If Anzahl_LVM > 0 Then
                HilfsText = "Es wurden bei '" & Anzahl_LVM & "' Positionen die Menge geändert!"
            End If
            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen die '" & AnzahlMarkierterPositionen & "' markierten")
            PutItemID(ASKText, "T1", "Positionen jetzt gedruckt werden?")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", HilfsText)
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch und markierte Positionen entfernen")
            PutItemID(ASKText, "B2", "Abbruch und markierte Positionen 'nicht' entfernen")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")

            DollarStatus = 0
            ASK()

            ' Both cancel buttons deselect the marked rows. Only B1, which gives 2, also sets MARK
            ' to False, and B2, which gives 3, keeps the marks.
            If DollarStatus > 1 Then
                For Each zeile As UltraGridRow In OZANZ.Rows
                    If zeile.Cells("MARK").Value = True Then
                        zeile.Selected = False
                        If DollarStatus = 2 Then
                            zeile.Cells("MARK").Value = False
                        End If
                    End If
                Next zeile
                Exit Sub
            End If
        End If

        ' The trade code is the first space-separated part of DD_GW.Value. For example, "12
        ' Maurer" gives "12". An empty code skips the whole trade step.
        If AnzahlMarkierterPositionen > 0 Then
            GWNR = DD_GW.Value.split(" ")
            If iBSStr(GWNR(0)).Trim = "" Then
            Else
                ASKText = ""
                PutItemID(ASKText, "T0", "Für die '" & AnzahlMarkierterPositionen & "' markierten Positionen")
                PutItemID(ASKText, "T1", "kann jetzt eine Gewerkezuordnung für das Gewerk '" & iBSStr(GWNR(0)).Trim & "' erzeugt")
                PutItemID(ASKText, "T2", "werden und|oder dieses Gewerk wird ebenfalls in die jeweiligen Position übertragen!?")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK | Beides")
                PutItemID(ASKText, "B1", "OK | Nur Gewerkezuordnung")
                PutItemID(ASKText, "B2", "OK | Nur Positionszuordnung")
                PutItemID(ASKText, "B3", "Abbruch")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()

                ' MerkerGewerk records the choice: B for both, G for the trade assignment only, P
                ' for the position assignment only. Any result other than 1 to 4 leaves
                ' MerkerGewerk unchanged and still goes on to the delete below.
                If DollarStatus = 1 Then
                    MerkerGewerk = "B"
                ElseIf DollarStatus = 2 Then
                    MerkerGewerk = "G"
                ElseIf DollarStatus = 3 Then
                    MerkerGewerk = "P"
                ElseIf DollarStatus = 4 Then
                    Exit Sub
                End If

                'Zuordnung dieses Gewerkes mit diesen markierten gelöscht!
                'Wird bei Erzeugung gefüllt.
                Using cmd As New OdbcCommand
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        ' The ODBC provider binds "?" placeholders by position, so the three
                        ' parameters must be added in the order FIRMA, PROJEKT, GEWERK. Errors
                        ' from the delete are ignored.
                        cmd.CommandText = "DELETE FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ?"
                        cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        cmd.Parameters.Add("GEWERK", OdbcType.Char).Value = iBSStr(GWNR(0)).Trim
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using
            End If
        End If

        'Soll LL Designer aufgerufen werden?
        LLDesignerAufrufen = False

        'Wieviel Ausdrucke sollen erzeugt werden?

        AnzahlAusdrucke = 0

        ' The template value is split at "-->". For example, "ANG01-->Angebot" gives {"ANG01",
        ' "Angebot"}. If the split throws, the raw value is stored instead.
        Try
            DruckVorlage(0) = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        Catch ex As Exception
            DruckVorlage(0) = DD_DV.Value
        End Try

        ' Supplement printing runs only when at least one of the two number fields is non-zero.
        ' When both are zero, it falls through to the normal print paths below.
        If CB_NTE.Checked = True Then
            If SB_NRVON.Value = 0 And SB_NRBIS.Value = 0 Then
                'beide Nummern nicht definiert!
            Else
                Dim von As Integer = Convert.ToInt32(SB_NRVON.Value)
                Dim bis As Integer = Convert.ToInt32(SB_NRBIS.Value)
                ' SB_NRVON, not i, drives the loop. Before each print, SB_NRBIS is set equal to
                ' SB_NRVON so each call covers one number. For example, from 3 to 5 prints 3, 4
                ' and 5, and after 5 SB_NRVON becomes 6, which is greater than bis and exits.
                For i = von To bis
                    DollarStatus = 0

marke_1:

                    Try
                        SB_NRBIS.Value = SB_NRVON.Value
                        L_DRUCKEN()

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der Nachtrag '" & SB_NRVON.Value & "' ist gedruckt worden.")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "Abbrechen")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()
                        ' Here "Abbrechen" is B1, which gives 2. Any other result moves on to the
                        ' next supplement.
                        If DollarStatus = 2 Then
                            Exit For
                        End If

                    Catch ex As Exception
                        ' A print error is reported through Fehlermeldung and ends the series. The
                        ' form still closes below.
                        Dim st As New StackTrace(True)
                        Dim gw As New Fehlermeldung(st, ex, False, "")
                        Exit For
                    End Try

                    SB_NRVON.Value = SB_NRVON.Value + 1
                    If SB_NRVON.Value > bis Then
                        Exit For
                    End If
                Next i
                ' Once the supplement path has run, the form always closes and returns, so the
                ' address loop, the DA84 question and the tsm_ENDE handling are all skipped.
                Close()
                Exit Sub
            End If
        End If

        ' The test is on entry 1, not 0. With no entry there, a single print uses the address
        ' already loaded and AnzahlAusdrucke becomes 1.
        If AdressAuswahl(1) = Nothing Then
            'keine Anredenummer festgelegt
            AnzahlAusdrucke = AnzahlAusdrucke + 1
            L_DRUCKEN()
        Else
            ' Up to 101 entries are walked, stopping at the first empty one. Each entry's address
            ' is loaded with L_LESE_AD before its own print, and AnzahlAusdrucke counts the
            ' prints.
            For i = 0 To 100
                DollarStatus = 0

marke_2:

                Try
                    If AdressAuswahl(i) = Nothing Then Exit For
                    AnzahlAusdrucke = AnzahlAusdrucke + 1
                    L_LESE_AD(iBSInt(AdressAuswahl(i)), "BH")
                    L_DRUCKEN()

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das Angebot für:" & vbCrLf)
                    PutItemID(ASKText, "T1", BAUHERR.Value)
                    PutItemID(ASKText, "T2", "ist gedruckt worden.")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Abbrechen")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0
                    ASK()
                    ' Only OK, which gives 1, goes on to the next address. Any other result,
                    ' including 0, ends the series.
                    Select Case DollarStatus
                        Case 1
                        Case Else
                            Exit For
                    End Select
                Catch ex As Exception
                    ' An error while loading or printing one address is reported and ends the
                    ' loop. The method then continues with the DA84 step.
                    Dim st As New StackTrace(True)
                    Dim gw As New Fehlermeldung(st, ex, False, "")
                    Exit For
                End Try
            Next i
        End If

        'Soll eine DA_84 Anfrage erzeugt werden?
        If tsm_DA84.Checked Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll jetzt eine 'DA84' erzeugt werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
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
            ' VerbindungsOffizier is set before the KABA8730 dialog is shown. The form stays
            ' disabled while the dialog is open, and Finally re-enables it even when an error
            ' returns early.
            If DollarStatus = 1 Then
                VerbindungsOffizier = "DA84X"
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Dim KABA8730 As New KABA8730
                KABA8730.ShowInTaskbar = False
                Try
                    Me.Enabled = False
                    KABA8730.ShowDialog()
                    KABA8730.Dispose()
                Catch ex As Exception
                    Dim st As New StackTrace(True)
                    Dim gw As New Fehlermeldung(st, ex, False, "")
                    Exit Sub
                Finally
                    Me.Enabled = True
                End Try
            End If
        End If

        ' Without tsm_ENDE the form closes after printing. Otherwise it stays open for another
        ' print: the progress display is switched off, F7 is relabelled as the end key,
        ' DruckenAktiv is cleared and focus goes to DD_ART.
        If tsm_ENDE.Checked = False Then
            Close()
        Else
            'Wenn kein Ende
            L_PB_ANZ("AUS", 0)
            F7.Text = "F7: Ende"
            DruckenAktiv = False
            DD_ART.Focus()
        End If

    End Sub
#End Region

End Class
