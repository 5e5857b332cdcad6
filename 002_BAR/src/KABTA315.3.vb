' Saves the rows typed into the MEEIN grid as a measurement sheet. After a yes/no prompt, it
' deletes any KABMEK header and KABMED detail records stored for the current firm, project and
' sheet, then writes a new KABMEK header. It then walks the grid and writes one KABMED record for
' each text row and for each term of a formula row whose result is non-zero. Detail records are
' placed at consecutive addresses starting from START_ADR, and the terms of one entry are chained
' through next and previous address fields. Every dialog is built in BAR_Global.ASKText, shown by
' BAR_Subs.ASK and answered through BAR_Global.DollarStatus; each grid row is cleared once
' handled, and the form closes after a final confirmation.
Imports iBS.Const.Const_Main
Imports GL.UFModule
Imports GL.GLModule

Partial Public Class KABTA315
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Windows Form Designer generated code "

#End Region

#Region "Eingebe verarbeiten..."

#Region "SPEICHERN"
    ''' <summary>
    ''' Runs the whole save in one pass. A failed delete, header write, detail write, formula
    ''' evaluation or address step leaves the sub at once. Records written before that point stay in
    ''' the database, while the failing row and the rows after it keep their input. Rows are handled
    ''' strictly top to bottom because each written record moves START_ADR, and the next row's
    ''' address depends on where the previous one ended.
    ''' </summary>
    Private Sub L_SPEICHERN()


        ' Flashes the F8 button. The refresh repaints it in the highlight colour before the 100 ms
        ' pause, then the normal colour is restored.
        F8.BackColor = BAR_Global.F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F8.BackColor = BAR_Global.F8_FARBE_H

        ' anz counts rows whose POS and EIN are both non-blank after trimming. It feeds the
        ' question and the closing message, so it counts grid rows, not records: a formula row can
        ' produce several records, and a row with a zero result produces none.
        Dim anz As Integer = 0
        Dim i As Integer

        For i = 0 To MEEIN.Rows.Count - 1
            If iBSStr(MEEIN.Rows(i).Cells("POS").Value).Trim = "" _
            Or iBSStr(MEEIN.Rows(i).Cells("EIN").Value).Trim = "" _
            Then
            Else
                anz = anz + 1
            End If
        Next

        'SUBROUTINE BAR.ASK
        'This subroutine poses a question on the screen with a textstring
        'containing up to 5 optional buttons. The button which is clicked is
        'returned in the variable DollarStatus.
        'This subroutine uses the item records for fields:TEXT and BTTNS
        ' ASKText is emptied and every text and button item is set, so nothing from an earlier
        ' dialog carries into this one.
        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Sollen die '" & anz & "' erfassten Ansätze jetzt gespeichert werden?")
        PutItemID(BAR_Global.ASKText, "T1", "")
        PutItemID(BAR_Global.ASKText, "T2", "")
        PutItemID(BAR_Global.ASKText, "T3", "")
        PutItemID(BAR_Global.ASKText, "T4", "")
        PutItemID(BAR_Global.ASKText, "T5", "")
        PutItemID(BAR_Global.ASKText, "B0", "Ja")
        PutItemID(BAR_Global.ASKText, "B1", "Nein")
        PutItemID(BAR_Global.ASKText, "B2", "")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")
        PutItemID(BAR_Global.ASKText, "BI", "?")

        ' DollarStatus is reset before the call so a value left from an earlier dialog cannot pass
        ' for this answer. Any result above 1 returns focus to the grid without touching the
        ' database; 0 or 1 goes on to save.
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()
        If BAR_Global.DollarStatus > 1 Then
            MEEIN.Focus()
            Exit Sub
        End If

        'FIRST DELETE IF EXISTING DATA IN DB!!!!!!!!!!!!!!!!!!!!!!!!!!!
        ' KABMEK
        Using myCmd As New Odbc.OdbcCommand()
            Try
                With myCmd
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' Old data for this sheet is removed first, so saving the same sheet again
                    ' replaces it instead of adding duplicates. ODBC binds the ? markers by
                    ' position, so the parameters must be added in the order FIRMA, PROJEKT,
                    ' BLATT; the names passed to Add do not decide the binding.
                    .CommandText = "DELETE FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = iBSStr(BLATT.Value).Trim
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception
                ' The error is reported through Fehlermeldung and the save stops before anything
                ' new is written.
                Dim MyFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                Exit Sub
            End Try
        End Using

        ' KABMED
        Using myCmd As New Odbc.OdbcCommand()
            Try
                With myCmd
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' Same delete for the detail records, with the same parameter order. A failure
                    ' here stops the save after the KABMEK rows have already been deleted.
                    .CommandText = "DELETE FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = iBSStr(BLATT.Value).Trim
                    .CommandType = CommandType.Text
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception
                Dim MyFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                Exit Sub
            End Try
        End Using

        iBS_SetStatusText("Anlage Aufmaßblattkopf")
        ' The header row comes from dtKABMEK.NewRow, so it has the table's columns but is not part
        ' of the table until Rows.Add. The outer Try covers the column assignments; the inner one
        ' covers the database write.
        Dim KABMEKROW As DataRow = dtKABMEK.NewRow
        Try
            KABMEKROW("FIRMA") = BAR_Global.PR_FIRMA
            KABMEKROW("PROJEKT") = BAR_Global.PROJEKT_NR
            KABMEKROW("BLATT") = iBSStr(BLATT.Value).Trim
            ' BLATT_ART "M" and the quantity flags, with only FA_MENGE set, are fixed for every
            ' sheet saved here; DATUM_ERF takes today's date.
            KABMEKROW("BLATT_ART") = "M"
            KABMEKROW("AKTIV_KZ") = iBSDBBool(True)
            KABMEKROW("TEXT_01") = BLATT_T01.Value
            KABMEKROW("DATUM_ERF") = Date.Today
            KABMEKROW("FA_MENGE") = iBSDBBool(True)
            KABMEKROW("LV_MENGE") = iBSDBBool(False)
            KABMEKROW("GS_MENGE") = iBSDBBool(False)
            KABMEKROW("VA_MENGE") = iBSDBBool(False)
            KABMEKROW("GL_MENGE") = iBSDBBool(False)
            KABMEKROW("AU_MENGE") = iBSDBBool(False)
            dtKABMEK.Rows.Add(KABMEKROW)
            ' Update sends the added row through daKABMEK as an insert. An error in either stage
            ' is reported and ends the save, with the old data already deleted.
            Try
                daKABMEK.Update(dtKABMEK)
            Catch ex As Exception
                Dim MyFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                Exit Sub
            End Try
        Catch ex As Exception
            Dim MyFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Exit Sub
        Finally
        End Try

        ' Second pass over the grid. Each row is activated and selected while it is processed so
        ' the user sees progress. The sleeps pace that display: 20 ms for a skipped row and 100 ms
        ' for a processed one.
        iBS_SetStatusText("Erzeugen der Ansätze...")
        For i = 0 To MEEIN.Rows.Count - 1
            MEEIN.Rows(i).Activated = True
            MEEIN.Rows(i).Selected = True
            ' POS and EIN are compared here without trimming, unlike the count above, so a row
            ' holding only spaces is processed rather than skipped.
            If MEEIN.Rows(i).Cells("POS").Value = "" _
            Or MEEIN.Rows(i).Cells("EIN").Value = "" _
            Then
                System.Threading.Thread.Sleep(20)
            Else
                System.Threading.Thread.Sleep(100)

                ' A KZ_ of "*" marks a text row. Its EIN text is stored in KOM as a single record
                ' with zero result fields, without being split or evaluated.
                If MEEIN.Rows(i).Cells("KZ_").Value = "*" Then ' TEXT

                    Dim KABMEDROW As DataRow = dtKABMED.NewRow
                    Try
                        KABMEDROW("FIRMA") = BAR_Global.PR_FIRMA
                        KABMEDROW("PROJEKT") = BAR_Global.PROJEKT_NR
                        KABMEDROW("BLATT") = BLATT.Value
                        KABMEDROW("ADRESSE") = iBSStr(START_ADR.Value).Trim
                        ' KAS113_RSHIFT receives BAR_Global.OZAktuell as its first argument along
                        ' with the ST5 to ST1, POS and IND cells. OZ is taken from
                        ' BAR_Global.OZAktuell right after this call, so the call must come first.
                        KAS113.KAS113_RSHIFT(BAR_Global.OZAktuell, "", MEEIN.Rows(i).Cells("ST5").Value, MEEIN.Rows(i).Cells("ST4").Value, MEEIN.Rows(i).Cells("ST3").Value, MEEIN.Rows(i).Cells("ST2").Value, MEEIN.Rows(i).Cells("ST1").Value, MEEIN.Rows(i).Cells("POS").Value, MEEIN.Rows(i).Cells("IND").Value)
                        KABMEDROW("OZ") = BAR_Global.OZAktuell
                        ' MKZ 3 is written for text records here and for formula term records
                        ' below alike.
                        KABMEDROW("MKZ") = 3
                        KABMEDROW("KZ") = "*"
                        KABMEDROW("KOM") = MEEIN.Rows(i).Cells("EIN").Value
                        KABMEDROW("KOMMENTAR") = ""
                        KABMEDROW("ERG") = 0
                        KABMEDROW("ZSU") = 0
                        KABMEDROW("FAKTOR") = 0
                        KABMEDROW("DATUM") = Date.Today
                        KABMEDROW("ERFASSER") = AppVar.BENUTZER
                        dtKABMED.Rows.Add(KABMEDROW)
                        Try
                            ' Each record is written at once with its own Update call, so a later
                            ' failure does not undo it. On failure the dialog names the address,
                            ' says an existing address may be the cause and asks for a new start
                            ' address. Focus then moves to START_ADR and the save stops.
                            daKABMED.Update(dtKABMED)
                        Catch ex As Exception
                            BAR_Global.ASKText = ""
                            PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Schreiben des Ansatzes an Adresse '" & KABMEDROW("ADRESSE") & "'!")
                            PutItemID(BAR_Global.ASKText, "T1", "")
                            PutItemID(BAR_Global.ASKText, "T2", "(Wenn diese Addresse bereits vorhanden ist, eine neue Startadresse eingeben!)")
                            PutItemID(BAR_Global.ASKText, "T3", "")
                            PutItemID(BAR_Global.ASKText, "T4", "")
                            PutItemID(BAR_Global.ASKText, "T5", "")
                            PutItemID(BAR_Global.ASKText, "B0", "OK")
                            PutItemID(BAR_Global.ASKText, "B1", "")
                            PutItemID(BAR_Global.ASKText, "B2", "")
                            PutItemID(BAR_Global.ASKText, "B3", "")
                            PutItemID(BAR_Global.ASKText, "B4", "")
                            PutItemID(BAR_Global.ASKText, "B5", "")
                            PutItemID(BAR_Global.ASKText, "BI", "W")
                            BAR_Global.DollarStatus = 0
                            BAR_Subs.ASK()
                            Dim MyFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                            START_ADR.Focus()
                            Exit Sub
                        End Try
                    Catch ex As Exception
                        Dim MyFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                        Exit Sub
                    Finally
                    End Try
                    ' L_ADR_PLUS follows every written text record, as it does for the last or
                    ' only term of a formula row below.
                    L_ADR_PLUS()
                Else
                    'Continue Processing
                    If MEEIN.Rows(i).Cells("EIN").Value.substring(MEEIN.Rows(i).Cells("EIN").Value.length - 1, 1) <> "=" Then
                        ' Makes sure EIN ends with "=" before splitting. EIN is non-empty here
                        ' because empty rows took the branch above, so reading its last character
                        ' stays in range.
                        MEEIN.Rows(i).Cells("EIN").Value = MEEIN.Rows(i).Cells("EIN").Value & "="
                    End If

                    ' L_ME_SPLIT fills ttab with the terms of the entry, which are read below at
                    ' indices 0 to 5. The first empty slot ends the term list.
                    L_ME_SPLIT(MEEIN.Rows(i).Cells("EIN").Value) 'TEILG

                    Dim nvonter As Integer = 0
                    Dim aux As Integer = 0
                    Dim vonadr As String = ""
                    Dim neuadr As String = ""
                    Dim altadr As String = ""

                    ' nvonter is the index of the last non-empty term among 1 to 5, or 0 when at
                    ' most the first term is filled. It decides which pass ends a chain; for
                    ' example, terms in ttab(0) to ttab(2) give nvonter = 2.
                    If ttab(5) <> "" Then
                        nvonter = 5
                    ElseIf ttab(4) <> "" Then
                        nvonter = 4
                    ElseIf ttab(3) <> "" Then
                        nvonter = 3
                    ElseIf ttab(2) <> "" Then
                        nvonter = 2
                    ElseIf ttab(1) <> "" Then
                        nvonter = 1
                    Else
                        nvonter = 0
                    End If

                    Dim v As Integer = 0
                    ' One pass per term, at most six. Each pass works out the next address
                    ' (neuadr) and the previous address (vonadr) that link this term's record to
                    ' its neighbours.
                    Do While v < 6
                        If ttab(v) = "" Then Exit Do
                        ' A single-term entry is not chained, so both links stay empty.
                        If nvonter = 0 Then
                            vonadr = ""
                            neuadr = ""
                        ElseIf v = 0 Then
                            ' First term of a chain: there is no predecessor, and the successor is
                            ' START_ADR stepped forward by one.
                            vonadr = ""

                            neuadr = START_ADR.Value
                            ' Addresses are read by fixed position: index 4 holds a letter and
                            ' index 5 a digit. START_ADR therefore needs at least six characters
                            ' with a digit at index 5, or Substring or CInt throws here.
                            aux = CInt(neuadr.Substring(5, 1))
                            aux = aux + 1
                            If aux = 10 Then
                                If neuadr.Substring(4, 1) = "A" Then
                                    neuadr = neuadr.Substring(0, 4) & "B0"
                                ElseIf neuadr.Substring(4, 1) = "B" Then
                                    neuadr = neuadr.Substring(0, 4) & "C0"
                                ElseIf neuadr.Substring(4, 1) = "C" Then
                                    neuadr = neuadr.Substring(0, 4) & "D0"
                                ElseIf neuadr.Substring(4, 1) = "D" Then
                                    neuadr = neuadr.Substring(0, 4) & "E0"
                                ElseIf neuadr.Substring(4, 1) = "E" Then
                                    neuadr = neuadr.Substring(0, 4) & "F0"
                                ElseIf neuadr.Substring(4, 1) = "F" Then
                                    neuadr = neuadr.Substring(0, 4) & "G0"
                                ElseIf neuadr.Substring(4, 1) = "G" Then
                                    neuadr = neuadr.Substring(0, 4) & "H0"
                                ElseIf neuadr.Substring(4, 1) = "H" Then
                                    neuadr = neuadr.Substring(0, 4) & "J0"
                                ElseIf neuadr.Substring(4, 1) = "J" Then
                                    neuadr = neuadr.Substring(0, 4) & "K0"
                                ElseIf neuadr.Substring(4, 1) = "K" Then
                                    neuadr = neuadr.Substring(0, 4) & "L0"
                                ElseIf neuadr.Substring(4, 1) = "L" Then
                                    neuadr = neuadr.Substring(0, 4) & "M0"
                                ElseIf neuadr.Substring(4, 1) = "M" Then
                                    neuadr = neuadr.Substring(0, 4) & "N0"
                                ElseIf neuadr.Substring(4, 1) = "N" Then
                                    neuadr = neuadr.Substring(0, 4) & "P0"
                                ElseIf neuadr.Substring(4, 1) = "P" Then
                                    neuadr = neuadr.Substring(0, 4) & "Q0"
                                ElseIf neuadr.Substring(4, 1) = "Q" Then
                                    neuadr = neuadr.Substring(0, 4) & "R0"
                                ElseIf neuadr.Substring(4, 1) = "R" Then
                                    neuadr = neuadr.Substring(0, 4) & "S0"
                                ElseIf neuadr.Substring(4, 1) = "S" Then
                                    neuadr = neuadr.Substring(0, 4) & "T0"
                                ElseIf neuadr.Substring(4, 1) = "T" Then
                                    neuadr = neuadr.Substring(0, 4) & "U0"
                                ElseIf neuadr.Substring(4, 1) = "U" Then
                                    neuadr = neuadr.Substring(0, 4) & "V0"
                                ElseIf neuadr.Substring(4, 1) = "V" Then
                                    neuadr = neuadr.Substring(0, 4) & "W0"
                                ElseIf neuadr.Substring(4, 1) = "W" Then
                                    neuadr = neuadr.Substring(0, 4) & "X0"
                                ElseIf neuadr.Substring(4, 1) = "X" Then
                                    neuadr = neuadr.Substring(0, 4) & "Y0"
                                ElseIf neuadr.Substring(4, 1) = "Y" Then
                                    neuadr = neuadr.Substring(0, 4) & "Z0"
                                Else
                                    BAR_Global.ASKText = ""
                                    PutItemID(BAR_Global.ASKText, "T0", "Adressüberlauf [=Z] bei Adresse: " & neuadr & "!")
                                    PutItemID(BAR_Global.ASKText, "T1", "")
                                    PutItemID(BAR_Global.ASKText, "T2", "")
                                    PutItemID(BAR_Global.ASKText, "T3", "")
                                    PutItemID(BAR_Global.ASKText, "T4", "")
                                    PutItemID(BAR_Global.ASKText, "T5", "")
                                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                                    PutItemID(BAR_Global.ASKText, "B1", "")
                                    PutItemID(BAR_Global.ASKText, "B2", "")
                                    PutItemID(BAR_Global.ASKText, "B3", "")
                                    PutItemID(BAR_Global.ASKText, "B4", "")
                                    PutItemID(BAR_Global.ASKText, "B5", "")
                                    PutItemID(BAR_Global.ASKText, "BI", "W")
                                    BAR_Global.DollarStatus = 0
                                    BAR_Subs.ASK()
                                    Exit Sub
                                End If
                            Else
                                ' No carry is needed, so only the digit changes: ...A3 becomes
                                ' ...A4.
                                neuadr = neuadr.Substring(0, 5) & CStr(aux)
                            End If

                        ElseIf v < nvonter Then
                            ' Middle term of a chain: the successor is found by the same forward
                            ' step as for the first term. The predecessor is altadr, the address
                            ' the previous term was written at.
                            neuadr = START_ADR.Value
                            aux = CInt(neuadr.Substring(5, 1))
                            aux = aux + 1
                            If aux = 10 Then
                                If neuadr.Substring(4, 1) = "A" Then
                                    neuadr = neuadr.Substring(0, 4) & "B0"
                                ElseIf neuadr.Substring(4, 1) = "B" Then
                                    neuadr = neuadr.Substring(0, 4) & "C0"
                                ElseIf neuadr.Substring(4, 1) = "C" Then
                                    neuadr = neuadr.Substring(0, 4) & "D0"
                                ElseIf neuadr.Substring(4, 1) = "D" Then
                                    neuadr = neuadr.Substring(0, 4) & "E0"
                                ElseIf neuadr.Substring(4, 1) = "E" Then
                                    neuadr = neuadr.Substring(0, 4) & "F0"
                                ElseIf neuadr.Substring(4, 1) = "F" Then
                                    neuadr = neuadr.Substring(0, 4) & "G0"
                                ElseIf neuadr.Substring(4, 1) = "G" Then
                                    neuadr = neuadr.Substring(0, 4) & "H0"
                                ElseIf neuadr.Substring(4, 1) = "H" Then
                                    neuadr = neuadr.Substring(0, 4) & "J0"
                                ElseIf neuadr.Substring(4, 1) = "J" Then
                                    neuadr = neuadr.Substring(0, 4) & "K0"
                                ElseIf neuadr.Substring(4, 1) = "K" Then
                                    neuadr = neuadr.Substring(0, 4) & "L0"
                                ElseIf neuadr.Substring(4, 1) = "L" Then
                                    neuadr = neuadr.Substring(0, 4) & "M0"
                                ElseIf neuadr.Substring(4, 1) = "M" Then
                                    neuadr = neuadr.Substring(0, 4) & "N0"
                                ElseIf neuadr.Substring(4, 1) = "N" Then
                                    neuadr = neuadr.Substring(0, 4) & "P0"
                                ElseIf neuadr.Substring(4, 1) = "P" Then
                                    neuadr = neuadr.Substring(0, 4) & "Q0"
                                ElseIf neuadr.Substring(4, 1) = "Q" Then
                                    neuadr = neuadr.Substring(0, 4) & "R0"
                                ElseIf neuadr.Substring(4, 1) = "R" Then
                                    neuadr = neuadr.Substring(0, 4) & "S0"
                                ElseIf neuadr.Substring(4, 1) = "S" Then
                                    neuadr = neuadr.Substring(0, 4) & "T0"
                                ElseIf neuadr.Substring(4, 1) = "T" Then
                                    neuadr = neuadr.Substring(0, 4) & "U0"
                                ElseIf neuadr.Substring(4, 1) = "U" Then
                                    neuadr = neuadr.Substring(0, 4) & "V0"
                                ElseIf neuadr.Substring(4, 1) = "V" Then
                                    neuadr = neuadr.Substring(0, 4) & "W0"
                                ElseIf neuadr.Substring(4, 1) = "W" Then
                                    neuadr = neuadr.Substring(0, 4) & "X0"
                                ElseIf neuadr.Substring(4, 1) = "X" Then
                                    neuadr = neuadr.Substring(0, 4) & "Y0"
                                ElseIf neuadr.Substring(4, 1) = "Y" Then
                                    neuadr = neuadr.Substring(0, 4) & "Z0"
                                Else
                                    BAR_Global.ASKText = ""
                                    PutItemID(BAR_Global.ASKText, "T0", "Adressüberlauf [=Z] beim Ermitteln der nächsten Adresse: " & neuadr & "!")
                                    PutItemID(BAR_Global.ASKText, "T1", "")
                                    PutItemID(BAR_Global.ASKText, "T2", "")
                                    PutItemID(BAR_Global.ASKText, "T3", "")
                                    PutItemID(BAR_Global.ASKText, "T4", "")
                                    PutItemID(BAR_Global.ASKText, "T5", "")
                                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                                    PutItemID(BAR_Global.ASKText, "B1", "")
                                    PutItemID(BAR_Global.ASKText, "B2", "")
                                    PutItemID(BAR_Global.ASKText, "B3", "")
                                    PutItemID(BAR_Global.ASKText, "B4", "")
                                    PutItemID(BAR_Global.ASKText, "B5", "")
                                    PutItemID(BAR_Global.ASKText, "BI", "W")
                                    BAR_Global.DollarStatus = 0
                                    BAR_Subs.ASK()
                                    Exit Sub
                                End If
                            Else
                                neuadr = neuadr.Substring(0, 5) & CStr(aux)
                            End If

                            vonadr = altadr
                        Else
                            ' Last term, where v equals nvonter: there is no successor, and the
                            ' predecessor is START_ADR stepped back by one. That equals the
                            ' previous term's address, because START_ADR was moved one step
                            ' forward from it after that write.
                            neuadr = ""
                            vonadr = START_ADR.Value
                            aux = CInt(vonadr.Substring(5, 1))
                            If aux = 0 Then
                                If vonadr.Substring(4, 1) = "Z" Then
                                    vonadr = vonadr.Substring(0, 4) & "Y9"
                                ElseIf vonadr.Substring(4, 1) = "Y" Then
                                    vonadr = vonadr.Substring(0, 4) & "X9"
                                ElseIf vonadr.Substring(4, 1) = "X" Then
                                    vonadr = vonadr.Substring(0, 4) & "W9"
                                ElseIf vonadr.Substring(4, 1) = "W" Then
                                    vonadr = vonadr.Substring(0, 4) & "V9"
                                ElseIf vonadr.Substring(4, 1) = "V" Then
                                    vonadr = vonadr.Substring(0, 4) & "U9"
                                ElseIf vonadr.Substring(4, 1) = "U" Then
                                    vonadr = vonadr.Substring(0, 4) & "T9"
                                ElseIf vonadr.Substring(4, 1) = "T" Then
                                    vonadr = vonadr.Substring(0, 4) & "S9"
                                ElseIf vonadr.Substring(4, 1) = "S" Then
                                    vonadr = vonadr.Substring(0, 4) & "R9"
                                ElseIf vonadr.Substring(4, 1) = "R" Then
                                    vonadr = vonadr.Substring(0, 4) & "Q9"
                                ElseIf vonadr.Substring(4, 1) = "Q" Then
                                    vonadr = vonadr.Substring(0, 4) & "P9"
                                ElseIf vonadr.Substring(4, 1) = "P" Then
                                    vonadr = vonadr.Substring(0, 4) & "N9"
                                ElseIf vonadr.Substring(4, 1) = "N" Then
                                    vonadr = vonadr.Substring(0, 4) & "M9"
                                ElseIf vonadr.Substring(4, 1) = "M" Then
                                    vonadr = vonadr.Substring(0, 4) & "L9"
                                ElseIf vonadr.Substring(4, 1) = "L" Then
                                    vonadr = vonadr.Substring(0, 4) & "K9"
                                ElseIf vonadr.Substring(4, 1) = "K" Then
                                    vonadr = vonadr.Substring(0, 4) & "J9"
                                ElseIf vonadr.Substring(4, 1) = "J" Then
                                    vonadr = vonadr.Substring(0, 4) & "H9"
                                ElseIf vonadr.Substring(4, 1) = "H" Then
                                    vonadr = vonadr.Substring(0, 4) & "G9"
                                ElseIf vonadr.Substring(4, 1) = "G" Then
                                    vonadr = vonadr.Substring(0, 4) & "F9"
                                ElseIf vonadr.Substring(4, 1) = "F" Then
                                    vonadr = vonadr.Substring(0, 4) & "E9"
                                ElseIf vonadr.Substring(4, 1) = "E" Then
                                    vonadr = vonadr.Substring(0, 4) & "D9"
                                ElseIf vonadr.Substring(4, 1) = "D" Then
                                    vonadr = vonadr.Substring(0, 4) & "C9"
                                ElseIf vonadr.Substring(4, 1) = "C" Then
                                    vonadr = vonadr.Substring(0, 4) & "B9"
                                ElseIf vonadr.Substring(4, 1) = "B" Then
                                    vonadr = vonadr.Substring(0, 4) & "A9"
                                Else
                                    BAR_Global.ASKText = ""
                                    PutItemID(BAR_Global.ASKText, "T0", "Adressüberlauf [=Z] beim Ermitteln der vorigen Adresse: " & vonadr & "!")
                                    PutItemID(BAR_Global.ASKText, "T1", "")
                                    PutItemID(BAR_Global.ASKText, "T2", "")
                                    PutItemID(BAR_Global.ASKText, "T3", "")
                                    PutItemID(BAR_Global.ASKText, "T4", "")
                                    PutItemID(BAR_Global.ASKText, "T5", "")
                                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                                    PutItemID(BAR_Global.ASKText, "B1", "")
                                    PutItemID(BAR_Global.ASKText, "B2", "")
                                    PutItemID(BAR_Global.ASKText, "B3", "")
                                    PutItemID(BAR_Global.ASKText, "B4", "")
                                    PutItemID(BAR_Global.ASKText, "B5", "")
                                    PutItemID(BAR_Global.ASKText, "BI", "W")
                                    BAR_Global.DollarStatus = 0
                                    BAR_Subs.ASK()
                                    Exit Sub
                                End If
                            Else
                                ' No borrow is needed: ...A4 becomes ...A3.
                                aux = aux - 1
                                vonadr = vonadr.Substring(0, 5) & CStr(aux)
                            End If
                        End If


                        ' The result is computed at most once per grid row. On the first term pass
                        ' ERG is still empty; once filled, later passes skip this block. A value
                        ' already present in ERG is kept as it is.
                        If iBSStr(MEEIN.Rows(i).Cells("ERG").Value).Trim = "" _
                         And iBSStr(MEEIN.Rows(i).Cells("EIN").Value).Trim <> "" _
                         And iBSStr(MEEIN.Rows(i).Cells("KZ_").Value).Trim <> "*" Then

                            Try
                                Dim aux3 As Integer = 10 + MEEIN.Rows(i).Cells("EIN").Value.IndexOf("+") + MEEIN.Rows(i).Cells("EIN").Value.IndexOf("-") + MEEIN.Rows(i).Cells("EIN").Value.IndexOf("*") + MEEIN.Rows(i).Cells("EIN").Value.IndexOf("/")
                                ' Drops the trailing "=" appended above before evaluation. The
                                ' test only looks for an "=" after the first character and then
                                ' removes the last character.
                                If MEEIN.Rows(i).Cells("EIN").Value.IndexOf("=") > 0 Then MEEIN.Rows(i).Cells("EIN").Value = MEEIN.Rows(i).Cells("EIN").Value.Substring(0, MEEIN.Rows(i).Cells("EIN").Value.Length - 1)
                                rechner1 = New rechnen
                                Try
                                    ' A fresh rechnen evaluates the expression with
                                    ' BAR_Global.GRADEINGABEN. The result is rounded to three
                                    ' decimals with halves going away from zero, for example
                                    ' 0.0625 becomes 0.063. The second rounding after CDec repeats
                                    ' the first on the decimal value. An evaluation error is
                                    ' reported, focus returns to the grid and the save stops;
                                    ' other errors in this block fall to the outer Try, which
                                    ' ignores them.
                                    MEEIN.Rows(i).Cells("ERG").Value = Math.Round(CDec(Math.Round(rechner1.Eval(MEEIN.Rows(i).Cells("EIN").Value, BAR_Global.GRADEINGABEN), 3, MidpointRounding.AwayFromZero)), 3, MidpointRounding.AwayFromZero)
                                Catch ex As Exception
                                    Dim MyFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                                    MEEIN.Focus()
                                    Exit Sub
                                End Try
                            Catch ex As Exception
                            End Try
                        End If

                        ' A term record is only written when the row's result is non-zero.
                        ' Otherwise the pass writes nothing and START_ADR stays where it is.
                        If iBSDec(MEEIN.Rows(i).Cells("ERG").Value) <> 0 Then 'WRITE


                            Dim KABMEDROW As DataRow = dtKABMED.NewRow
                            Try
                                KABMEDROW("FIRMA") = BAR_Global.PR_FIRMA
                                KABMEDROW("PROJEKT") = BAR_Global.PROJEKT_NR
                                KABMEDROW("BLATT") = BLATT.Value
                                KABMEDROW("ADRESSE") = iBSStr(START_ADR.Value).Trim
                                ' ADRNAE and ADRVOR carry the next and previous addresses computed
                                ' above, so the records of one entry form a chain linked both ways
                                ' across consecutive addresses. Both are empty for a single-term
                                ' entry.
                                KABMEDROW("ADRNAE") = neuadr
                                KABMEDROW("ADRVOR") = vonadr
                                KAS113.KAS113_RSHIFT(BAR_Global.OZAktuell, "", MEEIN.Rows(i).Cells("ST5").Value, MEEIN.Rows(i).Cells("ST4").Value, MEEIN.Rows(i).Cells("ST3").Value, MEEIN.Rows(i).Cells("ST2").Value, MEEIN.Rows(i).Cells("ST1").Value, MEEIN.Rows(i).Cells("POS").Value, MEEIN.Rows(i).Cells("IND").Value)
                                KABMEDROW("OZ") = BAR_Global.OZAktuell
                                KABMEDROW("MKZ") = 3
                                ' FORMEL 91 and TERM mark the record as one term of a split entry,
                                ' with ttab(v) holding the text of the current term.
                                KABMEDROW("FORMEL") = 91
                                KABMEDROW("TERM") = ttab(v)
                                ' Only the last term carries the row's result and KZ_ flag;
                                ' earlier terms are stored with ERG 0. Trace with START_ADR ...A1
                                ' and three terms: records go to ...A1 (next ...A2), ...A2
                                ' (previous ...A1, next ...A3) and ...A3 (previous ...A2, holding
                                ' ERG).
                                If v = nvonter Then
                                    KABMEDROW("ERG") = iBSDec(MEEIN.Rows(i).Cells("ERG").Value)
                                    KABMEDROW("KZ") = iBSStr(MEEIN.Rows(i).Cells("KZ_").Value).Trim
                                Else
                                    KABMEDROW("ERG") = 0
                                End If
                                KABMEDROW("DATUM") = Date.Today
                                KABMEDROW("ERFASSER") = AppVar.BENUTZER
                                dtKABMED.Rows.Add(KABMEDROW)
                                Try
                                    daKABMED.Update(dtKABMED)
                                Catch ex As Exception
                                    BAR_Global.ASKText = ""
                                    PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Schreiben des Ansatzes an Adresse '" & KABMEDROW("ADRESSE") & "'!")
                                    PutItemID(BAR_Global.ASKText, "T1", "")
                                    PutItemID(BAR_Global.ASKText, "T2", "(Wenn diese Addresse bereits vorhanden ist, eine neue Startadresse eingeben!)")
                                    PutItemID(BAR_Global.ASKText, "T3", "")
                                    PutItemID(BAR_Global.ASKText, "T4", "")
                                    PutItemID(BAR_Global.ASKText, "T5", "")
                                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                                    PutItemID(BAR_Global.ASKText, "B1", "")
                                    PutItemID(BAR_Global.ASKText, "B2", "")
                                    PutItemID(BAR_Global.ASKText, "B3", "")
                                    PutItemID(BAR_Global.ASKText, "B4", "")
                                    PutItemID(BAR_Global.ASKText, "B5", "")
                                    PutItemID(BAR_Global.ASKText, "BI", "W")
                                    BAR_Global.DollarStatus = 0
                                    BAR_Subs.ASK()
                                    Dim MyFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                                    START_ADR.Focus()
                                    Exit Sub
                                End Try
                            Catch ex As Exception
                                Dim MyFehlermeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                                Exit Sub
                            Finally
                            End Try

                            ' After the last or only term, L_ADR_PLUS moves on. Within a chain,
                            ' the current address is kept in altadr for the next term's
                            ' predecessor link, and START_ADR jumps to neuadr, where the next term
                            ' is written.
                            If neuadr = "" Then
                                L_ADR_PLUS()
                            Else
                                altadr = iBSStr(START_ADR.Value).Trim
                                START_ADR.Value = neuadr
                            End If
                        End If
                        v = v + 1
                    Loop ' upon (5 Terms Handled)

                End If
            End If
            ' Every handled row is cleared and deselected, whether it was written or skipped, so
            ' rows still holding input after an early exit are the ones the save did not finish.
            MEEIN.Rows(i).Cells("ST5").Value = ""
            MEEIN.Rows(i).Cells("ST4").Value = ""
            MEEIN.Rows(i).Cells("ST3").Value = ""
            MEEIN.Rows(i).Cells("ST2").Value = ""
            MEEIN.Rows(i).Cells("ST1").Value = ""
            MEEIN.Rows(i).Cells("POS").Value = ""
            MEEIN.Rows(i).Cells("IND").Value = ""
            MEEIN.Rows(i).Cells("KZ_").Value = ""
            MEEIN.Rows(i).Cells("EIN").Value = ""
            MEEIN.Rows(i).Cells("ERG").Value = ""
            MEEIN.Rows(i).Cells("HIL").Value = ""
            MEEIN.Rows(i).Cells("EP_").Value = ""
            MEEIN.Rows(i).Cells("GP_").Value = ""
            MEEIN.Rows(i).Activated = False
            MEEIN.Rows(i).Selected = False
        Next

        ' Highlights row 0 again, which needs the grid to have at least one row.
        MEEIN.Rows(0).Activated = True
        MEEIN.Rows(0).Selected = True
        iBS_SetStatusText("")

        BAR_Global.ASKText = ""
        ' The closing message reports anz as counted before the save, not the number of records
        ' written.
        PutItemID(BAR_Global.ASKText, "T0", "Es wurden '" & anz & "' Ansätze gespeichert!")
        PutItemID(BAR_Global.ASKText, "T1", "")
        PutItemID(BAR_Global.ASKText, "T2", "")
        PutItemID(BAR_Global.ASKText, "T3", "")
        PutItemID(BAR_Global.ASKText, "T4", "")
        PutItemID(BAR_Global.ASKText, "T5", "")
        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "")
        PutItemID(BAR_Global.ASKText, "B2", "")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")
        PutItemID(BAR_Global.ASKText, "BI", "!")
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()

        ' Closes the form once the confirmation dialog returns.
        Me.Close()

    End Sub

#End Region

#End Region


#Region "Allgemeine Prozeduren..."

#End Region

End Class
