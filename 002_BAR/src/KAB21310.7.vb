' Turns the filled rows of the FOEIN grid into new KABMED records, splits long term strings into
' up to six pieces, and deletes the KABMED records of selected grid rows after a confirmation
' dialog. L_OK_56 builds one DataRow per grid row in dtKABMED and saves each through
' daKABMED.Update at once, holding KeineTrigger True meanwhile. L_ME_SPLIT writes its result into
' the shared ttab array, which the caller reads afterwards. L_LOESCHEN talks to the user through
' ASKText, BAR_Subs.ASK and DollarStatus, and runs ODBC DELETEs on cnnPGMKAIBS before removing
' grid rows.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub L_OK_56()

        Dim _alt_adr As String = ""
        Dim _akt_adr As String = ""
        Dim _adr_che As Integer = 0
        Dim BStr As String = ""
        Dim LStr As String = ""
        Dim VDAT As String = ""
        Dim TERM As String = ""
        Dim LSNr As String = ""

        ' The scan stops at the first row whose WE1 is Nothing or unreadable, so _alt_adr ends as
        ' the first row's ADR and _akt_adr as the ADR of the last row before the stop.
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In FOEIN.Rows
            Try
                If row.Cells("WE1").Value = Nothing Then
                    Exit For
                End If
            Catch ex As Exception
                Exit For
            End Try

            If _adr_che = 0 Then
                _alt_adr = row.Cells("ADR").Value
            End If
            _akt_adr = row.Cells("ADR").Value
            _adr_che = _adr_che + 1
        Next

        ' KeineTrigger stays True while records are written and is set back to False on every
        ' exit, including both error exits.
        KeineTrigger = True

        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In FOEIN.Rows


            L_ME_LOE(row.Cells("ADR").Value, row.Cells("ADR").Value)
            If row.Activated Then
                row.Activated = False
            Else
                row.Activated = True
            End If
            Dim newRow As DataRow = dtKABMED.NewRow()

            Try
                newRow("FIRMA") = PR_FIRMA
                newRow("PROJEKT") = PROJEKT_NR
                newRow("BLATT") = BLATT.Value
                newRow("ADRESSE") = row.Cells("ADR").Value
                newRow("KTR") = KABME310_KTR
                newRow("OZ") = KABME310_OZ_
                newRow("MKZ") = 3
                newRow("FORMEL") = 91

                ' A non-empty tscb_KTR overrides KABME310_KTR with the text before the first '·',
                ' trimmed, e.g. "4711 · Text" gives "4711"; a failing split is ignored.
                If tscb_KTR.Text = "" Then
                Else
                    Try
                        Dim arr() As String
                        arr = tscb_KTR.Text.Split("·"c)
                        newRow("KTR") = iBSStr(arr(0)).Trim
                    Catch ex As Exception
                    End Try
                End If
                newRow("RZ1") = ""
                newRow("RZ2") = ""
                newRow("RZ3") = ""
                newRow("RZ4") = ""
                newRow("RZ5") = ""

                If row.Cells("ADR").Value = _alt_adr Then
                    If iBSDec(FAKTOR.Value) < 0 Then
                        newRow("FAKTOR") = iBSDec(FAKTOR.Value) * (-1)
                        newRow("VZ") = "-"
                    Else
                        newRow("FAKTOR") = iBSDec(FAKTOR.Value)
                    End If
                    newRow("KZ") = KZ.Value
                    newRow("KOMMENTAR") = KOM_9.Value
                End If


                'erster Block WE's
                BStr = iBSDec(row.Cells("WE2").Value).ToString("###,###,##0.000")
                LStr = iBSStr(row.Cells("WE1").Value).Trim
                VDAT = iBSDate(row.Cells("WE3").Value)
                LSNr = iBSStr(row.Cells("WE4").Value).Trim
                newRow("KZ") = KZ.Value
                ' TERM reads quantity=[LS-Nr.:number/Vom:date]suffix, with WE2 formatted to three
                ' decimals and group separators, e.g. 1234.5 as 1,234.500 in a culture with comma
                ' groups.
                TERM = BStr & "=" & "[" & "LS-Nr.:" & LStr & "/" & "Vom:" & VDAT & "]" & LSNr

                ' Only the first 37 characters are kept; with quantity 1,234.500 the quantity and
                ' "=[LS-Nr.:" already take 18, so long numbers or dates lose the tail.
                If TERM.Length > 37 Then
                    newRow("TERM") = TERM.Substring(0, 37)
                Else
                    newRow("TERM") = TERM
                End If
                KABME310_LAD = _akt_adr

                newRow("KZ") = KZ.Value
                ' A negative FAKTOR is stored as its absolute value with VZ "-": -2.5 gives FAKTOR
                ' 2.5 and VZ "-", while 2.5 leaves VZ unset.
                If iBSDec(FAKTOR.Value) < 0 Then
                    newRow("FAKTOR") = iBSDec(FAKTOR.Value) * (-1)
                    newRow("VZ") = "-"
                Else
                    newRow("FAKTOR") = iBSDec(FAKTOR.Value)
                End If
                newRow("KOMMENTAR") = KOM_9.Value
                newRow("ERG") = iBSDec(row.Cells("ERG").Value)

                newRow("DATUM") = Date.Today
                newRow("ERFASSER") = AppVar.BENUTZER
                ' Each record is saved right after it is added, so records saved before a failing
                ' Update stay in the database while the method ends at the failure.
                dtKABMED.Rows.Add(newRow)
                Try
                    daKABMED.Update(dtKABMED)

                Catch ex As Exception
                    Dim _F As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                    KeineTrigger = False
                    Exit Sub
                End Try
            Catch ex As Exception
                Dim _F As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                KeineTrigger = False
                Exit Sub
            Finally

            End Try

            ' Writing ends after the row carrying the last address of the first pass, so rows
            ' below it are skipped; with duplicate ADR values it ends at the first row with that
            ' address.
            If row.Cells("ADR").Value = _akt_adr Then
                Exit For
            End If

        Next

        KeineTrigger = False

    End Sub

    ''' <summary>
    ''' All six ttab slots are cleared first and then filled in order; a term shorter than 39
    ''' characters goes whole into ttab(0).
    ''' </summary>
    Public Sub L_ME_SPLIT(ByVal _term As String)

        ttab(0) = ""
        ttab(1) = ""
        ttab(2) = ""
        ttab(3) = ""
        ttab(4) = ""
        ttab(5) = ""

        If _term.Length < 39 Then
            ttab(0) = _term
        Else

            Dim _len As Integer = _term.Length
            Dim _tz As String = ""

            Dim _ix As Integer = 0
            Dim _ix1 As Integer

            Do
                ' Each pass scans backwards from index 38 to 1 for one of + - * / ^ ( ) as a break
                ' point; index 0 is never checked.
                Do While _term.Length > 38
                    _ix1 = 38
                    Do
                        _tz = _term.Substring(_ix1, 1)
                        If _tz = "+" Or _tz = "-" Or _tz = "*" Or _tz = "/" Or _tz = "^" Or _tz = "(" Or _tz = ")" Then
                            ' The cut includes the operator: a 50-character term with "+" at index
                            ' 30 gives a 31-character piece in the first empty slot and a
                            ' 19-character remainder.
                            _ix1 = _ix1 + 1
                            If ttab(0) = "" Then
                                ttab(0) = _term.Substring(0, _ix1)
                                _term = _term.Substring(_ix1, _len - _ix1)
                            Else
                                If ttab(1) = "" Then
                                    ttab(1) = _term.Substring(0, _ix1)
                                    _term = _term.Substring(_ix1, _len - _ix1)
                                Else
                                    If ttab(2) = "" Then
                                        ttab(2) = _term.Substring(0, _ix1)
                                        _term = _term.Substring(_ix1, _len - _ix1)
                                    Else
                                        If ttab(3) = "" Then
                                            ttab(3) = _term.Substring(0, _ix1)
                                            _term = _term.Substring(_ix1, _len - _ix1)
                                        Else
                                            If ttab(4) = "" Then
                                                ttab(4) = _term.Substring(0, _ix1)
                                                _term = _term.Substring(_ix1, _len - _ix1)
                                            Else
                                                ttab(5) = _term.Substring(0, _ix1)
                                                _term = _term.Substring(_ix1, _len - _ix1)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            GoTo L2
                        Else
                            _ix1 = _ix1 - 1
                        End If
                    Loop Until _ix1 < 1
                    ' With no operator found nothing is cut, and the outer loop repeats on the
                    ' unchanged term until _ix passes 5.
                    Exit Do
                Loop
L2:
                ' A remainder under 38 characters ends the splitting; one of exactly 38 is never
                ' cut, because the inner loop needs more than 38, so the loop just counts _ix up.
                ' _len is refreshed here because the cuts rely on it matching _term's length.
                If _term.Length < 38 Then
                    Exit Do
                Else
                    _len = _term.Length
                    _ix = _ix + 1
                End If

            Loop Until _ix > 5

            ' The remainder goes into the first empty slot, or into ttab(5) once five are used; in
            ' the 50-character example it lands in ttab(1).
            If ttab(0) = "" Then
                ttab(0) = _term
            ElseIf ttab(1) = "" Then
                ttab(1) = _term
            ElseIf ttab(2) = "" Then
                ttab(2) = _term
            ElseIf ttab(3) = "" Then
                ttab(3) = _term
            ElseIf ttab(4) = "" Then
                ttab(4) = _term
            Else
                ttab(5) = _term
            End If
        End If

    End Sub

    ''' <summary>
    ''' Marks the selected rows red, asks for confirmation, then deletes each selected address's
    ''' KABMED records for PR_FIRMA and PROJEKT_NR.
    ''' </summary>
    Public Sub L_LOESCHEN()


        ASKText = ""
        Dim _anz As Integer = 0

        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In FOEIN.Rows
            If row.Selected Then
                _anz = _anz + 1
                row.Appearance.BackColor = Color.Red
            End If
        Next
        Dim yy As String = ""

        If _anz = 0 Then
            Exit Sub
        ElseIf _anz = 1 Then
            yy = "Soll die markierte Zeile gelöscht werden?"
        Else
            yy = "Sollen die '" & _anz & "' markierten Zeilen gelöscht werden?"
        End If

        ASKText = ""
        ' ASKText is built from keyed items: T0 to T5 hold text lines, B0 to B5 button captions
        ' and BI a one-character code; unused keys are set empty.
        PutItemID(ASKText, "T0", yy)
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Nein")
        PutItemID(ASKText, "B1", "OK")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")

        ' DollarStatus is reset before BAR_Subs.ASK so the value read afterwards comes from this
        ' dialog.
        DollarStatus = 0
        BAR_Subs.ASK()

        ' Status 1 is treated as declining: the rows are deselected, recoloured with AKT_ZEILE_H,
        ' and nothing is deleted.
        If DollarStatus = 1 Then

            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In FOEIN.Rows
                If row.Selected Then
                    row.Selected = False
                    row.Appearance.BackColor = AKT_ZEILE_H
                End If
            Next


            Exit Sub

        End If

        Dim _ADR As String = ""

        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In FOEIN.Rows
            If row.Selected Then
                _ADR = iBSStr(row.Cells("ADR").Value).Trim
                Dim command As New OdbcCommand()
                Try

                    command.Connection = cnnPGMKAIBS
                    command.Parameters.Clear()

                    ' ODBC binds ? placeholders by position, so parameters must be added in the
                    ' order FIRMA, PROJEKT, ADRESSE; every KABMED record of that address in the
                    ' project is removed.
                    command.CommandText =
                        "DELETE FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                    command.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    command.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    command.Parameters.Add("ADRESSE", OdbcType.Char).Value = _ADR
                    command.CommandType = CommandType.Text
                    command.ExecuteNonQuery()

                Catch ex As Exception

                    ' A failed delete shows a one-button message with BI "F" and processing goes
                    ' on with the next selected row.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Löschen der Zeile '" & _ADR & "' fehlgeschlagen !")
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
                    BAR_Subs.ASK()

                Finally
                    If Not command Is Nothing Then command.Dispose()
                End Try
                ' Runs after the Try block, so the grid row is removed whether or not the database
                ' delete succeeded.
                row.Delete()
            End If
        Next
    End Sub


End Class
