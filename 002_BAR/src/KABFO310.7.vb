' Fills the formula text in FOR_AUF by replacing each variable name held in V01 to V08 with the
' value typed into the matching E01 to E08 field, and writes the text back into the control after
' every replacement. When the first dtKASFOR row has P01 = "3", the formula is instead rebuilt
' from the first three values as a Heron-style expression. If a third value is present, a helper
' row recording the half-sum is first saved through daKABMED and L_ADR_PLUS runs. Finally, F8 is
' clicked once the last filled field number matches AnzahlVariable.
Imports BBL
Imports System.Data.SqlClient
Imports GL
Imports GL.Utilities
Imports Infragistics.Win.UltraWinGrid
Imports BBL.DAL
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABFO310
    Inherits iBSForm

    ''' <summary>
    ''' The form fields must already hold the formula in FOR_AUF, the placeholder names in Vnn and
    ''' the entered values in Enn. dtKASFOR needs at least one row, because Rows(0) is read
    ''' unconditionally.
    ''' </summary>
    Private Sub L_FO_AUF()

        ' An empty address triggers the F11 button's handler before anything else. When CB_REB is
        ' checked, the method stops there, so the formula stays unsubstituted and F8 is not
        ' clicked.
        If ADRESSE.Value = "" Then Call F11.PerformClick()
        If CB_REB.Checked Then Exit Sub
        Dim FOR_AUF_TEXT As String = FOR_AUF.Text
        ' These position variables are shared by all eight blocks and recomputed for each
        ' occurrence found, so no value carries over between blocks.
        Dim VarPos As Integer = 0
        Dim VarPosEnde As Integer = 0
        Dim VarLen As Integer = 0
        Dim FOLen As Integer = 0
        Dim I As Integer = 0

        If E01.Value <> "" Then
            I = 1
            ' A value typed with a leading comma gets a "0" prefix, so ",5" becomes "0,5". The
            ' trimmed, prefixed text is stored back into E01 before it is inserted.
            If iBSStr(E01.Value).Trim <> "" Then
                If iBSStr(E01.Value).Trim.Substring(0, 1) = "," Then
                    E01.Value = "0" & iBSStr(E01.Value).Trim
                End If
            End If
            ' Each pass replaces only the first occurrence and re-searches the updated text, so
            ' the loop ends when no occurrence of V01 remains.
            Do While FOR_AUF_TEXT.IndexOf(V01.Value) >= 0
                VarPos = FOR_AUF_TEXT.IndexOf(V01.Value)
                VarLen = V01.TextLength
                FOLen = FOR_AUF_TEXT.Length
                ' VarPosEnde is the index just after the placeholder, and the second Substring
                ' takes everything from there to the end. Example: formula "A*B", V01 "A", E01 "2"
                ' gives VarPos 0 and VarPosEnde 1, producing "2.000*B" with the culture's decimal
                ' separator.
                VarPosEnde = VarPos + VarLen
                ' A value that iBSDec reads as zero is inserted exactly as typed rather than
                ' reformatted.
                If iBSDec(E01.Value) = 0 Then
                    ' An exception from the Substring calls is swallowed, leaving FOR_AUF_TEXT and
                    ' the control unchanged for that pass.
                    Try
                        FOR_AUF_TEXT = FOR_AUF_TEXT.Substring(0, VarPos) & E01.Value & FOR_AUF_TEXT.Substring(VarPosEnde, FOLen - VarPosEnde)
                        FOR_AUF.Text = FOR_AUF_TEXT
                    Catch ex As Exception
                        'Falscher Wert in der Rechenformel?
                    End Try
                Else
                    Try
                        ' Non-zero values are always written with three decimal places, so 2.5 is
                        ' inserted as 2.500 in the current culture's format.
                        FOR_AUF_TEXT = FOR_AUF_TEXT.Substring(0, VarPos) & iBSDec(E01.Value).ToString("######0.000") & FOR_AUF_TEXT.Substring(VarPosEnde, FOLen - VarPosEnde)
                        FOR_AUF.Text = FOR_AUF_TEXT
                    Catch ex As Exception
                        'Falscher Wert in der Rechenformel?
                    End Try
                End If
            Loop
        End If
        ' Blocks two to eight repeat the E01 steps, each with its own Enn value and Vnn
        ' placeholder, in that fixed order.
        If E02.Value <> "" Then
            I = 2
            If iBSStr(E02.Value).Trim <> "" Then
                If iBSStr(E02.Value).Trim.Substring(0, 1) = "," Then
                    E02.Value = "0" & iBSStr(E02.Value).Trim
                End If
            End If
            Do While FOR_AUF_TEXT.IndexOf(V02.Value) >= 0
                VarPos = FOR_AUF_TEXT.IndexOf(V02.Value)
                VarLen = V02.TextLength
                FOLen = FOR_AUF_TEXT.Length
                VarPosEnde = VarPos + VarLen
                If iBSDec(E02.Value) = 0 Then
                    Try
                        FOR_AUF_TEXT = FOR_AUF_TEXT.Substring(0, VarPos) & E02.Value & FOR_AUF_TEXT.Substring(VarPosEnde, FOLen - VarPosEnde)
                        FOR_AUF.Text = FOR_AUF_TEXT
                    Catch ex As Exception
                        'Falscher Wert in der Rechenformel?
                    End Try
                Else
                    Try
                        FOR_AUF_TEXT = FOR_AUF_TEXT.Substring(0, VarPos) & iBSDec(E02.Value).ToString("######0.000") & FOR_AUF_TEXT.Substring(VarPosEnde, FOLen - VarPosEnde)
                        FOR_AUF.Text = FOR_AUF_TEXT
                    Catch ex As Exception
                        'Falscher Wert in der Rechenformel?
                    End Try
                End If
            Loop
        End If
        If E03.Value <> "" Then
            I = 3
            If iBSStr(E03.Value).Trim <> "" Then
                If iBSStr(E03.Value).Trim.Substring(0, 1) = "," Then
                    E03.Value = "0" & iBSStr(E03.Value).Trim
                End If
            End If
            Do While FOR_AUF_TEXT.IndexOf(V03.Value) >= 0
                VarPos = FOR_AUF_TEXT.IndexOf(V03.Value)
                VarLen = V03.TextLength
                FOLen = FOR_AUF_TEXT.Length
                VarPosEnde = VarPos + VarLen
                If iBSDec(E03.Value) = 0 Then
                    Try
                        FOR_AUF_TEXT = FOR_AUF_TEXT.Substring(0, VarPos) & E03.Value & FOR_AUF_TEXT.Substring(VarPosEnde, FOLen - VarPosEnde)
                        FOR_AUF.Text = FOR_AUF_TEXT
                    Catch ex As Exception
                        'Falscher Wert in der Rechenformel?
                    End Try
                Else
                    Try
                        FOR_AUF_TEXT = FOR_AUF_TEXT.Substring(0, VarPos) & iBSDec(E03.Value).ToString("######0.000") & FOR_AUF_TEXT.Substring(VarPosEnde, FOLen - VarPosEnde)
                        FOR_AUF.Text = FOR_AUF_TEXT
                    Catch ex As Exception
                        'Falscher Wert in der Rechenformel?
                    End Try
                End If
            Loop
        End If
        If E04.Value <> "" Then
            I = 4
            If iBSStr(E04.Value).Trim <> "" Then
                If iBSStr(E04.Value).Trim.Substring(0, 1) = "," Then
                    E04.Value = "0" & iBSStr(E04.Value).Trim
                End If
            End If
            Do While FOR_AUF_TEXT.IndexOf(V04.Value) >= 0
                VarPos = FOR_AUF_TEXT.IndexOf(V04.Value)
                VarLen = V04.TextLength
                FOLen = FOR_AUF_TEXT.Length
                VarPosEnde = VarPos + VarLen
                If iBSDec(E04.Value) = 0 Then
                    Try
                        FOR_AUF_TEXT = FOR_AUF_TEXT.Substring(0, VarPos) & E04.Value & FOR_AUF_TEXT.Substring(VarPosEnde, FOLen - VarPosEnde)
                        FOR_AUF.Text = FOR_AUF_TEXT
                    Catch ex As Exception
                        'Falscher Wert in der Rechenformel?
                    End Try
                Else
                    Try
                        FOR_AUF_TEXT = FOR_AUF_TEXT.Substring(0, VarPos) & iBSDec(E04.Value).ToString("######0.000") & FOR_AUF_TEXT.Substring(VarPosEnde, FOLen - VarPosEnde)
                        FOR_AUF.Text = FOR_AUF_TEXT
                    Catch ex As Exception
                        'Falscher Wert in der Rechenformel?
                    End Try
                End If
            Loop
        End If
        If E05.Value <> "" Then
            Do While FOR_AUF_TEXT.IndexOf(V05.Value) >= 0
                I = 5
                If iBSStr(E05.Value).Trim <> "" Then
                    If iBSStr(E05.Value).Trim.Substring(0, 1) = "," Then
                        E05.Value = "0" & iBSStr(E05.Value).Trim
                    End If
                End If
                VarPos = FOR_AUF_TEXT.IndexOf(V05.Value)
                VarLen = V05.TextLength
                FOLen = FOR_AUF_TEXT.Length
                VarPosEnde = VarPos + VarLen
                If iBSDec(E05.Value) = 0 Then
                    Try
                        FOR_AUF_TEXT = FOR_AUF_TEXT.Substring(0, VarPos) & E05.Value & FOR_AUF_TEXT.Substring(VarPosEnde, FOLen - VarPosEnde)
                        FOR_AUF.Text = FOR_AUF_TEXT
                    Catch ex As Exception
                        'Falscher Wert in der Rechenformel?
                    End Try
                Else
                    Try
                        FOR_AUF_TEXT = FOR_AUF_TEXT.Substring(0, VarPos) & iBSDec(E05.Value).ToString("######0.000") & FOR_AUF_TEXT.Substring(VarPosEnde, FOLen - VarPosEnde)
                        FOR_AUF.Text = FOR_AUF_TEXT
                    Catch ex As Exception
                        'Falscher Wert in der Rechenformel?
                    End Try
                End If
            Loop
        End If
        If E06.Value <> "" Then
            I = 6
            If iBSStr(E06.Value).Trim <> "" Then
                If iBSStr(E06.Value).Trim.Substring(0, 1) = "," Then
                    E06.Value = "0" & iBSStr(E06.Value).Trim
                End If
            End If
            Do While FOR_AUF_TEXT.IndexOf(V06.Value) >= 0
                VarPos = FOR_AUF_TEXT.IndexOf(V06.Value)
                VarLen = V06.TextLength
                FOLen = FOR_AUF_TEXT.Length
                VarPosEnde = VarPos + VarLen
                If iBSDec(E06.Value) = 0 Then
                    Try
                        FOR_AUF_TEXT = FOR_AUF_TEXT.Substring(0, VarPos) & E06.Value & FOR_AUF_TEXT.Substring(VarPosEnde, FOLen - VarPosEnde)
                        FOR_AUF.Text = FOR_AUF_TEXT
                    Catch ex As Exception
                        'Falscher Wert in der Rechenformel?
                    End Try
                Else
                    Try
                        FOR_AUF_TEXT = FOR_AUF_TEXT.Substring(0, VarPos) & iBSDec(E06.Value).ToString("######0.000") & FOR_AUF_TEXT.Substring(VarPosEnde, FOLen - VarPosEnde)
                        FOR_AUF.Text = FOR_AUF_TEXT
                    Catch ex As Exception
                        'Falscher Wert in der Rechenformel?
                    End Try
                End If
            Loop
        End If
        If E07.Value <> "" Then
            I = 7
            If iBSStr(E07.Value).Trim <> "" Then
                If iBSStr(E07.Value).Trim.Substring(0, 1) = "," Then
                    E07.Value = "0" & iBSStr(E07.Value).Trim
                End If
            End If
            Do While FOR_AUF_TEXT.IndexOf(V07.Value) >= 0
                VarPos = FOR_AUF_TEXT.IndexOf(V07.Value)
                VarLen = V07.TextLength
                FOLen = FOR_AUF_TEXT.Length
                VarPosEnde = VarPos + VarLen
                If iBSDec(E07.Value) = 0 Then
                    Try
                        FOR_AUF_TEXT = FOR_AUF_TEXT.Substring(0, VarPos) & E07.Value & FOR_AUF_TEXT.Substring(VarPosEnde, FOLen - VarPosEnde)
                        FOR_AUF.Text = FOR_AUF_TEXT
                    Catch ex As Exception
                        'Falscher Wert in der Rechenformel?
                    End Try
                Else
                    Try
                        FOR_AUF_TEXT = FOR_AUF_TEXT.Substring(0, VarPos) & iBSDec(E07.Value).ToString("######0.000") & FOR_AUF_TEXT.Substring(VarPosEnde, FOLen - VarPosEnde)
                        FOR_AUF.Text = FOR_AUF_TEXT
                    Catch ex As Exception
                        'Falscher Wert in der Rechenformel?
                    End Try
                End If
            Loop
        End If
        If E08.Value <> "" Then
            I = 8
            If iBSStr(E08.Value).Trim <> "" Then
                If iBSStr(E08.Value).Trim.Substring(0, 1) = "," Then
                    E08.Value = "0" & iBSStr(E08.Value).Trim
                End If
            End If
            Do While FOR_AUF_TEXT.IndexOf(V08.Value) >= 0
                VarPos = FOR_AUF_TEXT.IndexOf(V08.Value)
                VarLen = V08.TextLength
                FOLen = FOR_AUF_TEXT.Length
                VarPosEnde = VarPos + VarLen
                If iBSDec(E08.Value) = 0 Then
                    Try
                        FOR_AUF_TEXT = FOR_AUF_TEXT.Substring(0, VarPos) & E08.Value & FOR_AUF_TEXT.Substring(VarPosEnde, FOLen - VarPosEnde)
                        FOR_AUF.Text = FOR_AUF_TEXT
                    Catch ex As Exception
                        'Falscher Wert in der Rechenformel?
                    End Try
                Else
                    Try
                        FOR_AUF_TEXT = FOR_AUF_TEXT.Substring(0, VarPos) & iBSDec(E08.Value).ToString("######0.000") & FOR_AUF_TEXT.Substring(VarPosEnde, FOLen - VarPosEnde)
                        FOR_AUF.Text = FOR_AUF_TEXT
                    Catch ex As Exception
                        'Falscher Wert in der Rechenformel?
                    End Try
                End If
            Loop
        End If

        ' This branch runs after all substitutions and replaces their result in FOR_AUF
        ' completely.
        If iBSStr(dtKASFOR.Rows(0).Item("P01")).Trim = "3" Then 'wenn Mittelwert
            ' Each of the first three values is normalised to a string with three decimals, so the
            ' stored term and the rebuilt formula show the same numbers.
            Dim EE01 As String = iBSDec(E01.Value).ToString("#####0.000") 'Parameter 1
            Dim EE02 As String = iBSDec(E02.Value).ToString("#####0.000") 'Parameter 2
            Dim EE03 As String = iBSDec(E03.Value).ToString("#####0.000") 'Parameter 3
            ' EE04 is half the sum of the three values, rounded to two decimals with midpoints
            ' away from zero, then shown with three decimals. For 3, 4 and 5, this gives 6.000.
            Dim EE04 As String = Math.Round((iBSDec(EE01) + iBSDec(EE02) + iBSDec(EE03)) / 2, 2, MidpointRounding.AwayFromZero).ToString("#####0.000") 'Hilfsvariable
            ' The helper row is stored only when the third value is non-zero. The formula is
            ' rebuilt in either case.
            If iBSDec(E03.Value) <> 0 Then  'parameter 3 gefüllt
                Dim MEDRow As DataRow = dtKABMED.NewRow
                Try
                    MEDRow.Item("FIRMA") = PR_FIRMA
                    MEDRow.Item("PROJEKT") = PROJEKT_NR
                    ' BLATT, OZ and KTR come from KABME310 values, and ADRESSE from the current
                    ' address field.
                    MEDRow.Item("BLATT") = KABME310_BLATT    'für Mittelwertformel
                    MEDRow.Item("ADRESSE") = ADRESSE.Value   'für Mittelwertformel
                    MEDRow.Item("OZ") = KABME310_OZ             'Ordnungszahl von Kabme
                    MEDRow.Item("MKZ") = 3            'Mittelwert
                    MEDRow.Item("KZ") = "H"
                    MEDRow.Item("FORMEL") = 91
                    ' For 3, 4 and 5, TERM is "(3.000+4.000+5.000)/2=" and ERG is 6.
                    MEDRow.Item("TERM") = "(" & EE01 & "+" & EE02 & "+" & EE03 & ")/2="
                    MEDRow.Item("ERG") = iBSDec(EE04)
                    MEDRow.Item("ZSU") = 0
                    MEDRow.Item("FAKTOR") = 0
                    MEDRow.Item("DATUM") = Date.Today
                    MEDRow.Item("ERFASSER") = BENUTZER
                    MEDRow.Item("KTR") = KABME310_KTR 'für Mittelwertformel
                    dtKABMED.Rows.Add(MEDRow)
                    Try
                        ' If the save fails, Fehlermeldung reports the error and the method exits.
                        ' In that case, L_ADR_PLUS, the formula rewrite and the F8 click are all
                        ' skipped.
                        daKABMED.Update(dtKABMED)
                    Catch ex As Exception
                        Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
                        Exit Sub
                    End Try
                Catch ex As Exception
                    Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
                    Exit Sub
                Finally
                End Try
                ' L_ADR_PLUS runs only after the helper row was added and saved without error.
                L_ADR_PLUS()
            End If
            ' The result is s*(s-a)*(s-b)*(s-c) raised to 0,5 with s = EE04, which is Heron's
            ' formula for a triangle with sides EE01 to EE03. For 3, 4 and 5, it evaluates to
            ' 36^0,5 = 6. The exponent is written with a comma as its decimal separator.
            FOR_AUF.Text = "(" & EE04 & "*(" & EE04 & "-" & EE01 & ")*(" & EE04 & "-" & EE02 & ")*(" & EE04 & "-" & EE03 & "))^0,5"
        End If
        If AnzahlVariable = I Then
            Call F8.PerformClick()
        End If
    End Sub
End Class
