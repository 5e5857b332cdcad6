' Resolves a measurement formula on the form. The values typed into the entry fields E01 to E05
' replace the placeholder shown on the matching button B_V01 to B_V05 wherever it appears in the
' TERM text. When the first row of dtKASFOR marks formula type 3, the first three values are
' treated as triangle sides and TERM is rewritten as Heron's area expression. Before that, if the
' third value is non-zero, a helper row holding the half-perimeter step is added to dtKABMED and
' saved through daKABMED, then L_ADR_PLUS is called. Nothing happens while CB_FH is checked.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports GL


Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Works on a local copy strAlt of TERM and writes TERM back after every single substitution,
    ''' so TERM always holds the partly resolved text. Slots are processed in order 1 to 5, each
    ''' against the text left by the previous slots.
    ''' </summary>
    Private Sub L_FO_AUF() 'Formelauflösung

        If Me.CB_FH.Checked = True Then
            Exit Sub
        End If

        Dim strAlt As String
        Dim intStart As Integer
        Dim intStop As Integer
        Dim intBegin As Integer
        Dim intENDE As Integer
        Dim intLEN As Integer
        Dim intAnzahl As Integer
        strAlt = Me.TERM.Value
        intStart = 0
        intStop = 0
        intBegin = 0
        intENDE = 0
        intAnzahl = 0
        If Me.E01.Value <> "" Then
            intAnzahl = 1
            ' Entries written with a decimal comma and no leading digit are completed so they
            ' parse as numbers, e.g. ',5' becomes '0,5', '-,5' becomes '-0,5' and '+,5' becomes
            ' '+0,5'.
            If iBSStr(Me.E01.Value).Trim.StartsWith(",") Then Me.E01.Value = "0" & iBSStr(Me.E01.Value).Trim
            Me.E01.Value = Me.E01.Value.Replace("-,", "-0,")
            Me.E01.Value = Me.E01.Value.Replace("+,", "+0,")
            ' Any exception escaping the substitution for the first slot leaves the method at
            ' once, so slots 2 to 5 and the formula interpretation are skipped; the other slots
            ' have no such outer guard.
            Try
                ' Each pass replaces the first remaining occurrence until none is left, e.g. term
                ' 'A*A' with placeholder 'A' needs two passes.
                While strAlt.IndexOf(Me.B_V01.Text) >= 0
                    intStart = strAlt.IndexOf(Me.B_V01.Text)
                    intBegin = Me.B_V01.Text.Length
                    intENDE = strAlt.Length
                    ' intStop is the index just after the placeholder; for term 'A*B' and
                    ' placeholder 'A', intStart is 0, intStop is 1, and the kept remainder is
                    ' '*B'.
                    intStop = intStart + intBegin
                    ' A value evaluating to zero is inserted exactly as typed; any other value is
                    ' reformatted with at least one integer digit and three decimals, e.g. 2.5
                    ' becomes 2.500 with the current culture's decimal separator.
                    If iBSDec(Me.E01.Value) = 0 Then
                        Try
                            strAlt = strAlt.Substring(0, intStart) & Me.E01.Value & strAlt.Substring(intStop, intENDE - intStop)
                            Me.TERM.Value = strAlt
                        Catch ex As Exception
                        End Try
                    Else
                        Try
                            strAlt = strAlt.Substring(0, intStart) & iBSDec(Me.E01.Value).ToString("######0.000") & strAlt.Substring(intStop, intENDE - intStop)
                            Me.TERM.Value = strAlt
                        Catch ex As Exception
                        End Try
                    End If
                End While
            Catch ex As Exception
                Exit Sub
            End Try
        End If

        '2
        If Me.E02.Value <> "" Then
            intAnzahl = 2
            If iBSStr(Me.E02.Value).Trim.StartsWith(",") Then Me.E02.Value = "0" & iBSStr(Me.E02.Value).Trim
            Me.E02.Value = Me.E02.Value.Replace("-,", "-0,")
            Me.E02.Value = Me.E02.Value.Replace("+,", "+0,")
            While strAlt.IndexOf(Me.B_V02.Text) >= 0
                intStart = strAlt.IndexOf(Me.B_V02.Text)
                intBegin = Me.B_V02.Text.Length
                intENDE = strAlt.Length
                intStop = intStart + intBegin
                If iBSDec(Me.E02.Value) = 0 Then
                    Try
                        strAlt = strAlt.Substring(0, intStart) & Me.E02.Value & strAlt.Substring(intStop, intENDE - intStop)
                        Me.TERM.Value = strAlt
                    Catch ex As Exception
                    End Try
                Else
                    Try
                        strAlt = strAlt.Substring(0, intStart) & iBSDec(Me.E02.Value).ToString("######0.000") & strAlt.Substring(intStop, intENDE - intStop)
                        Me.TERM.Value = strAlt
                    Catch ex As Exception
                    End Try
                End If
            End While
        End If

        '3
        If Me.E03.Value <> "" Then
            intAnzahl = 3
            If iBSStr(Me.E03.Value).Trim.StartsWith(",") Then Me.E03.Value = "0" & iBSStr(Me.E03.Value).Trim
            Me.E03.Value = Me.E03.Value.Replace("-,", "-0,")
            Me.E03.Value = Me.E03.Value.Replace("+,", "+0,")
            While strAlt.IndexOf(Me.B_V03.Text) >= 0
                intStart = strAlt.IndexOf(Me.B_V03.Text)
                intBegin = Me.B_V03.Text.Length
                intENDE = strAlt.Length
                intStop = intStart + intBegin
                If iBSDec(Me.E03.Value) = 0 Then
                    Try
                        strAlt = strAlt.Substring(0, intStart) & Me.E03.Value & strAlt.Substring(intStop, intENDE - intStop)
                        Me.TERM.Value = strAlt
                    Catch ex As Exception
                    End Try
                Else
                    Try
                        strAlt = strAlt.Substring(0, intStart) & iBSDec(Me.E03.Value).ToString("######0.000") & strAlt.Substring(intStop, intENDE - intStop)
                        Me.TERM.Value = strAlt
                    Catch ex As Exception
                    End Try
                End If
            End While
        End If
        '4
        If Me.E04.Value <> "" Then
            intAnzahl = 4
            If iBSStr(Me.E04.Value).Trim.StartsWith(",") Then Me.E04.Value = "0" & iBSStr(Me.E04.Value).Trim
            Me.E04.Value = Me.E04.Value.Replace("-,", "-0,")
            Me.E04.Value = Me.E04.Value.Replace("+,", "+0,")
            While strAlt.IndexOf(Me.B_V04.Text) >= 0
                intStart = strAlt.IndexOf(Me.B_V04.Text)
                intBegin = Me.B_V04.Text.Length
                intENDE = strAlt.Length
                intStop = intStart + intBegin
                If iBSDec(Me.E04.Value) = 0 Then
                    Try
                        strAlt = strAlt.Substring(0, intStart) & Me.E04.Value & strAlt.Substring(intStop, intENDE - intStop)
                        Me.TERM.Value = strAlt
                    Catch ex As Exception
                    End Try
                Else
                    Try
                        strAlt = strAlt.Substring(0, intStart) & iBSDec(Me.E04.Value).ToString("######0.000") & strAlt.Substring(intStop, intENDE - intStop)
                        Me.TERM.Value = strAlt
                    Catch ex As Exception
                    End Try
                End If
            End While
        End If
        '5
        If Me.E05.Value <> "" Then
            ' Unlike slots 1 to 4, the normalisation runs inside the loop, so E05 is only
            ' rewritten when its placeholder occurs in the term.
            While strAlt.IndexOf(Me.B_V05.Text) >= 0
                intAnzahl = 5
                If iBSStr(Me.E05.Value).Trim.StartsWith(",") Then Me.E05.Value = "0" & iBSStr(Me.E05.Value).Trim
                Me.E05.Value = Me.E05.Value.Replace("-,", "-0,")
                Me.E05.Value = Me.E05.Value.Replace("+,", "+0,")
                intStart = strAlt.IndexOf(Me.B_V05.Text) 'Textanfang (Art der Variablen steht im Knopf)
                intBegin = Me.B_V05.Text.Length  'Länge der Variablen
                intENDE = strAlt.Length          'ganze Textlänge
                intStop = intStart + intBegin    'Ende der Variablen
                If iBSDec(Me.E05.Value) = 0 Then
                    Try    'Satz vor Variabler(intstart)
                        strAlt = strAlt.Substring(0, intStart) & Me.E05.Value & strAlt.Substring(intStop, intENDE - intStop)
                        Me.TERM.Value = strAlt
                    Catch ex As Exception
                    End Try
                Else
                    Try
                        strAlt = strAlt.Substring(0, intStart) & iBSDec(Me.E05.Value).ToString("######0.000") & strAlt.Substring(intStop, intENDE - intStop)
                        Me.TERM.Value = strAlt
                    Catch ex As Exception
                    End Try
                End If
            End While
        End If
        'Interpretation der Formeln
        If iBSStr(dtKASFOR.Rows(0).Item("P01")).Trim = "3" Then
            ' The three sides are fixed to three-decimal strings, so the stored term and the final
            ' expression show the same digits that enter the calculation.
            Dim EIN As String = iBSDec(Me.E01.Value).ToString("#####0.000")
            Dim ZWEI As String = iBSDec(Me.E02.Value).ToString("#####0.000")
            Dim DREI As String = iBSDec(Me.E03.Value).ToString("#####0.000")
            ' ERG is the half-perimeter s = (a+b+c)/2, rounded to two places with midpoints away
            ' from zero and then shown with three decimals; e.g. sides 1.01, 1 and 1 give 3.01/2 =
            ' 1.505, which becomes 1.51 and is written as 1.510.
            Dim ERG As String = Math.Round(((iBSDec(EIN) + iBSDec(ZWEI) + iBSDec(DREI)) / 2), 2, MidpointRounding.AwayFromZero).ToString("#####0.000")
            ' The helper row is stored only when the third side is non-zero; the final expression
            ' at the end is built either way.
            If Not iBSDec(Me.E03.Value) = 0 Then
                Dim neueLineRow As DataRow
                Dim Fehler As Fehlermeldung
                Dim exe As Exception
                neueLineRow = dtKABMED.NewRow
                Try
                    Try
                        neueLineRow.Item("FIRMA") = PR_FIRMA
                        neueLineRow.Item("PROJEKT") = PROJEKT_NR
                        neueLineRow.Item("BLATT") = Me.BLATT.Value
                        neueLineRow.Item("ADRESSE") = iBSStr(Me.ADRESSE.Value).Trim
                        neueLineRow.Item("OZ") = OZAktuell
                        ' MKZ comes from the first BLANZ row whose BNR equals the current sheet:
                        ' LV gives 1, VA gives 2, GS gives 9 and any other code gives 3; if no row
                        ' matches, MKZ is left unset.
                        For Each row As UltraGridRow In BLANZ.Rows

                            If iBSStr(row.Cells("BNR").Value).Trim = iBSStr(Me.BLATT.Value).Trim Then
                                If iBSStr(row.Cells("BKZ").Value).Trim = "LV" Then
                                    neueLineRow.Item("MKZ") = 1
                                    Exit For
                                ElseIf iBSStr(row.Cells("BKZ").Value).Trim = "VA" Then
                                    neueLineRow.Item("MKZ") = 2
                                    Exit For
                                ElseIf iBSStr(row.Cells("BKZ").Value).Trim = "GS" Then
                                    neueLineRow.Item("MKZ") = 9
                                    Exit For
                                Else
                                    neueLineRow.Item("MKZ") = 3
                                    Exit For
                                End If
                            End If
                        Next
                        ' The row is marked KZ 'H' with formula 91 and records only the
                        ' half-perimeter step, e.g. sides 3, 4 and 5 give the term (3+4+5)/2= with
                        ' each side in three-decimal form and ERG 6.
                        neueLineRow.Item("KZ") = "H"
                        neueLineRow.Item("FORMEL") = 91
                        neueLineRow.Item("TERM") = "(" & EIN & "+" & ZWEI & "+" & DREI & ")/2="
                        neueLineRow.Item("ERG") = iBSDec(ERG)
                        neueLineRow.Item("ZSU") = 0
                        neueLineRow.Item("FAKTOR") = 0
                        neueLineRow.Item("DATUM") = Date.Today
                        neueLineRow.Item("ERFASSER") = AppVar.BENUTZER
                        dtKABMED.Rows.Add(neueLineRow)
                        Try
                            ' The adapter writes the new row to the database. A failure here or
                            ' while filling the row is reported through Fehlermeldung and ends the
                            ' method, so neither L_ADR_PLUS nor the final TERM rewrite takes
                            ' place.
                            daKABMED.Update(dtKABMED)
                        Catch exe
                            Fehler = New Fehlermeldung(New StackTrace, exe, False, "")
                            Exit Sub
                        End Try
                    Catch exc As Exception
                        Dim FehlerZeile As Fehlermeldung = New Fehlermeldung(New StackTrace, exc, False, "")
                        Exit Sub
                    End Try
                Finally
                End Try
                ' Reached only after the helper row was saved without an exception.
                Call L_ADR_PLUS()
            End If

            ' Builds Heron's formula, the square root of s(s-a)(s-b)(s-c), as text with '^0,5' as
            ' the root; for sides 3, 4 and 5, s is 6, the product is 6*3*2*1 = 36 and the area is
            ' 6.
            Me.TERM.Value = "(" & ERG & "*(" & ERG & "-" & EIN & ")*(" & ERG & "-" & ZWEI & ")*(" & ERG & "-" & DREI & "))^0,5"
        End If

    End Sub
End Class
