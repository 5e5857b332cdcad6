' Transfers the rows of the FOEIN grid into dtKABMED, saving one record per grid row as part of
' the KAB21310 form. A first pass finds the address of the first row and of the last row of the
' leading block whose WE1 is filled; these two addresses later decide which record gets the
' comment and which gets the closing "=" mark. The second pass builds each record from form-level
' values (company, project, sheet, KTR, OZ, formula) and from the row's factor, up to five values
' and result, then writes it through daKABMED at once. KeineTrigger is held True during the
' transfer and is cleared on a normal finish and after a caught error. Processing stops after the
' row whose address equals LetzteAdresse.
Imports System.Data.Odbc
Imports GL


Partial Friend Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_OK_23()

        Dim Adresse_erste_Zeile As String = ""
        ' Address of the last row of the leading filled block; its record later gets RZ5 "=" and
        ' the form's KZ.
        Dim Adresse_ME_Nr1 As String = ""
        Dim Adresse_Index As Integer = 0
        Dim Textbreite As Integer = 0
        ' Running total of ERG over the rows processed in the second pass.
        Dim GesummePositionen As Decimal = 0

        ' The scan stops at the first row after row 0 whose WE1 is empty or "0,000"; row 0 is
        ' always counted. With WE1 values "2,5", "1,0", "", the block is rows 0 and 1, so
        ' Adresse_ME_Nr1 is the ADR of row 1.
        For Each Row In FOEIN.Rows

            If Adresse_Index > 0 Then

                If Row.Cells("WE1").Value = "" Or
                    Row.Cells("WE1").Value = "0,000" Then
                    Exit For
                End If
            End If

            If Adresse_Index = 0 Then
                Adresse_erste_Zeile = Row.Cells("ADR").Value
            End If

            Adresse_ME_Nr1 = Row.Cells("ADR").Value
            Adresse_Index += 1

        Next

        ' Held True while grid cells are edited and records are saved below.
        KeineTrigger = True

        For Each Row In FOEIN.Rows

            ' Called once per row, with the row's ADR as both arguments, before that row's record
            ' is built.
            Call L_ME_LOE(Row.Cells("ADR").Value, Row.Cells("ADR").Value)

            ' Flips the row's activation state on every pass.
            If Not Row.Activated Then
                Row.Activated = True
            Else
                Row.Activated = False
            End If

            Dim Zähler As Integer
            Dim NewRow_KAB22 As DataRow = dtKABMED.NewRow
            Try
                Try
                    NewRow_KAB22("FIRMA") = PR_FIRMA
                    NewRow_KAB22("PROJEKT") = PROJEKT_NR
                    NewRow_KAB22("BLATT") = BLATT.Value
                    NewRow_KAB22("ADRESSE") = Row.Cells("ADR").Value
                    NewRow_KAB22("KTR") = KABME310_KTR
                    NewRow_KAB22("OZ") = KABME310_OZ_
                    NewRow_KAB22("MKZ") = 3
                    NewRow_KAB22("FORMEL") = KABME310_FNR
                    ' Wenn Vergabeeinheit geändert dann Übernahme in KTR
                    If tscb_KTR.Text <> "" Then
                        Try
                            Dim KTM() As String = tscb_KTR.Text.Split("·")
                            NewRow_KAB22("KTR") = GL.iBSStr(KTM(0)).Trim
                        Catch ex As Exception
                        End Try
                    End If
                    NewRow_KAB22("KZ") = ""
                    ' The factor is stored as a magnitude with its sign in VZ: FAK -2,5 gives
                    ' FAKTOR 2,5 and VZ "-". A non-negative factor leaves VZ unset.
                    If GL.iBSDec(Row.Cells("FAK").Value) < 0 Then
                        NewRow_KAB22("FAKTOR") = GL.iBSDec(Row.Cells("FAK").Value) * -1
                        NewRow_KAB22("VZ") = "-"
                    Else
                        NewRow_KAB22("FAKTOR") = GL.iBSDec(Row.Cells("FAK").Value)
                    End If
                    NewRow_KAB22("RZ1") = ""
                    NewRow_KAB22("RZ2") = ""
                    NewRow_KAB22("RZ3") = ""
                    NewRow_KAB22("RZ4") = ""
                    NewRow_KAB22("RZ5") = ""
                    Zähler = 0
                    ' Only an empty WE1 gives DBNull; "0,000" is stored as 0 here, unlike WE3 to
                    ' WE5.
                    If Row.Cells("WE1").Value = "" Then
                        NewRow_KAB22("WERT1") = DBNull.Value
                    Else
                        NewRow_KAB22("WERT1") = GL.iBSDec(Row.Cells("WE1").Value)
                        ' Because of Exit While, this runs at most once and acts as an If. It
                        ' fires when the text holds a digit, an uppercase letter and a digit in a
                        ' row; the first pattern already covers the longer ones. Values of length
                        ' 3 to 5 are left-padded with zeros to six characters, e.g. "1A2" becomes
                        ' "0001A2". The padded text is written back to the grid cell as well as to
                        ' ADR1. Longer matching values are copied unchanged.
                        While Row.Cells("WE1").Value Like "*#[A-Z]#*" = True Or
                            Row.Cells("WE1").Value Like "*##[A-Z]#*" = True Or
                            Row.Cells("WE1").Value Like "*###[A-Z]#*" = True Or
                            Row.Cells("WE1").Value Like "*####[A-Z]#*" = True
                            Zähler = Row.Cells("WE1").Value.Length
                            If Zähler = 3 Then Row.Cells("WE1").Value = "000" & Row.Cells("WE1").Value
                            If Zähler = 4 Then Row.Cells("WE1").Value = "00" & Row.Cells("WE1").Value
                            If Zähler = 5 Then Row.Cells("WE1").Value = "0" & Row.Cells("WE1").Value
                            NewRow_KAB22("ADR1") = Row.Cells("WE1").Value
                            Exit While
                        End While
                    End If
                    If Row.Cells("WE2").Value = "" Then
                        NewRow_KAB22("WERT2") = DBNull.Value
                    Else
                        NewRow_KAB22("WERT2") = GL.iBSDec(Row.Cells("WE2").Value)
                        ' Same digit-letter-digit check and zero padding as for WE1, filling ADR2.
                        While Row.Cells("WE2").Value Like "*#[A-Z]#*" = True Or
                            Row.Cells("WE2").Value Like "*##[A-Z]#*" = True Or
                            Row.Cells("WE2").Value Like "*###[A-Z]#*" = True Or
                            Row.Cells("WE2").Value Like "*####[A-Z]#*" = True
                            Zähler = Row.Cells("WE2").Value.Length
                            If Zähler = 3 Then Row.Cells("WE2").Value = "000" & Row.Cells("WE2").Value
                            If Zähler = 4 Then Row.Cells("WE2").Value = "00" & Row.Cells("WE2").Value
                            If Zähler = 5 Then Row.Cells("WE2").Value = "0" & Row.Cells("WE2").Value
                            NewRow_KAB22("ADR2") = Row.Cells("WE2").Value
                            Exit While
                        End While
                    End If
                    ' From WE3 on, a value that converts to zero is stored as DBNull, like an
                    ' empty one.
                    If Row.Cells("WE3").Value = "" Or GL.iBSDec(Row.Cells("WE3").Value) = 0 Then
                        NewRow_KAB22("WERT3") = DBNull.Value
                    Else
                        NewRow_KAB22("WERT3") = GL.iBSDec(Row.Cells("WE3").Value)
                        While Row.Cells("WE3").Value Like "*#[A-Z]#*" = True Or
                            Row.Cells("WE3").Value Like "*##[A-Z]#*" = True Or
                            Row.Cells("WE3").Value Like "*###[A-Z]#*" = True Or
                            Row.Cells("WE3").Value Like "*####[A-Z]#*" = True
                            Zähler = Row.Cells("WE3").Value.Length
                            If Zähler = 3 Then Row.Cells("WE3").Value = "000" & Row.Cells("WE3").Value
                            If Zähler = 4 Then Row.Cells("WE3").Value = "00" & Row.Cells("WE3").Value
                            If Zähler = 5 Then Row.Cells("WE3").Value = "0" & Row.Cells("WE3").Value
                            NewRow_KAB22("ADR3") = Row.Cells("WE3").Value
                            Exit While
                        End While
                    End If
                    ' Same handling as WE3, for WERT4 and ADR4.
                    If Row.Cells("WE4").Value = "" Or GL.iBSDec(Row.Cells("WE4").Value) = 0 Then
                        NewRow_KAB22("WERT4") = DBNull.Value
                    Else
                        NewRow_KAB22("WERT4") = GL.iBSDec(Row.Cells("WE4").Value)
                        While Row.Cells("WE4").Value Like "*#[A-Z]#*" = True Or
                            Row.Cells("WE4").Value Like "*##[A-Z]#*" = True Or
                            Row.Cells("WE4").Value Like "*###[A-Z]#*" = True Or
                            Row.Cells("WE4").Value Like "*####[A-Z]#*" = True
                            Zähler = Row.Cells("WE4").Value.Length
                            If Zähler = 3 Then Row.Cells("WE4").Value = "000" & Row.Cells("WE4").Value
                            If Zähler = 4 Then Row.Cells("WE4").Value = "00" & Row.Cells("WE4").Value
                            If Zähler = 5 Then Row.Cells("WE4").Value = "0" & Row.Cells("WE4").Value
                            NewRow_KAB22("ADR4") = Row.Cells("WE4").Value
                            Exit While
                        End While
                    End If
                    ' Same handling as WE3, for WERT5 and ADR5.
                    If Row.Cells("WE5").Value = "" Or GL.iBSDec(Row.Cells("WE5").Value) = 0 Then
                        NewRow_KAB22("WERT5") = DBNull.Value
                    Else
                        NewRow_KAB22("WERT5") = GL.iBSDec(Row.Cells("WE5").Value)
                        While Row.Cells("WE5").Value Like "*#[A-Z]#*" = True Or
                            Row.Cells("WE5").Value Like "*##[A-Z]#*" = True Or
                            Row.Cells("WE5").Value Like "*###[A-Z]#*" = True Or
                            Row.Cells("WE5").Value Like "*####[A-Z]#*" = True
                            Zähler = Row.Cells("WE5").Value.Length
                            If Zähler = 3 Then Row.Cells("WE5").Value = "000" & Row.Cells("WE5").Value
                            If Zähler = 4 Then Row.Cells("WE5").Value = "00" & Row.Cells("WE5").Value
                            If Zähler = 5 Then Row.Cells("WE5").Value = "0" & Row.Cells("WE5").Value
                            NewRow_KAB22("ADR5") = Row.Cells("WE5").Value
                            Exit While
                        End While
                    End If

                    NewRow_KAB22("ERG") = GL.iBSDec(Row.Cells("ERG").Value)
                    GesummePositionen = GesummePositionen + GL.iBSDec(Row.Cells("ERG").Value)
                    ' Gleichheitszeichen nachlefen
                    If GL.iBSStr(Row.Cells("RZ5").Value).Trim = "=" Then
                        NewRow_KAB22("RZ5") = "="
                    Else
                        NewRow_KAB22("RZ5") = ""
                    End If

                    ' Clears all five RZ fields again, so the RZ5 chosen just above does not
                    ' survive; RZ5 is decided only by the two checks further down.
                    NewRow_KAB22("RZ1") = ""
                    NewRow_KAB22("RZ2") = ""
                    NewRow_KAB22("RZ3") = ""
                    NewRow_KAB22("RZ4") = ""
                    NewRow_KAB22("RZ5") = ""

                    ' Fassadenanteil nachtragen
                    If KZ.Value = "H" Then NewRow_KAB22("KZ") = KZ.Value

                    ' Matched by address value, so every row whose ADR equals the first row's
                    ' address gets KOM_9 as its comment.
                    If Row.Cells("ADR").Value = Adresse_erste_Zeile Then

                        NewRow_KAB22("KOMMENTAR") = KOM_9.Value
                    End If
                    ' The last row of the leading block closes the group with RZ5 "=" and takes KZ
                    ' whatever its value, not only when it is "H".
                    If Row.Cells("ADR").Value = Adresse_ME_Nr1 Then

                        NewRow_KAB22("RZ5") = "="

                        NewRow_KAB22("KZ") = KZ.Value
                        NewRow_KAB22("RZ1") = ""
                        NewRow_KAB22("RZ2") = ""
                        NewRow_KAB22("RZ3") = ""
                        NewRow_KAB22("RZ4") = ""

                    End If
                    ' Gleichheitszeichen auch in letzter Zeile setzen !!!!!
                    If GL.iBSStr(Row.Cells("RZ5").Value).Trim = "=" Then
                        NewRow_KAB22("RZ5") = "="
                    End If

                    ' FAKTOR and ERG are set again from the same cells as above, giving the same
                    ' values.
                    If GL.iBSDec(Row.Cells("FAK").Value) < 0 Then
                        NewRow_KAB22("FAKTOR") = GL.iBSDec(Row.Cells("FAK").Value) * -1
                        NewRow_KAB22("VZ") = "-"
                    Else
                        NewRow_KAB22("FAKTOR") = GL.iBSDec(Row.Cells("FAK").Value)
                    End If
                    'Ergebnisrichten
                    NewRow_KAB22("ERG") = GL.iBSDec(Row.Cells("ERG").Value)

                    NewRow_KAB22("DATUM") = CDate(System.DateTime.Today)
                    NewRow_KAB22("ERFASSER") = AppVar.BENUTZER
                    ' Each record is added and saved at once, with one daKABMED.Update per grid
                    ' row.
                    dtKABMED.Rows.Add(NewRow_KAB22)
                    Try
                        daKABMED.Update(dtKABMED)
                    Catch ex As Exception
                        ' On a failed save the error goes to Fehlermeldung, KeineTrigger is
                        ' cleared and the remaining grid rows are not processed.
                        Dim ST As New System.Diagnostics.StackTrace()
                        Dim meldung As New Fehlermeldung(ST, ex, False, "")
                        KeineTrigger = False
                        Exit Sub
                    End Try

                Catch ex As Exception
                    ' Any other error while filling the record is handled the same way as a failed
                    ' save.
                    Dim ST As New System.Diagnostics.StackTrace()
                    Dim meldung As New Fehlermeldung(ST, ex, False, "")
                    KeineTrigger = False
                    Exit Sub

                End Try
            Finally

            End Try

            ' Stops after the row whose ADR equals LetzteAdresse and keeps that address in
            ' KABME310_LAD. If no row matches, every grid row is transferred and KABME310_LAD is
            ' left unchanged.
            If Row.Cells("ADR").Value = LetzteAdresse Then
                KABME310_LAD = LetzteAdresse
                Exit For
            End If

        Next

        ' Cleared after a normal finish, as on the early returns.
        KeineTrigger = False

    End Sub
End Class
