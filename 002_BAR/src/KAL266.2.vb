' Produces the "EFB Preis 2" output for KAL266. It first checks the chosen template and the
' preparatory routines. It then walks every row of dtKABPOS, derives each position's unit price
' and its Lohn, Stoff, Gerät and NU shares, and adds one row per position to the POSITION table of
' LLDRUCK, padding that table to at least 15 rows. At the same time it writes a
' semicolon-separated file in TMPDIR: header lines come from the first dtKOPF row, and one line
' per position is added when CB_EXL is checked. With CB_EXL the file goes to the KAX266 dialog or
' to KASOUT.OUTEXCEL; otherwise LLDRUCK is passed to LLAufruf.Starten in the format the checkboxes
' select. Form-level state couples this to the routines it calls: DollarStatus carries dialog
' answers and error results, drucken_aktiv is polled as a cancel flag, and the epauf_ fields carry
' the price shares.
Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.VisualBasic.CompilerServices
Imports System
Imports System.IO
Imports System.Diagnostics
Imports System.Windows.Forms
Imports System.Windows.Forms.MessageBox
Imports System.Data.SqlClient
Imports CYLARIA.ENTW.iBS.Control
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KAL266
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region " LL-Druck Form EFB Preis 2"


    '#####################################################################################################################################
    Private Sub L_DRUCKEN()
        '#####################################################################################################################################

        Dim D_VORLAGE_ANWENDER As String()
        ' The part of the selection before the first "-->" is the template name; a value without
        ' "-->" is used whole.
        D_VORLAGE_ANWENDER = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

        ' The template file is that name plus ".LST" inside DRUCKVORLAGEN.
        Dim ComboVorlage As String = DRUCKVORLAGEN & "\" & D_VORLAGE_ANWENDER(0) & ".LST"
        If File.Exists(ComboVorlage) = False Then
            ASKText = ""
            ' Going by the values, T0–T5 carry the message lines and B0–B5 the button labels of
            ' the ASK dialog; unused slots are set to empty strings.
            PutItemID(ASKText, "T0", "Die Druckvorlagendatei '" & DD_DV.Value & "' ist nicht vorhanden!")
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
            ' DollarStatus is reset before every ASK so that a value left over from an earlier
            ' step is not read as the answer.
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        ' Both routines report failure through a negative DollarStatus; a failure of L_HOLE_PO
        ' also puts the focus back on B_KABSA113.
        L_PRUEF_KA() : If DollarStatus < 0 Then Exit Sub
        L_HOLE_PO() : If DollarStatus < 0 Then B_KABSA113.Focus() : Exit Sub


        ' In designer mode L_NR is skipped; the same flag later routes output to L_LLDESIGNER
        ' instead of the report run.
        If LLDesignerAufrufen = True Then
        Else
            L_NR()
        End If

        ' The row loop reads this flag after each Application.DoEvents, so a handler that runs
        ' during that call can clear it to interrupt the run.
        drucken_aktiv = True
        iBS_SetStatusText("Drucken EFB Preis 2 aktiv...") : Me.Refresh()
        F7.Text = "F7: Abbrechen"

        L_DEF_TAB()
        Verbindung = "Position"
        L_DEF_KOP()

        ' The progress bar is sized to the number of positions, and each loop pass advances it by
        ' one step.
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        Cursor.Current = Cursors.WaitCursor

        Dim ZE As String = ""
        Dim Tr As String = Chr(34)

        Dim SQ As String

        ' Each user has a separate output file in TMPDIR. It is deleted up front so that a copy
        ' still held open elsewhere is caught here, before any work is done.
        SQ = TMPDIR & "\KAL266_" & BENUTZER
        Try
            File.Delete(SQ)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Zugriff auf die Ausgabedatei:")
            PutItemID(ASKText, "T1", SQ)
            PutItemID(ASKText, "T2", "Die Ausgabedatei wird von einem anderen Programm benutzt!")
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
        End Try

        Dim SW As StreamWriter
        ' CreateText creates the file or overwrites it. The writer is closed explicitly on each
        ' exit path below.
        SW = File.CreateText(SQ)

        ' SQ again holds the text file's path; it is later handed to KAX266 through
        ' VerbindungsOffizier or to KASOUT.OUTEXCEL.
        SQ = TMPDIR & "\KAL266_" & BENUTZER
        ZE = "2008" & ";" & "N" & ";" & "N"
        SW.Write(ZE & vbCrLf)

        ' The header lines need at least one row in dtKOPF, because Rows(0) is read directly.
        ZE = dtKOPF.Rows(0).Item("Projektnummer")
        SW.Write(ZE & vbCrLf)
        ZE = dtKOPF.Rows(0).Item("Projektkurzbezeichnis_1")
        SW.Write(ZE & vbCrLf)
        ZE = dtKOPF.Rows(0).Item("Projektkurzbezeichnis_2")
        SW.Write(ZE & vbCrLf)
        ZE = dtKOPF.Rows(0).Item("Projektkurzbezeichnis_3")
        SW.Write(ZE & vbCrLf)
        ZE = dtKOPF.Rows(0).Item("AG Name 1")
        SW.Write(ZE & vbCrLf)
        ZE = dtKOPF.Rows(0).Item("Submission")
        SW.Write(ZE & vbCrLf)
        ZE = BEZ_FIRMA
        SW.Write(ZE & vbCrLf)
        ' This combines the value of H_VNR with the Submission field, joined by a semicolon.
        ZE = H_VNR.Value & ";" & dtKOPF.Rows(0).Item("Submission")
        SW.Write(ZE & vbCrLf)
        ZE = "Ordnungszahlxx;Kurztext;ME;LV-Menge;Stunden;Lohn;Stoff;Gerät;NU;EP;Gesamtpreis;Positionsart;"
        SW.Write(ZE & vbCrLf)


        ' EP_FAK, EP_ZIEL and EP_KAL are reloaded from each row at the start of every pass.
        Dim EP_FAK, EP_ZIEL, EP_KAL As Decimal

        EP_FAK = 0.0
        EP_ZIEL = 0.0
        EP_KAL = 0.0

        Dim anz As Integer = 0
        Try
            For ii As Integer = 0 To dtKABPOS.Rows.Count - 1
                UPB.PerformStep()
                anz += 1
                Application.DoEvents()


                ' Read against the button labels, DollarStatus here is the number of the pressed
                ' button counted from 1. The answer 1 ("OK") closes the writer and the form and
                ' stops; other answers continue the loop.
                If drucken_aktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Druckvorgang wird vom Benutzer abgebrochen!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Weiter Drucken")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                    If DollarStatus = 1 Then
                        F7.Text = "F7: Ende"
                        drucken_aktiv = False
                        L_PB_ANZ("AUS", 0)
                        Cursor.Current = Cursors.Default
                        SW.Close()
                        Close()
                        Exit Sub
                    End If
                End If


                ' The new row reaches the POSITION table only when it is added at the end of the
                ' pass, so a pass that exits early adds nothing.
                Dim DR As DataRow : DR = LLDRUCK.Tables("POSITION").NewRow

                DR("Verbindung") = "Position"

                ' Of the many values KAS113_LSHIFT sets from the row's OZ, only G_DROZ is used
                ' below, as the printed OZ and in messages.
                KAS113.KAS113_LSHIFT(dtKABPOS.Rows(ii).Item("OZ"), _
                            G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                            G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                EP_FAK = iBSDec(dtKABPOS.Rows(ii).Item("EP_FAK"))
                EP_ZIEL = iBSDec(dtKABPOS.Rows(ii).Item("EP_ZIEL"))
                EP_KAL = iBSDec(dtKABPOS.Rows(ii).Item("EP_KAL"))

                ' A target price equal to the calculated price counts as having no target. For
                ' example, EP_KAL 12.50 and EP_ZIEL 12.50 give EP_ZIEL 0, so the shares are taken
                ' from L_LESE_TL below.
                If EP_ZIEL = EP_KAL Then EP_ZIEL = 0.0

                ' The warning appears only when all three prices are zero and the user has not
                ' chosen "Nicht mehr warnen" earlier in this run. Answer 1 (OK) continues, answer
                ' 3 suppresses further warnings, and any other answer stops without closing the
                ' form.
                If EP_FAK = 0.0 And EP_ZIEL = 0.0 And EP_KAL = 0.0 And NichtMehrWarnen = False Then

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der EP der Position '" & G_DROZ & "' ist Null!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Abbruch")
                    PutItemID(ASKText, "B2", "Nicht mehr warnen")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0
                    ASK()

                    If DollarStatus = 1 Then
                        'Tue nichts
                    ElseIf DollarStatus = 3 Then
                        NichtMehrWarnen = True
                    Else
                        F7.Text = "F7: Ende"
                        drucken_aktiv = False
                        L_PB_ANZ("AUS", 0)
                        Cursor.Current = Cursors.Default
                        SW.Close()
                        Exit Sub
                    End If


                End If


                DR("GRUPPE") = "100"
                ' GRUPPE is always "100", and the padding rows below use the same value.
                DR("OZ") = G_DROZ

                'Formulartext bereinigen

                If iBSStr(dtKABPOS.Rows(ii).Item("TEXT")).Trim.Length > 30 Then
                    DR("Kurztext") = iBSStr(dtKABPOS.Rows(ii).Item("TEXT")).Trim.Substring(0, 29)
                    DR("OZ+Kurztext") = G_DROZ & " " & iBSStr(dtKABPOS.Rows(ii).Item("TEXT")).Trim.Substring(0, 29)
                Else
                    DR("Kurztext") = iBSStr(dtKABPOS.Rows(ii).Item("TEXT")).Trim
                    DR("OZ+Kurztext") = G_DROZ & " " & iBSStr(dtKABPOS.Rows(ii).Item("TEXT")).Trim
                End If

                DR("LV_Menge") = iBSDec(dtKABPOS.Rows(ii).Item("LV_MENGE"))
                DR("ME") = iBSStr(dtKABPOS.Rows(ii).Item("DIM")).Trim


                'Lesen aus der Tabelle TL wg. Zuschläge Stunden usw. die werden bei Ungleich Null nicht überschrieben
                If EP_ZIEL = 0.0 Then

                    ' On this branch the epauf_ fields used below are not assigned in this method.
                    ' They hold whatever L_LESE_TL or earlier code left in them.
                    L_LESE_TL(dtKABPOS.Rows(ii).Item("OZ"), EP_KAL, EP_ZIEL, iBSDec(dtKABPOS.Rows(ii).Item("PROZENT")))
                Else
                    ' The target price is split by the percentages in H_LO, H_MA, H_GE and H_NU,
                    ' each rounded to cents away from zero. For example, EP_ZIEL 100 with 33.33,
                    ' 33.33, 33.33 and 0 gives 33.33, 33.33, 33.33 and 0.
                    epauf_lo = Math.Round((EP_ZIEL * H_LO.Value) / 100, 2, MidpointRounding.AwayFromZero)
                    epauf_ma = Math.Round((EP_ZIEL * H_MA.Value) / 100, 2, MidpointRounding.AwayFromZero)
                    epauf_ge = Math.Round((EP_ZIEL * H_GE.Value) / 100, 2, MidpointRounding.AwayFromZero)
                    epauf_so = Math.Round((EP_ZIEL * H_NU.Value) / 100, 2, MidpointRounding.AwayFromZero)

                    epauf_h = 0.0
                    ' Hours are the Lohn share divided by mi_brut, rounded to 4 places, and are
                    ' computed only when both are usable, so a zero mi_brut is never a divisor.
                    ' They use the Lohn share before the adjustment below.
                    If epauf_lo > 0 And mi_brut <> 0 Then
                        epauf_h = Math.Round(epauf_lo / mi_brut, 4, MidpointRounding.AwayFromZero)
                    End If

                    'Rundungsdifferenzen auf den Lohn
                    If (EP_ZIEL - epauf_lo - epauf_ma - epauf_ge - epauf_so) <> 0 Then
                        epauf_lo = EP_ZIEL - epauf_ma - epauf_ge - epauf_so
                    End If

                End If

                ' With CB_NU4 checked, an epauf_so equal to the whole calculated price is dropped
                ' from the shares.
                If CB_NU4.Checked = True Then
                    If EP_KAL = epauf_so Then epauf_so = 0.0
                End If

                ' The share columns are filled before the SCHUETTELN factor is applied, so they
                ' keep the unscaled values while EP below is built from the scaled ones. epauf_su
                ' is not assigned in this method.
                DR("Anteil_Lohn_Std") = epauf_h
                DR("Anteil_Lohn_Eur") = epauf_lo
                DR("Anteil_Stoff_Eur") = epauf_ma
                DR("Anteil_Gerät_Eur") = epauf_ge
                DR("Anteil_Sonstiges_Eur") = epauf_so
                DR("Anteil_Sub_Eur") = epauf_su


                ' A nonzero SCHUETTELN value multiplies every share, with each result rounded to
                ' cents. For example, a factor of 1.05 turns a Lohn share of 33.34 into 35.007,
                ' which rounds to 35.01.
                If CB_SCHUETTELN.Checked = True Then
                    If dtKABPOS.Rows(ii).Item("SCHUETTELN") <> 0 Then
                        epauf_lo = Math.Round(iBSDec(epauf_lo) * dtKABPOS.Rows(ii).Item("SCHUETTELN"), 2, MidpointRounding.AwayFromZero)
                        epauf_ma = Math.Round(iBSDec(epauf_ma) * dtKABPOS.Rows(ii).Item("SCHUETTELN"), 2, MidpointRounding.AwayFromZero)
                        epauf_ge = Math.Round(iBSDec(epauf_ge) * dtKABPOS.Rows(ii).Item("SCHUETTELN"), 2, MidpointRounding.AwayFromZero)
                        epauf_so = Math.Round(iBSDec(epauf_so) * dtKABPOS.Rows(ii).Item("SCHUETTELN"), 2, MidpointRounding.AwayFromZero)
                        epauf_su = Math.Round(iBSDec(epauf_su) * dtKABPOS.Rows(ii).Item("SCHUETTELN"), 2, MidpointRounding.AwayFromZero)
                    End If
                End If


                ' With CB_NUA checked, epauf_su is left out of EP.
                If CB_NUA.Checked = True Then
                    DR("EP") = epauf_lo + epauf_ma + epauf_ge + epauf_so
                Else
                    DR("EP") = epauf_lo + epauf_ma + epauf_ge + epauf_so + epauf_su
                End If

                ' When the shares give no price, the raw EP_ZIEL of the row is used, or EP_KAL if
                ' that is zero. The row values are read here because the local EP_ZIEL may have
                ' been set to 0 above.
                If iBSDec(DR("EP")) = 0 Then
                    If iBSDec(dtKABPOS.Rows(ii).Item("EP_ZIEL")) = 0 Then
                        DR("EP") = iBSDec(dtKABPOS.Rows(ii).Item("EP_KAL"))
                    Else
                        DR("EP") = iBSDec(dtKABPOS.Rows(ii).Item("EP_ZIEL"))
                    End If
                End If

                ' These changes are made on DR itself, so the quoted Kurztext and the copied Sub
                ' share also end up in the POSITION row added below.
                If CB_EXL.Checked = True Then

                    ' The text is wrapped in double quotes and its line breaks become spaces, so
                    ' that a semicolon or newline in it cannot break the line format of the file.
                    DR("Kurztext") = Chr(34) & DR("Kurztext").replace(vbCrLf, " ") & Chr(34)

                    If iBSDec(DR("Anteil_Sub_Eur")) = 0.0 And iBSDec(DR("Anteil_Sonstiges_Eur")) <> 0.0 Then
                        DR("Anteil_Sub_Eur") = DR("Anteil_Sonstiges_Eur")
                    End If


                    ' The "###,###,##0.000" pattern uses the current culture's separators. For
                    ' example, 1234.5 becomes "1.234,500" under German settings and "1,234.500"
                    ' under English ones. The last value is the fixed text "0,00".
                    ZE = DR("OZ") & ";" & DR("Kurztext") & ";" & DR("ME") & ";" _
                        & iBSDec(DR("LV_MENGE")).ToString("###,###,##0.000") & ";" _
                        & iBSDec(DR("Anteil_Lohn_Std")).ToString("###,###,##0.000") & ";" _
                        & iBSDec(DR("Anteil_Lohn_Eur")).ToString("###,###,##0.000") & ";" _
                        & iBSDec(DR("Anteil_Stoff_Eur")).ToString("###,###,##0.000") & ";" _
                        & iBSDec(DR("Anteil_Gerät_Eur")).ToString("###,###,##0.000") & ";" _
                        & iBSDec(DR("Anteil_Sub_Eur")).ToString("###,###,##0.000") & ";" _
                        & iBSDec(DR("EP")).ToString("###,###,##0.000") & ";0,00;"

                    SW.Write(ZE & vbCrLf)
                End If

                LLDRUCK.Tables("POSITION").Rows.Add(DR)

            Next
        Catch ex As Exception
            ' An exception reports the error and ends the loop. The code after it still pads the
            ' table and produces output from the rows added so far.
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

        ' The table is padded with blank rows until anz reaches 15, so 4 positions get 11 empty
        ' rows and 15 or more get none. anz counts loop passes that were started, not rows that
        ' were added.
        Do While anz < 15
            Dim DR As DataRow : DR = LLDRUCK.Tables("POSITION").NewRow
            DR("Verbindung") = "Position"
            DR("GRUPPE") = "100"
            DR("OZ") = " "
            DR("OZ+Kurztext") = "   "
            LLDRUCK.Tables("POSITION").Rows.Add(DR) : anz = anz + 1
        Loop

        L_PB_ANZ("AUS", 0)
        Cursor.Current = Cursors.Default

        SW.Close()

        ' The text file is closed before either consumer reads it.
        If CB_EXL.Checked = True Then

            If CB_KAX266.Checked = True Then
                Cursor.Current = Cursors.WaitCursor
                DollarStatus = 0
                ' KAX266 finds the text file through VerbindungsOffizier, which is cleared again
                ' after the dialog. This form stays disabled while the dialog is open, and Finally
                ' re-enables it even when an error occurs.
                VerbindungsOffizier = SQ
                Dim neuesFormular As KAX266 = New KAX266

                neuesFormular.ShowInTaskbar = False
                Try
                    Enabled = False
                    neuesFormular.ShowDialog()
                    neuesFormular.Dispose()
                    VerbindungsOffizier = ""
                Catch ex As Exception
                    Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
                    Exit Sub
                Finally
                    Enabled = True
                End Try
                ' The form closes only when DollarStatus is still 0 after the dialog.
                If DollarStatus = 0 Then Close()
                DollarStatus = 0
            Else
                Dim XLDatei As String
                ' The workbook template KASEX266.XLS in ExcelVerzeichnis is passed to
                ' KASOUT.OUTEXCEL together with the text file.
                XLDatei = ExcelVerzeichnis & "\" & "KASEX266" & ".XLS"
                KASOUT.OUTEXCEL(XLDatei, SQ)
                Close()
            End If

        Else

            Try
                ' The first checked option wins, in the order PDF, preview, Excel, printer choice; with
                ' none checked, StandardDrucker is used.
                Dim LL_Ausgabeformat As LLAufruf.CLSAusgabeFormat = LLAufruf.CLSAusgabeFormat.StandardDrucker

                If CB_PDF.Checked = True Then
                    LL_Ausgabeformat = LLAufruf.CLSAusgabeFormat.PDF
                ElseIf CB_VOR.Checked = True Then
                    LL_Ausgabeformat = LLAufruf.CLSAusgabeFormat.Vorschau
                ElseIf CB_EXL.Checked = True Then
                    LL_Ausgabeformat = LLAufruf.CLSAusgabeFormat.XLS
                ElseIf CB_DRW.Checked = True Then
                    LL_Ausgabeformat = LLAufruf.CLSAusgabeFormat.DruckerAuswahlDialog
                Else
                    LL_Ausgabeformat = LLAufruf.CLSAusgabeFormat.StandardDrucker
                End If

                ' The report template folder is handed to the shared settings before the report is
                ' started.
                iBSVariable.GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN

                Dim B_VORLAGE_ANWENDER As String()
                B_VORLAGE_ANWENDER = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

                Dim cFile As String = DRUCKVORLAGEN & "\" & B_VORLAGE_ANWENDER(0) & ".LST"
                Dim ErstellteAusgabeDatei As String = ""

                'Bei einzeldatei einfügen in DB (nicht empfohlen in PDF_BA)
                If BAUAKTE_PROJEKT = "" Or CB_BA.Checked = False Then
                    ErstellteAusgabeDatei = TMPDIR & "KAL266_" & BENUTZER & ".PDF"
                    If File.Exists(ErstellteAusgabeDatei) = True Then
                        Try
                            File.Delete(ErstellteAusgabeDatei)
                        Catch ex As Exception
                            ' If the old file cannot be deleted, processes with a main window are
                            ' searched for one named "acrord32" or whose name appears in PDFVIEWER
                            ' or PDFVIEWER_USER. The first match is offered for termination; after
                            ' it is ended, a 500 ms pause lets the file lock be released.
                            For Each P As Process In Process.GetProcesses()
                                If P.MainWindowHandle <> IntPtr.Zero Then
                                    If P.ProcessName.ToLower.IndexOf("acrord32") >= 0 Or _
                                       PDFVIEWER.ToLower.IndexOf(P.ProcessName.ToLower) >= 0 Or _
                                       PDFVIEWER_USER.ToLower.IndexOf(P.ProcessName.ToLower) >= 0 Then
                                        ASKText = ""
                                        PutItemID(ASKText, "T0", "Eine Anzeige dieser Liste ist momentan noch aktiv, kann jetzt aber beendet werden!")
                                        PutItemID(ASKText, "T1", "")
                                        PutItemID(ASKText, "T2", "")
                                        PutItemID(ASKText, "T3", "")
                                        PutItemID(ASKText, "T4", "")
                                        PutItemID(ASKText, "T5", "")
                                        PutItemID(ASKText, "B0", "OK, Anzeige beenden")
                                        PutItemID(ASKText, "B1", "Abbruch")
                                        PutItemID(ASKText, "B2", "")
                                        PutItemID(ASKText, "B3", "")
                                        PutItemID(ASKText, "B4", "")
                                        PutItemID(ASKText, "B5", "")
                                        PutItemID(ASKText, "BI", "?")
                                        DollarStatus = 0
                                        ASK()
                                        If DollarStatus = 1 Then
                                            P.Kill() : Threading.Thread.Sleep(500) : Exit For
                                        Else
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            Next
                        End Try
                        ' The delete is retried whether or not a viewer was found, and a second
                        ' failure ends the run.
                        Try
                            File.Delete(ErstellteAusgabeDatei)
                        Catch exxxx As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Die Anzeige der Liste ist immer noch aktiv, Abbruch!")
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
                        End Try
                    End If
                Else
                    Dim monat As String : Dim tag As String
                    Dim stunde As String : Dim minute As String : Dim sekunde As String
                    Dim i As Integer = 0
                    ' Each date and time part of one or two digits is padded to two digits; for
                    ' example, month 3 becomes "03" and minute 45 stays "45". The result has the
                    ' form year_MM_DD__hh_mm_ss.
                    monat = DateTime.Now.Month : i = monat.Length : If i = 1 Then monat = 0 & monat
                    tag = DateTime.Now.Day : i = tag.Length : If i = 1 Then tag = 0 & tag
                    stunde = DateTime.Now.Hour : i = stunde.Length : If i = 1 Then stunde = 0 & stunde
                    minute = DateTime.Now.Minute : i = minute.Length : If i = 1 Then minute = 0 & minute
                    sekunde = DateTime.Now.Second : i = sekunde.Length : If i = 1 Then sekunde = 0 & sekunde
                    Dim aktDatumZeit As String = DateTime.Now.Year & "_" & monat & "_" & tag & "__" & stunde & "_" & minute & "_" & sekunde
                    ' This name has no extension, unlike the one in TMPDIR. The Word call below
                    ' adds ".pdf" in that case.
                    ErstellteAusgabeDatei = BAUAKTE_PROJEKT & "\" & aktDatumZeit & "_" & "EFB 2" & "_[266]_[" & BENUTZER & "]"
                    If Directory.Exists(BAUAKTE_PROJEKT) = False Then Directory.CreateDirectory(BAUAKTE_PROJEKT)
                End If

                Cursor.Current = Cursors.WaitCursor
                iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...") : Me.Refresh()

                ' In designer mode L_LLDESIGNER is given the template path, LLDRUCK is disposed,
                ' and the method returns without closing the form.
                If LLDesignerAufrufen = True Then
                    L_LLDESIGNER("", cFile)
                    LLDRUCK.Dispose()
                    Exit Sub
                Else
                    iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...") : Me.Refresh()

                    Dim dasLLPopUp As LLAufruf = New LLAufruf

                    ' The run uses LLDRUCK with "KOPF" as its first argument table, the List
                    ' project type and the chosen format, and a return of False means no output
                    ' was produced. After the failure message, control still reaches the code that
                    ' closes the form.
                    If dasLLPopUp.Starten(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.Benutzer, cFile, LLDRUCK, "KOPF", _
                                          combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsFields, LL_Ausgabeformat, _
                                          ErstellteAusgabeDatei) = False Then

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                        PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
                        PutItemID(ASKText, "T2", ErstellteAusgabeDatei)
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


                    Else

                        ' The quoted output path is passed to PDF_Anzeige after every successful
                        ' run, whatever format was chosen.
                        PDF_Anzeige("A", Chr(34) & ErstellteAusgabeDatei & Chr(34))

                        ' Word is offered only for PDF output with WORD_Aufruf set. "Ja" is the
                        ' second button, so it gives DollarStatus 2.
                        If CB_PDF.Checked = True And WORD_Aufruf = True Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "Nein")
                            PutItemID(ASKText, "B1", "Ja")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "?")
                            DollarStatus = 0
                            ASK()
                            If DollarStatus = 2 Then
                                Try
                                    ' The TMPDIR name already ends in ".PDF", which ToLower
                                    ' matches, while the project-folder name gets ".pdf" appended.
                                    If ErstellteAusgabeDatei.ToLower.IndexOf(".pdf") < 0 Then
                                        Process.Start("WINWORD.EXE", Chr(34) & ErstellteAusgabeDatei & ".pdf" & Chr(34))
                                    Else
                                        Process.Start("WINWORD.EXE", Chr(34) & ErstellteAusgabeDatei & Chr(34))
                                    End If
                                Catch ex As Exception
                                    Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
                                End Try
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' An error anywhere in the report stage is reported, and the method returns
                ' without closing the form.
                Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try

            ' After a report run has finished, with or without success, the F8 color is set and
            ' the form closes.
            F8.BackColor = F8_FARBE_H
            Me.Close()

        End If

    End Sub
#End Region

End Class
