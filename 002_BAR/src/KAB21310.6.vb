' Turns the rows of grid FOEIN into records of table dtKABMED and saves each record through
' daKABMED as soon as it is added. Each routine makes two passes over the grid. The first pass
' finds where the entered rows end and keeps that row's ADR in NummerMeVorher. The second pass
' builds one record per row and stops after the row with that ADR, and only that closing record
' gets the factor, sign, comment and KZ mark. L_OK_25 stores the grid's own values and result,
' while L_OK_52 and L_OK_54 compute each row's result from it and the row above and keep a running
' total, which the closing row stores in ZSU.
Option Explicit On

Imports iB2000.GL.GLModule
Imports iB2000
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports iBS1.GL
Imports iBS1
Imports GL

Partial Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Writes records whose results already sit in the grid's ERG column, with FORMEL taken from
    ''' KABME310_FNR instead of a fixed number.
    ''' </summary>
    Private Sub L_OK_25()

        Dim AdrNummer As String
        Dim NummerMeVorher As String
        Dim ZeilenZaehler As Integer


        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Counting pass: it stops at the first row whose WE2 is empty or "0,000", so only an
        ' unbroken run of rows from the top that have a WE2 value is written, and NummerMeVorher
        ' ends as the ADR of the last row in that run.
        ZeilenZaehler = 0
        ' READ
        For Each Row In FOEIN.Rows

            If Row.Cells("WE2").Value = "" Or Row.Cells("WE2").Value = "0,000" Then
                Exit For
            Else

                If ZeilenZaehler = 0 Then
                    AdrNummer = Row.Cells("ADR").Value
                End If
                NummerMeVorher = Row.Cells("ADR").Value
                ZeilenZaehler += 1

            End If


        Next

        ' If the first row already has an empty WE2, nothing is written and KeineTrigger is never
        ' touched.
        If ZeilenZaehler = 0 Then
            Return
        End If

        ' Held True for the whole write pass, and every Return below resets it before leaving.
        KeineTrigger = True

        For Each Row In FOEIN.Rows

            ' Called with the row's ADR as both arguments, once for each row that is written,
            ' before that row's record is built.
            L_ME_LOE(Row.Cells("ADR").Value, Row.Cells("ADR").Value)

            'INPUT
            If Row.Activated = False Then
                Row.Activated = True
            Else
                Row.Activated = False
            End If


            Dim nRow As DataRow = dtKABMED.NewRow()

            Try


                nRow("FIRMA") = PR_FIRMA
                nRow("PROJEKT") = PROJEKT_NR
                nRow("BLATT") = BLATT.Value
                nRow("ADRESSE") = Row.Cells("ADR").Value
                nRow("KTR") = KABME310_KTR
                nRow("OZ") = KABME310_OZ_
                nRow("MKZ") = 3
                nRow("FORMEL") = KABME310_FNR
                ' A KTR picked in the toolbar combo replaces KABME310_KTR: the text before the
                ' first "·" is trimmed and used, so "A1 · text" gives "A1". Any error here is
                ' swallowed, and the default KTR stays.
                If tscb_KTR.Text <> "" Then
                    Try
                        Dim KTR() As String = tscb_KTR.Text.Split("·")
                        nRow("KTR") = iBSStr(KTR(0)).Trim
                    Catch ex As Exception

                    End Try

                End If
                nRow("RZ1") = ""
                nRow("RZ2") = ""
                nRow("RZ3") = ""
                nRow("RZ4") = ""
                nRow("RZ5") = ""

                ' An empty WE cell becomes DBNull rather than a number, so unused value columns
                ' stay null instead of zero.
                If Row.Cells("WE1").Value = "" Then
                    nRow("WERT1") = System.DBNull.Value
                Else
                    nRow("WERT1") = iBSDec(Row.Cells("WE1").Value)
                End If

                If Row.Cells("WE2").Value = "" Then
                    nRow("WERT2") = System.DBNull.Value
                Else
                    nRow("WERT2") = iBSDec(Row.Cells("WE2").Value)
                End If
                If Row.Cells("WE3").Value = "" Then
                    nRow("WERT3") = System.DBNull.Value
                Else
                    nRow("WERT3") = iBSDec(Row.Cells("WE3").Value)
                End If
                If Row.Cells("WE4").Value = "" Then
                    nRow("WERT4") = System.DBNull.Value
                Else
                    nRow("WERT4") = iBSDec(Row.Cells("WE4").Value)
                End If
                If Row.Cells("WE5").Value = "" Then
                    nRow("WERT5") = System.DBNull.Value
                Else
                    nRow("WERT5") = iBSDec(Row.Cells("WE5").Value)
                End If

                ' The closing row is found by value: the first row whose ADR equals NummerMeVorher
                ' gets these extra fields and also ends the loop below.
                If Row.Cells("ADR").Value = NummerMeVorher Then
                    KABME310_LAD = NummerMeVorher
                    nRow("KZ") = KZ.Value
                    ' A negative FAKTOR is stored as its absolute value with VZ "-", so -2 becomes
                    ' FAKTOR 2 and VZ "-". A factor that is not negative leaves VZ unset.
                    If iBSDec(FAKTOR.Value) < 0 Then
                        nRow("FAKTOR") = iBSDec(FAKTOR.Value) * (-1)
                        nRow("VZ") = "-"
                    Else
                        nRow("FAKTOR") = iBSDec(FAKTOR.Value)
                    End If
                    nRow("KOMMENTAR") = KOM_9.Value
                    nRow("RZ4") = "="

                End If

                nRow("ERG") = iBSDec(Row.Cells("ERG").Value)

                nRow("DATUM") = DateTime.Today()
                nRow("ERFASSER") = AppVar.BENUTZER

                ' Update runs over the whole table after every added row, so rows saved before a
                ' later failure stay saved.
                dtKABMED.Rows.Add(nRow)
                Try
                    daKABMED.Update(dtKABMED)
                Catch ex As Exception
                    ' If saving fails, the exception and the current stack trace go to
                    ' GL.Fehlermeldung, KeineTrigger is reset, and the routine stops without
                    ' writing the remaining rows.
                    Dim st As New StackTrace()
                    Dim f As New GL.Fehlermeldung(st, ex, False, "")
                    KeineTrigger = False
                    Return
                End Try
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New GL.Fehlermeldung(st, ex, False, "")
                KeineTrigger = False
                Return
            Finally
            End Try
            ' Ends the write pass after the closing row, so rows below the counted run are left
            ' alone.
            If Row.Cells("ADR").Value = NummerMeVorher Then
                Exit For
            End If

        Next

        KeineTrigger = False
    End Sub

    ''' <summary>
    ''' Writes records in which every row after the first gets ERG computed from its WE1, WE2 and
    ''' WE3 and those of the row above.
    ''' </summary>
    Private Sub L_OK_52()

        Dim N4 As String 'Rechenweg
        Dim AdrNummer As String
        Dim NummerMeVorher As String
        Dim ZeilenZaehler As Integer
        Dim N5, N10, N11, N12, N13, N14 As Decimal
        N5 = 0
        Dim N15, N18 As Decimal


        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow

        ZeilenZaehler = 0
        ' READ
        For Each Row In FOEIN.Rows

            ' The first row is always counted. A later row ends the run when its WE1 is empty or
            ' "0,000".
            If ZeilenZaehler > 0 Then
                If Row.Cells("WE1").Value = "" Or Row.Cells("WE1").Value = "0,000" Then
                    Exit For
                End If
            End If

            If ZeilenZaehler = 0 Then
                AdrNummer = Row.Cells("ADR").Value
            End If
            NummerMeVorher = Row.Cells("ADR").Value
            ZeilenZaehler += 1

        Next

        N18 = 0
        ZeilenZaehler = 0

        KeineTrigger = True

        For Each Row In FOEIN.Rows

            L_ME_LOE(Row.Cells("ADR").Value, Row.Cells("ADR").Value)

            'INPUT
            If Row.Activated = False Then
                Row.Activated = True
            Else
                Row.Activated = False
            End If

            Dim nRow As DataRow = dtKABMED.NewRow()

            Try

                nRow("FIRMA") = PR_FIRMA
                nRow("PROJEKT") = PROJEKT_NR
                nRow("BLATT") = BLATT.Value
                nRow("ADRESSE") = Row.Cells("ADR").Value
                nRow("KTR") = KABME310_KTR
                nRow("OZ") = KABME310_OZ_
                nRow("MKZ") = 3
                nRow("FORMEL") = 52
                If tscb_KTR.Text <> "" Then
                    Try
                        Dim KTR() As String = tscb_KTR.Text.Split("·")
                        nRow("KTR") = iBSStr(KTR(0)).Trim
                    Catch ex As Exception

                    End Try

                End If
                ' The first row only sets the starting values, so its ERG stays 0. Unlike L_OK_25,
                ' cells go through iBSDec with no empty check, and WERT4 and WERT5 are fixed at 0.
                If ZeilenZaehler = 0 Then
                    ZeilenZaehler += 1
                    N10 = iBSDec(Row.Cells("WE1").Value)
                    N12 = iBSDec(Row.Cells("WE2").Value)
                    N13 = iBSDec(Row.Cells("WE3").Value)
                    N5 = 0
                    nRow("WERT1") = N10
                    nRow("WERT2") = N12
                    nRow("WERT3") = N13
                    nRow("WERT4") = 0
                    nRow("WERT5") = 0
                Else
                    N11 = iBSDec(Row.Cells("WE1").Value)
                    N14 = iBSDec(Row.Cells("WE2").Value)
                    N15 = iBSDec(Row.Cells("WE3").Value)
                    ' When WE3 is zero in both rows, the result is (WE1 - previous WE1) *
                    ' (previous WE2 + WE2) / 2; otherwise both WE3 values join the sum. Example:
                    ' previous WE1 0, WE2 3, WE3 0 and current WE1 2, WE2 5, WE3 0 give 2 * 8 / 2
                    ' = 8, and with WE3 1 in both rows the result is 2 * 10 / 2 = 10. Rounding
                    ' uses KABME310_NAK decimals, with halves rounded away from zero.
                    If N13 = 0 And N15 = 0 Then
                        N5 = Math.Round(((N11 - N10) * (N12 + N14) / 2), KABME310_NAK, MidpointRounding.AwayFromZero)
                        N4 = "(" & N11.ToString("####0.00") & "-" & N10.ToString("####0.00") & ")" & "*" & "(" & N12.ToString("####0.00") & "+" & N14.ToString("####0.00") & ")" & "/2"
                    Else
                        N5 = Math.Round(((N11 - N10) * (N12 + N13 + N14 + N15) / 2), KABME310_NAK, MidpointRounding.AwayFromZero)
                        N4 = "(" & N11.ToString("####0.00") & "-" & N10.ToString("####0.00") & ")" & "*" & "(" & N12.ToString("####0.00") & "+" & N13.ToString("####0.00") & "+" & N14.ToString("####0.00") & "+" & N15.ToString("####0.00") & ")" & "/2"
                    End If
                    ' N18 adds up the rounded results. The current values then become the
                    ' "previous row" for the next pass.
                    N18 = N18 + N5
                    nRow("WERT1") = N11
                    nRow("WERT2") = N14
                    nRow("WERT3") = N15
                    nRow("WERT4") = 0
                    nRow("WERT5") = 0
                    N10 = N11
                    N12 = N14
                    N13 = N15
                End If

                ' The closing row carries KZ "Z" and the total in ZSU, alongside its own ERG.
                If Row.Cells("ADR").Value = NummerMeVorher Then
                    KABME310_LAD = NummerMeVorher
                    nRow("KZ") = "Z"
                    nRow("ZSU") = N18

                    If iBSDec(FAKTOR.Value) < 0 Then
                        nRow("FAKTOR") = iBSDec(FAKTOR.Value) * (-1)
                        nRow("VZ") = "-"
                    Else
                        nRow("FAKTOR") = iBSDec(FAKTOR.Value)
                    End If
                    nRow("KOMMENTAR") = KOM_9.Value
                End If

                nRow("ERG") = N5

                ' A form KZ of "H" overrides KZ on every record, including the "Z" of the closing
                ' row.
                If KZ.Value = "H" Then
                    nRow("KZ") = KZ.Value
                End If

                nRow("DATUM") = DateTime.Today()
                nRow("ERFASSER") = AppVar.BENUTZER

                dtKABMED.Rows.Add(nRow)
                Try
                    daKABMED.Update(dtKABMED)
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim f As New GL.Fehlermeldung(st, ex, False, "")
                    KeineTrigger = False
                    Return
                End Try
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New GL.Fehlermeldung(st, ex, False, "")
                KeineTrigger = False
                Return
            Finally
            End Try
            If Row.Cells("ADR").Value = NummerMeVorher Then
                Exit For
            End If

        Next

        KeineTrigger = False
    End Sub

    ''' <summary>
    ''' Writes records in which every row after the first gets ERG from the WE1 step times the mean
    ''' of both rows' WE2 and the mean of both rows' WE3 and WE4.
    ''' </summary>
    Private Sub L_OK_54()

        Dim AdrNummer As String
        Dim NummerMeVorher As String
        Dim ZeilenZaehler As Integer
        Dim N15, N17, N18 As Decimal
        Dim N6, N10, N11, N12, N13, N14 As Decimal
        N6 = 0
        Dim N20 As Decimal

        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow

        ZeilenZaehler = 0
        ' READ
        For Each Row In FOEIN.Rows

            ' After the first row, the run ends only when WE2 and WE3 are both empty or "0,000"; a
            ' row with either one set still counts.
            If ZeilenZaehler > 0 Then
                If (Row.Cells("WE2").Value = "" Or Row.Cells("WE2").Value = "0,000") And (Row.Cells("WE3").Value = "" Or Row.Cells("WE3").Value = "0,000") Then
                    Exit For
                End If
            End If

            If ZeilenZaehler = 0 Then
                AdrNummer = Row.Cells("ADR").Value
            End If
            NummerMeVorher = Row.Cells("ADR").Value
            ZeilenZaehler += 1

        Next

        N20 = 0
        ZeilenZaehler = 0
        KeineTrigger = True

        For Each Row In FOEIN.Rows

            L_ME_LOE(Row.Cells("ADR").Value, Row.Cells("ADR").Value)

            'INPUT
            If Row.Activated = False Then
                Row.Activated = True
            Else
                Row.Activated = False
            End If


            Dim nRow As DataRow = dtKABMED.NewRow()

            Try

                nRow("FIRMA") = PR_FIRMA
                nRow("PROJEKT") = PROJEKT_NR
                nRow("BLATT") = BLATT.Value
                nRow("ADRESSE") = Row.Cells("ADR").Value
                nRow("KTR") = KABME310_KTR
                nRow("OZ") = KABME310_OZ_
                nRow("MKZ") = 3
                nRow("FORMEL") = 54
                If tscb_KTR.Text <> "" Then
                    Try
                        Dim KTR() As String = tscb_KTR.Text.Split("·")
                        nRow("KTR") = iBSStr(KTR(0)).Trim
                    Catch ex As Exception

                    End Try

                End If
                ' The first row only sets the starting values N10, N12, N13 and N14, so its ERG
                ' stays 0.
                If ZeilenZaehler = 0 Then
                    ZeilenZaehler += 1
                    N10 = iBSDec(Row.Cells("WE1").Value)
                    N12 = iBSDec(Row.Cells("WE2").Value)
                    N13 = iBSDec(Row.Cells("WE3").Value)
                    N14 = iBSDec(Row.Cells("WE4").Value)
                    N6 = 0
                    nRow("WERT1") = N10
                    nRow("WERT2") = N12
                    nRow("WERT3") = N13
                    nRow("WERT4") = N14
                    nRow("WERT5") = 0
                Else
                    N11 = iBSDec(Row.Cells("WE1").Value)
                    N15 = iBSDec(Row.Cells("WE2").Value)
                    N17 = iBSDec(Row.Cells("WE3").Value)
                    N18 = iBSDec(Row.Cells("WE4").Value)
                    ' Example: WE1 goes from 0 to 2, WE2 from 3 to 5, and all WE3 and WE4 are 2,
                    ' giving 2 * 8 / 2 * 8 / 4 = 16, rounded to KABME310_NAK decimals with halves
                    ' away from zero.
                    N6 = Math.Round(((N11 - N10) * (N15 + N12) / 2 * (N17 + N14 + N13 + N18) / 4), KABME310_NAK, MidpointRounding.AwayFromZero)
                    N20 = N20 + N6
                    nRow("WERT1") = N11
                    nRow("WERT2") = N15
                    nRow("WERT3") = N17
                    nRow("WERT4") = N18
                    nRow("WERT5") = 0
                    N10 = N11
                    N12 = N15
                    N13 = N17
                    N14 = N18
                End If

                ' The closing row stores the total N20 in ZSU with KZ "Z". Unlike L_OK_52, no "H"
                ' override follows, so "Z" stays.
                If Row.Cells("ADR").Value = NummerMeVorher Then
                    KABME310_LAD = NummerMeVorher
                    nRow("KZ") = "Z"
                    nRow("ZSU") = N20
                    If iBSDec(FAKTOR.Value) < 0 Then
                        nRow("FAKTOR") = iBSDec(FAKTOR.Value) * (-1)
                        nRow("VZ") = "-"
                    Else
                        nRow("FAKTOR") = iBSDec(FAKTOR.Value)
                    End If
                    nRow("KOMMENTAR") = KOM_9.Value
                End If

                nRow("ERG") = N6

                nRow("DATUM") = DateTime.Today()
                nRow("ERFASSER") = AppVar.BENUTZER

                dtKABMED.Rows.Add(nRow)
                Try
                    daKABMED.Update(dtKABMED)
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim f As New GL.Fehlermeldung(st, ex, False, "")
                    KeineTrigger = False
                    Return
                End Try
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New GL.Fehlermeldung(st, ex, False, "")
                KeineTrigger = False
                Return
            Finally
            End Try
            ' Same stop rule as in the other routines: the write pass ends at the first row whose
            ' ADR matches the end of the counted run.
            If Row.Cells("ADR").Value = NummerMeVorher Then
                Exit For
            End If


        Next

        KeineTrigger = False
    End Sub


End Class
