' Validates and completes each cell of the EKTTL grid when the user leaves edit mode, branching on
' the column key of the active cell. The master-data kind ticks one of the CB_MA, CB_GE and CB_LO
' boxes, and that choice later decides which of L_HOLE_MA, L_HOLE_GE or L_HOLE_LO loads an entered
' number. Cost types are resolved through KAS210_LEKA against dtKABKOA_ALLE, and formula columns
' are evaluated with a rechnen instance into factor columns. Routines called here report back
' through the shared DollarStatus, and each message is built in ASKText with PutItemID and shown
' with ASK. Numeric changes end with L_RECHNEN_TLEKT(tlekt_akt) to recalculate totals.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Color
Imports System.Text
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Public Class KABTK215
    Inherits iBSForm


#Region "EKTTL Events"
    ''' <summary>
    ''' Every branch works on EKTTL.ActiveRow and ActiveCell, so it relies on the edited cell still
    ''' being active when the event fires.
    ''' </summary>
    Private Sub EKTTL_AfterExitEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles EKTTL.AfterExitEditMode

        ' Set by KAS210_LEKA and then used as the row index into dtKABKOA_ALLE, so it is read only
        ' when DollarStatus comes back 0.
        Dim KALANZ As Integer = 0
        Dim KArt As String
        Dim SNR_N As String
        Dim SDA_N As String '09.11.2010
        Dim ML_N As Decimal
        Dim BFAK_N As Decimal
        Dim BFA_N As Decimal

        Try
            ' With no active cell, reading Column throws and the catch leaves quietly; an empty
            ' key also leaves without handling.
            If Me.EKTTL.ActiveCell.Column.Key = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try


        Select Case Me.EKTTL.ActiveCell.Column.Key

            Case "SDA"
                Try
                    ' CStr throws on DBNull, and in VB an empty string compares equal to Nothing,
                    ' so a blank or DBNull cell leaves without any change.
                    SDA_N = CStr(Me.EKTTL.ActiveRow.Cells("SDA").Value)
                    If SDA_N = Nothing Then
                        Exit Sub
                    End If
                Catch ex As Exception
                    Exit Sub
                End Try

                ' Upper case, lower case and the digit are all accepted; each valid branch ticks
                ' exactly one box, shows its panel and clears and hides the other two, and CB_TL
                ' with TLANZ is cleared in all three.
                If SDA_N = "M" Or SDA_N = "m" Or SDA_N = "1" Then
                    Me.CB_MA.Checked = True
                    Me.MAANZ.Show()
                    Me.CB_GE.Checked = False
                    Me.GEANZ.Hide()
                    Me.CB_LO.Checked = False
                    Me.LOANZ.Hide()
                    Me.CB_TL.Checked = False
                    Me.TLANZ.Hide()
                ElseIf SDA_N = "G" Or SDA_N = "g" Or SDA_N = "2" Then
                    Me.CB_GE.Checked = True
                    Me.GEANZ.Show()
                    Me.CB_MA.Checked = False
                    Me.MAANZ.Hide()
                    Me.CB_LO.Checked = False
                    Me.LOANZ.Hide()
                    Me.CB_TL.Checked = False
                    Me.TLANZ.Hide()
                ElseIf SDA_N = "L" Or SDA_N = "l" Or SDA_N = "3" Then
                    Me.CB_LO.Checked = True
                    Me.LOANZ.Show()
                    Me.CB_MA.Checked = False
                    Me.MAANZ.Hide()
                    Me.CB_GE.Checked = False
                    Me.GEANZ.Hide()
                    Me.CB_TL.Checked = False
                    Me.TLANZ.Hide()
                Else
                    ' Any other code only warns (BI "W") and keeps the checkbox state from before,
                    ' so a later SNR lookup still uses the earlier kind or reports an error if
                    ' none was ever chosen.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie haben eine nicht definierte Stammdatenart eingegeben!")
                    PutItemID(ASKText, "T1", "Material=m oder 1 - Gerät=g oder 2 - Lohn=l oder 3.")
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
                End If

            Case "SNR"
                Try
                    ' Same blank and DBNull rule as the SDA branch: nothing is loaded for an empty
                    ' number.
                    SNR_N = CStr(Me.EKTTL.ActiveRow.Cells("SNR").Value)
                    If SNR_N = Nothing Then
                        Exit Sub
                    End If
                Catch ex As Exception
                    Exit Sub
                End Try

                ' An unchanged number whose row already has a description is left alone, so
                ' editing SNR without a real change does not reload and overwrite the text.
                If SNR_N = SnrOrg_EK And iBSStr(Me.EKTTL.ActiveRow.Cells("BEZ").Value).Trim <> "" Then
                    Exit Sub
                End If

                'START 10.04.2008 '11.04.2008 --> 16.04.2008
                If SNR_N <> SnrOrg_EK Then
                    ' Description and cost type are cleared only for a new number, so values from
                    ' the old item cannot stay on the row if the lookup fills nothing.
                    Me.EKTTL.ActiveRow.Cells("BEZ").Value = ""
                    Me.EKTTL.ActiveRow.Cells("KA_").Value = ""
                End If
                ' The lookup source follows the box ticked by the SDA branch; with none ticked the
                ' error dialog below is shown and nothing is mirrored.
                If Me.CB_GE.Checked = True Then
                    L_HOLE_GE(SNR_N)
                ElseIf Me.CB_MA.Checked = True Then
                    L_HOLE_MA(SNR_N)
                ElseIf Me.CB_LO.Checked = True Then
                    L_HOLE_LO(SNR_N)
                Else
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Hier können keine Daten aus den Stammteilleistungen übernommen werden!")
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
                End If

                ' Mirroring into TLEKT happens only while its active row still carries the
                ' original number, e.g. SnrOrg_EK "100", new SNR "200", TLEKT SNR "100": TLEKT
                ' receives the EKTTL description and "200"; a TLEKT row already showing another
                ' number is left untouched.
                If Me.tsm_EKT_TEXT.Checked = True Then
                    If SNR_N <> SnrOrg_EK And SnrOrg_EK = iBSStr(Me.TLEKT.ActiveRow.Cells("SNR").Value).Trim Then
                        Me.TLEKT.ActiveRow.Cells("BEZ").Value = iBSStr(Me.EKTTL.ActiveRow.Cells("BEZ").Value).Trim
                        Me.TLEKT.ActiveRow.Cells("SNR").Value = iBSStr(Me.EKTTL.ActiveRow.Cells("SNR").Value).Trim
                    End If
                End If


            Case "BEZ"
                If Me.tsm_EKT_TEXT.Checked = True Then
                    ' The description is copied only when the TLEKT row has none yet, so text
                    ' typed there by hand is kept.
                    If iBSStr(Me.TLEKT.ActiveRow.Cells("BEZ").Value).Trim = "" Then
                        Me.TLEKT.ActiveRow.Cells("BEZ").Value = iBSStr(Me.EKTTL.ActiveRow.Cells("BEZ").Value).Trim
                        Me.TLEKT.ActiveRow.Cells("SNR").Value = iBSStr(Me.EKTTL.ActiveRow.Cells("SNR").Value).Trim
                    End If
                End If

            ' Quantity-unit edits need no handling and fall through to the final reset.
            Case "ME_"

            Case "KA_"
                ' An empty cost-type cell is filled with the last cost type, which defaults to "1"
                ' when none is remembered.
                If letzte_ka = "" Then letzte_ka = "1"

                If iBSStr(Me.EKTTL.ActiveCell.Value) = "" Then
                    Me.EKTTL.ActiveRow.Cells("KA_").Value = letzte_ka
                End If

                ' DollarStatus 0 means the cost type exists for AktuelleGruppe and KALANZ points
                ' at its row.
                KAS210.KAS210_LEKA(AktuelleGruppe, iBSStr(Me.EKTTL.ActiveCell.Value).Trim, KALANZ)

                If DollarStatus = 0 Then
                    KArt = iBSStr(dtKABKOA_ALLE.Rows(KALANZ).Item("ART")).Trim
                    ML_N = iBSDec(dtKABKOA_ALLE.Rows(KALANZ).Item("ML"))
                    BFAK_N = iBSDec(dtKABKOA_ALLE.Rows(KALANZ).Item("BFAK"))
                    BFA_N = Decimal.Round(ML_N * BFAK_N, 2, MidpointRounding.AwayFromZero)
                    ' For kind "S" the BFA cell shows ML times BFAK rounded to two places away
                    ' from zero with a euro sign, e.g. ML 12.5 and BFAK 1.15 give 14.375, shown as
                    ' 14.38 €; for any other kind BFAK itself is shown with six decimals and ART
                    ' becomes "B".
                    If KArt = "S" Then
                        Me.EKTTL.ActiveRow.Cells("BFA").Value = String.Concat(Decimal.Round(ML_N * BFAK_N, 2, MidpointRounding.AwayFromZero).ToString("##0.00"), " €")
                        Me.EKTTL.ActiveRow.Cells("ART").Value = "S"
                    Else
                        Me.EKTTL.ActiveRow.Cells("BFA").Value = BFAK_N.ToString("#0.000000")
                        Me.EKTTL.ActiveRow.Cells("ART").Value = "B"
                    End If
                Else
                    ' An unknown cost type is reported as an error and the cell goes back to the
                    ' last cost type.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Kostenart '" & iBSStr(Me.EKTTL.ActiveCell.Value).Trim & "' ist nicht vorhanden!")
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
                    Me.EKTTL.ActiveRow.Cells("KA_").Value = letzte_ka
                End If

            Case "EIN"
                ' A quantity without a cost type is refused: after the warning the cell is emptied
                ' and the method leaves before any recalculation.
                If iBSStr(Me.EKTTL.ActiveRow.Cells("KA_").Value).Trim = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie haben keine Kostenart eingegeben!")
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
                    Me.EKTTL.ActiveCell.Value = ""
                    Exit Sub
                Else
                    ' The cost type is looked up again only to pick the number format; kind "S"
                    ' gets four decimals and anything else, including a failed lookup, gets two,
                    ' e.g. 2,5 becomes 2,5000 or 2,50 under a comma-decimal culture.
                    KAS210.KAS210_LEKA(AktuelleGruppe, iBSStr(Me.EKTTL.ActiveRow.Cells("KA_").Value).Trim, KALANZ)
                    If DollarStatus = 0 Then
                        KArt = iBSStr(dtKABKOA_ALLE.Rows(KALANZ).Item("ART")).Trim
                    Else
                        KArt = ""
                    End If
                    If KArt = "S" Then
                        Me.EKTTL.ActiveCell.Value = iBSDec(Me.EKTTL.ActiveCell.Value).ToString("###,###,##0.0000")
                    Else
                        Me.EKTTL.ActiveCell.Value = iBSDec(Me.EKTTL.ActiveCell.Value).ToString("###,###,##0.00")
                    End If
                End If
                L_RECHNEN_TLEKT(tlekt_akt)

            Case "KOF"
                Try
                    ' Comparing a DBNull cell value with a string throws, so the catch treats that
                    ' like an empty cell and also puts in "1".
                    If Me.EKTTL.ActiveCell.Value = "" Then
                        Me.EKTTL.ActiveCell.Value = "1"
                    End If
                Catch ex As Exception
                    Me.EKTTL.ActiveCell.Value = "1"
                End Try
                ' The value is stored as text with four decimals, e.g. "2" becomes 2,0000 under a
                ' comma-decimal culture, before totals are recalculated.
                Me.EKTTL.ActiveCell.Value = iBSDec(Me.EKTTL.ActiveCell.Value).ToString("##0.0000")
                L_RECHNEN_TLEKT(tlekt_akt)


                '09.11.2010
            Case "RAF"
                ' The cell holds a formula whose first space-separated token is evaluated into the
                ' FAK factor; later tokens are carried along as text.
                Dim ktext As String = iBSStr(Me.EKTTL.ActiveCell.Value)
                Dim txt1() As String
                Dim ergtext As String = ""
                Dim ergfak As Decimal = 1

                ' Decimal commas without a leading digit get a zero so the evaluator can read
                ' them, e.g. ",5*2" becomes "0,5*2" and "3+,5" becomes "3+0,5".
                If ktext <> "" Then
                    If ktext.Substring(0, 1) = "," Then
                        ktext = "0" & ktext
                    End If
                    Dim sb As New StringBuilder
                    sb.Append(ktext)
                    sb.Replace("+,", "+0,")
                    sb.Replace("-,", "-0,")
                    sb.Replace("*,", "*0,")
                    sb.Replace("/,", "/0,")
                    sb.Replace(":,", ":0,")
                    sb.Replace("(,", "(0,")
                    sb.Replace("),", ")0,")
                    ktext = sb.ToString
                End If

                ' txt1 is split before FOVAR runs, so its first token is what L_ANZ_YY later
                ' receives, while Eval works on the split taken afterwards.
                txt1 = ktext.Split(CChar(" "))

                ' FOVAR receives LEPO, a label made of OZ_DROZ and OZ_BEZ, and the formula; status
                ' -2 is reported as too many variables and -9 clears the cell silently, and both
                ' leave without recalculating.
                KAS210.FOVAR(LEPO, CType(Me.OZ_DROZ.Value & " " & Me.OZ_BEZ.Value, String), ktext, "")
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
                    Me.EKTTL.ActiveCell.Value = ""
                    Exit Sub
                ElseIf DollarStatus = -9 Then

                    Me.EKTTL.ActiveCell.Value = ""
                    Exit Sub
                End If

                ' A fresh calculator is created for every edit, so no state from a previous
                ' evaluation carries over.
                rechner1 = New rechnen

                ' An empty formula means a neutral factor of 1.
                If ktext = "" Then
                    Me.EKTTL.ActiveRow.Cells("FAK").Value = 1
                Else

                    Dim e_array As String() = ktext.Split(CChar(" "))
                    Try
                        ' Anything from an equals sign on is dropped from the first token, e.g.
                        ' "2*3=6 m" evaluates "2*3" to 6; a token that starts with "=" is not cut,
                        ' because pos must be above 0.
                        Dim pos As Integer = e_array(0).IndexOf("=")
                        If pos > 0 Then
                            Dim neu_array As String() = e_array(0).Split(CChar("="))
                            e_array(0) = neu_array(0)
                        End If
                        ' The result is rounded to four places away from zero, so 1,23456 becomes
                        ' 1,2346.
                        ergfak = System.Math.Round(rechner1.Eval(e_array(0), GRADEINGABEN), 4, MidpointRounding.AwayFromZero)
                        e_array(0) = txt1(0)
                        L_ANZ_YY(e_array(0), ergfak, ergtext)
                        ' With no display text from L_ANZ_YY the normalized formula is stored;
                        ' otherwise the display text plus the second token, and when there is no
                        ' second token the index error falls back to the display text alone.
                        If ergtext = "" Then
                            Me.EKTTL.ActiveRow.Cells("RAF").Value = ktext
                        Else
                            Try

                                Me.EKTTL.ActiveRow.Cells("RAF").Value = String.Concat(ergtext, " ", e_array(1))
                            Catch ex As Exception
                                Me.EKTTL.ActiveRow.Cells("RAF").Value = ergtext
                            End Try
                        End If
                        Me.EKTTL.ActiveRow.Cells("FAK").Value = ergfak
                    Catch ex As Exception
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
                        Me.EKTTL.ActiveRow.Cells("FAK").Value = 1
                        Exit Sub
                    End Try
                End If

                Me.EKTTL.ActiveRow.Cells("FAK").Value = ergfak
                L_RECHNEN_TLEKT(tlekt_akt)

                Dim KAT_N As String

                '13.11.2008
                If iBSStr(Me.EKTTL.ActiveRow.Cells("KAT").Value).Trim = "" Then
                Else
                    ' Rows sharing a non-empty KAT value get the same formula text and factor, the
                    ' edited row included, and totals are recalculated once for each matching row.
                    KAT_N = iBSStr(Me.EKTTL.ActiveRow.Cells("KAT").Value).Trim

                    Dim html_var As String = iBSStr(Me.EKTTL.ActiveRow.Cells("RAF").Value).Trim

                    Dim drow As UltraGridRow

                    Try

                        For Each drow In Me.EKTTL.Rows

                            If iBSStr(drow.Cells("KAT").Value).Trim = KAT_N Then
                                drow.Cells("RAF").Value = html_var
                                drow.Cells("FAK").Value = ergfak
                                L_RECHNEN_TLEKT(tlekt_akt)
                            End If
                        Next
                    Catch ex As Exception
                        ' A failure while updating the grouped rows is passed to Fehlermeldung and
                        ' the method leaves, so PVANZ stays visible and StartMerker is not reset.
                        Dim StackTrace As New System.Diagnostics.StackTrace
                        Dim ex1 As Exception = ex
                        Dim Exception As Boolean = False
                        Dim ProjectName As String = ""

                        Dim meldung As New Fehlermeldung(StackTrace, ex1, Exception, ProjectName)
                        Exit Sub
                    End Try
                End If
                ' PVANZ is hidden only after a formula has been taken over successfully.
                Me.PVANZ.Hide()


                '09.11.2010
            Case "RAL"

                ' Same processing as the RAF branch, but the result goes to the LEI column instead
                ' of FAK.
                Dim ktext As String = iBSStr(Me.EKTTL.ActiveCell.Value)
                Dim txt1() As String
                Dim ergtext As String = ""
                Dim ergfak As Decimal = 1

                ' The same decimal-comma repair as in RAF, e.g. "(,5+1)" becomes "(0,5+1)".
                If ktext <> "" Then
                    If ktext.Substring(0, 1) = "," Then
                        ktext = "0" & ktext
                    End If
                    Dim sb As New StringBuilder
                    sb.Append(ktext)
                    sb.Replace("+,", "+0,")
                    sb.Replace("-,", "-0,")
                    sb.Replace("*,", "*0,")
                    sb.Replace("/,", "/0,")
                    sb.Replace(":,", ":0,")
                    sb.Replace("(,", "(0,")
                    sb.Replace("),", ")0,")
                    ktext = sb.ToString
                End If

                txt1 = ktext.Split(CChar(" "))

                ' FOVAR statuses are treated as in RAF: -2 warns about too many variables, -9
                ' clears quietly, and both skip the recalculation.
                KAS210.FOVAR(LEPO, CType(Me.OZ_DROZ.Value & " " & Me.OZ_BEZ.Value, String), ktext, "")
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
                    Me.EKTTL.ActiveCell.Value = ""
                    Exit Sub
                ElseIf DollarStatus = -9 Then

                    Me.EKTTL.ActiveCell.Value = ""
                    Exit Sub
                End If

                rechner1 = New rechnen

                ' An empty formula gives LEI a neutral value of 1.
                If ktext = "" Then
                    Me.EKTTL.ActiveRow.Cells("LEI").Value = 1
                Else

                    Dim e_array As String() = ktext.Split(CChar(" "))
                    Try
                        ' Everything from an equals sign on is cut from the first token before
                        ' evaluation, exactly as in RAF.
                        Dim pos As Integer = e_array(0).IndexOf("=")
                        If pos > 0 Then
                            Dim neu_array As String() = e_array(0).Split(CChar("="))
                            e_array(0) = neu_array(0)
                        End If
                        ergfak = System.Math.Round(rechner1.Eval(e_array(0), GRADEINGABEN), 4, MidpointRounding.AwayFromZero)
                        e_array(0) = txt1(0)
                        L_ANZ_YY(e_array(0), ergfak, ergtext)
                        If ergtext = "" Then
                            Me.EKTTL.ActiveRow.Cells("RAL").Value = ktext
                        Else
                            Try
                                Me.EKTTL.ActiveRow.Cells("RAL").Value = String.Concat(ergtext, " ", e_array(1))
                            Catch ex As Exception
                                Me.EKTTL.ActiveRow.Cells("RAL").Value = ergtext
                            End Try
                        End If
                        Me.EKTTL.ActiveRow.Cells("LEI").Value = ergfak
                    Catch ex As Exception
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
                        Me.EKTTL.ActiveRow.Cells("LEI").Value = 1
                        Exit Sub
                    End Try
                End If
                ' Unlike RAF, LEI is written only inside the evaluation block, so the value stored
                ' before this recalculation comes from there.
                L_RECHNEN_TLEKT(tlekt_akt)

                Dim KAT_N As String

                '13.11.2008
                If iBSStr(Me.EKTTL.ActiveRow.Cells("KAT").Value).Trim = "" Then
                Else
                    ' Every row with the same KAT receives this row's RAL text and LEI value, each
                    ' followed by a recalculation.
                    KAT_N = iBSStr(Me.EKTTL.ActiveRow.Cells("KAT").Value).Trim

                    Dim html_var As String = iBSStr(Me.EKTTL.ActiveRow.Cells("RAL").Value).Trim

                    Dim drow As UltraGridRow

                    Try

                        For Each drow In Me.EKTTL.Rows

                            If iBSStr(drow.Cells("KAT").Value).Trim = KAT_N Then
                                drow.Cells("RAL").Value = html_var
                                drow.Cells("LEI").Value = ergfak
                                L_RECHNEN_TLEKT(tlekt_akt)
                            End If
                        Next
                    Catch ex As Exception
                        Dim StackTrace As New System.Diagnostics.StackTrace
                        Dim ex1 As Exception = ex
                        Dim Exception As Boolean = False
                        Dim ProjectName As String = ""

                        Dim meldung As New Fehlermeldung(StackTrace, ex1, Exception, ProjectName)
                        Exit Sub
                    End Try
                End If
                ' The panel is hidden only when the grouped update did not fail.
                Me.PVANZ.Hide()


        End Select

        ' Reached only by paths that did not leave early, so any earlier Exit Sub leaves
        ' StartMerker as it was.
        StartMerker = False

    End Sub
#End Region

End Class
