' Reacts to the end of a cell edit in the EKEIN grid by dispatching on the edited column's key,
' then validating, converting or propagating the value. Several columns hand off to the L_PRUEF_
' routines, which report back through the shared DollarStatus field, and most columns finish in
' L_RECHNEN to recalculate. The RAF and RAL columns also normalise a typed arithmetic expression,
' evaluate it with a rechnen instance, and pass the old and new values to L_UP_ZEI. The shared
' flags StartMerker, PruefenAus and KeineEvents can suppress the whole handler. Each ASK dialog is
' built by resetting ASKText and filling its slots through PutItemID before the call.
Imports System.Text
Imports System.Drawing.Printing
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The key of the active cell decides the branch, so ActiveCell must still point at the cell
    ''' that just left edit mode when this runs.
    ''' </summary>
    Private Sub EKEIN_AfterExitEditMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EKEIN.AfterExitEditMode
        If StartMerker Then Exit Sub
        If PruefenAus Then Exit Sub

        ' KeineEvents works as a one-shot guard: the first event that sees it set clears it and is
        ' ignored. The KA_ branch below sets it while it rewrites and re-activates cells of the
        ' row.
        If KeineEvents = True Then
            KeineEvents = False
            Exit Sub
        End If

        Dim alRECHNUNGSANSATZ As String = ""
        Dim alkat As String = ""
        Dim lastkat As String = CStr(Me.EKEIN.ActiveCell.Column.Key)

        Select Case lastkat
            Case "ART"
                ' An ART value equal to stamm_art_alt counts as unchanged, so no check runs and
                ' only the display is synced. For example, if the value stays "G" while stamm_anz
                ' is "M", stamm_anz becomes "G" and only the GE checkbox and GEANZ stay visible.
                ' Values other than M, G and L leave the display as it is.
                If stamm_art_alt = GL.iBSStr(EKEIN.ActiveRow.Cells("ART").Value).Trim Then
                    If stamm_art_alt <> stamm_anz Then
                        If stamm_art_alt = "M" Then
                            stamm_anz = "M"
                            CB_MA.Checked = True
                            CB_TL.Checked = False
                            CB_GE.Checked = False
                            CB_LO.Checked = False
                            MAANZ.Show()
                            TLANZ.Hide()
                            GEANZ.Hide()
                            LOANZ.Hide()
                        ElseIf stamm_art_alt = "G" Then
                            stamm_anz = "G"
                            CB_GE.Checked = True
                            CB_TL.Checked = False
                            CB_MA.Checked = False
                            CB_LO.Checked = False
                            GEANZ.Show()
                            TLANZ.Hide()
                            MAANZ.Hide()
                            LOANZ.Hide()
                        ElseIf stamm_art_alt = "L" Then
                            stamm_anz = "L"
                            CB_LO.Checked = True
                            CB_TL.Checked = False
                            CB_MA.Checked = False
                            CB_GE.Checked = False
                            LOANZ.Show()
                            TLANZ.Hide()
                            MAANZ.Hide()
                            GEANZ.Hide()
                        End If
                    End If
                Else
                    Try
                        ' A changed ART is handed to L_PRUEF_ART, and any exception it throws is
                        ' discarded, so the edit stands.
                        L_PRUEF_ART(GL.iBSStr(EKEIN.ActiveRow.Cells("ART").Value).Trim)

                    Catch ex As Exception
                    End Try
                End If
            Case "SNR"
                Try
                    ' An unchanged SNR leaves the handler at once, so neither TLEIN nor the check
                    ' is touched.
                    If stamm_snr_alt = GL.iBSStr(EKEIN.ActiveRow.Cells("SNR").Value).Trim Then
                        Exit Sub
                    Else
                        ' TLEIN's first row is cleared only if it still holds the old, non-empty
                        ' SNR. A first row that was edited separately is kept.
                        If (stamm_snr_alt = TLEIN.Rows(0).Cells("SNR").Value) And (stamm_snr_alt <> "") Then
                            TLEIN.Rows(0).Cells("SNR").Value = ""
                            TLEIN.Rows(0).Cells("BEZ").Value = ""
                        End If
                        DollarStatus = 0
                        ' DollarStatus is reset first because only L_PRUEF_SNR can make it
                        ' negative. A trimmed SNR of one character or less skips the check and is
                        ' kept as entered.
                        If GL.iBSStr(EKEIN.ActiveRow.Cells("SNR").Value).Trim.Length > 1 Then L_PRUEF_SNR(stamm_art, GL.iBSStr(EKEIN.ActiveRow.Cells("SNR").Value).Trim)
                        ' A rejected SNR is blanked in the grid.
                        If DollarStatus < 0 Then
                            EKEIN.ActiveRow.Cells("SNR").Value = ""
                            Exit Sub
                        End If
                    End If
                Catch ex As Exception
                End Try
            Case "BEZ"
                Dim alBEZ As String = ""
                Try
                    ' A BEZ value that cannot be read as a string falls back to an empty string.
                    alBEZ = EKEIN.ActiveRow.Cells("BEZ").Value
                Catch ex As Exception
                    alBEZ = ""
                End Try
                ' The description is copied to the TL only while the tsm_BEZ menu option is
                ' checked.
                If (tsm_BEZ.Checked = True) Then
                    Try
                        If TLEIN.Rows(0).Cells("BEZ").Value = "" Then
                            TLEIN.Rows(0).Cells("BEZ").Value = alBEZ
                        ElseIf (GL.iBSStr(TLEIN.Rows(0).Cells("BEZ").Value).Trim.IndexOf(alBEZ) >= 0) Then
                            Exit Sub
                        Else
                            ' A TL description that differs needs confirmation: the TL text is
                            ' overwritten only when ASK leaves DollarStatus at 1.
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Soll die Bezeichnung des EKT's in die TL übernommen werden?")
                            PutItemID(ASKText, "T1", "Hinweis: Deaktivieren Sie ggf. die Option 'Bezeichnung des EKT's in TL übernehmen'.")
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
                            If DollarStatus = 1 Then
                                Try
                                    TLEIN.Rows(0).Cells("BEZ").Value = alBEZ
                                Catch ex As Exception
                                End Try
                            End If
                        End If
                    Catch ex As Exception
                        ' If reading TLEIN fails, the copy is written without asking.
                        TLEIN.Rows(0).Cells("BEZ").Value = alBEZ
                    End Try
                End If
            Case "ME_"
                Dim lil_me As Integer = GL.iBSInt(EKEIN.ActiveRow.Cells("ME_").Value)
                ' A unit field whose integer value is 0 is left untouched.
                If lil_me = 0 Then Exit Sub
                ' A numeric unit key is swapped for its text from the DD_ME dropdown. For example,
                ' typing 3 shows the ME text of the row whose KZ_ME is 3. A number with no
                ' matching row stays as typed.
                For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In DD_ME.Rows
                    If GL.iBSInt(ROW.Cells("KZ_ME").Value) = lil_me Then
                        EKEIN.ActiveRow.Cells("ME_").Value = GL.iBSStr(ROW.Cells("ME").Value).Trim
                        Exit For
                    End If
                Next

            Case "KA_"
                ' An empty cost type defaults to LetzteKostenart before it is checked.
                If EKEIN.ActiveCell.Value = "" Then EKEIN.ActiveCell.Value = LetzteKostenart
                L_PRUEF_KA(EKEIN.ActiveCell.Value)
                ' A cost type rejected by L_PRUEF_KA is replaced by "2" and nothing else in the
                ' row changes.
                If DollarStatus < 0 Then
                    EKEIN.ActiveCell.Value = "2"
                    Exit Sub
                End If
                ' These values are read from the first row of dtKABKOA, which is read right after
                ' L_PRUEF_KA.
                Dim art As String = GL.iBSStr(dtKABKOA.Rows(0).Item("ART")).Trim
                Dim ml As Decimal = GL.iBSDec(dtKABKOA.Rows(0).Item("ML"))
                Dim fak As Decimal = GL.iBSDec(dtKABKOA.Rows(0).Item("ZFAK"))
                Dim bfak As Decimal = GL.iBSDec(dtKABKOA.Rows(0).Item("BFAK"))
                ' For example, ML 40 and BFAK 1.25 give a summe of 50.00. Halves are rounded away
                ' from zero to two decimals.
                Dim summe As Decimal = Math.Round((ml * bfak), 2, MidpointRounding.AwayFromZero)
                ' The flag covers the cell rewrites and the activation of STD or KOS, so any
                ' end-of-edit event they raise is swallowed by the guard at the top.
                KeineEvents = True
                ' Type "S" shows ML*BFAK as currency in ZFA and allows input only in STD. Any
                ' other type shows BFAK and allows input only in KOS. In both cases the disabled
                ' cell is blanked and focus moves to the editable one.
                If art = "S" Then
                    EKEIN.ActiveRow.Cells("ZFA").Value = summe.ToString("c")
                    EKEIN.ActiveRow.Cells("STD").Activation = Activation.AllowEdit
                    EKEIN.ActiveRow.Cells("KOS").Activation = Activation.Disabled
                    EKEIN.ActiveRow.Cells("KOS").Value = ""
                    EKEIN.ActiveRow.Cells("STD").Activated = True
                Else
                    ' The "#.######" format keeps up to six decimals without trailing zeros, and a
                    ' BFAK of 0 gives an empty string.
                    EKEIN.ActiveRow.Cells("ZFA").Value = bfak.ToString("#.######")
                    EKEIN.ActiveRow.Cells("KOS").Activation = Activation.AllowEdit
                    EKEIN.ActiveRow.Cells("STD").Activation = Activation.Disabled
                    EKEIN.ActiveRow.Cells("STD").Value = ""
                    EKEIN.ActiveRow.Cells("KOS").Activated = True
                End If
                ' Cleared here too, so a set flag cannot swallow a later, unrelated edit if no
                ' event consumed it.
                KeineEvents = False

            Case "STD"
                L_RECHNEN()
            Case "KOS"
                L_RECHNEN()
            Case "KOF"
                ' An empty KOF becomes "1" with MAR set. Otherwise MAR is true exactly when KOF is
                ' non-zero, for example "0" clears MAR and "2" sets it.
                If GL.iBSStr(EKEIN.ActiveRow.Cells("KOF").Value).Trim = "" Then
                    EKEIN.ActiveRow.Cells("MAR").Value = True
                    EKEIN.ActiveRow.Cells("KOF").Value = "1"
                Else
                    If GL.iBSDec(EKEIN.ActiveRow.Cells("KOF").Value) = 0 Then
                        EKEIN.ActiveRow.Cells("MAR").Value = False
                    Else
                        EKEIN.ActiveRow.Cells("MAR").Value = True
                    End If
                End If
                L_RECHNEN()
            Case "RAF"
                Dim RECHNUNGSANSATZ As String
                Dim splt_RECHNUNGSANSATZ() As String
                Dim anz_yy As String
                Dim faktor As Decimal
                Try
                    Try
                        ' The value as entered, before normalisation, plus the row's KAT are kept
                        ' for L_UP_ZEI. If reading fails, "1" is used.
                        alRECHNUNGSANSATZ = EKEIN.ActiveCell.Value
                        alkat = EKEIN.ActiveRow.Cells("KAT").Value
                    Catch ex As Exception
                        alRECHNUNGSANSATZ = "1"
                    End Try
                Finally
                End Try

                ' A dot is turned into a comma, so "1.5" and "1,5" give the same expression.
                RECHNUNGSANSATZ = GL.iBSStr(EKEIN.ActiveCell.Value).Trim.Replace(".", ",")

                Try
                    If RECHNUNGSANSATZ <> "" Then
                        L_PRUEF_KA(EKEIN.ActiveRow.Cells("KA_").Value)
                        ' A cost type whose MIT_FAK flag is off cannot take a factor. The user is
                        ' warned, and the cell and expression are emptied, so FAK becomes 1 below.
                        If GL.iBSBool(dtKABKOA.Rows(0).Item("MIT_FAK")) = False Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Der eingegebene Faktor kann nicht berücksichtigt werden,")
                            PutItemID(ASKText, "T1", "da er in der gewählten Kostenart '" + GL.iBSStr(EKEIN.ActiveRow.Cells("KA_").Value).Trim + "' deaktiviert ist!")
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
                            EKEIN.ActiveCell.Value = ""
                            RECHNUNGSANSATZ = ""
                        End If
                    End If
                Catch ex As Exception
                End Try

                If RECHNUNGSANSATZ <> "" Then
                    ' Leading zeros are added to bare decimals so that, for example, ",5*2"
                    ' becomes "0,5*2" and "2/,5" becomes "2/0,5".
                    If RECHNUNGSANSATZ.Substring(0, 1) = "," Then RECHNUNGSANSATZ = "0" + RECHNUNGSANSATZ
                    'Noch die Division mit 0 korrigieren:
                    Dim sb1 As StringBuilder = New StringBuilder()
                    sb1.Append(RECHNUNGSANSATZ)
                    sb1.Replace("+,", "+0,")
                    sb1.Replace("-,", "-0,")
                    sb1.Replace("*,", "*0,")
                    sb1.Replace("/,", "/0,")
                    sb1.Replace(":,", ":0,")
                    sb1.Replace("(,", "(0,")
                    sb1.Replace("),", ")0,")
                    RECHNUNGSANSATZ = sb1.ToString
                End If

                ' Only the first space-separated token is evaluated. Later tokens are treated as
                ' trailing text for the display.
                splt_RECHNUNGSANSATZ = RECHNUNGSANSATZ.Split(CChar(" "))
                anz_yy = ""
                faktor = 1

                ' Unless tsm_VNP is checked, KAS210.FOVAR checks the expression against OZAktuell
                ' and the TEXT of dtKABPO1's first row. A result of -2 (more than ten variables)
                ' gives a warning, and -9 gives none. Both empty the cell and end the handler
                ' before FAK changes.
                If Not tsm_VNP.Checked Then
                    KAS210.FOVAR(OZAktuell, GL.iBSStr(dtKABPO1.Rows(0).Item("TEXT")).Trim, RECHNUNGSANSATZ, "")
                    If DollarStatus = -2 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Sie haben mehr als '10' Variable eingegeben!")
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
                        EKEIN.ActiveCell.Value = ""
                        Exit Sub
                    ElseIf DollarStatus = -9 Then
                        EKEIN.ActiveCell.Value = ""
                        Exit Sub
                    End If
                End If

                rechner1 = New rechnen
                ' An empty expression yields FAK = 1, and FaktorAktuell keeps whatever value it
                ' held before.
                If RECHNUNGSANSATZ = "" Then
                    EKEIN.ActiveRow.Cells("FAK").Value = 1
                Else
                    Dim splt_rechnung1() As String
                    Dim gleichpos As Integer
                    Dim splt_rechnung() As String
                    splt_rechnung1 = RECHNUNGSANSATZ.Split(CChar(" "))
                    Try
                        ' Only the part before "=" is evaluated, for example "2*3=6" evaluates
                        ' "2*3". An "=" in the first position is not stripped because gleichpos
                        ' must be greater than 0.
                        gleichpos = CInt(splt_rechnung1(0).IndexOf("="))
                        If gleichpos > 0 Then
                            splt_rechnung = splt_rechnung1(0).Split(CChar("="))
                            splt_rechnung1(0) = splt_rechnung(0)
                        End If
                        ' The result is rounded to four decimals, halves away from zero, and
                        ' GRADEINGABEN is passed to Eval.
                        faktor = Math.Round(rechner1.Eval(splt_rechnung1(0), GRADEINGABEN), 4, MidpointRounding.AwayFromZero)
                        ' After evaluation the token is restored to its full form, including any
                        ' "=" part, for L_ANZ_YY and FaktorAktuell.
                        splt_rechnung1(0) = splt_RECHNUNGSANSATZ(0)
                        L_ANZ_YY((splt_rechnung1(0)), faktor, anz_yy)
                        FaktorAktuell = splt_rechnung1(0)
                        ' If L_ANZ_YY returns no display text, the normalised expression is
                        ' written back. Otherwise its text replaces the first token and the second
                        ' token is appended, for example "yy" and "2*3 Stück" give "yy Stück".
                        If anz_yy = "" Then
                            EKEIN.ActiveRow.Cells("RAF").Value = RECHNUNGSANSATZ
                        Else
                            Try
                                EKEIN.ActiveRow.Cells("RAF").Value = anz_yy + " " + splt_rechnung1(1)
                            Catch ex1 As Exception
                                ' A missing second token throws on splt_rechnung1(1), so only the
                                ' L_ANZ_YY text is shown.
                                EKEIN.ActiveRow.Cells("RAF").Value = anz_yy
                            End Try
                        End If
                        EKEIN.ActiveRow.Cells("FAK").Value = faktor
                    Catch ex As Exception
                        ' Any evaluation failure reports the token, re-opens RAF for editing and
                        ' leaves FAK, the panels and the recalculation as they were.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler bei der Auswertung des Rechenansatzes!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", splt_rechnung1(0))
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
                        EKEIN.ActiveRow.Cells("RAF").Activated = True
                        EKEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        Exit Sub
                    End Try
                End If

                ' The price comparison is hidden and one panel is shown, chosen in the order TL,
                ' MA, GE, LO by the first checked box.
                PVANZ.Hide() 'Preisvergleich ausblenden
                If CB_TL.Checked Then
                    TLANZ.Show()
                ElseIf CB_MA.Checked Then
                    MAANZ.Show()
                ElseIf CB_GE.Checked Then
                    GEANZ.Show()
                ElseIf CB_LO.Checked Then
                    LOANZ.Show()
                End If
                ' L_UP_ZEI gets the raw entry and KAT alongside the normalised expression and
                ' result, and only then does L_RECHNEN recalculate.
                L_UP_ZEI(alRECHNUNGSANSATZ, alkat, "RAF", RECHNUNGSANSATZ, faktor, FaktorAktuell, anz_yy)
                L_RECHNEN()

            ' RAL follows the same steps as RAF but writes LEI and LeistungAktuell, and the ML
            ' default is 1 as well.
            Case "RAL"
                Dim RECHNUNGSANSATZ As String
                Dim splt_RECHNUNGSANSATZ() As String
                Dim anz_yy As String
                Dim leistung As Decimal
                Try
                    Try
                        ' The raw entry and KAT are kept for L_UP_ZEI, with "1" as the fallback if
                        ' reading fails.
                        alRECHNUNGSANSATZ = EKEIN.ActiveCell.Value
                        alkat = EKEIN.ActiveRow.Cells("KAT").Value
                    Catch ex As Exception
                        alRECHNUNGSANSATZ = "1"
                    End Try
                Finally
                End Try

                RECHNUNGSANSATZ = GL.iBSStr(EKEIN.ActiveCell.Value).Trim.Replace(".", ",")

                Try
                    If RECHNUNGSANSATZ <> "" Then
                        L_PRUEF_KA(EKEIN.ActiveRow.Cells("KA_").Value)
                        ' Unlike the factor branch, the permission is checked by comparing MIT_LEI
                        ' with "F".
                        If dtKABKOA.Rows(0).Item("MIT_LEI") = "F" Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Die eingegebene Leistung kann nicht berücksichtigt werden,")
                            PutItemID(ASKText, "T1", "da sie in der gewählten Kostenart '" + GL.iBSStr(EKEIN.ActiveRow.Cells("KA_").Value).Trim + "' deaktiviert ist!")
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
                            EKEIN.ActiveCell.Value = ""
                            RECHNUNGSANSATZ = ""
                        End If
                    End If
                Catch ex As Exception
                End Try

                ' A bare decimal after an operator or at the start gets a leading zero, as in the
                ' factor branch.
                If RECHNUNGSANSATZ <> "" Then
                    If RECHNUNGSANSATZ.Substring(0, 1) = "," Then RECHNUNGSANSATZ = "0" + RECHNUNGSANSATZ
                    'Noch die Division mit 0 korrigieren:
                    Dim sb1 As StringBuilder = New StringBuilder()
                    sb1.Append(RECHNUNGSANSATZ)
                    sb1.Replace("+,", "+0,")
                    sb1.Replace("-,", "-0,")
                    sb1.Replace("*,", "*0,")
                    sb1.Replace("/,", "/0,")
                    sb1.Replace(":,", ":0,")
                    sb1.Replace("(,", "(0,")
                    sb1.Replace("),", ")0,")
                    RECHNUNGSANSATZ = sb1.ToString
                End If

                splt_RECHNUNGSANSATZ = RECHNUNGSANSATZ.Split(CChar(" "))
                anz_yy = ""
                leistung = 1

                ' The same FOVAR check applies: -2 warns and -9 silently empties the cell, and
                ' both exit before LEI changes.
                If Not tsm_VNP.Checked Then
                    KAS210.FOVAR(OZAktuell, GL.iBSStr(dtKABPO1.Rows(0).Item("TEXT")).Trim, RECHNUNGSANSATZ, "")
                    If DollarStatus = -2 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Sie haben mehr als '10' Variable eingegeben!")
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
                        EKEIN.ActiveCell.Value = ""
                        Exit Sub
                    ElseIf DollarStatus = -9 Then
                        EKEIN.ActiveCell.Value = ""
                        Exit Sub
                    End If
                End If

                rechner1 = New rechnen
                ' An empty expression sets LEI to 1 and leaves LeistungAktuell at its previous
                ' value.
                If RECHNUNGSANSATZ = "" Then
                    EKEIN.ActiveRow.Cells("LEI").Value = 1
                Else
                    Dim splt_rechnung1() As String
                    Dim gleichpos As Integer
                    Dim splt_rechnung() As String
                    splt_rechnung1 = RECHNUNGSANSATZ.Split(CChar(" "))
                    Try
                        gleichpos = CInt(splt_rechnung1(0).IndexOf("="))
                        If gleichpos > 0 Then
                            splt_rechnung = splt_rechnung1(0).Split(CChar("="))
                            splt_rechnung1(0) = splt_rechnung(0)
                        End If
                        ' The part before any "=" is evaluated and rounded to four decimals,
                        ' halves away from zero.
                        leistung = Math.Round(rechner1.Eval(splt_rechnung1(0), GRADEINGABEN), 4, MidpointRounding.AwayFromZero)
                        splt_rechnung1(0) = splt_RECHNUNGSANSATZ(0)
                        L_ANZ_YY((splt_rechnung1(0)), leistung, anz_yy)
                        LeistungAktuell = splt_rechnung1(0)
                        ' With no L_ANZ_YY text the normalised expression is written back.
                        ' Otherwise that text is shown with the second token, or alone if there is
                        ' none.
                        If anz_yy = "" Then
                            EKEIN.ActiveRow.Cells("RAL").Value = RECHNUNGSANSATZ
                        Else
                            Try
                                EKEIN.ActiveRow.Cells("RAL").Value = anz_yy + " " + splt_rechnung1(1)
                            Catch ex1 As Exception
                                EKEIN.ActiveRow.Cells("RAL").Value = anz_yy
                            End Try
                        End If
                        EKEIN.ActiveRow.Cells("LEI").Value = leistung
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler bei der Auswertung des Rechenansatzes!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", splt_rechnung1(0))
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
                        ' After a failed evaluation the RAL cell is re-opened in edit mode, and
                        ' LEI, the panels and the recalculation are skipped.
                        EKEIN.ActiveRow.Cells("RAL").Activated = True
                        EKEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        Exit Sub
                    End Try
                End If

                PVANZ.Hide() 'Preisvergleich ausblenden
                If CB_TL.Checked Then
                    TLANZ.Show()
                ElseIf CB_MA.Checked Then
                    MAANZ.Show()
                ElseIf CB_GE.Checked Then
                    GEANZ.Show()
                ElseIf CB_LO.Checked Then
                    LOANZ.Show()
                End If

                ' L_UP_ZEI receives the same set of values as in the factor branch, tagged "RAL",
                ' before L_RECHNEN.
                L_UP_ZEI(alRECHNUNGSANSATZ, alkat, "RAL", RECHNUNGSANSATZ, leistung, LeistungAktuell, anz_yy)
                L_RECHNEN()

        End Select
    End Sub

End Class
