' Handles leaving an edited cell of the RDANZ grid and branches on the cell's column key.
' Depending on the column, it checks the entry against the MAANZ, OZANZ, KSANZ, FSANZ or MWANZ
' grids, evaluates a formula typed into the description, expands unit shortcuts or calls L_RECHNEN
' to recalculate. Problems are reported through one dialog pattern: ASKText is filled with
' PutItemID entries T0–T5 (text lines), B0–B5 (buttons) and BI, DollarStatus is set to 0, then ASK
' is called. The form fields StartMerker and KeineEvents switch the handler off entirely, and it
' writes LetztesKZ, LetztesARNR, kst_vorgabe and sak_vorgabe as side effects.
Imports System.IO   ' für die Klasse File und Directory
Imports iBS
Imports iBSProject
Imports GL
Imports combit.Reporting
Imports Infragistics.Win.UltraWinGrid   'für RowEnumerator
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.Templates.Interfaces
Imports Infragistics.Excel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Documents
Imports Infragistics.Shared
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinMaskedEdit   'für UltraKalender
Imports Infragistics.Win.UltraWinGrid.WordWriter   'für Word-Export
Imports Word = Microsoft.Office.Interop.Word
Imports Ionic.Zip

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs once per exit from edit mode, so every branch below works on RDANZ.ActiveRow and
    ''' RDANZ.ActiveCell as they stand after the edit.
    ''' </summary>
    Private Sub RDANZ_AfterExitEditMode(sender As Object, e As EventArgs) Handles RDANZ.AfterExitEditMode

        ' Both flags return before anything is read, so no validation, dialog or recalculation
        ' happens while either is set.
        If StartMerker = True Then Exit Sub
        If KeineEvents = True Then Exit Sub
        Try
            ' If there is no active cell, reading .Column throws on Nothing; the catch turns that
            ' into a silent exit, so the Select below can assume ActiveCell exists.
            If RDANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally
        End Try

        ' Column keys not listed below fall through without any action.
        Select Case RDANZ.ActiveCell.Column.Key

            Case "KZ_"
                Try
                    ' Cleared first so that LetztesKZ stays empty if reading or validating the
                    ' code throws and the empty catch swallows it.
                    LetztesKZ = ""
                    Try
                        ' CStr throws on a DBNull cell value, which lands in the inner catch and
                        ' leaves LetztesKZ empty.
                        Select Case CStr(RDANZ.ActiveRow.Cells("KZ_").Value)
                            ' Code "B" is accepted as is and does not trigger a recalculation.
                            Case "B"    'Bezeichnung
                            ' The empty code and these listed codes are valid and trigger
                            ' L_RECHNEN.
                            Case "", "1", "2", "3", "5", "S", "L", "Z", "*", "#", "D", "R", "N", "P", "A", "S" 'Mengenberechnung etc.
                                L_RECHNEN()
                            ' Any other code is rejected: the dialog is shown with one OK button,
                            ' then the cell is emptied.
                            Case Else
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Sie haben ein falsches Kennzeichen eingegeben!")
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
                                ' Emptying the code means the rejected value never reaches
                                ' LetztesKZ on the next line.
                                RDANZ.ActiveRow.Cells("KZ_").Value = ""
                        End Select
                        ' Holds the accepted code, or "" after a rejected one.
                        LetztesKZ = RDANZ.ActiveRow.Cells("KZ_").Value
                    Catch ex1 As Exception

                    End Try
                Catch ex As Exception
                End Try
            Case "BEZ"
                ' RD_TEXT mirrors the trimmed description whatever the code is; the formula
                ' handling below only rewrites it further for code "R".
                RD_TEXT.Value = iBSStr(RDANZ.ActiveRow.Cells("BEZ").Value).Trim
                'Prüfe, ob hinter der Bezeichnung eine Formel steht: Dann reagiere darauf
                Try
                    ' Formula handling runs only for code "R" with a non-empty description; errors
                    ' outside the inner Try are swallowed by the outer empty catch.
                    If RDANZ.ActiveRow.Cells("KZ_").Value = "R" And RD_TEXT.Value <> "" Then
                        Dim hstr1 As String
                        Dim hstr2 As String
                        hstr1 = iBSStr(RD_TEXT.Value).Trim
                        If hstr1 <> "" Then
                            'Vorbereitung: prüfe, ober der Mengeneintrag mit einem , anfängt und führe in diesem Fall eine 0 ein
                            If hstr1.Substring(0, 1) = "," Then hstr1 = "0" & hstr1
                            'Vorbereitung: ersetze jedes +,  -, *, /, :, (, )  , durch +0, ... Das ,, lässt sich nicht parsen
                            Dim mySB As New System.Text.StringBuilder
                            ' A comma right after an operator or bracket also gets a zero, e.g.
                            ' "2*,5+(,3)" becomes "2*0,5+(0,3)".
                            mySB.Append(hstr1)
                            Call mySB.Replace("+,", "+0,")
                            Call mySB.Replace("-,", "-0,")
                            Call mySB.Replace("*,", "*0,")
                            Call mySB.Replace("/,", "/0,")
                            Call mySB.Replace(":,", ":0,")
                            Call mySB.Replace("(,", "(0,")
                            Call mySB.Replace("),", ")0,")
                            hstr1 = mySB.ToString
                        End If

                        ' The whole text is split on blanks; only the first token is treated as
                        ' the formula, and at most the second token is kept as trailing text.
                        Dim spalte1() As String = hstr1.Split(" ")
                        Dim hstr4 As String = ""
                        Dim dec1 As Decimal = 0
                        ' A new rechnen instance is created on every pass, so nothing carries over
                        ' from an earlier evaluation.
                        rechner1 = New rechnen
                        ' A second split of the same text, so the formula token can be trimmed for
                        ' evaluation while spalte1 keeps the token as typed.
                        Dim spalte2() As String = hstr1.Split(" ")
                        Try
                            ' Falls es doch mal eine eigene Formel ist, dann diese übernehmen
                            Dim pos As Integer = spalte2(0).IndexOf("=")
                            ' Anything from "=" on is cut off before evaluation, e.g. "2*3=6" is
                            ' evaluated as "2*3". A "=" in the first position (pos 0) is not cut
                            ' and goes to Eval unchanged.
                            If pos > 0 Then
                                Dim hfeld() As String = spalte2(0).Split("=")
                                spalte2(0) = hfeld(0)
                            End If
                            ' The result is rounded to three decimals with halves away from zero,
                            ' e.g. 2.0005 becomes 2.001 and -2.0005 becomes -2.001.
                            dec1 = Math.Round(rechner1.Eval(spalte2(0), GRADEINGABEN), 3, MidpointRounding.AwayFromZero)

                            ' Überschreibt den gerechneten Wert mit der Formel in der Bezeichnung
                            spalte2(0) = spalte1(0)

                            ' hstr4 starts empty and is read after this call; whether it is still
                            ' empty decides which text is shown.
                            Call L_ANZ_YY(spalte2(0), dec1, hstr4)

                            ' If hstr4 comes back empty, the description becomes the prepared text
                            ' with the inserted zeros, e.g. "0,5*2 m".
                            If hstr4 = "" Then
                                RD_TEXT.Value = hstr1
                            Else
                                Try
                                    ' With no second token, spalte2(1) throws and the catch shows
                                    ' hstr4 alone; tokens after the second are dropped either way.
                                    RD_TEXT.Value = hstr4 & " " & spalte2(1)
                                Catch ex As Exception
                                    RD_TEXT.Value = hstr4
                                End Try
                            End If
                            ' The quantity cell is emptied after every successful evaluation.
                            RDANZ.ActiveRow.Cells("MEN").Value = ""

                        Catch ex As Exception

                            ' Any failure in the evaluation step, including an Eval exception,
                            ' ends here with a numeric-input error.
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Fehler bei der nummerischen Eingabe")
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
                            ' The description cell is activated and selected again so the faulty
                            ' formula can be corrected in place.
                            RDANZ.ActiveRow.Cells("BEZ").Activated = True
                            RDANZ.ActiveRow.Cells("BEZ").Selected = True
                        End Try
                    End If
                Catch ex1 As Exception
                End Try
            Case "BNR"
                'Funktioniert nicht bei MA
                If iBSStr(RDANZ.ActiveRow.Cells("KZ_").Value).Trim = "B" Then Exit Sub
            Case "BDA"
            Case "ANR"
                Try
                    ' Saved before any check, so LetztesARNR also takes an empty or unknown
                    ' article number.
                    LetztesARNR = RDANZ.ActiveRow.Cells("ANR").Value
                Catch ex As Exception
                End Try
                ' Nothing happens for an empty number, or when neither project nor catalog is set.
                If iBSStr(RDANZ.ActiveRow.Cells("ANR").Value).Trim = "" Then
                ElseIf iBSStr(PROJEKT.Value).Trim = "" And iBSStr(KATALOG.Value).Trim = "" Then
                ElseIf KATALOG.Value <> "" Then
                    Dim hstr As String = iBSStr(RDANZ.ActiveRow.Cells("ANR").Value).Trim
                    ' DollarStatus is read right after the call: 0 leads to the row selection
                    ' below, a negative value to the not-found message, and a positive value to
                    ' neither.
                    L_HOLE_MA(hstr)
                    If DollarStatus = 0 Then
                        ' Every MAANZ row is deactivated and deselected first; each row whose OZ
                        ' equals the trimmed number is then activated, selected and scrolled into
                        ' view.
                        For Each zeile As UltraGridRow In MAANZ.Rows
                            zeile.Activated = False
                            zeile.Selected = False
                            If iBSStr(zeile.Cells("OZ").Value) = iBSStr(RDANZ.ActiveRow.Cells("ANR").Value).Trim Then
                                zeile.Activated = True
                                zeile.Selected = True
                                MAANZ.ActiveRowScrollRegion.ScrollRowIntoView(MAANZ.ActiveRow)
                            End If
                        Next zeile
                    End If
                    ' Only a negative status gives the not-found message; the dialog call then
                    ' resets DollarStatus to 0.
                    If DollarStatus < 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der Artikel '" & iBSStr(RDANZ.ActiveRow.Cells("ANR").Value).Trim & "' im Katalog '" & KATALOG.Value & "' ist nicht vorhanden!")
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
                    End If
                ElseIf PROJEKT.Value <> "" Then
                    'OZ holen und mit OZst vergleichen
                    Dim ozin As String = ""
                    ' Project mode: the entry is turned into a dotted position number using the
                    ' project's level widths G_OZST4..G_OZST1 and G_OZPOS.
                    Dim hstr As String = iBSStr(RDANZ.ActiveRow.Cells("ANR").Value).Trim
                    'Fall 1: AnrNr hat keine Punkte, z. B. 23110
                    If hstr.IndexOf(".") < 0 And hstr.IndexOf(",") < 0 Then
                        ' Example with G_OZST4=G_OZST3=0, G_OZST2=2, G_OZST1=2, G_OZPOS=4: the
                        ' branch at G_OZST2 turns "01021234" into "01.02.1234".
                        If G_OZST4 > 0 Then
                            Try
                                ' Substring throws if the input is shorter than the sum of the
                                ' widths, and the catch leaves ozin empty; characters beyond that
                                ' sum are ignored.
                                ozin = hstr.Substring(0, G_OZST4) & "." & hstr.Substring(G_OZST4, G_OZST3) & "." & _
                                            hstr.Substring(G_OZST4 + G_OZST3, G_OZST2) & "." & hstr.Substring(G_OZST4 + G_OZST3 + G_OZST2, G_OZST1) & "." & _
                                            hstr.Substring(G_OZST4 + G_OZST3 + G_OZST2 + G_OZST1, G_OZPOS)
                            Catch ex As Exception
                                ozin = ""
                            End Try
                        ElseIf G_OZST3 > 0 Then
                            Try
                                ozin = hstr.Substring(0, G_OZST3) & "." & hstr.Substring(G_OZST3, G_OZST2) & "." & hstr.Substring(G_OZST3 + G_OZST2, G_OZST1) & "." & _
                                hstr.Substring(G_OZST3 + G_OZST2 + G_OZST1, G_OZPOS)
                            Catch ex As Exception
                                ozin = ""
                            End Try
                        ElseIf G_OZST2 > 0 Then
                            Try
                                ozin = hstr.Substring(0, G_OZST2) & "." & hstr.Substring(G_OZST2, G_OZST1) & "." & hstr.Substring(G_OZST2 + G_OZST1, G_OZPOS)
                            Catch ex As Exception
                                ozin = ""
                            End Try
                        ElseIf G_OZST1 > 0 Then
                            Try
                                ozin = hstr.Substring(0, G_OZST1) & "." & hstr.Substring(G_OZST1, G_OZPOS)
                            Catch ex As Exception
                                ozin = ""
                            End Try
                        Else
                            Try
                                ozin = hstr.Substring(0, G_OZPOS)
                            Catch ex As Exception
                                ozin = ""
                            End Try
                        End If
                    Else
                        ' Commas are taken as dots, e.g. "1,2,10" becomes "1.2.10", before
                        ' L_OZ_SPLIT gets the value.
                        ozin = iBSStr(RDANZ.ActiveRow.Cells("ANR").Value).Trim.Replace(",", ".")
                        'OZ zurechtbauen
                        L_OZ_SPLIT(ozin)
                        ' An empty ozin after L_OZ_SPLIT is treated as a parse failure and
                        ' reported with the number of levels in the mask.
                        If ozin = "" Then
                            'OZ-Maske prüfen
                            Dim stufen As Integer = 0
                            ' The level count is the highest level with a non-zero width, e.g.
                            ' G_OZST2 > 0 with G_OZST3 = G_OZST4 = 0 gives 2.
                            If G_OZST4 > 0 Then
                                stufen = 4
                            ElseIf G_OZST3 > 0 Then
                                stufen = 3
                            ElseIf G_OZST2 > 0 Then
                                stufen = 2
                            ElseIf G_OZST1 > 0 Then
                                stufen = 1
                            Else
                                stufen = 0
                            End If

                            ASKText = ""
                            PutItemID(ASKText, "T0", "Fehler beim Auswerten der Positionsnummer '" & hstr & "' !?")
                            PutItemID(ASKText, "T1", "Überprüfen Sie bitte die OZ-Maske!")
                            PutItemID(ASKText, "T2", "Die im Projekt hinterlegte OZ-Maske hat '" & stufen & "' Stufen.")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            ' This dialog passes "W" as BI, where all other dialogs in this
                            ' handler pass "F".
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ASK()
                        Else
                            ' Parsed number: OZANZ is searched for a row whose DOZ text equals
                            ' ozin exactly.
                            Dim zeile_gefunden As Boolean = False
                            'Suche in der OZ-Anzeige
                            For Each zeile As UltraGridRow In OZANZ.Rows
                                'Suche in der OZ
                                If ((zeile.Cells("DOZ").Value).ToString = ozin) Then
                                    'Zeile aktivieren
                                    zeile.Activated = True
                                    'Daten übertragen
                                    RDANZ.ActiveRow.Cells("BEZ").Value = iBSStr(OZANZ.ActiveRow.Cells("BEZ").Value).Trim
                                    ' The values are read from OZANZ.ActiveRow, which relies on
                                    ' the matching row having been activated just before. ANR is
                                    ' replaced by the row's DOZ, FAK takes FEP, and PRO is copied
                                    ' only while tsm_PROZ is checked.
                                    RDANZ.ActiveRow.Cells("ME_").Value = iBSStr(OZANZ.ActiveRow.Cells("ME_").Value).Trim
                                    RDANZ.ActiveRow.Cells("ANR").Value = iBSStr(OZANZ.ActiveRow.Cells("DOZ").Value).Trim
                                    RDANZ.ActiveRow.Cells("FAK").Value = iBSStr(OZANZ.ActiveRow.Cells("FEP").Value).Trim
                                    If tsm_PROZ.Checked Then RDANZ.ActiveRow.Cells("PRO").Value = iBSStr(OZANZ.ActiveRow.Cells("PRO").Value).Trim
                                    zeile_gefunden = True
                                    ' The first matching row wins; later duplicates are never
                                    ' looked at.
                                    Exit For
                                End If
                            Next zeile

                            ' Without a match, the dialog names the parsed number rather than the
                            ' raw input.
                            If zeile_gefunden = False Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Die Position '" & ozin & "' ist nicht vorhanden!")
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
                            End If

                        End If
                    End If
                End If

            Case "MEN"
                ' Quantity, factor, percentage and LKZ edits all just call L_RECHNEN.
                L_RECHNEN()
            Case "ME_"
                ' Shortcuts 1 to 5 become unit texts, e.g. "3" becomes "cbm"; any other value,
                ' including text that iBSInt does not turn into 1–5, is left as typed.
                Select Case iBSInt(RDANZ.ActiveRow.Cells("ME_").Value)
                    Case 1
                        RDANZ.ActiveRow.Cells("ME_").Value = "m"
                    Case 2
                        RDANZ.ActiveRow.Cells("ME_").Value = "qm"
                    Case 3
                        RDANZ.ActiveRow.Cells("ME_").Value = "cbm"
                    Case 4
                        RDANZ.ActiveRow.Cells("ME_").Value = "std"
                    Case 5
                        RDANZ.ActiveRow.Cells("ME_").Value = "psch"
                End Select
            Case "FAK"
                L_RECHNEN()
            Case "PRO"
                L_RECHNEN()
            Case "KST"
                ' An empty cost centre is accepted without a lookup.
                If iBSStr(RDANZ.ActiveRow.Cells("KST").Value).Trim = "" Then          'wenn nichts eingetragen wurde
                Else
                    ' Compared as integers, so "007" matches 7. The first KSANZ match is activated
                    ' and selected, becomes kst_vorgabe, and the exit skips the error below.
                    For Each zeile As UltraGridRow In KSANZ.Rows
                        If iBSInt(zeile.Cells("KNR").Value) = iBSInt(RDANZ.ActiveCell.Value) Then
                            zeile.Activated = True
                            zeile.Selected = True
                            kst_vorgabe = iBSInt(RDANZ.ActiveCell.Value)
                            Exit Sub
                        End If
                    Next zeile

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die eingegeben Kostenstelle '" & CStr(iBSInt(RDANZ.ActiveCell.Value)) & "' ist nicht vorhanden")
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
                    ' An unknown cost centre is reported and the cell emptied, so it cannot stay
                    ' in the row.
                    RDANZ.ActiveCell.Value = ""

                End If
            Case "SAK"
                ' The ledger account follows the same pattern as the cost centre, but the matching
                ' FSANZ row is only activated, not selected, and the number goes into sak_vorgabe.
                If iBSStr(RDANZ.ActiveRow.Cells("SAK").Value).Trim = "" Then          'wenn nichts eingetragen wurde
                Else
                    For Each zeile As UltraGridRow In FSANZ.Rows
                        If iBSInt(zeile.Cells("KTO").Value) = iBSInt(RDANZ.ActiveCell.Value) Then
                            zeile.Activated = True
                            sak_vorgabe = iBSInt(RDANZ.ActiveCell.Value)
                            Exit Sub
                        End If
                    Next zeile

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das eingegebene Sachkonto '" & CStr(iBSInt(RDANZ.ActiveCell.Value)) & "' ist nicht vorhanden")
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
                    ' An unknown account is emptied after the message.
                    RDANZ.ActiveCell.Value = ""

                End If
            Case "UST"
                ' Key 0 is accepted without checking MWANZ and without recalculating.
                If iBSInt(RDANZ.ActiveCell.Value) = 0 Then  'Pauschal?!
                    Exit Sub
                End If
                ' A key found in MWANZ triggers L_RECHNEN and ends the handler; only an unknown
                ' key reaches the message below.
                For Each zeile As UltraGridRow In MWANZ.Rows
                    If iBSInt(zeile.Cells("SL_UST").Value) = iBSInt(RDANZ.ActiveCell.Value) Then
                        L_RECHNEN()
                        Exit Sub
                    End If
                Next zeile

                ASKText = ""
                PutItemID(ASKText, "T0", "Der eingegebene Umsatzsteuerschlüssel '" & CStr(iBSInt(RDANZ.ActiveCell.Value)) & "' ist nicht vorhanden")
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
                RDANZ.ActiveCell.Value = ""

                ' After an unknown key, the emptied cell is activated again.
                RDANZ.ActiveCell.Activated = True

            ' LKZ edits only recalculate and run no further checks.
            Case "LKZ"  'Parameter Datenträger Start, Lohnart
                L_RECHNEN()

        End Select

    End Sub

End Class
