' Writes a plain-text report of the step sums shown on this form and opens it in Notepad.
' L_ANZ_ST_ED first passes the global OZ and step values to KAS113_LSHIFT. It then pairs each of
' the first nine rows of BAR_Global.dtKABKOA_ALLE with the form's KAANZ_SU1 to KAANZ_SU9 fields,
' by position. After that it appends the total fields, closes the file and launches Notepad on it.
' Finally it puts BAR_Global.OZAktuell back to the value it had on entry.
Imports GL
Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '------------------------------------------
    'iAS-Variable 
    '------------------------------------------

    Public Sub L_ANZ_ST_ED()

        ' Keeps the current OZ so it can be restored at the end, whatever happens to the global
        ' during the calls below.
        Dim OZAB As String = BAR_Global.OZAktuell
        Dim eBez As String = ""

        ' G_DROZ is later printed in the report header, so it must be settled by this call before
        ' the header is written.
        KAS113_LSHIFT(BAR_Global.OZAktuell, BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1,
                      BAR_Global.G_OZPOS, BAR_Global.G_OZIND, BAR_Global.G_ST5, BAR_Global.G_ST4,
                      BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND, BAR_Global.G_DROZ)

        ' Each user gets their own file in TMPDIR, so two users running the report at once write
        ' to separate files.
        Dim ReportDatei As String = BAR_Global.TMPDIR & "\" & "220_Stufensumme_" & AppVar.BENUTZER & ".txt"
        ' CreateText replaces any earlier report of the same user rather than appending to it.
        Dim ViewFile As IO.StreamWriter = IO.File.CreateText(ReportDatei)

        ' Date.Now is rendered with the current culture's date format.
        ViewFile.Write("Stufensummen der Stufe " & "'" & BAR_Global.G_DROZ & "'" & ": " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)
        ' Only row indexes 0 to 8 produce output, so rows beyond the ninth are ignored. With fewer
        ' than nine rows, the surplus KAANZ_SU fields are simply not written.
        For i As Integer = 0 To BAR_Global.dtKABKOA_ALLE.Rows.Count - 1

            If i = 0 Then
                eBez = iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(i).Item("BEZ")).Trim
                ' Each branch pads or cuts the row's BEZ to exactly 15 characters so the colons
                ' line up. For example, "Kasse" gets 10 trailing spaces, while a 20-character name
                ' keeps only its first 15.
                If eBez.Length < 15 Then
                    While eBez.Length < 15
                        eBez += " "
                    End While
                End If
                If eBez.Length > 15 Then
                    eBez = eBez.Substring(0, 15)
                End If
                ' Only the first row also carries the KAANZ_ST1 value after the sum.
                ViewFile.Write(eBez + ": " + KAANZ_SU1.Text + "   " + KAANZ_ST1.Text + vbCrLf)
            ElseIf i = 1 Then
                eBez = iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(i).Item("BEZ")).Trim
                If eBez.Length < 15 Then
                    While eBez.Length < 15
                        eBez += " "
                    End While
                End If
                If eBez.Length > 15 Then
                    eBez = eBez.Substring(0, 15)
                End If
                ' Row index n is always paired with KAANZ_SU(n+1), so reordering the table's rows
                ' changes which label each sum gets.
                ViewFile.Write(eBez + ": " + KAANZ_SU2.Text + vbCrLf)
            ElseIf i = 2 Then
                eBez = iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(i).Item("BEZ")).Trim
                If eBez.Length < 15 Then
                    While eBez.Length < 15
                        eBez += " "
                    End While
                End If
                If eBez.Length > 15 Then
                    eBez = eBez.Substring(0, 15)
                End If
                ViewFile.Write(eBez + ": " + KAANZ_SU3.Text + vbCrLf)
            ElseIf i = 3 Then
                eBez = iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(i).Item("BEZ")).Trim
                If eBez.Length < 15 Then
                    While eBez.Length < 15
                        eBez += " "
                    End While
                End If
                If eBez.Length > 15 Then
                    eBez = eBez.Substring(0, 15)
                End If
                ViewFile.Write(eBez + ": " + KAANZ_SU4.Text + vbCrLf)
            ElseIf i = 4 Then
                eBez = iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(i).Item("BEZ")).Trim
                If eBez.Length < 15 Then
                    While eBez.Length < 15
                        eBez += " "
                    End While
                End If
                If eBez.Length > 15 Then
                    eBez = eBez.Substring(0, 15)
                End If
                ViewFile.Write(eBez + ": " + KAANZ_SU5.Text + vbCrLf)
            ElseIf i = 5 Then
                eBez = iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(i).Item("BEZ")).Trim
                If eBez.Length < 15 Then
                    While eBez.Length < 15
                        eBez += " "
                    End While
                End If
                If eBez.Length > 15 Then
                    eBez = eBez.Substring(0, 15)
                End If
                ViewFile.Write(eBez + ": " + KAANZ_SU6.Text + vbCrLf)
            ElseIf i = 6 Then
                eBez = iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(i).Item("BEZ")).Trim
                If eBez.Length < 15 Then
                    While eBez.Length < 15
                        eBez += " "
                    End While
                End If
                If eBez.Length > 15 Then
                    eBez = eBez.Substring(0, 15)
                End If
                ViewFile.Write(eBez + ": " + KAANZ_SU7.Text + vbCrLf)
            ElseIf i = 7 Then
                eBez = iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(i).Item("BEZ")).Trim
                If eBez.Length < 15 Then
                    While eBez.Length < 15
                        eBez += " "
                    End While
                End If
                If eBez.Length > 15 Then
                    eBez = eBez.Substring(0, 15)
                End If
                ViewFile.Write(eBez + ": " + KAANZ_SU8.Text + vbCrLf)
            ElseIf i = 8 Then
                eBez = iBSStr(BAR_Global.dtKABKOA_ALLE.Rows(i).Item("BEZ")).Trim
                If eBez.Length < 15 Then
                    While eBez.Length < 15
                        eBez += " "
                    End While
                End If
                If eBez.Length > 15 Then
                    eBez = eBez.Substring(0, 15)
                End If
                ViewFile.Write(eBez + ": " + KAANZ_SU9.Text + vbCrLf)
            End If

        Next

        ' Each fixed label is 15 characters wide, matching the padded row names above, so all
        ' colons share one column.
        ViewFile.Write(vbCrLf + "Gesamtsumme    : " + KAANZ_SUM.Text + vbCrLf + vbCrLf)
        ViewFile.Write("Mit EP         : " + KAANZ_MEP.Text + vbCrLf)
        ViewFile.Write("Ohne EP        : " + KAANZ_OEP.Text + vbCrLf)
        ViewFile.Write("Gesamt         : " + KAANZ_AOZ.Text + vbCrLf)
        ' The file must be closed before Notepad opens it, so that the buffered text is flushed to
        ' disk.
        ViewFile.Close()

        ' The process is started and left running; this method does not wait for Notepad to close.
        Process.Start("notepad.exe", ReportDatei)

        ' Callers see the OZ they had before the report was built.
        BAR_Global.OZAktuell = OZAB

    End Sub

End Class
