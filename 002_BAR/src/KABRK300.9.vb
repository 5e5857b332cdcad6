' Loads the client record for an ident from GLADRES into the form's AG_ fields, then lets a
' multi-line postal address from GLADPOST override the name and address fields. The first query
' supplies the name, either the street or the PO box, the country code, the postcode and the
' place. The second query is ordered by ZL and maps three to six address lines onto the name
' fields, the street and a last line that is split into LKZ, PLZ and ORT. Every problem is shown
' through ASK after PutItemID has assembled the message in ASKText. Both queries run on
' cnnPGMDBIBS through form-level adapters and tables, and the GLADPOST pass ends by clicking B_ERW
' unless it has already exited.
Imports System.Data.Odbc
Imports GL

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Fills the AG_ fields for the given ident, and an ident of 0 returns at once with nothing
    ''' changed. The method also stops early, after showing a message, when the GLADRES record is
    ''' missing, when the first GLADPOST line is blank, or when GLADPOST has exactly seven lines. A
    ''' failure in the first query returns silently, while errors in the GLADPOST part go to
    ''' Fehlermeldung.
    ''' </summary>
    Private Sub L_LESE_AD(ByVal _ident As Integer)

        'Liest die Auftraggeberdaten aus der Datenbank und trägt diese in die Masken ein.

        If _ident = 0 Then Exit Sub

        ' DollarStatus is set to -1 only in the not-found case, and it is reset to 0 right before
        ' every ASK call in this method.
        DollarStatus = 0

        'Abfrage, ob Adresse vorhanden ist!

        Dim cmdValidate As New OdbcCommand

        ' An Exit Sub inside this Try still runs the Finally, so the command is disposed on every
        ' way out of the block.
        Try
            With cmdValidate
                .Parameters.Clear()
                .Connection = cnnPGMDBIBS
                ' ODBC binds the ? placeholder by position, so the single Int parameter added next
                ' fills it whatever it is named.
                .CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                .Parameters.Add("IDENT", OdbcType.Int).Value = _ident
                .CommandType = CommandType.Text
            End With

            daGLADRES.SelectCommand = cmdValidate
            ' A fresh DataTable is created on each call, so Fill cannot pile rows from an earlier
            ' ident on top of this one. The table stays in the form field and is read again below,
            ' outside this Try.
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)

            If dtGLADRES.Rows.Count = 0 Then
                ' Datatable besitzt keine Tabellenwerte!
                DollarStatus = -1
                ' Only the name and address fields are cleared here. AG and AG_ANREDE keep
                ' whatever values they already had.
                AG_NAME1.Value = ""    ' Auftraggeber
                AG_NAME2.Value = ""    ' Auftraggeber
                AG_NAME3.Value = ""    ' Auftraggeber
                AG_NAME4.Value = ""    ' Auftraggeber
                AG_STR.Value = ""      ' Strasse Auftraggeber
                AG_LKZ.Value = ""      ' Landeskennzeichen Auftraggeber
                AG_PLZ.Value = ""      ' Plz-Ort Auftraggeber
                AG_ORT.Value = ""      ' Plz-Ort Auftraggeber

                ASKText = ""
                ' ASKText starts empty and each PutItemID call sets one keyed entry. T0 to T5 hold
                ' the message lines, B0 to B5 hold the button captions (only B0 is set, to OK),
                ' and BI picks the symbol. Every message later in this method follows the same
                ' pattern.
                PutItemID(ASKText, "T0", "Die Adresse ist nicht vorhanden!")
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
                PutItemID(ASKText, "BI", "E")          ' Fehlersymbol
                ' This overwrites the -1 set above before ASK runs.
                DollarStatus = 0
                Call ASK()
                Exit Sub
            End If

        Catch ex As Exception
            ' Any exception while querying returns without a message or a log entry and leaves the
            ' fields unchanged.
            Exit Sub
        Finally
            If cmdValidate IsNot Nothing Then cmdValidate.Dispose()
        End Try

        Dim strName As String = ""

        ' Both parts are compared after Trim. A VNAME that is blank or only spaces counts as
        ' missing, so NAME1 alone becomes the name.
        If iBSStr(dtGLADRES.Rows(0).Item("VNAME")).Trim = "" Then
            ' Bestehen nur aus Nachnamen
            strName = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
        Else
            ' For example, a 25-character VNAME and a 20-character NAME1 total 45, which is more
            ' than 40. The user is warned and only NAME1 is used.
            If (iBSStr(dtGLADRES.Rows(0).Item("VNAME")).Trim.Length + iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim.Length) > 40 Then
                ' Meldung, dass Vorname und Nachname zusammen > 40 Zeichen
                ' sind; es wird nur Name1 übernommen
                ASKText = ""
                PutItemID(ASKText, "T0", "Vor- und Nachname übersteigen '40' Stellen!")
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
                PutItemID(ASKText, "BI", "!")           ' Rufsymbol
                DollarStatus = 0
                Call ASK()
                strName = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
            Else
                ' For example, VNAME "Anna" and NAME1 "Muster" give "Anna Muster".
                strName = iBSStr(dtGLADRES.Rows(0).Item("VNAME")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
            End If
        End If

        ' AG takes IDENT from the row through iBSInt, and the value is compared with 1177 further
        ' down.
        AG.Value = iBSInt(dtGLADRES.Rows(0).Item("IDENT"))    ' Auftraggeber
        AG_ANREDE.Value = iBSStr(dtGLADRES.Rows(0).Item("ANREDE")).Trim
        AG_NAME1.Value = strName
        AG_NAME2.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim
        AG_NAME3.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim
        AG_NAME4.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim
        ' A non-blank PF switches all four address fields to the PO box set: the PO box text,
        ' PLZ_PF and ORT_PF. LKZ comes from the same column in both cases.
        If iBSStr(dtGLADRES.Rows(0).Item("PF")).Trim = "" Then
            AG_STR.Value = iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim      ' Strasse Auftraggeber
            AG_LKZ.Value = iBSStr(dtGLADRES.Rows(0).Item("LKZ")).Trim      ' Landeskennzeichen Auftraggeber
            AG_PLZ.Value = iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim  ' Postleitzahl
            AG_ORT.Value = iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim      ' Ort auf Rechnung!
        Else
            ' The street field becomes the text of tst_PF, a space, and the trimmed PF value.
            AG_STR.Value = tst_PF.Text & " " & iBSStr(dtGLADRES.Rows(0).Item("PF")).Trim      ' Postfach Auftraggeber
            AG_LKZ.Value = iBSStr(dtGLADRES.Rows(0).Item("LKZ")).Trim      ' Landeskennzeichen Auftraggeber
            AG_PLZ.Value = iBSStr(dtGLADRES.Rows(0).Item("PLZ_PF")).Trim   ' Postleitzahl Postfach
            AG_ORT.Value = iBSStr(dtGLADRES.Rows(0).Item("ORT_PF")).Trim   ' Ort auf Rechnung
        End If

        ' The empty Catch means any failure in this block, such as a row without a UST_ID column,
        ' leaves TEXT_01 unchanged and lets loading continue.
        Try
            'UST_ID
            If AppVar.BEZ_FIRMA.ToLower.IndexOf("valnolio") >= 0 Then
                ' TEXT_01 is filled only while it is blank, so a value already in it is kept. If
                ' both conditions hold for one record, the second finds TEXT_01 filled and does
                ' nothing.
                If iBSStr(dtGLADRES.Rows(0).Item("LKZ")).Trim <> "D" Then
                    'wenn Ausland UST_ID übernehmen
                    If iBSStr(TEXT_01.Value).Trim = "" Then TEXT_01.Value = iBSStr(dtGLADRES.Rows(0).Item("UST_ID")).Trim
                End If

                ' Ident 1177 gets its UST_ID even when LKZ is "D".
                If AG.Value = 1177 Then
                    'GL-Nummer 1177 vorbelegen mit USt-ID
                    If iBSStr(TEXT_01.Value).Trim = "" Then TEXT_01.Value = iBSStr(dtGLADRES.Rows(0).Item("UST_ID")).Trim
                End If
            End If

        Catch ex As Exception
            'Nichts tun!
        End Try


        ' L_ABWEICH counts the fields cut to 40 characters while lines are taken from GLADPOST.
        ' Any nonzero count triggers the summary message at the end.
        Dim L_ABWEICH As Integer = 0

        'Abfrage der Datenbank, ob weitere Auftraggeberdaten (Postanschrift)
        Dim cmdValidate2 As New OdbcCommand

        Try
            With cmdValidate2
                .Parameters.Clear()
                .Connection = cnnPGMDBIBS
                ' The ORDER BY ZL sort makes Rows(0) the first address line and the last row the
                ' place line that the branches below parse.
                .CommandText = "SELECT * FROM GLADPOST WHERE IDENT = ? ORDER BY ZL"
                .Parameters.Add("IDENT", OdbcType.Int).Value = _ident
                .CommandType = CommandType.Text
            End With

            daGLADPOST.SelectCommand = cmdValidate2
            dtGLADPOST = New DataTable
            ' If Fill returns no rows, the next check exits with the GLADRES values in place and
            ' B_ERW is not clicked. The Finally still disposes the command.
            daGLADPOST.Fill(dtGLADPOST)
            'abprüfen auf Existenz von Signifikanten in der Postanschrift
            ' bis zu 6 Postanschriftenzeilen sind zugelassen.
            If dtGLADPOST.Rows.Count = 0 Then Exit Sub
            ' wenn erste Zeile leer
            If iBSStr(dtGLADPOST.Rows(0).Item("TEXT")).Trim = "" Then
                ' A blank first line shows this warning and exits, leaving the GLADRES values in
                ' the fields.
                ASKText = ""
                PutItemID(ASKText, "T0", "Ungültige Postanschrift!")
                PutItemID(ASKText, "T1", "Die 1.Zeile der Postanschrift ist eine Leerzeile!")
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
                PutItemID(ASKText, "BI", "W")           ' Warnsymbol
                DollarStatus = 0
                Call ASK()
                Exit Sub
            End If

            ' For counts of three to six, the first count minus two lines fill NAME1 onward, the
            ' next-to-last line goes to AG_STR, and the last line is split into LKZ, PLZ and ORT.
            ' Name fields without a line are cleared. Counts of 1, 2 or more than 7 match no
            ' branch, so the GLADRES values stay and the code goes on to the truncation check and
            ' B_ERW.
            If dtGLADPOST.Rows.Count = 3 Then

                AG_NAME1.Value = iBSStr(dtGLADPOST.Rows(0).Item("TEXT")).Trim
                ' Each line is trimmed and then cut to its first 40 characters. A 47-character
                ' line keeps 40 of them and adds 1 to L_ABWEICH.
                If AG_NAME1.TextLength > 40 Then
                    AG_NAME1.Value = AG_NAME1.Value.Substring(0, 40)
                    L_ABWEICH += 1
                End If

                AG_NAME2.Value = ""
                AG_NAME3.Value = ""
                AG_NAME4.Value = ""
                AG_STR.Value = iBSStr(dtGLADPOST.Rows(1).Item("TEXT")).Trim
                If AG_STR.TextLength > 40 Then
                    AG_STR.Value = AG_STR.Value.Substring(0, 40)
                    L_ABWEICH += 1
                End If

                ' Split(" ") breaks at every single space, so a double space produces an empty
                ' part and changes the part count that picks the branch below.
                Dim strWert() = iBSStr(dtGLADPOST.Rows(2).Item("TEXT")).Trim.Split(" ")
                ' With three parts, such as "D 12345 Musterstadt", LKZ becomes the first character
                ' of the first part ("D") and PLZ becomes the first five characters of the second
                ' part ("12345"). A first part that starts with "DE" still yields only "D". If the
                ' first character is not between "A" and "Z", all three fields stay empty.
                If strWert.Length = 3 Then
                    AG_LKZ.Value = ""
                    AG_PLZ.Value = ""
                    AG_ORT.Value = ""
                    If strWert(0).Substring(0, 1) >= "A" And strWert(0).Substring(0, 1) <= "Z" Then
                        AG_LKZ.Value = strWert(0).Substring(0, 1)
                        Try
                            ' Substring(0, 5) throws when the part is shorter than five
                            ' characters, and the Catch then takes the whole part, so "1234" gives
                            ' a PLZ of "1234".
                            AG_PLZ.Value = strWert(1).Substring(0, 5)
                        Catch ex As Exception
                            AG_PLZ.Value = strWert(1)
                        End Try
                        AG_ORT.Value = strWert(1) & " " & strWert(2)
                    End If

                ElseIf strWert.Length = 2 Then
                    AG_LKZ.Value = ""
                    AG_PLZ.Value = ""
                    AG_ORT.Value = ""
                    ' As in the four to six line branches, the postcode is read from characters 2
                    ' to 6 of the first part: "D12345 Musterstadt" gives LKZ "D" and PLZ "12345".
                    If strWert(0).Substring(0, 1) >= "A" And strWert(0).Substring(0, 1) <= "Z" Then
                        AG_LKZ.Value = strWert(0).Substring(0, 1)
                        Try
                            AG_PLZ.Value = strWert(0).Substring(1, 5)
                        Catch ex As Exception
                            AG_PLZ.Value = strWert(0).Substring(1)
                        End Try
                        AG_ORT.Value = strWert(1)
                    End If
                    ' This test runs after the letter test and overrides it whenever it holds. For
                    ' "12345 Musterstadt", "1" sorts before "A", so the letter test skips and
                    ' iBSInt("12345") is above 0. The result is LKZ "", PLZ "12345" and ORT
                    ' "Musterstadt". A first part shorter than five characters makes Substring
                    ' throw here, which ends in the outer Catch.
                    If iBSInt(strWert(0).Substring(0, 5)) > 0 Then
                        AG_LKZ.Value = ""
                        AG_PLZ.Value = strWert(0).Substring(0, 5)
                        AG_ORT.Value = strWert(1)
                    End If
                Else
                    ' With one part, or with four or more, only the first part goes to ORT and the
                    ' remaining parts are dropped. LKZ and PLZ keep the values they had from
                    ' GLADRES.
                    AG_ORT.Value = strWert(0)
                    If AG_ORT.TextLength > 40 Then
                        AG_ORT.Text = AG_ORT.Text.Substring(0, 40)
                        L_ABWEICH += 1
                    End If
                End If

            ElseIf dtGLADPOST.Rows.Count = 4 Then

                ' Four lines give two name lines, the street line and the place line. NAME3 and
                ' NAME4 are cleared.
                AG_NAME1.Value = iBSStr(dtGLADPOST.Rows(0).Item("TEXT")).Trim
                If AG_NAME1.TextLength > 40 Then
                    AG_NAME1.Value = AG_NAME1.Value.Substring(0, 40)
                    L_ABWEICH += 1
                End If

                AG_NAME2.Value = iBSStr(dtGLADPOST.Rows(1).Item("TEXT")).Trim
                If AG_NAME2.TextLength > 40 Then
                    AG_NAME2.Value = AG_NAME2.Value.Substring(0, 40)
                    L_ABWEICH += 1
                End If

                AG_NAME3.Value = ""
                AG_NAME4.Value = ""
                AG_STR.Value = iBSStr(dtGLADPOST.Rows(2).Item("TEXT")).Trim
                If AG_STR.TextLength > 40 Then
                    AG_STR.Value = AG_STR.Value.Substring(0, 40)
                    L_ABWEICH += 1
                End If

                Dim strWert() = iBSStr(dtGLADPOST.Rows(3).Item("TEXT")).Trim.Split(" ")
                If strWert.Length = 3 Then
                    AG_LKZ.Value = ""
                    AG_PLZ.Value = ""
                    AG_ORT.Value = ""
                    If strWert(0).Substring(0, 1) >= "A" And strWert(0).Substring(0, 1) <= "Z" Then
                        AG_LKZ.Value = strWert(0).Substring(0, 1)
                        Try
                            AG_PLZ.Value = strWert(1).Substring(0, 5)
                        Catch ex As Exception
                            AG_PLZ.Value = strWert(1)
                        End Try
                        AG_ORT.Value = strWert(1) & " " & strWert(2)
                    End If

                ElseIf strWert.Length = 2 Then
                    AG_LKZ.Value = ""
                    AG_PLZ.Value = ""
                    AG_ORT.Value = ""
                    If strWert(0).Substring(0, 1) >= "A" And strWert(0).Substring(0, 1) <= "Z" Then
                        AG_LKZ.Value = strWert(0).Substring(0, 1)
                        ' There is no Try around this call, unlike the three-line branch. A first
                        ' part shorter than six characters makes Substring(1, 5) throw into the
                        ' outer Catch, so B_ERW is not clicked. The five-line and six-line
                        ' branches behave the same way.
                        AG_PLZ.Value = strWert(0).Substring(1, 5)
                        AG_ORT.Value = strWert(1)
                    End If
                    If iBSInt(strWert(0).Substring(0, 5)) > 0 Then
                        AG_LKZ.Value = ""
                        AG_PLZ.Value = strWert(0).Substring(0, 5)
                        AG_ORT.Value = strWert(1)
                    End If
                Else
                    AG_ORT.Value = strWert(0)
                    If AG_ORT.TextLength > 40 Then
                        AG_ORT.Text = AG_ORT.Text.Substring(0, 40)
                        L_ABWEICH += 1
                    End If
                End If

            ElseIf dtGLADPOST.Rows.Count = 5 Then

                ' Five lines give three name lines, then the street line and the place line. NAME4
                ' is cleared.
                AG_NAME1.Value = iBSStr(dtGLADPOST.Rows(0).Item("TEXT")).Trim
                If AG_NAME1.TextLength > 40 Then
                    AG_NAME1.Value = AG_NAME1.Value.Substring(0, 40)
                    L_ABWEICH += 1
                End If

                AG_NAME2.Value = iBSStr(dtGLADPOST.Rows(1).Item("TEXT")).Trim
                If AG_NAME2.TextLength > 40 Then
                    AG_NAME2.Value = AG_NAME2.Value.Substring(0, 40)
                    L_ABWEICH += 1
                End If

                AG_NAME3.Value = iBSStr(dtGLADPOST.Rows(2).Item("TEXT")).Trim
                If AG_NAME3.TextLength > 40 Then
                    AG_NAME3.Value = AG_NAME3.Value.Substring(0, 40)
                    L_ABWEICH += 1
                End If

                AG_NAME4.Value = ""
                AG_STR.Value = iBSStr(dtGLADPOST.Rows(3).Item("TEXT")).Trim
                If AG_STR.TextLength > 40 Then
                    AG_STR.Value = AG_STR.Value.Substring(0, 40)
                    L_ABWEICH += 1
                End If

                Dim strWert() = iBSStr(dtGLADPOST.Rows(4).Item("TEXT")).Trim.Split(" ")
                If strWert.Length = 3 Then
                    AG_LKZ.Value = ""
                    AG_PLZ.Value = ""
                    AG_ORT.Value = ""
                    If strWert(0).Substring(0, 1) >= "A" And strWert(0).Substring(0, 1) <= "Z" Then
                        AG_LKZ.Value = strWert(0).Substring(0, 1)
                        Try
                            AG_PLZ.Value = strWert(1).Substring(0, 5)
                        Catch ex As Exception
                            AG_PLZ.Value = strWert(1)
                        End Try
                        AG_ORT.Value = strWert(1) & " " & strWert(2)
                    End If
                ElseIf strWert.Length = 2 Then
                    AG_LKZ.Value = ""
                    AG_PLZ.Value = ""
                    AG_ORT.Value = ""
                    If strWert(0).Substring(0, 1) >= "A" And strWert(0).Substring(0, 1) <= "Z" Then
                        AG_LKZ.Value = strWert(0).Substring(0, 1)
                        AG_PLZ.Value = strWert(0).Substring(1, 5)
                        AG_ORT.Value = strWert(1)
                    End If
                    If iBSInt(strWert(0).Substring(0, 5)) > 0 Then
                        AG_LKZ.Value = ""
                        AG_PLZ.Value = strWert(0).Substring(0, 5)
                        AG_ORT.Value = strWert(1)
                    End If
                Else
                    AG_ORT.Value = strWert(0)
                    If AG_ORT.TextLength > 40 Then
                        AG_ORT.Text = AG_ORT.Text.Substring(0, 40)
                        L_ABWEICH += 1
                    End If
                End If

            ElseIf dtGLADPOST.Rows.Count = 6 Then

                ' Six lines fill all four name fields before the street line and the place line.
                ' This is the largest layout that is mapped.
                AG_NAME1.Value = iBSStr(dtGLADPOST.Rows(0).Item("TEXT")).Trim
                If AG_NAME1.TextLength > 40 Then
                    AG_NAME1.Value = AG_NAME1.Value.Substring(0, 40)
                    L_ABWEICH += 1
                End If

                AG_NAME2.Value = iBSStr(dtGLADPOST.Rows(1).Item("TEXT")).Trim
                If AG_NAME2.TextLength > 40 Then
                    AG_NAME2.Value = AG_NAME2.Value.Substring(0, 40)
                    L_ABWEICH += 1
                End If

                AG_NAME3.Value = iBSStr(dtGLADPOST.Rows(2).Item("TEXT")).Trim
                If AG_NAME3.TextLength > 40 Then
                    AG_NAME3.Value = AG_NAME3.Value.Substring(0, 40)
                    L_ABWEICH += 1
                End If

                AG_NAME4.Value = iBSStr(dtGLADPOST.Rows(3).Item("TEXT")).Trim
                If AG_NAME4.TextLength > 40 Then
                    AG_NAME4.Value = AG_NAME4.Value.Substring(0, 40)
                    L_ABWEICH += 1
                End If

                AG_STR.Value = iBSStr(dtGLADPOST.Rows(4).Item("TEXT")).Trim
                If AG_STR.TextLength > 40 Then
                    AG_STR.Value = AG_STR.Value.Substring(0, 40)
                    L_ABWEICH += 1
                End If

                Dim strWert() = iBSStr(dtGLADPOST.Rows(5).Item("TEXT")).Trim.Split(" ")
                If strWert.Length = 3 Then
                    AG_LKZ.Value = ""
                    AG_PLZ.Value = ""
                    AG_ORT.Value = ""
                    If strWert(0).Substring(0, 1) >= "A" And strWert(0).Substring(0, 1) <= "Z" Then
                        AG_LKZ.Value = strWert(0).Substring(0, 1)
                        Try
                            AG_PLZ.Value = strWert(1).Substring(0, 5)
                        Catch ex As Exception
                            AG_PLZ.Value = strWert(1)
                        End Try

                        AG_ORT.Value = strWert(1) & " " & strWert(2)
                    End If
                ElseIf strWert.Length = 2 Then
                    AG_LKZ.Value = ""
                    AG_PLZ.Value = ""
                    AG_ORT.Value = ""
                    If strWert(0).Substring(0, 1) >= "A" And strWert(0).Substring(0, 1) <= "Z" Then
                        AG_LKZ.Value = strWert(0).Substring(0, 1)
                        AG_PLZ.Value = strWert(0).Substring(1, 5)
                        AG_ORT.Value = strWert(1)
                    End If
                    If iBSInt(strWert(0).Substring(0, 5)) > 0 Then
                        AG_LKZ.Value = ""
                        AG_PLZ.Value = strWert(0).Substring(0, 5)
                        AG_ORT.Value = strWert(1)
                    End If
                Else
                    AG_ORT.Value = strWert(0)
                    If AG_ORT.TextLength > 40 Then
                        AG_ORT.Text = AG_ORT.Text.Substring(0, 40)
                        L_ABWEICH += 1
                    End If
                End If

            ElseIf dtGLADPOST.Rows.Count = 7 Then
                ' Übernahmeprobleme Postanschrift > 6 Zeilen

                ASKText = ""
                ' Exactly seven rows produce this message and exit. No GLADPOST branch has run, so
                ' the fields hold the GLADRES values and B_ERW is not clicked.
                PutItemID(ASKText, "T0", "Fehler bei der Übernahme der Anschrift aus der Postanschrift:")
                PutItemID(ASKText, "T1", "Die Postanschrift enthält mehr als '6' Anschriftenzeilen!")
                PutItemID(ASKText, "T2", "Bitte korrigieren Sie die Postanschrift des Auftraggebers!")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")           ' Rufsymbol
                DollarStatus = 0
                Call ASK()
                Exit Sub
            End If

            If L_ABWEICH > 0 Then
                ' Meldung, dass Abweichungen vorhanden sind.
                ASKText = ""
                PutItemID(ASKText, "T0", "Übernahme der Anschrift aus der Postanschrift:")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Überprüfen Sie bitte die Postanschrift des Auftraggebers!")
                ' The count is concatenated into the text, so a truncated name and a truncated
                ' street produce "'2' Kürzung(en)".
                PutItemID(ASKText, "T3", "Aufgrund von Längenüberschreitungen einzelner Felder wurden '" & L_ABWEICH & "' Kürzung(en) vorgenommen!")
                PutItemID(ASKText, "T4", "Beachten Sie bitte auch, dass die Felder 'LKZ' 'PLZ' 'Ort' durch ein 'Leerzeichen' getrennt werden müßen!")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")           ' Rufsymbol
                DollarStatus = 0
                Call ASK()
            End If

            ' The click handler of B_ERW runs with the fields just filled. It is reached only when
            ' GLADPOST has rows, the first line is not blank, the count is not 7 and no exception
            ' occurred.
            B_ERW.PerformClick()

        Catch ex As Exception
            ' The stack trace taken here is passed with the exception to Fehlermeldung, whose
            ' object is created only for its effect and is not used afterwards.
            Dim st As New StackTrace()
            Dim bFehlerTab As Boolean = False ' Fehlermeldung in eigene Tabelle gewünscht?
            ' Wird dieser Parameter abgefeuert wird die Fehlermeldung in die
            ' Tabelle BSTFEHLERLOG eingetragen.
            'Unterprogramm Call Fehlermeldung(Programm; Unterprogramm, Parameter; Fehlermeldung; Inhalt bString Nutzerdaten; Inhalt Exceptionmessage; Irgendein String, wenn True-Eintrag in die Tabelle BSTFEHLERLOG)
            Dim fm As New Fehlermeldung(st, ex, bFehlerTab, "")
        Finally
            ' This disposes the second command on every way out of the Try, including each Exit
            ' Sub inside it.
            If cmdValidate2 IsNot Nothing Then cmdValidate2.Dispose()
        End Try
    End Sub

End Class
