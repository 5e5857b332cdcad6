Imports System.IO
Imports System.Threading
Imports System.IO.File
Imports Infragistics.Win.UltraWinGrid
Imports Ionic.Zip
Imports Ionic.Crc
Imports Aloaha_ZUGFeRD
Imports ZUGFeRD
Imports combit.ListLabel27
Imports GL

Partial Public Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Ablauf"
    ''' <summary>
    ''' Needs DD_DV to hold a template entry and RKANZ to carry the DRUK, KZ__ and RENR columns;
    ''' everything else depends on the options checked on the form.
    ''' </summary>
    Private Sub L_ABLAUF()
        Dim DRUCKVORLAGE As String = ""
        Dim dvTeile() As String
        Try
            ' Only the part before the first "-->" names the template file, so an entry
            ' "RECHNUNG-->Standard" resolves to DRUCKVORLAGEN\RECHNUNG.LST; an entry without the
            ' separator is used whole.
            dvTeile = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
            DRUCKVORLAGE = DRUCKVORLAGEN & "\" & dvTeile(0) & ".LST"
        Catch ex As Exception
            ' Any failure while building the path, such as DD_DV.Value being Nothing, ends the
            ' method silently with nothing printed and no state changed.
            Return
        End Try
        ' A missing template only shows an information dialog; the print flags stay untouched and
        ' the grid marks are kept.
        If Not System.IO.File.Exists(DRUCKVORLAGE) Then
            ASKText = ""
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        Else
            ' Set back to False in the closing block of the printing path below and when a
            ' database update fails.
            ichbinzugange = True
            ' Set when the user agrees to print at least one booked row; as a single flag it then
            ' lets every booked row that is still marked through the printing loops.
            Dim unterdrueck_bebucht As Boolean = False
            Dim DRUKInd As Integer = 0
            ' This first pass over the grid only counts and confirms: a row counts when it is
            ' selected or has DRUK checked, and DRUKInd becomes the total shown on F8 and the
            ' length of the progress bar.
            For Each rks1 As UltraGridRow In RKANZ.Rows
                If rks1.Selected Or rks1.Cells("DRUK").Value = True Then
                    DRUKInd = DRUKInd + 1
                    ' KZ__ = "B" marks an already booked invoice, which must be confirmed row by
                    ' row before it may print.
                    If rks1.Cells("KZ__").Value = "B" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Rechnung '" & rks1.Cells("RENR").Value & "' kann nicht gedruckt werden!")
                        PutItemID(ASKText, "T1", "Sie ist schon als gebucht markiert!")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Trotzdem Drucken")
                        PutItemID(ASKText, "B1", "Abbruch")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()
                        ' A DollarStatus of 1 keeps the row; any other answer clears both its
                        ' selection and DRUK and takes it back out of the count, so the printing
                        ' loops never see it.
                        If DollarStatus = 1 Then
                            unterdrueck_bebucht = True
                        Else
                            rks1.Selected = False
                            rks1.Cells("DRUK").Value = False
                            DRUKInd = DRUKInd - 1
                        End If
                    End If
                End If
            Next
            ' Nothing is left to print, for example when every marked row was a booked one the
            ' user declined; the method ends here without printing and without L_ENDE.
            If DRUKInd = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine markierten Datensätze gefunden.")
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
                RKANZ.Focus()
            Else
                ' From here F8 shows the remaining count and F7 is relabelled, the wait cursor is
                ' set and the progress bar is sized to DRUKInd before any invoice is printed.
                F8.Text = "F8: OK [" & CStr(DRUKInd) & "]"
                iBS_SetStatusText("Drucken der Daten aktiv...")
                F7.Text = "F7: Abbrechen"
                Cursor.Current = Cursors.WaitCursor
                L_DEF_TAB()
                drucken_aktiv = True
                L_PB_ANZ("EIN", DRUKInd)
                verteiler_nr = 0
                SummeAllerRechnungen = 0
                Dim bottom_nach_word As Boolean = True
                ' With tsm_ORG checked the job is collated by copy: with 3 copies and invoices A
                ' and B the order is A1 B1 A2 B2 A3 B3, and verteiler_nr tells L_DRUCKEN which
                ' copy it is producing.
                If tsm_ORG.Checked Then
                    For durchlauf = 1 To SB_VT.Value
                        verteiler_nr = durchlauf
                        Dim restInd As Integer = DRUKInd
                        ' Unlike the counting loop, this branch looks only at DRUK, not at the
                        ' grid selection, and restInd restarts from DRUKInd on every pass.
                        For Each rkorig As UltraGridRow In RKANZ.Rows
                            If rkorig.Cells("DRUK").Value = True Then
                                ' Booked rows are skipped unless the user allowed at least one of
                                ' them during confirmation.
                                If rkorig.Cells("KZ__").Value = "B" And Not unterdrueck_bebucht Then
                                    Continue For
                                End If
                                ' Application.DoEvents lets pending UI events run before
                                ' drucken_aktiv is checked; when it has turned False the run ends
                                ' with a message, the progress bar off and L_ENDE.
                                UPB.PerformStep()
                                Application.DoEvents()
                                If Not drucken_aktiv Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Der Druckvorgang wurde vom Benutzer abgebrochen!")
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
                                    F7.Text = "F7: Ende"
                                    drucken_aktiv = False
                                    L_PB_ANZ("AUS", 0)
                                    Cursor.Current = Cursors.Default
                                    Call L_ENDE()
                                    Exit Sub
                                End If
                                rkorig.Activated = True
                                Me.Refresh()
                                L_DRUCKEN(iBSStr(rkorig.Cells("RENR").Value).Trim)
                                ' L_DRUCKEN reports -1 in DollarStatus to stop; the status is
                                ' reset and only the row loop of the current pass is left, so the
                                ' CB_WARTEN block and any later passes still run.
                                If DollarStatus = -1 Then
                                    DollarStatus = 0
                                    Exit For
                                End If
                                ' restInd counts down within one pass, so F8 shows the invoices
                                ' left in the current copy rather than in the whole job.
                                restInd = restInd - 1
                                F8.Text = "F8: OK [" & CStr(restInd) & "]"
                                ' The database write-back happens only on the first pass, so each
                                ' invoice is updated once however many copies are printed; it uses
                                ' row 0 of dtKABRKO and rko_kz__ and gpn as they stand after the
                                ' L_DRUCKEN call for this invoice.
                                If durchlauf = 1 Then
                                    ' An existing barcode is never overwritten; Barcode is stored
                                    ' only when CB_DMS is checked and the column is blank.
                                    If CB_DMS.Checked And iBSStr(dtKABRKO.Rows(0).Item("BARCODE")).Trim = "" Then
                                        dtKABRKO.Rows(0).Item("BARCODE") = Barcode
                                    End If
                                    dtKABRKO.Rows(0).Item("RDATUM") = iBSDate(H_DATUM.Value)
                                    dtKABRKO.Rows(0).Item("LDATUM") = iBSDate(H_LDATUM.Value)
                                    dtKABRKO.Rows(0).Item("UNSER_ZEICHEN") = iBSStr(H_UZEI.Value).Trim
                                    ' A booked record keeps its KZ; any other record gets "D" and
                                    ' a KUERZEL stamp of user name and today's date.
                                    If rko_kz__ = "B" Then
                                    Else
                                        dtKABRKO.Rows(0).Item("KZ") = "D"
                                        Try
                                            Dim ktext As String = AppVar.BENUTZER & " " & Date.Today
                                            ' KUERZEL takes at most 20 characters: a 10-character
                                            ' user name, a space and a 10-character date give 21
                                            ' characters, which are cut to the first 20, dropping
                                            ' the last digit of the date.
                                            If ktext.Length < 21 Then
                                                dtKABRKO.Rows(0).Item("KUERZEL") = ktext
                                            Else
                                                dtKABRKO.Rows(0).Item("KUERZEL") = ktext.Substring(0, 20)
                                            End If
                                        Catch ex As Exception

                                        End Try

                                    End If
                                    ' The gpn total and the invoice counter grow once per invoice,
                                    ' on the first pass only.
                                    SummeAllerRechnungen = SummeAllerRechnungen + gpn
                                    AnzahlAllerRechnungen = AnzahlAllerRechnungen + 1
                                    Try
                                        ' This runs after the "D" assignment, so a record with
                                        ' rko_kz__ = "M" ends with KZ "M" in the update.
                                        If rko_kz__ = "M" Then
                                            dtKABRKO.Rows(0).Item("KZ") = rko_kz__
                                        End If
                                    Catch ex As Exception

                                    End Try
                                    Try
                                        ' A failed update logs the error, resets the print state
                                        ' and leaves the method at once.
                                        daKABRKO.Update(dtKABRKO)
                                    Catch ex As Exception
                                        Dim ST As New StackTrace(True)
                                        Dim errmld As New Fehlermeldung(ST, ex, False, "")
                                        L_PB_ANZ("AUS", 0)
                                        drucken_aktiv = False
                                        ichbinzugange = False
                                        Cursor.Current = Cursors.Default
                                        F8.Text = "F8: OK"
                                        F7.Text = "F7: Beenden"
                                        iBS_SetStatusText("")
                                        Exit Sub
                                    End Try
                                    ' Refreshes the owner form's display of the invoice; a failing
                                    ' call, such as when the owner is not a KABRK300, is ignored
                                    ' and printing goes on.
                                    If kabrk300_anzeige = True Then
                                        Try
                                            CType(Me.Owner, KABRK300).L_ANZ_RK(iBSStr(rkorig.Cells("RENR").Value).Trim)
                                        Catch ex As Exception

                                        End Try
                                    End If
                                End If
                                ' In CB_ZUG or CB_XRECHNUNG mode each invoice is output on its own
                                ' in every pass, and RKANZ_AG01 carries the name built from RENR
                                ' and a subject column.
                                If CB_ZUG.Checked Or CB_XRECHNUNG.Checked Then
                                    ' Which grid column supplies the subject depends on whether
                                    ' the login name contains the fixed text tested here: TE01 if
                                    ' it does, AG01 otherwise.
                                    If AppVar.BENUTZERNAME.ToLower.IndexOf("mustermann") >= 0 Then
                                        RKANZ_AG01 = rkorig.Cells("RENR").Value & "_" & rkorig.Cells("TE01").Value
                                    Else
                                        RKANZ_AG01 = rkorig.Cells("RENR").Value & "_" & rkorig.Cells("AG01").Value
                                    End If
                                    ' Turns "4711_Alpha & Co. KG" into "4711_Alpha___Co__KG":
                                    ' ampersand, space, colon, both slashes and dots become
                                    ' underscores, and commas are dropped.
                                    RKANZ_AG01 = RKANZ_AG01.Replace("&", "_")
                                    RKANZ_AG01 = RKANZ_AG01.Replace(" ", "_")
                                    RKANZ_AG01 = RKANZ_AG01.Replace(":", "_")
                                    RKANZ_AG01 = RKANZ_AG01.Replace("/", "_")
                                    RKANZ_AG01 = RKANZ_AG01.Replace("\", "_")
                                    RKANZ_AG01 = RKANZ_AG01.Replace(".", "_")
                                    RKANZ_AG01 = RKANZ_AG01.Replace(",", "")
                                    ' Clearing CB_WARTEN keeps the per-pass output after the row
                                    ' loop from running, because L_AUSGABE has already produced
                                    ' this invoice; L_DEF_TAB then runs again before the next one.
                                    CB_WARTEN.Checked = False
                                    L_AUSGABE()
                                    Dim KYLSR As New DataSet()
                                    L_DEF_TAB()
                                End If
                                ' Single-PDF mode (both PDF boxes checked, neither e-invoice box):
                                ' the invoice is output at once, and the temporary
                                ' KAL380_<user>.PDF in TMPDIR is copied to a named file, shown,
                                ' deleted, and any attachment is copied beside it.
                                If CB_PDF.Checked = True And CB_PDF_1.Checked = True And Not CB_ZUG.Checked And Not CB_XRECHNUNG.Checked Then
                                    L_AUSGABE()
                                    Try
                                        Dim DTNeu As String = iBSStr(H_DATUM.Value)
                                        ' H_DATUM text is expected as DD.MM.YYYY and is reordered
                                        ' to YYYYMMDD; a shorter text makes Substring throw, and
                                        ' the outer Catch logs it, skipping the copy, display,
                                        ' delete and attachment for this invoice.
                                        Dim DTNeu_new As String = DTNeu.Substring(6, 4) & DTNeu.Substring(3, 2) & DTNeu.Substring(0, 2)
                                        ' For login names matched here the file is named
                                        ' NUMMER_subject_date, with the subject from TE01
                                        ' ("Betrefftext 1" when blank) cleaned like the e-invoice
                                        ' name, and the date kept in its DD.MM.YYYY form.
                                        If AppVar.BENUTZERNAME.ToLower.IndexOf("mustermann") >= 0 Then
                                            RKANZ_AG01 = rkorig.Cells("TE01").Value
                                            If iBSStr(RKANZ_AG01).Trim = "" Then
                                                RKANZ_AG01 = "Betrefftext 1"
                                            End If
                                            RKANZ_AG01 = RKANZ_AG01.Replace("&", "_")
                                            RKANZ_AG01 = RKANZ_AG01.Replace(" ", "_")
                                            RKANZ_AG01 = RKANZ_AG01.Replace(":", "_")
                                            RKANZ_AG01 = RKANZ_AG01.Replace("/", "_")
                                            RKANZ_AG01 = RKANZ_AG01.Replace("\", "_")
                                            RKANZ_AG01 = RKANZ_AG01.Replace(".", "_")
                                            RKANZ_AG01 = RKANZ_AG01.Replace(",", "")
                                            System.IO.File.Copy(TMPDIR & "\KAL380_" & AppVar.BENUTZER & ".PDF", TMPDIR & "\" & iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim & "_" & RKANZ_AG01 & "_" & DTNeu & ".PDF", True)
                                        Else
                                            ' Records of TYP "A" go to the Angebote subfolder of
                                            ' TMPDIR and always carry TEXT_01 in their name.
                                            If iBSStr(dtKABRKO.Rows(0).Item("TYP")).Trim = "A" Then
                                                Dim AngeboteDir As String = TMPDIR & "\Angebote"
                                                ' A failure to create the folder only shows a
                                                ' message; the copy that follows then fails and is
                                                ' logged by the outer Catch.
                                                If Not System.IO.Directory.Exists(AngeboteDir) Then
                                                    Try
                                                        System.IO.Directory.CreateDirectory(AngeboteDir)
                                                    Catch ex As Exception
                                                        MessageBox.Show("Fehler beim Anlegen des Verzeichnisse: '" & AngeboteDir & "'",
                                                                   Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                                    End Try
                                                End If
                                                ' "#########0" writes KD as plain digits without
                                                ' separators and at least one digit, so zero becomes
                                                ' "0".
                                                System.IO.File.Copy(TMPDIR & "\KAL380_" & AppVar.BENUTZER & ".PDF", AngeboteDir & "\" & iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim & "_" & iBSInt(dtKABRKO.Rows(0).Item("KD")).ToString("#########0") & "_" & DTNeu_new _
                                                & "_" & iBSStr(dtKABRKO.Rows(0).Item("TEXT_01")).Trim & ".PDF", True)
                                            Else
                                                ' Other records are named NUMMER_KD_YYYYMMDD, and
                                                ' Copy overwrites an existing file of that name.
                                                Try
                                                    System.IO.File.Copy(TMPDIR & "\KAL380_" & AppVar.BENUTZER & ".PDF", TMPDIR & "\" & iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim & "_" & iBSInt(dtKABRKO.Rows(0).Item("KD")).ToString("#########0") & "_" & DTNeu_new & ".PDF", True)
                                                Catch ex As Exception
                                                    ' When the short name cannot be used, the error is
                                                    ' logged and the copy is retried with TEXT_01
                                                    ' appended; a second failure falls through to the
                                                    ' outer Catch.
                                                    Dim ST As New StackTrace(True)
                                                    Dim errmld As New Fehlermeldung(ST, ex, False, "")
                                                    System.IO.File.Copy(TMPDIR & "\KAL380_" & AppVar.BENUTZER & ".PDF", TMPDIR & "\" & iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim & "_" & iBSInt(dtKABRKO.Rows(0).Item("KD")).ToString("#########0") & "_" & DTNeu_new & "_" & iBSStr(dtKABRKO.Rows(0).Item("TEXT_01")).Trim & ".PDF", True)
                                                End Try
                                            End If

                                        End If
                                        ' PDF_Anzeige is called with "K" between one-second
                                        ' pauses, before the temporary file is deleted below.
                                        Thread.Sleep(1000)
                                        PDF_Anzeige("K", "")
                                        Thread.Sleep(1000)
                                        ' Retries the delete every second until it succeeds or
                                        ' printing is cancelled, so the UI thread waits here while
                                        ' anything keeps the temporary PDF open. The pauses around
                                        ' PDF_Anzeige run before the first attempt.
                                        Do While True
                                            Try
                                                System.IO.File.Delete(TMPDIR & "\KAL380_" & AppVar.BENUTZER & ".PDF")
                                                Exit Do
                                            Catch ex As Exception
                                                Thread.Sleep(1000)
                                                Application.DoEvents()
                                                If Not drucken_aktiv Then
                                                    Exit Do
                                                End If
                                            End Try
                                        Loop
                                        If iBSStr(dtKABRKO.Rows(0).Item("ANLAGE")).Trim <> "" Then
                                            Try
                                                Dim FileName() As String = iBSStr(dtKABRKO.Rows(0).Item("ANLAGE")).Trim.Split("\")
                                                System.IO.File.Copy(iBSStr(dtKABRKO.Rows(0).Item("ANLAGE")).Trim, TMPDIR & "\" & iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim & "_" & iBSInt(dtKABRKO.Rows(0).Item("KD")).ToString("#########0") & "_" & DTNeu_new _
                                                & "-" & iBSStr(FileName(FileName.Length - 1)).Trim, True)
                                            Catch ex As Exception
                                                ASKText = ""
                                                PutItemID(ASKText, "T0", "Fehler beim Kopieren der Anlage nach '" & TMPDIR & "'!")
                                                PutItemID(ASKText, "T1", "")
                                                PutItemID(ASKText, "T2", "Anlage = " & iBSStr(dtKABRKO.Rows(0).Item("ANLAGE")).Trim)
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
                                                ' The failure is shown first and logged after the
                                                ' dialog closes, and printing continues with the
                                                ' next invoice.
                                                Dim ST As New StackTrace(True)
                                                Dim errmld As New Fehlermeldung(ST, ex, False, "")
                                            End Try

                                        End If
                                    Catch ex As Exception
                                        ' Any other failure in this PDF block is only logged, and
                                        ' the loop carries on with the next invoice.
                                        Dim ST As New StackTrace(True)
                                        Dim errmld As New Fehlermeldung(ST, ex, False, "")
                                    End Try
                                    Dim KYLSR As New DataSet()
                                    L_DEF_TAB()
                                End If
                            End If
                        Next
                        ' With CB_WARTEN still set, everything printed in this pass is output
                        ' together at its end; after the last pass L_ENDE runs and the method
                        ' returns before the common closing block.
                        If CB_WARTEN.Checked Then
                            L_AUSGABE()
                            If durchlauf = SB_VT.Value Then
                                L_ENDE()
                                Exit Sub
                            End If

                            ASKText = ""
                            PutItemID(ASKText, "T0", "Der Verteiler '" & durchlauf & "' ist gedruckt worden.")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "Druck abbrechen")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "?")
                            DollarStatus = 0
                            ASK()
                            ' A status above 1 ends the job after this copy through L_ENDE;
                            ' otherwise L_DEF_TAB runs again before the next pass.
                            If DollarStatus > 1 Then
                                L_ENDE()
                                Exit Sub
                            End If
                            Dim KYLSR As New DataSet()
                            L_DEF_TAB()
                        End If
                    Next
                Else
                    ' Without tsm_ORG each invoice's copies are printed back to back, so with 3
                    ' copies and invoices A and B the order is A1 A2 A3 B1 B2 B3; a row counts
                    ' here if it is selected or has DRUK, as in the counting loop.
                    For Each rkorig As UltraGridRow In RKANZ.Rows
                        If rkorig.Selected Or rkorig.Cells("DRUK").Value = True Then
                            If rkorig.Cells("KZ__").Value = "B" And Not unterdrueck_bebucht Then
                                Continue For
                            End If
                            UPB.PerformStep()
                            Application.DoEvents()
                            If Not drucken_aktiv Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Der Druckvorgang wurde vom Benutzer abgebrochen!")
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

                                F7.Text = "F7: Ende"
                                drucken_aktiv = False
                                L_PB_ANZ("AUS", 0)
                                Cursor.Current = Cursors.Default
                                Call L_ENDE()
                                Exit Sub
                            End If
                            rkorig.Activated = True
                            Me.Refresh()
                            ' verteiler_nr runs from 1 up to SB_VT.Value for the current row: with
                            ' SB_VT.Value = 2 copies 1 and 2 are printed and the loop stops when 2
                            ' > 2 fails; a -1 from L_DRUCKEN skips only the remaining copies of
                            ' this row.
                            While SB_VT.Value > verteiler_nr
                                verteiler_nr = verteiler_nr + 1
                                L_DRUCKEN(iBSStr(rkorig.Cells("RENR").Value).Trim)
                                If DollarStatus = -1 Then
                                    DollarStatus = 0
                                    Exit While
                                End If
                            End While
                            ' The reset makes the next row start again at copy 1, and DRUKInd now
                            ' serves as the remaining count shown on F8.
                            verteiler_nr = 0
                            DRUKInd = DRUKInd - 1
                            F8.Text = "F8: OK [" & CStr(DRUKInd) & "]"
                            ' This branch writes back every printed row, but only the dates,
                            ' UNSER_ZEICHEN and KZ; barcode, KUERZEL, the "M" override and the
                            ' totals are handled only in the tsm_ORG branch.
                            dtKABRKO.Rows(0).Item("RDATUM") = iBSDate(H_DATUM.Value)
                            dtKABRKO.Rows(0).Item("LDATUM") = iBSDate(H_LDATUM.Value)
                            dtKABRKO.Rows(0).Item("UNSER_ZEICHEN") = iBSStr(H_UZEI.Value).Trim
                            If rko_kz__ = "B" Then
                            Else
                                dtKABRKO.Rows(0).Item("KZ") = "D"
                            End If
                            Try
                                daKABRKO.Update(dtKABRKO)
                            Catch ex As Exception
                                Dim ST As New StackTrace(True)
                                Dim errmld As New Fehlermeldung(ST, ex, False, "")
                                L_PB_ANZ("AUS", 0)
                                drucken_aktiv = False
                                ichbinzugange = False
                                Cursor.Current = Cursors.Default
                                F8.Text = "F8: OK"
                                F7.Text = "F7: Beenden"
                                iBS_SetStatusText("")
                                Exit Sub
                            End Try
                            If kabrk300_anzeige = True Then
                                Try
                                    CType(Me.Owner, KABRK300).L_ANZ_RK(iBSStr(rkorig.Cells("RENR").Value).Trim)
                                Catch ex As Exception

                                End Try
                            End If
                        End If
                    Next
                End If
                ' Common end of a finished run: the progress bar is switched off, both flags are
                ' cleared, and the labels and status text are restored.
                L_PB_ANZ("AUS", 0)
                drucken_aktiv = False
                ichbinzugange = False
                Cursor.Current = Cursors.Default
                F8.Text = "F8: OK"
                F7.Text = "F7: Beenden"
                iBS_SetStatusText("")
                ' In CB_ZUG/CB_XRECHNUNG mode, or when CB_PDF_1 is checked, only L_ENDE runs here,
                ' since the tsm_ORG loop outputs those per invoice; in other modes L_AUSGABE first
                ' emits everything collected.
                If CB_ZUG.Checked Or CB_XRECHNUNG.Checked Then
                    L_ENDE()
                Else
                    If CB_PDF_1.Checked Then
                        L_ENDE()
                    Else
                        L_AUSGABE()
                        L_ENDE()
                    End If
                End If
            End If
        End If
    End Sub
#End Region

End Class
