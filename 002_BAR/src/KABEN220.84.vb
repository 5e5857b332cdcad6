' Handles keystrokes in the one-row entry grid TLEIN and turns them into navigation, lookups and
' calculations. Function keys are passed to PerformClick on the members of the same name. Arrow,
' Page Down and Enter keys move the cursor inside TLEIN, or hand focus to the EKEIN grid or to one
' of the lookup grids. Enter, and Down outside SNR, commit the cell: the active column decides
' whether a reference is loaded, a unit code is replaced by its text, or a formula in RAF or RAL
' is normalised, evaluated into tl_fak or tl_lei and passed to L_RECHNEN. Every value written goes
' to row 0 of TLEIN, and KeineEvents is reset to False only when no branch has returned early.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports CYLARIA.ENTW.iBS
Imports GL
Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads ActiveCell and Rows(0) in many branches, so the handler depends on the grid having a
    ''' row and an active cell. Paths that end in Exit Sub skip the KeineEvents reset at the bottom.
    ''' </summary>
    Private Sub TLEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles TLEIN.KeyDown
        ' With an empty grid every key is ignored, the function keys included, so the Rows(0)
        ' accesses below never run against an empty collection.
        If TLEIN.Rows.Count = 0 Then
            Exit Sub
        End If

        ' Each function key is handed to PerformClick on the member with its name and the handler
        ' returns, so the cell logic below never sees these keys.
        If e.KeyCode = Keys.F1 Then
            F1.PerformClick()
            Exit Sub

        ElseIf e.KeyCode = Keys.F2 Then
            F2.PerformClick()
            Exit Sub

        ElseIf e.KeyCode = Keys.F5 Then
            F5.PerformClick()
            Exit Sub
        ElseIf e.KeyCode = Keys.F6 Then
            F6.PerformClick()
            Exit Sub
        ElseIf e.KeyCode = Keys.F7 Then
            F7.PerformClick()
            Exit Sub
        ElseIf e.KeyCode = Keys.F8 Then
            F8.PerformClick()
            Exit Sub
        ElseIf e.KeyCode = Keys.F10 Then
            F10.PerformClick()
            Exit Sub
        ElseIf e.KeyCode = Keys.F11 Then
            F11.PerformClick()
            Exit Sub
        ElseIf e.KeyCode = Keys.F12 Then
            F12.PerformClick()
            Exit Sub

        ElseIf e.KeyCode = Keys.Tab AndAlso e.Modifiers = Keys.Shift Then
            TLEIN.PerformAction(UltraGridAction.PrevCell, True, True)
            TLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
            e.Handled = True
            Exit Sub
        End If

        ' EHMode is "N" when the key commits the current cell. Only then do the column processing
        ' and the advance to the next cell below run.
        Dim EHMode As String
        EHMode = ""
        Select Case e.KeyValue
            Case Keys.Delete   'Entf-Taste
                ' Delete is left unhandled so the grid's editor removes the text itself.
                e.Handled = False

            Case 38   'Pfeil Hoch
                ' In the NR_ column Up does nothing here. In any other column it steps back one
                ' cell, the same way Shift+Tab does.
                Select Case TLEIN.ActiveCell.Column.Key
                    Case "NR_"
                        Exit Sub
                    Case Else

                        TLEIN.PerformAction(UltraGridAction.PrevCell, True, True)
                        TLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                        e.Handled = True
                End Select

            Case 39   'Pfeil Rechts

            Case 37   'Pfeil Links

            Case 34   'Page Down
                ' Page Down leaves TLEIN and starts entry in the first row of EKEIN at ART. The
                ' empty Catch means a missing row or column in EKEIN only leaves focus on EKEIN
                ' without opening a cell.
                TLEIN.ActiveCell.Activated = False
                EKEIN.Focus()
                Try
                    EKEIN.Rows(0).Cells("ART").Activated = True
                    EKEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                Catch ex As Exception
                End Try
                Exit Sub

            Case 33   'Page Up

            Case 40   'Pfeil Runter
                Select Case TLEIN.ActiveCell.Column.Key

                    ' Down in SNR opens a lookup grid instead of committing. The checkboxes are
                    ' tested in the order MA, GE, LO, and TLANZ is the fallback when none is
                    ' checked.
                    Case "SNR"
                        KeineEvents = True
                        If CB_MA.Checked Then
                            MAANZ.Focus()
                        ElseIf CB_GE.Checked Then
                            GEANZ.Focus()
                        ElseIf CB_LO.Checked Then
                            LOANZ.Focus()
                        Else
                            TLANZ.Focus()
                        End If
                        Exit Sub
                    Case Else
                        EHMode = "N"
                End Select

            ' Visual Basic cases do not fall through, so Tab lands in this empty case and leaves
            ' EHMode empty, unlike Enter.
            Case 9    'Tab
            Case 13   'Enter
                EHMode = "N"

            Case 27   'ESC
                ' Escape calls L_ENDE and marks the key handled so the grid does not cancel its
                ' edit on its own as well.
                L_ENDE()
                e.Handled = True

            Case 35   'End

            Case 45   'Ins
                Select Case TLEIN.ActiveCell.Column.Key
                    ' Insert fills an empty BEZ from H_KURZ, cut to the first 80 characters. A
                    ' 95-character H_KURZ, for example, yields only characters 0 to 79. SelectAll
                    ' leaves the inserted text selected.
                    Case "BEZ"
                        If TLEIN.Rows(0).Cells("BEZ").Text = "" Then
                            If H_KURZ.Text.Length > 80 Then
                                TLEIN.Rows(0).Cells("BEZ").Value = H_KURZ.Text.Substring(0, 80)
                            Else
                                TLEIN.Rows(0).Cells("BEZ").Value = H_KURZ.Text
                            End If
                            TLEIN.Rows(0).Cells("BEZ").SelectAll()
                        End If

                    Case "ME_"
                        ' An empty ME_ is filled from H_ME only while tsm_ME is checked.
                        If tsm_ME.Checked And TLEIN.Rows(0).Cells("ME_").Text = "" Then
                            TLEIN.Rows(0).Cells("ME_").Value = H_ME.Text
                        End If
                End Select
            Case Else
        End Select
        Try
            If EHMode = "N" Then
                KeineEvents = True
                ' From here on the branches that commit a cell run. Any exception not caught
                ' inside them ends in Fehlermeldung and the handler returns without advancing.
                Select Case TLEIN.ActiveCell.Column.Key
                    Case "NR_"
                        L_AEN_TL()
                    Case "SNR"
                        ' With tsm_STATL checked, the entered number is loaded by the loader that
                        ' matches the checked box. The order here is TL, GE, MA, LO, which differs
                        ' from the Down-arrow order. RAF is activated directly and the Exit Sub
                        ' skips the automatic advance.
                        If tsm_STATL.Checked And TLEIN.Rows(0).Cells("SNR").Text <> "" Then

                            If CB_TL.Checked Then
                                L_HOLE_TL(TLEIN.Rows(0).Cells("SNR").Text)
                                TLEIN.Rows(0).Cells("RAF").Activated = True
                                CB_TL.Enabled = True
                                TLANZ.Show()
                            ElseIf CB_GE.Checked Then
                                L_HOLE_GE(TLEIN.Rows(0).Cells("SNR").Text, "", "", "", "")
                                TLEIN.Rows(0).Cells("RAF").Activated = True
                                CB_GE.Enabled = True
                                GEANZ.Show()
                            ElseIf CB_MA.Checked Then
                                L_HOLE_MA(TLEIN.Rows(0).Cells("SNR").Text, "", "", "", "")
                                TLEIN.Rows(0).Cells("RAF").Activated = True
                                CB_MA.Enabled = True
                                MAANZ.Show()
                            ElseIf CB_LO.Checked Then
                                L_HOLE_LO(TLEIN.Rows(0).Cells("SNR").Text, "", "", "", "")
                                TLEIN.Rows(0).Cells("RAF").Activated = True
                                CB_LO.Enabled = True
                                LOANZ.Show()
                            End If
                            Exit Sub
                        ElseIf TLEIN.Rows(0).Cells("SNR").Text <> "" Then
                            Try
                                If iBSStr(TLANZ.ActiveRow.Cells("TNR").Value).Trim <> "" Then TLEIN.Rows(0).Cells("SNR").Value =
                                  iBSStr(TLANZ.ActiveRow.Cells("TNR").Value).Trim
                            Catch oEX As Exception
                                Try
                                    If iBSStr(TLANZ.ActiveRow.Cells("OZ").Value).Trim <> "" Then TLEIN.Rows(0).Cells("SNR").Value =
                                      iBSStr(TLANZ.ActiveRow.Cells("OZ").Value).Trim
                                Catch fEX As Exception
                                    ' Both reads failed, for example because TLANZ has no active
                                    ' row. The message names the typed number, after which SNR is
                                    ' cleared and the handler returns.
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Die eingegebene Stammteilleistung '" & TLEIN.Rows(0).Cells("SNR").Text & "' ist nicht vorhanden!")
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
                                    TLEIN.Rows(0).Cells("SNR").Value = ""
                                    Exit Sub
                                End Try

                            End Try
                            ' The resolved number is loaded. A DollarStatus of -1 after the call
                            ' keeps the cursor on SNR, and clearing EHMode stops the advance to
                            ' the next cell.
                            L_HOLE_TL(TLEIN.Rows(0).Cells("SNR").Value)
                            If DollarStatus = -1 Then TLEIN.Rows(0).Cells("SNR").Activated = True
                            EHMode = ""
                        End If
                    Case "ME_"
                        ' A unit entered as a positive number is looked up in DD_ME by KZ_ME and
                        ' replaced by that row's ME text. If a row has KZ_ME 3 and ME "m2", typing
                        ' 3 leaves "m2". With no match the number stays.
                        Dim i_me As Integer = iBSInt(TLEIN.Rows(0).Cells("ME_").Value)
                        If i_me > 0 Then
                            For Each rme As Infragistics.Win.UltraWinGrid.UltraGridRow In DD_ME.Rows
                                If iBSInt(rme.Cells("KZ_ME").Value) = i_me Then
                                    TLEIN.Rows(0).Cells("ME_").Value = iBSStr(rme.Cells("ME").Value).Trim
                                    Exit For
                                End If
                            Next
                        End If

                    Case "RAF"
                        TLANZ.Show()
                        Dim rafak As Decimal = 0
                        iBS_SetStatusText("")
                        ' Decimal points become commas, and a comma that directly follows the
                        ' start, an operator or a parenthesis gets a leading zero. For example
                        ' ".5+.25" becomes ",5+,25" and then "0,5+0,25".
                        Dim We_Rael = iBSStr(TLEIN.Rows(0).Cells("RAF").Text).Trim.Replace(".", ",")
                        If We_Rael <> "" Then
                            If We_Rael.Substring(0, 1) = "," Then We_Rael = "0" & We_Rael
                            Dim sentence As New System.Text.StringBuilder()
                            sentence.Append(We_Rael)
                            sentence.Replace("+,", "+0,")
                            sentence.Replace("-,", "-0,")
                            sentence.Replace("*,", "*0,")
                            sentence.Replace("/,", "/0,")
                            sentence.Replace(":,", ":0,")
                            sentence.Replace("(,", "(0,")
                            sentence.Replace("),", ")0,")
                            We_Rael = sentence.ToString
                        End If

                        Dim TLe() As String
                        ' TLe keeps the space-separated tokens as they stand before FOVAR runs.
                        ' Its first token is later given to L_ANZ_YY in place of the evaluated
                        ' part.
                        TLe = We_Rael.Split(" ")
                        Dim St_TLAnz As String = ""

                        If Not tsm_VNP.Checked Then
                            ' Variables in the formula are checked by FOVAR unless tsm_VNP is
                            ' checked. A status of -2 shows the message about more than ten
                            ' variables, and -9 clears the cell without a message. Both end the
                            ' handler.
                            Call KAS210.FOVAR(OZAktuell, iBSStr(dtKABPO1.Rows(0).Item("TEXT")).Trim, We_Rael, "")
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
                                TLEIN.Rows(0).Cells("RAF").Value = ""
                                Exit Sub
                            ElseIf DollarStatus = -9 Then
                                TLEIN.Rows(0).Cells("RAF").Value = ""
                                Exit Sub
                            End If
                        End If

                        rechner1 = New rechnen()

                        If We_Rael <> "" Then
                            ' Only the first space-separated token is evaluated, and the tokens
                            ' after it are treated as trailing text.
                            Dim Test() As String = We_Rael.Split(" ")

                            Try
                                Dim gzeichen As Integer = Test(0).IndexOf("=")
                                ' Text from the first "=" onward is dropped before evaluating, so
                                ' "2*3=6" is evaluated as "2*3". An "=" at position 0 is not
                                ' stripped, because the test is gzeichen > 0.
                                If gzeichen > 0 Then
                                    Dim Text_T() As String = Test(0).Split("=")
                                    Test(0) = Text_T(0)
                                End If

                                ' The result is rounded to four decimals with halves rounded away
                                ' from zero: 1.23455 becomes 1.2346 and -1.23455 becomes -1.2346.
                                tl_fak = System.Math.Round(rechner1.Eval(Test(0), GRADEINGABEN), 4, MidpointRounding.AwayFromZero)

                                Test(0) = TLe(0) + ""

                                ' L_ANZ_YY gets the unstripped first token and the factor, and
                                ' returns display text in St_TLAnz. Empty text keeps the
                                ' normalised input. Otherwise the second token is appended, and if
                                ' there is none the IndexOutOfRange is caught and St_TLAnz is
                                ' written alone.
                                Call L_ANZ_YY(Test(0), tl_fak, St_TLAnz)
                                If St_TLAnz = "" Then
                                    TLEIN.Rows(0).Cells("RAF").Value = We_Rael
                                Else
                                    Try
                                        TLEIN.Rows(0).Cells("RAF").Value = St_TLAnz + " " + Test(1)
                                    Catch ex As Exception
                                        TLEIN.Rows(0).Cells("RAF").Value = St_TLAnz
                                    End Try
                                End If

                            Catch ex As Exception
                                ' An evaluation failure shows the first token and returns, leaving
                                ' tl_fak as it was and skipping L_RECHNEN.
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Fehler bei der Auswertung des Rechenansatzes!")
                                PutItemID(ASKText, "T1", "")
                                PutItemID(ASKText, "T2", "")
                                PutItemID(ASKText, "T3", Test(0))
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
                            End Try

                        Else
                            ' An empty RAF counts as factor 1, so L_RECHNEN still runs with a
                            ' neutral multiplier.
                            tl_fak = 1
                        End If
                        L_RECHNEN()

                    Case "RAL"
                        TLANZ.Show()

                        ' Works like the RAF branch, but the result goes to tl_lei. Here the
                        ' status text is not cleared beforehand.
                        Dim We_Rael = iBSStr(TLEIN.Rows(0).Cells("RAL").Text).Trim.Replace(".", ",")
                        If We_Rael <> "" Then
                            If We_Rael.Substring(0, 1) = "," Then We_Rael = "0" & We_Rael
                            Dim sentence As New System.Text.StringBuilder()
                            sentence.Append(We_Rael)
                            sentence.Replace("+,", "+0,")
                            sentence.Replace("-,", "-0,")
                            sentence.Replace("*,", "*0,")
                            sentence.Replace("/,", "/0,")
                            sentence.Replace(":,", ":0,")
                            sentence.Replace("(,", "(0,")
                            sentence.Replace("),", ")0,")
                            We_Rael = sentence.ToString
                        End If
                        Dim TLe() As String
                        TLe = We_Rael.Split(" ")
                        Dim St_TLAnz As String = ""

                        Dim w_leis As Decimal = 1
                        If Not tsm_VNP.Checked Then
                            Call KAS210.FOVAR(OZAktuell, iBSStr(dtKABPO1.Rows(0).Item("TEXT")).Trim, We_Rael, "")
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
                                TLEIN.Rows(0).Cells("RAL").Value = ""
                                Exit Sub
                            ElseIf DollarStatus = -9 Then
                                TLEIN.Rows(0).Cells("RAL").Value = ""
                                Exit Sub
                            End If
                        End If

                        rechner1 = New rechnen()
                        If We_Rael <> "" Then
                            Dim Test() As String = We_Rael.Split(" ")
                            Try
                                Dim gzeichen As Integer = Test(0).IndexOf("=")
                                If gzeichen > 0 Then
                                    Dim Text_T() As String = Test(0).Split("=")
                                    Test(0) = Text_T(0)
                                End If
                                ' Uses the same four-decimal, away-from-zero rounding as tl_fak,
                                ' so both values reach L_RECHNEN at equal precision.
                                tl_lei = System.Math.Round(rechner1.Eval(Test(0), GRADEINGABEN), 4, MidpointRounding.AwayFromZero)

                                Test(0) = TLe(0) + ""

                                Call L_ANZ_YY(Test(0), tl_lei, St_TLAnz)
                                If St_TLAnz = "" Then
                                    TLEIN.Rows(0).Cells("RAL").Value = We_Rael
                                Else
                                    Try
                                        TLEIN.Rows(0).Cells("RAL").Value = St_TLAnz + " " + Test(1)
                                    Catch ex As Exception
                                        TLEIN.Rows(0).Cells("RAL").Value = St_TLAnz
                                    End Try
                                End If

                            Catch ex As Exception
                                ' The failure message puts the token in T2 rather than T3, and the
                                ' handler returns before L_RECHNEN, leaving tl_lei unchanged.
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Fehler bei der Auswertung des Rechenansatzes!")
                                PutItemID(ASKText, "T1", "")
                                PutItemID(ASKText, "T2", Test(0))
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
                            End Try

                        Else
                            ' An empty RAL gives tl_lei the value 1 before the recalculation.
                            tl_lei = 1
                        End If
                        L_RECHNEN()

                End Select
            End If
        Catch ex As Exception
            ' A stack trace of this handler is passed with the exception to Fehlermeldung. Exit
            ' Sub then skips the advance and the KeineEvents reset.
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try
        Try
            ' After a committed cell the cursor moves on one cell in edit mode. Landing in STD or
            ' EP_ ends entry in TLEIN, and AufsetzenMit_EKT picks the EKEIN start column: "BEZ"
            ' gives BEZ, "KA" gives KA_, and any other value gives ART.
            If EHMode = "N" Then
                TLEIN.PerformAction(UltraGridAction.NextCell, True, True)
                TLEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                If TLEIN.ActiveCell.Column.Key = "STD" Or TLEIN.ActiveCell.Column.Key = "EP_" Then
                    TLEIN.ActiveCell.Activated = False
                    EKEIN.Focus()
                    Try
                        If AufsetzenMit_EKT = "BEZ" Then
                            EKEIN.Rows(0).Cells("BEZ").Activated = True
                        ElseIf AufsetzenMit_EKT = "KA" Then
                            EKEIN.Rows(0).Cells("KA_").Activated = True
                        Else
                            EKEIN.Rows(0).Cells("ART").Activated = True
                        End If
                        EKEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    Catch ex As Exception
                    End Try
                    Exit Sub
                End If
            End If
        Catch ex As Exception
        End Try
        ' Reached only when no branch returned early, so event processing elsewhere resumes after
        ' a normal commit.
        KeineEvents = False
    End Sub

End Class
