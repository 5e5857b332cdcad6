' Copies an existing invoice, offer or waiting-room invoice into a new invoice (or into a new
' offer) with a fresh number, possibly in another document circle. F4_Click first reserves the
' next number through L_NR_HOCH and asks the user to confirm through ASK. It then copies the
' KABRKO header row and, if the user agrees, the KABRDA line items ordered by ZEILE. Form-level
' fields such as BKR_300, RNR_300, UST_300, ART_300, DAT_300 and LEI_300 can override values in
' the copy. At the end it can delete the source waiting-room invoice, then switches the form to
' the new document and reloads its lists.
Imports CT_BAR.GL.iBSConst
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinCombo

Imports Infragistics.Win.UltraWinGrid

Imports Infragistics.Win.UltraWinMaskedEdit
Imports System.Windows.Forms
Imports Infragistics.Win

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Dialog answers come back in DollarStatus as the button index plus one: B0 gives 1, B1 gives
    ''' 2, B2 gives 3. Every branch below relies on that.
    ''' </summary>
    Private Sub F4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F4.Click

        ' For the "dev" user the barcode shortcut is skipped, and the full interactive copy always
        ' runs.
        If AppVar.BENUTZER = "dev" Then GoTo weiter

        'Barcode-Benutzung bei Zahnarzt
        If AppVar.BEZ_FIRMA.ToLower.IndexOf("valnolio") >= 0 Or AppVar.BEZ_FIRMA.ToLower.IndexOf("peldetix") >= 0 Or AppVar.BENUTZER = "dev" Then

            '----- Rechnung per Barcode auslösen ------
            If DD_TYP.Value = "R" Then
                ' For certain firm names and type "R", the active RKANZ row is marked and B_COPY
                ' is clicked. The method then jumps to its end, and none of the copy logic below
                ' runs.
                RKANZ.ActiveRow.Cells("MARK").Value = True
                B_COPY.PerformClick()
                GoTo ENDE_OHNE
            End If
        End If

weiter:
        ' stext only words the confirmation question; any type other than R, A or W leaves it
        ' empty.
        Dim stext As String = ""
        If DD_TYP.Value = "R" Then
            stext = "die Rechnung"
        End If
        If DD_TYP.Value = "A" Then
            stext = "das Angebot"
        End If
        If DD_TYP.Value = "W" Then
            stext = "die Wartesaalrechnung"
        End If

        Dim neu_nr_1 As Long = 0
        ' With this menu option checked, the number is drawn from the circle shown in DD_BKR
        ' instead of the standard circle.
        If tsm_AKTBKR.Checked = True Then
            BKR_STD = DD_BKR.Value
            '20140120 Belegkreis bleibt der aktuelle
        End If

        Dim als_angebot As Boolean = False

        Dim jahr As Integer = 0
        Dim bkr As Integer = 0
        Dim OldBKR() As String
        ' BKR_STD is expected as "year.circle". For example, "2015.2" gives jahr 2015 and bkr 2. A
        ' value without a dot would fail at OldBKR(1).
        OldBKR = BKR_STD.Split(".")
        jahr = iBSInt(OldBKR(0))
        bkr = iBSInt(OldBKR(1))

        'Neue Rechnungsnummer holen
        anlage_auto = True
        ' L_NR_HOCH reserves the next number for jahr/bkr. neu_nr_1 is shown to the user as the
        ' proposed number, and a negative DollarStatus afterwards aborts the copy.
        Call L_NR_HOCH(neu_nr_1, jahr, bkr)

        If DollarStatus < 0 Then
            Exit Sub
        End If

        ' The proposed number is kept as trimmed text in VerbindungsOffizier.
        VerbindungsOffizier = iBSStr(neu_nr_1).Trim

        ' BKR_300 starts as the circle shown in DD_BKR. Further down, a non-empty value decides
        ' the target year and circle.
        BKR_300 = DD_BKR.Value
        ASKText = ""

        If tsm_AKTBKR.Checked = True Then
            ' Texts T0–T5 and buttons B0–B5 plus icon BI are packed into ASKText for the ASK
            ' dialog. An empty text hides that line or button.
            PutItemID(ASKText, "T0", "Soll " & stext & " '" & H_RNR.Value & "'")
            PutItemID(ASKText, "T1", "")
            If DD_TYP.Value = "A" Then
                PutItemID(ASKText, "T2", "in die neue Rechnung/Angebot: '" & CStr(neu_nr_1) & "' im selben Belegkreis kopiert werden?")
            Else
                PutItemID(ASKText, "T2", "in die neue Rechnung: '" & CStr(neu_nr_1) & "' im selben Belegkreis kopiert werden?")
            End If
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "[Beim Kopieren in einen anderen Belegkreis einen Zielbelegkreis festlegen!]")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            If DD_TYP.Value = "A" Then
                ' The third button appears only for offers, so answer 3 can only turn into an
                ' offer copy when the source type is "A".
                PutItemID(ASKText, "B2", "Als Angebot kopieren")
            Else
                PutItemID(ASKText, "B2", "")
            End If
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            ' DollarStatus is set to 300 before ASK, and the user's choice is read back from the
            ' same field.
            DollarStatus = 300
            ASK()
            Select Case DollarStatus
                ' Answer 3 (third button) copies as an offer, answer 2 (Abbruch) and anything
                ' higher ends the method, and answer 1 (OK) continues as an invoice copy.
                Case 3
                    'als Angebot kopieren
                    If DD_TYP.Value = "A" Then
                        als_angebot = True
                    Else
                        Exit Sub
                    End If
                Case Is > 1
                    Exit Sub
            End Select
        Else
            ' This question differs from the branch above only in its wording: it names the
            ' standard circle as the target and offers no same-circle hint.
            PutItemID(ASKText, "T0", "Soll " & stext & " '" & H_RNR.Value & "'")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "in die neue Rechnung: '" & CStr(neu_nr_1) & "' kopiert werden?")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "Standardbelegkreis: " & BKR_STD & " [Ggf. erst Standardbelegkreis über Funktion anpassen!]")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            If DD_TYP.Value = "A" Then
                PutItemID(ASKText, "B2", "Als Angebot kopieren")
            Else
                PutItemID(ASKText, "B2", "")
            End If
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 300
            ASK()
            Select Case DollarStatus
                Case 3
                    'als Angebot kopieren
                    If DD_TYP.Value = "A" Then
                        als_angebot = True
                    Else
                        Exit Sub
                    End If
                Case Is > 1
                    Exit Sub
            End Select
        End If


        Dim ALF_RNR As String = ""

        'neue Rechnungsnummer eintragen
        If iBSInt(RNR_300) > 0 Then
            neu_nr_1 = iBSInt(RNR_300)
        Else
            neu_nr_1 = 0
            ALF_RNR = RNR_300
        End If
        Dim Alt_BKR() As String
        Dim Old_JAHR As Integer
        Dim Old_BKR As Integer
        Dim Neu_BKR() As String

        ' If BKR_300 is empty, jahr and bkr keep the values parsed from BKR_STD.
        If BKR_300 <> "" Then
            Neu_BKR = BKR_300.Split(".")
            jahr = iBSInt(Neu_BKR(0))
            bkr = iBSInt(Neu_BKR(1))
        End If

        ' The source row is looked up in the circle currently shown in DD_BKR, not in the target
        ' circle.
        Alt_BKR = DD_BKR.Value.Split("."c)
        Old_JAHR = iBSInt(Alt_BKR(0))
        Old_BKR = iBSInt(Alt_BKR(1))

        ' Offers and waiting-room invoices are looked up with year 0 and circle 0. The same zeros
        ' are used for the line items below.
        If DD_TYP.Value = "A" Or DD_TYP.Value = "W" Then
            Old_JAHR = 0
            Old_BKR = 0
        End If


        iBS_SetStatusText("Kopieren Kopfsatz aktiv...")
        Refresh()


        Dim cmdValue As OdbcCommand = New OdbcCommand

        Try
            cmdValue.Parameters.Clear()
            cmdValue.Connection = cnnPGMKAIBS
            ' The five key columns FIRMA, TYP, JAHR, BKR and NUMMER pick exactly the source
            ' header.
            cmdValue.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ?"
            cmdValue.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
            cmdValue.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
            cmdValue.Parameters.Add("JAHR", OdbcType.Char).Value = Old_JAHR
            cmdValue.Parameters.Add("BKR", OdbcType.Char).Value = Old_BKR
            cmdValue.Parameters.Add("NUMMER", OdbcType.Char).Value = H_RNR.Value

            cmdValue.CommandType = CommandType.Text
            ' The command becomes the adapter's SelectCommand, and daKABRKO.Update later writes
            ' through this adapter. It therefore relies on insert logic built or set up elsewhere
            ' for that adapter.
            daKABRKO.SelectCommand = cmdValue
            dtKABRKO = New DataTable
            daKABRKO.Fill(dtKABRKO)


            ' If no source header is found, the user is told and nothing is copied; no number
            ' other than the one already reserved is used.
            If dtKABRKO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Es ist noch kein Datensatz vorhanden. Nummer eingeben, dann mit Enter auslösen!")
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
                Exit Sub
            End If
        Catch ex As Exception
            ' Errors while reading the header are reported through GL.Fehlermeldung, and the
            ' method ends without copying.
            Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            If cmdValue IsNot Nothing Then
                cmdValue.Dispose()
            End If
        End Try

        ' The new row starts as a field-by-field copy of the source header, including all sum
        ' fields. RDATUM and ZDATUM are skipped so that they can be set anew or stay empty.
        Dim drKABRKO As DataRow = dtKABRKO.Rows(0)
        Dim newdrKABRKO As DataRow = dtKABRKO.NewRow
        For Each column As DataColumn In dtKABRKO.Columns
            'Folgende Felder sollen nicht mit Kopiert werden, sondern neu geschrieben werden bzw. leer bleiben
            If column.ColumnName = "RDATUM" Or _
            column.ColumnName = "ZDATUM" Then
            Else
                'ansonsten alle Felder inkl. Summenfeldern kopieren
                newdrKABRKO(column.ColumnName) = drKABRKO(column.ColumnName)
            End If
        Next
        ' The barcode is cleared, so the copy never carries the source's barcode.
        newdrKABRKO("BARCODE") = ""

        Try
            ' The copy is always type "R" unless an offer copy was chosen. A copied waiting-room
            ' invoice (W) therefore becomes a normal invoice.
            newdrKABRKO("TYP") = "R"
            If als_angebot = True Then newdrKABRKO("TYP") = "A"
            If neu_nr_1 = 0 Then
                newdrKABRKO("NUMMER") = ALF_RNR
            Else
                newdrKABRKO("NUMMER") = neu_nr_1
            End If
            ' The paid sum restarts at 0 and the print flag at "N", so the copy counts as unpaid
            ' and not yet printed.
            newdrKABRKO("ZSUMME") = 0  'immer mit 0 beginnen
            newdrKABRKO("KZ") = "N"   'immer noch nicht gedruckt beginnen
            newdrKABRKO("BKR") = bkr
            newdrKABRKO("JAHR") = jahr
            newdrKABRKO("RDATUM") = CDate(Today)  'heutiges datum als Rechnungsdatum (30.09.2011: R Datum falls neues Programm leses Datum vom Barcode)

            Try
                ' The stored RTF text is loaded into RTB only to test it. If it is empty or cannot
                ' be loaded, a minimal RTF is built that holds the trimmed TEXT_01 underlined.
                RTB.Rtf = newdrKABRKO("RTF_TEXT")  'wird das Feld RTF geprüft
                'wird gesetzt um eine Fehlermeldung im Grid beim Kopieren der Berichtsdaten zu unterbinden
                If RTB.Text = "" Then
                    newdrKABRKO("RTF_TEXT") = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fswiss\fprq2\fcharset0 Arial;}}  \viewkind4\uc1\pard\lang1031\ul\f0\fs20" & iBSStr(newdrKABRKO("TEXT_01")).Trim & "\ulnone\fs16\par  }"
                End If
            Catch ex As Exception
                'wird gesetzt um eine Fehlermeldung im Grid beim Kopieren der Berichtsdaten zu unterbinden
                newdrKABRKO("RTF_TEXT") = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fswiss\fprq2\fcharset0 Arial;}}  \viewkind4\uc1\pard\lang1031\ul\f0\fs20" & iBSStr(newdrKABRKO("TEXT_01")).Trim & "\ulnone\fs16\par  }"
            End Try

            Try
                ' The recipient type is taken from column P01 of the selected circle row when that
                ' is non-empty. Any failure here, such as no active row, is silently ignored.
                If DD_BKR.ActiveRow.Cells("P01").Value <> "" Then newdrKABRKO("ART") = DD_BKR.ActiveRow.Cells("P01").Value 'ART des Rechnungsempfängers holen!
            Catch ex As Exception

            End Try
            ' A positive UST_300 replaces the copied VAT number.
            If UST_300 > 0 Then
                newdrKABRKO("USTNR") = UST_300   'Ust überschreiben
            End If
            ' The copy is always stored as a single invoice ("E").
            newdrKABRKO("KZ_SAMMEL") = "E" 'immer auf "Einzelrechnungen" setzen   20131229 Bei Sammelrechnungen immer neue Rechnungsnummern verwenden

            Try
                ' For one specific customer abbreviation, a file number (AZNR) of recipient type
                ' "A" is raised by one, so the copy gets a new file number. For example, 41
                ' becomes 42.
                If GL.iBSVariable.GLDLLVar.KundenKuerzel.ToUpper.IndexOf("TELVOMEX") >= 0 Then
                    If newdrKABRKO("ART") = "A" Then newdrKABRKO("AZNR") = iBSInt(newdrKABRKO("AZNR")) + 1  'Akte immer eins hochzählen falls bereits benutzt
                End If
            Catch ex As Exception

            End Try

            ' ART_300, if set, replaces the recipient type. It maps to its display text for N, A,
            ' T, S, G and X; for type A it also enables AZNR. The field is cleared afterwards, so
            ' it applies to one copy only.
            If ART_300 <> "" Then
                newdrKABRKO("ART") = ART_300 'ART des neuen Rechnungsempfängers übermittelt!
                If ART_300 = "N" Then
                    ART_TEXT.Value = ART_N
                ElseIf ART_300 = "A" Then
                    ART_TEXT.Value = ART_A
                    AZNR.Enabled = True
                ElseIf ART_300 = "T" Then
                    ART_TEXT.Value = ART_T
                ElseIf ART_300 = "S" Then
                    ART_TEXT.Value = ART_S
                ElseIf ART_300 = "G" Then
                    ART_TEXT.Value = ART_G
                ElseIf ART_300 = "X" Then
                    ART_TEXT.Value = ART_X
                End If
                newdrKABRKO("ART_TEXT") = ART_TEXT.Value
                ART_300 = ""
            End If

            ' Only the new row is in the Added state, so Update inserts just that row and leaves
            ' the source row unchanged.
            dtKABRKO.Rows.Add(newdrKABRKO)

            Try
                daKABRKO.Update(dtKABRKO)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Rechnung '" & H_RNR.Value & "' konnte nicht in die Rechnung '" & newdrKABRKO("NUMMER") & "' kopiert werden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Hinweis: Vor dem Kopieren diese Rechnung zuerst löschen!")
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
                Exit Sub

            End Try


        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally

        End Try

        If iBSStr(newdrKABRKO("KZ_SAMMEL")).Trim = "M" Then
            Dim cmdValue1 As OdbcCommand = New OdbcCommand

            Try
                cmdValue1.Parameters.Clear()
                cmdValue1.Connection = cnnPGMKAIBS
                cmdValue1.CommandText = "UPDATE KABRKO SET KZ_SAMMEL = 'E' WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ?"
                cmdValue1.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                cmdValue1.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                cmdValue1.Parameters.Add("JAHR", OdbcType.Char).Value = Old_JAHR
                cmdValue1.Parameters.Add("BKR", OdbcType.Char).Value = Old_BKR
                cmdValue1.Parameters.Add("NUMMER", OdbcType.Char).Value = H_RNR.Value

                cmdValue1.CommandType = CommandType.Text
                cmdValue1.ExecuteNonQuery()
            Catch ex As Exception

            Finally
                If cmdValue1 IsNot Nothing Then
                    cmdValue1.Dispose()
                End If
            End Try
        End If

        ' The "dev" user skips the question and always gets the line items copied.
        If AppVar.BENUTZER = "dev" Then
            DollarStatus = 1
            GoTo KOPIE_BERICHTSDATEN
        End If

        PutItemID(ASKText, "T0", "Sollen die Berichtsdaten auch kopiert werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Ja")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()

KOPIE_BERICHTSDATEN:
        ' DollarStatus 1 means "Ja" in the question above.
        If DollarStatus = 1 Then

            iBS_SetStatusText("Kopieren Daten aktiv...")
            Refresh()

            Dim cmdValue2 As OdbcCommand = New OdbcCommand

            Try
                cmdValue2.Parameters.Clear()
                cmdValue2.Connection = cnnPGMKAIBS
                ' ORDER BY ZEILE keeps the line items in their original order in the copy.
                cmdValue2.CommandText = "SELECT * FROM KABRDA WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ? ORDER BY ZEILE ASC"
                cmdValue2.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                cmdValue2.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                cmdValue2.Parameters.Add("JAHR", OdbcType.Char).Value = Old_JAHR
                cmdValue2.Parameters.Add("BKR", OdbcType.Char).Value = Old_BKR
                cmdValue2.Parameters.Add("NUMMER", OdbcType.Char).Value = H_RNR.Value
                cmdValue2.CommandType = CommandType.Text
                daKABRDA.SelectCommand = cmdValue2
                dtKABRDA = New DataTable
                daKABRDA.Fill(dtKABRDA)

                If dtKABRDA.Rows.Count > 0 Then
                    Try
                        ' The loop bound is evaluated once at the start of the loop, so the new
                        ' rows added at the end of dtKABRDA are not visited again. For 3 source
                        ' rows, ZNR runs 0 to 2, while the table grows to 6 rows.
                        For ZNR As Integer = 0 To dtKABRDA.Rows.Count - 1
                            Dim drKABRDA As DataRow = dtKABRDA.Rows(ZNR)
                            Dim newdrKABRDA As DataRow = dtKABRDA.NewRow
                            For Each column As DataColumn In dtKABRDA.Columns
                                newdrKABRDA(column.ColumnName) = drKABRDA(column.ColumnName)
                            Next

                            Try

                                ' The report date is replaced by DAT_300 only when the item
                                ' already had a non-zero date and DAT_300 was set; undated items
                                ' stay undated.
                                If iBSDate(newdrKABRDA("DATUM")) <> CDate("00:00:00") Then
                                    If DAT_300 <> "00:00:00" Then newdrKABRDA("DATUM") = DAT_300 'Berichtsdatum der neuen Rechnung übermittelt!
                                End If

                                newdrKABRDA("TYP") = "R"
                                If als_angebot = True Then newdrKABRDA("TYP") = "A"

                                ' LEI_300 replaces the text of the first line item only.
                                If ZNR = 0 And LEI_300 <> "" Then newdrKABRDA("TEXT") = LEI_300 'den Leistungstext des neuen Rechnungsempfängers übermittelt!, aber nur den ersten Satz

                                If neu_nr_1 = 0 Then
                                    newdrKABRDA("NUMMER") = ALF_RNR
                                Else
                                    newdrKABRDA("NUMMER") = neu_nr_1
                                End If

                                ' Each line item moves to the target year and circle, matching the
                                ' new header.
                                newdrKABRDA("BKR") = bkr
                                newdrKABRDA("JAHR") = jahr
                                dtKABRDA.Rows.Add(newdrKABRDA)
                                Try
                                    ' Each line item is saved right after it is added. If one
                                    ' insert fails, the method ends at once with an error message,
                                    ' earlier line items stay saved and the lists below are not
                                    ' refreshed.
                                    daKABRDA.Update(dtKABRDA)
                                Catch ex As Exception
                                    Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex, False)
                                    Exit Sub
                                End Try

                            Catch ex As Exception
                                Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex, False)
                                Exit Sub
                            Finally

                            End Try
                        Next
                    Catch ex As Exception
                        Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex, False)
                        Exit Sub
                    Finally

                    End Try

                End If
            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            Finally
                If cmdValue2 IsNot Nothing Then
                    cmdValue2.Dispose()
                End If

            End Try

        End If

        ' Only a copied waiting-room invoice offers to delete its source, and the copy has already
        ' been saved at this point.
        If DD_TYP.Value = "W" Then   'nur bei Wartesaal!!!
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll die komplette Wartesaalrechnung:")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "'" & H_RNR.Value & "'")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "jetzt gelöscht werden?")
            PutItemID(ASKText, "T5", "")
            ' The buttons are reversed here: B0 is "Nein" and B1 is "OK", so deletion needs answer
            ' 2.
            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "OK")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()

            If DollarStatus = 2 Then
                Dim cmdDeleteKSP As New OdbcCommand
                Dim kopfLoeschen As Boolean = True
                Try
                    cmdDeleteKSP.Connection = cnnPGMKAIBS
                    cmdDeleteKSP.Parameters.Clear()
                    ' These deletes filter only by firm, type and number, not by year and circle.
                    ' They remove every matching waiting-room row of that number.
                    cmdDeleteKSP.CommandText = "DELETE FROM KABRDA WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"
                    cmdDeleteKSP.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                    cmdDeleteKSP.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                    cmdDeleteKSP.Parameters.Add("NUMMER", OdbcType.Char).Value = H_RNR.Value
                    cmdDeleteKSP.CommandType = CommandType.Text
                    If cmdDeleteKSP.ExecuteNonQuery = 0 Then
                    End If
                Catch ex As Exception
                    Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex, False)
                    kopfLoeschen = False
                Finally
                    If cmdDeleteKSP IsNot Nothing Then
                        cmdDeleteKSP.Dispose()
                    End If
                End Try
                ' Line items are deleted before the header. Each delete has its own Try; the
                ' header delete is attempted only when the first one succeeded.
                Try
                    If Not kopfLoeschen Then Exit Try
                    cmdDeleteKSP.Connection = cnnPGMKAIBS
                    cmdDeleteKSP.Parameters.Clear()
                    cmdDeleteKSP.CommandText = "DELETE FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"
                    cmdDeleteKSP.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                    cmdDeleteKSP.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                    cmdDeleteKSP.Parameters.Add("NUMMER", OdbcType.Char).Value = H_RNR.Value
                    cmdDeleteKSP.CommandType = CommandType.Text
                    If cmdDeleteKSP.ExecuteNonQuery = 0 Then
                    End If
                Catch ex As Exception
                    Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex, False)
                Finally
                    If cmdDeleteKSP IsNot Nothing Then
                        cmdDeleteKSP.Dispose()
                    End If
                End Try
            End If

        End If

        ' StartMerker is raised only while DD_TYP is switched to the type of the new document.
        StartMerker = True
        DD_TYP.Value = "R"
        If als_angebot = True Then DD_TYP.Value = "A"
        StartMerker = False

        ' The form now shows the new document, under either its numeric or its alphanumeric
        ' number.
        If neu_nr_1 = 0 Then
            H_RNR.Value = ALF_RNR
        Else
            H_RNR.Value = neu_nr_1
        End If

        ' The number list is reloaded for the new number in the target year and circle.
        Call L_NR_UP(iBSLng(H_RNR.Value), jahr, bkr)  'Listbox neu laden

        'Dropdowns nachziehen
        DD_BKR.Value = jahr & "." & bkr
        DD_ART.Value = "R"

        ' Invoice sums and invoice counts are refreshed last, after every insert and delete has
        ' run.
        Call L_RK_LIST()      'Rechnungssummen auffrischen
        Call L_ANZ_RK(H_RNR.Value)      'Anzahl-Rechnungen neu auslesen

' This label is reached only from the barcode shortcut at the top, which skips the whole copy.
ENDE_OHNE:

    End Sub

End Class
