' Checks the print settings of the invoice form when F8 is clicked, then hands off to either the
' letter print or the invoice print routine. The checks run in a fixed order. On any failure the
' handler fills the shared ASKText with message lines T0–T5, buttons B0–B5 and an icon code BI,
' calls ASK, moves focus to the offending control and leaves. ASK and helpers such as L_BNR_PRUEF
' and L_HOLE_VT report back through the shared DollarStatus, which the handler resets to 0 before
' each dialog and reads afterwards. Printing starts only after every check passes: L_BLATT for
' letters, or L_DRUCKEN after the template text has been loaded into LST_Komplett.
Imports CYLARIA.ENTW.iBS
Imports GL.GLModule
Imports GL.UFModule


Imports System.Data.Odbc
Imports System.Math
Imports System.Threading

Imports System.Runtime.InteropServices


Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' In the two-button dialogs of this handler, the code treats DollarStatus 1 as the first
    ''' button (OK) and 2 as the second (abort). Dialogs with only an OK button just inform the
    ''' user, and the handler returns after them.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F8.Click

        ' The Von/Bis range check sits in a Try with an empty Catch, so if comparing the two sheet
        ' values throws, the check is skipped and processing goes on.
        Try
            If H_BLVON.Value > H_BLBIS.Value Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Achtung, da kann etwas nicht stimmen!")
                PutItemID(ASKText, "T1", "Die 'Blattnummer Von' (=" & iBSStr(H_BLVON.Value).Trim & ") ist größer als die 'Blattnummer Bis' (=" & iBSStr(H_BLBIS.Value).Trim & ")!")
                PutItemID(ASKText, "T2", "Bitte überprüfen Sie Ihre Eingaben!")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                ' BI selects the dialog's icon code. This handler passes I, W or ?, and uses ? for
                ' the dialogs that offer a second button.
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                H_BLVON.Focus()
                Exit Sub
            End If
        Catch ex As Exception
        End Try
        Try
            ' The invoice record is looked up only when a document number is entered and the
            ' booking menu item tsm_BUCHEN is checked.
            If H_BNR.Value <> "" And tsm_BUCHEN.Checked Then
                Dim cmdKABPRA As New OdbcCommand
                cmdKABPRA.Connection = cnnPGMKAIBS
                ' OdbcCommand binds ? placeholders by position, not by name, so the Add calls must
                ' stay in the order FIRMA, PROJEKT, BNR.
                cmdKABPRA.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND BNR = ?"
                cmdKABPRA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPRA.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPRA.Parameters.Add("BNR", OdbcType.Char).Value = iBSStr(H_BNR.Value).Trim
                cmdKABPRA.CommandType = CommandType.Text
                daKABPRA.SelectCommand = cmdKABPRA
                ' A new DataTable on each click keeps rows from an earlier lookup out of this
                ' result.
                dtKABPRA = New DataTable
                daKABPRA.Fill(dtKABPRA)
                ' A KZ_STORNO value of B blocks printing. If no row matches, Rows(0) throws and
                ' the empty Catch lets the handler continue as if the invoice were not marked.
                If dtKABPRA.Rows(0).Item("KZ_STORNO") = "B" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Rechnung kann nicht gedruckt werden!")
                    PutItemID(ASKText, "T1", "Grund: Die Rechnung '" & iBSStr(H_BNR.Value).Trim & "' ist als gebucht markiert worden!")
                    PutItemID(ASKText, "T2", "Siehe: Hauptauswahl-->Weitere Projektdaten-->Rechnungen")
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
                    H_BLVON.Focus()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
        End Try

        ' Bei gesetztem ZUGPferd-Flag und bei XRECHNUNG-Flag muss eine KOMMENTAR vorhanden sein!
        '******************************************************************************************
        If CB_ZUG.Checked Or CB_XRECHNUNG.Checked Then
            ' The trimmed comment is saved before the e-invoice check and written back afterwards,
            ' so H_KOM1 holds the user's trimmed text whatever the check routine puts into it.
            Dim merker_KOMMENTAR1 As String = iBSStr(H_KOM1.Value).Trim()
            L_ZUGFeRD_Prüfen()
            H_KOM1.Value = merker_KOMMENTAR1
            ' ZUGFeRD_OK is read after L_ZUGFeRD_Prüfen returns. False ends the handler without a
            ' further dialog here.
            If ZUGFeRD_OK = False Then
                Exit Sub
            End If
        End If

        ' For DD_MKZ 3, both sheet numbers must exist in KABMEK for this company and project. Von
        ' is checked first, so a missing Von is reported even when Bis is missing too.
        If DD_MKZ.Value = 3 Then
            ' BLATTNUMMER VON muß im Leistungsverzeichnis vorhanden sein!
            '************************************************************
            Dim cmdKABMEK As New OdbcCommand
            cmdKABMEK.Parameters.Clear()
            Try
                cmdKABMEK.Connection = cnnPGMKAIBS
                cmdKABMEK.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND " & _
                                        "PROJEKT = ? AND " & _
                                        "BLATT = ?"
                cmdKABMEK.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABMEK.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABMEK.Parameters.Add("BLATT", OdbcType.Char).Value = H_BLVON.Value
                cmdKABMEK.CommandType = CommandType.Text
                ' ExecuteScalar returns only the first column of the first row, or Nothing when no
                ' row matches. The handler treats any result that iBSInt turns into 0 as a missing
                ' sheet.
                If iBSInt(cmdKABMEK.ExecuteScalar) = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die eingegebene Blattnummer (Von) '" & H_BLVON.Value & "' ist nicht vorhanden!")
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
                    H_BLVON.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
            Finally
                If cmdKABMEK IsNot Nothing Then cmdKABMEK.Dispose()
            End Try

            cmdKABMEK.Parameters.Clear()
            ' Same query as above, now bound to the Bis sheet number; on failure focus goes to
            ' H_BLBIS.
            Try
                cmdKABMEK.Connection = cnnPGMKAIBS
                cmdKABMEK.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND " & _
                                        "PROJEKT = ? AND " & _
                                        "BLATT = ?"
                cmdKABMEK.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABMEK.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABMEK.Parameters.Add("BLATT", OdbcType.Char).Value = H_BLBIS.Value
                cmdKABMEK.CommandType = CommandType.Text
                If iBSInt(cmdKABMEK.ExecuteScalar) = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die eingegebene Blattnummer (Bis) '" & H_BLBIS.Value & "' ist nicht vorhanden!")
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
                    H_BLBIS.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
            Finally
                If cmdKABMEK IsNot Nothing Then cmdKABMEK.Dispose()
            End Try

        End If

        ' Bei Vertragsgruppenlistung als Anlage muss für die definierten VG ein gültiger Titel eingegeben worden sein
        '************************************************************************************************************
        L_SETZE_VG()

        ' Flashes the button: the new colour is painted by Refresh, held for 100 ms on the UI
        ' thread, then the highlight colour is restored. Without Refresh the first colour would
        ' not appear before the sleep.
        F8.BackColor = F8Farbe
        Me.Refresh()
        Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H

        ' Rechnung kann NUR bei Calvavel gesplittet werden!
        '***********************************************
        If AppVar.BEZ_FIRMA.ToLower.IndexOf("calvavel") >= 0 Then
            ' Matches "calvavel" anywhere in the company name, ignoring case.
            L_CALVAVEL_ZT()
        End If

        ' ':', '<' and '>' are not allowed in Windows file names, so they are rejected along with
        ' '/'. This is checked only with PDF on; without PDF, the next block stops SOLDEVEL anyway.
        If GL.iBSVariable.GLDLLVar.KundenKuerzel = "SOLDEVEL" And CB_PDF.Checked Then
            ' An empty document number skips the character test. Example: A/17 contains a slash
            ' and is rejected, with focus returned to H_BNR.
            If H_BNR.Value <> "" Then
                ' ACHTUNG!!! Belegnummer darf kein '/'-Zeichen enthalten, da ELO sonst den Dateinamen an dieser Stelle abschneidet!
                If H_BNR.Value.IndexOf("/") >= 0 Or H_BNR.Value.IndexOf(":") >= 0 Or _
                    H_BNR.Value.IndexOf(">") >= 0 Or H_BNR.Value.IndexOf("<") >= 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Belegnummer enthält nicht zulässige Zeichen [z.B. '/', ':','>','<'].")
                    PutItemID(ASKText, "T1", "Dies ist wegen der ELO Übergabe nicht zulässig!")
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
                    H_BNR.Focus()
                    Exit Sub
                End If
            End If
        End If
        ' ACHTUNG!!! Bei SOLDEVEL muss PDF aktiviert sein wegen Übergabe an ELO!
        '***********************************************************************
        If GL.iBSVariable.GLDLLVar.KundenKuerzel = "SOLDEVEL" And CB_PDF.Checked = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Übergabe an ELO funktioniert nur im PDF Format!")
            PutItemID(ASKText, "T1", "Bitte PDF als Ausgabe aktivieren!")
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

        ' L_BNR_PRUEF reports a problem with a DollarStatus above 1. The value is reset to 0
        ' before leaving so it does not affect the next dialog.
        If H_BNR.Value <> "" Then
            L_BNR_PRUEF()
            If DollarStatus > 1 Then
                DollarStatus = 0
                H_BNR.Focus()
                Exit Sub
            End If
        End If

        ' A final invoice (S) always gets number 999 before the down-payment checks run. The zero
        ' check below and the later ARNR > 1 test therefore see 999 rather than what the user
        ' entered.
        If DD_ART.Value = "S" Then
            SB_ARNR.Value = 999
        End If

        ' A down-payment invoice (A) needs a number other than 0.
        If DD_ART.Value = "A" And SB_ARNR.Value = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Abschlagsnummer darf nicht '0' sein!")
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
            SB_ARNR.Focus()
            Exit Sub
        End If

        ' Fires only when both Von and Bis are empty; one filled field is enough to pass.
        If DD_MKZ.Value = "3" And H_BLVON.Value = "" And H_BLBIS.Value = "" Then
            ' BLATTNUMMER VON muß eingegeben sein!!!
            '***************************************
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Blattnummer Von/Bis eingegeben!")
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
            H_BLVON.Focus()
            Exit Sub
        End If

        ' A credit note (G) needs a non-zero amount in BABZUG as converted by iBSDec. The next
        ' block applies the same rule when PauschalRechnung is set.
        If DD_ART.Value = "G" And iBSDec(BABZUG.Value) = 0 Then
            ' bei 'Gutschrift' muß ein Betrag eingegeben sein
            '************************************************
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben Rechnungsart 'Gutschrift' eingegeben, aber keinen Betrag!")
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
            BABZUG.Focus()
            Exit Sub
        End If

        If PauschalRechnung And iBSDec(BABZUG.Value) = 0 Then
            ' bei 'Pauschalrechnung => muß ein Betrag eingegeben sein
            '********************************************************
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben 'Pauschalrechnung' gewählt, aber keinen Betrag eingegeben!")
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
            BABZUG.Focus()
            Exit Sub
        End If

        ' For the first down payment, the REANZ grid is scanned for any row with ABNR above 1.
        ' Only the first such row raises the question. OK (status 1) leaves the loop and printing
        ' continues; any other answer ends the handler.
        If DD_ART.Value = "A" And SB_ARNR.Value = "1" Then
            ' GIBT ES WEITERE ABSCHLAGS- (BZW. SCHLUSS-) RECHNUNGEN, DANN MUSS AB DER 2.ABSCHLAG JEDE MÖGLICHE RECHNUNG MARKIERT WERDEN!
            '*********************************************************************************************************************************
            For Each rowREANZ In REANZ.Rows
                If iBSInt(rowREANZ.Cells("ABNR").Value) > 1 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie haben die 1.Abschlagsrechnung aktiviert, obwohl es weitere Abschlagsrechnungen gibt!")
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
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0
                    ASK()
                    If DollarStatus = 1 Then
                        Exit For
                    End If
                    Exit Sub
                End If
            Next
        End If
        ' L_HOLE_VT signals failure with a negative DollarStatus, and focus then goes to the B_VT
        ' button.
        L_HOLE_VT()
        If DollarStatus < 0 Then
            B_VT.Focus()
            Exit Sub
        End If
        ' LLDesignerAufrufen is cleared before either print path runs, so a value set during an
        ' earlier click does not carry over.
        LLDesignerAufrufen = False
        ' For a letter (B), a start document number is required and only L_BLATT runs. None of the
        ' invoice checks or the template load below apply to letters.
        If DD_ART.Value = "B" Then
            ' Bei BRIEF muss eine Belegnummer eingetragen sein!
            '**************************************************
            If H_BNR.Value = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben keine Startbelegnummer eingegeben.")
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
                H_BNR.Focus()
                Exit Sub
            Else
                L_BLATT()
            End If
        Else
            ' Repeats the final-invoice numbering inside the invoice branch, so ARNR is 999 when
            ' the payment test below runs.
            If DD_ART.Value = "S" Then
                SB_ARNR.Value = 999
            End If

            ' With FIBUCHMerker set and any invoice after the first, CB_AOZ is cleared and the
            ' ANZ_EU amounts of the rows whose MARK__ cell is True are summed and counted. A row
            ' whose amount throws during conversion is neither added nor counted, because the
            ' per-row Try swallows the error.
            If FIBUCHMerker = True And SB_ARNR.Value > 1 Then
                CB_AOZ.Checked = False
                Dim BuchZahlB As Decimal = 0
                Dim iB As Integer = 0
                For Each rowFBANZ In FBANZ.Rows
                    If rowFBANZ.Cells("MARK__").Value = True Then
                        Try
                            BuchZahlB += iBSDec(rowFBANZ.Cells("ANZ_EU").Value)
                            iB += 1
                        Catch ex As Exception
                        Finally
                        End Try
                    End If
                Next
                ' A confirmation appears only for a positive total; with no marked rows the
                ' handler goes straight on. Example: marked rows of 1000.00 and 500.50 give iB = 2
                ' and a total of 1500.50, displayed with the current culture's group and decimal
                ' separators.
                If BuchZahlB > 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Abschlags- oder Schlußrechnung wird mit den '" & iB & "' markierten Zahlungen gedruckt.")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Summe der erhaltenen Zahlungen [=Abzüge]: " & BuchZahlB.ToString("###,###,##0.00") & " €")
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
                    ' Only the second button (Abbrechen, status 2) stops printing; OK continues
                    ' with the marked payments.
                    If DollarStatus = 2 Then
                        Exit Sub
                    End If
                End If
            End If
            ' Ausdruck Rechnung
            '******************
            Try
                ' The whole template is read from DRUCKVORLAGEN plus a backslash plus the selected
                ' template text plus .LST. For example, RECH1 gives DRUCKVORLAGEN\RECH1.LST. Any
                ' read failure, such as a missing file or denied access, shows the message and
                ' ends the handler.
                LST_Komplett = System.IO.File.ReadAllText(DRUCKVORLAGEN & "\" & DD_DV.Text & ".LST")
            Catch ex As Exception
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
                DD_DV.Focus()
                ASK()
                Exit Sub
            End Try

            If CB_BLASU.Checked = True Then
                ' With the sheet-sum attachment option on, the template passes if the text 652
                ' appears anywhere in it. Only this one substring is searched for, not the other
                ' group numbers named in the message.
                If LST_Komplett.ToLower.IndexOf("652") >= 0 Then

                Else
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie haben beim Drucken die Option 'Rechnungsanlagen (-->Blattsummen)' aktiviert!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "In der gewählten Druckvorlage '" & DD_DV.Text & "'")
                    PutItemID(ASKText, "T3", "fehlen aber die Druckgruppen für die Anlage der Blattsummen (Druckgruppen 650, 652 und 659)!")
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
                    ' Abbruch (status 2) returns with focus on the option. OK unchecks the option,
                    ' and printing continues without the sheet-sum attachment.
                    If DollarStatus > 1 Then
                        CB_BLASU.Focus()
                        Exit Sub
                    Else
                        CB_BLASU.Checked = False
                    End If
                End If
            End If
            ' Reached only after every check above has passed. L_DRUCKEN then works with the
            ' template text in LST_Komplett and the control values checked above.
            L_DRUCKEN()
        End If
    End Sub
End Class
