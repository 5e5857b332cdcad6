' Turns one detail line into one or more rows of LLDRUCK's POSITION table, each tagged with a
' GRUPPE code. A line carries an address, sheet, formula number, factor, five values with their
' operators, a term, a result and a subtotal. L_GR210 is called once per line, in print order, and
' keeps state in form fields between calls. anz_52/sum_52 and anz_54/sum_54 with the stored
' stations, widths and depths chain consecutive formula-52 and formula-54 lines. Summe_23 totals
' formula-23 results until an "=" line. F22_Merker, F22_1X/F22_1Y and F22_NR collect formula-22
' points into a closed figure. When address info is on, L_ME_AW resolves line references found in
' the term and values by querying KABMED, and the results are collected in dtADR.
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Subs zu KAL002"

    'Drucken der Detailpositionen

    Private Sub L_GR210(ByVal _adr As String, ByVal _bnr As String, ByVal _kz As String, ByVal _fnr As String, _
                      ByVal _kom As String, ByVal _vz As String, ByVal _fak As String, ByVal _erg As String, ByVal _zsu As String, _
                      ByVal _we1 As String, ByVal _we2 As String, ByVal _we3 As String, ByVal _we4 As String, ByVal _we5 As String, _
                      ByVal _rz1 As String, ByVal _rz2 As String, ByVal _rz3 As String, _
                      ByVal _rz4 As String, ByVal _rz5 As String, ByVal _term As String, ByVal _ktr As String, ByVal _grafik As String)

        ' The check uses iBSInt(_fnr), so "4" and "04" both match. This runs before _fnr is padded
        ' below. Values 2 to 5 of formulas 4 and 5 then print blank when zero.
        If iBSInt(_fnr) = 4 Then
            If _we2 = "0,000" Then _we2 = ""
            If _we3 = "0,000" Then _we3 = ""
            If _we4 = "0,000" Then _we4 = ""
            If _we5 = "0,000" Then _we5 = ""
        ElseIf iBSInt(_fnr) = 5 Then
            If _we2 = "0,000" Then _we2 = ""
            If _we3 = "0,000" Then _we3 = ""
            If _we4 = "0,000" Then _we4 = ""
            If _we5 = "0,000" Then _we5 = ""
        End If

        ' With address info on, each operand containing a line reference, such as "12A3", is
        ' resolved by L_ME_AW and logged in dtADR as "address: Wert=value aus Position: OZ". A
        ' reference that is not found still gets an entry, with empty value and position.
        If tsm_ADRINF.Checked = True Then ' Adresseninfo
            Dim _ME, _Wert, _pos As String
            _ME = ""
            _Wert = ""
            _pos = ""

            If _term <> "" Then
                ' The term is checked before the values, so its entry comes first. Each operand
                ' yields at most one entry, for the first reference L_ME_AW extracts from it.
                If _term Like "*#[A-Z]#*" Or _term Like "*##[A-Z]#*" Or _term Like "*###[A-Z]#*" Or _term Like "*####[A-Z]#*" Then
                    L_ME_AW(_term, _Wert, _ME, _pos)
                    drADR = dtADR.NewRow
                    drADR.Item("TEXT") = _ME & ": Wert=" & _Wert & " aus Position: " & _pos
                    dtADR.Rows.Add(drADR)
                End If
            End If
            If _we1 <> "" Then
                If _we1 Like "*#[A-Z]#*" Or _we1 Like "*##[A-Z]#*" Or _we1 Like "*###[A-Z]#*" Or _we1 Like "*####[A-Z]#*" Then
                    L_ME_AW(_we1, _Wert, _ME, _pos)
                    drADR = dtADR.NewRow
                    drADR.Item("TEXT") = _ME & ": Wert=" & _Wert & " aus Position: " & _pos
                    dtADR.Rows.Add(drADR)
                End If
            End If
            If _we2 <> "" Then
                If _we2 Like "*#[A-Z]#*" Or _we2 Like "*##[A-Z]#*" Or _we2 Like "*###[A-Z]#*" Or _we2 Like "*####[A-Z]#*" Then
                    L_ME_AW(_we2, _Wert, _ME, _pos)
                    drADR = dtADR.NewRow
                    drADR.Item("TEXT") = _ME & ": Wert=" & _Wert & " aus Position: " & _pos
                    dtADR.Rows.Add(drADR)
                End If
            End If
            If _we3 <> "" Then
                If _we3 Like "*#[A-Z]#*" Or _we3 Like "*##[A-Z]#*" Or _we3 Like "*###[A-Z]#*" Or _we3 Like "*####[A-Z]#*" Then
                    L_ME_AW(_we3, _Wert, _ME, _pos)
                    drADR = dtADR.NewRow
                    drADR.Item("TEXT") = _ME & ": Wert=" & _Wert & " aus Position: " & _pos
                    dtADR.Rows.Add(drADR)
                End If
            End If
            If _we4 <> "" Then
                If _we4 Like "*#[A-Z]#*" Or _we4 Like "*##[A-Z]#*" Or _we4 Like "*###[A-Z]#*" Or _we4 Like "*####[A-Z]#*" Then
                    L_ME_AW(_we4, _Wert, _ME, _pos)
                    drADR = dtADR.NewRow
                    drADR.Item("TEXT") = _ME & ": Wert=" & _Wert & " aus Position: " & _pos
                    dtADR.Rows.Add(drADR)
                End If
            End If
            If _we5 <> "" Then
                If _we5 Like "*#[A-Z]#*" Or _we5 Like "*##[A-Z]#*" Or _we5 Like "*###[A-Z]#*" Or _we5 Like "*####[A-Z]#*" Then
                    L_ME_AW(_we5, _Wert, _ME, _pos)
                    drADR = dtADR.NewRow
                    drADR.Item("TEXT") = _ME & ": Wert=" & _Wert & " aus Position: " & _pos
                    dtADR.Rows.Add(drADR)
                End If
            End If

        End If

        ' From here on _fnr is compared as a two-digit string, so "4" becomes "04" and the tests
        ' below read "22", "52", "91" and so on. An empty or longer number is left unchanged.
        If _fnr.Length = 1 Then _fnr = "0" & _fnr

        ' With CB_ERG unchecked, _erg is empty wherever it is read below. That includes Ergebnis,
        ' the helper columns, the 52/54/23 running sums and the area text of a figure.
        If CB_ERG.Checked = False Then
            _erg = ""
        End If
        If _erg = "0,000" Or _erg = "0,00" Then _erg = ""

        Dim neu As DataRow

        neu = LLDRUCK.Tables("POSITION").NewRow

        ' This row holds the fields shared by every formula type. Only the 91, 22, 23 and
        ' catch-all branches add it to the table; the 52 and 54 branches build and add rows of
        ' their own.
        neu = LLDRUCK.Tables("POSITION").NewRow
        neu.Item("Verbindung") = Verbindung
        neu.Item("Verteiler") = verteiler_nr
        If tsm_DRUADR.Checked Then
            neu.Item("ADRESSE") = _adr
        End If
        neu.Item("BLATT") = _bnr
        neu.Item("KZ") = _kz
        If tsm_DRUFOR.Checked Then
            neu.Item("FORMEL") = _fnr
        End If
        neu.Item("KOM_9") = _kom
        neu.Item("FAKTOR") = _fak
        If _fak = "0,000" Then
            neu.Item("FAKTOR") = ""
        End If
        ' A "-" sign makes the factor negative: "2,500" prints as "-2,500", and a missing or zero
        ' factor prints as "-1,000". Without the sign, a zero factor prints blank.
        If _vz = "-" Then
            If neu.Item("FAKTOR") = "" Then
                neu.Item("FAKTOR") = "-1,000"
            Else
                neu.Item("FAKTOR") = "-" & _fak
            End If
        Else
            neu.Item("FAKTOR") = _fak
            If _fak = "0,000" Then
                neu.Item("FAKTOR") = ""
            End If
        End If
        neu.Item("Kostenträgernummer") = _ktr
        neu.Item("Ergebnis") = _erg
        If _zsu = "0,000" Or _zsu = "0,00" Then _zsu = ""
        neu.Item("Zwischensumme") = _zsu
        ' On H lines the result moves into the helper columns and Ergebnis stays blank. Other
        ' lines clear both helper columns.
        If _kz = "H" Then
            neu.Item("Hilfswert") = True
            neu.Item("Hilfsergebnis") = _erg
            neu.Item("Hilfsergebnis_Summe23_E") = _erg
            neu.Item("Ergebnis") = ""
        Else
            neu.Item("Hilfswert") = False
            neu.Item("Hilfsergebnis") = ""
            neu.Item("Hilfsergebnis_Summe23_E") = ""
        End If


        ' Formulas 23 and 25 blank only values 3 to 5 when zero. This happens before the WERT
        ' columns are filled, so the blanks reach both the columns and the WERTE text.
        If _fnr = "23" Then
            If _we3 = "0,000" Then _we3 = ""
            If _we4 = "0,000" Then _we4 = ""
            If _we5 = "0,000" Then _we5 = ""
        End If
        If _fnr = "25" Then
            If _we3 = "0,000" Then _we3 = ""
            If _we4 = "0,000" Then _we4 = ""
            If _we5 = "0,000" Then _we5 = ""
        End If

        neu.Item("WERT1") = _we1
        neu.Item("RZ1") = _rz1
        neu.Item("WERT2") = _we2
        neu.Item("RZ2") = _rz2
        neu.Item("WERT3") = _we3
        neu.Item("RZ3") = _rz3
        neu.Item("WERT4") = _we4
        neu.Item("RZ4") = _rz4
        neu.Item("WERT5") = _we5
        neu.Item("RZ5") = _rz5
        ' Formula 91 resets the 52 counter and sum, so the next formula-52 line opens a new chain
        ' with its own 250 header.
        If _fnr = "91" Then
            anz_52 = 0
            sum_52 = 0
            neu.Item("GRUPPE") = "210"
            neu.Item("TERM") = _term
            neu.Item("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
            neu.Item("OZ_Aktuell_KT") = OZ_Aktuell_KT
            LLDRUCK.Tables("POSITION").Rows.Add(neu)
        ElseIf _fnr = "52" Then
            If anz_52 = 0 Then
                neu = LLDRUCK.Tables("POSITION").NewRow
                neu.Item("Verbindung") = Verbindung
                neu.Item("Verteiler") = verteiler_nr
                neu.Item("GRUPPE") = "250"
                neu.Item("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
                neu.Item("OZ_Aktuell_KT") = OZ_Aktuell_KT
                LLDRUCK.Tables("POSITION").Rows.Add(neu)
            End If
            anz_52 = anz_52 + 1
            sum_52 = sum_52 + iBSDec(_erg)
            ' The first line only stores station st1 and widths b11/b12 from values 1 to 3. Each
            ' later line supplies st2/b21/b22 for the comparison.
            If anz_52 = 1 Then
                st1 = iBSDec(_we1)
                b11 = iBSDec(_we2)
                b12 = iBSDec(_we3)
            Else
                st2 = iBSDec(_we1)
                b21 = iBSDec(_we2)
                b22 = iBSDec(_we3)
                neu = LLDRUCK.Tables("POSITION").NewRow
                neu.Item("Verbindung") = Verbindung
                neu.Item("Verteiler") = verteiler_nr
                neu.Item("GRUPPE") = "253"
                ' Abstand is the station difference: stations 10 and 35 give 25.
                neu.Item("Abstand") = (st2 - st1).ToString("###,###,##0.000")
                '10.01.2011 und Rundung eingeführt
                If b12 = 0 And b22 = 0 Then
                    neu.Item("Breite") = Math.Round(((b11 + b21) / 2), 2, MidpointRounding.AwayFromZero)
                ElseIf b12 = 0 Then
                    neu.Item("Breite") = Math.Round(((b11 + b21 + b22) / 2), 2, MidpointRounding.AwayFromZero)
                ElseIf b22 = 0 Then
                    neu.Item("Breite") = Math.Round(((b11 + b12 + b21) / 2), 2, MidpointRounding.AwayFromZero)
                Else
                    neu.Item("Breite") = Math.Round(((b11 + b12 + b21 + b22) / 2), 2, MidpointRounding.AwayFromZero)
                End If
                neu.Item("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
                neu.Item("OZ_Aktuell_KT") = OZ_Aktuell_KT
                LLDRUCK.Tables("POSITION").Rows.Add(neu)
                ' The current line becomes the reference for the next pair, so n chained lines
                ' produce n-1 rows of group 253.
                st1 = st2
                b11 = b21
                b12 = b22
            End If

            ' A fresh 252 row describes this line itself. The shared row prepared above is never
            ' added in this branch.
            neu = LLDRUCK.Tables("POSITION").NewRow
            neu.Item("Verbindung") = Verbindung
            neu.Item("Verteiler") = verteiler_nr
            If tsm_DRUADR.Checked Then
                neu.Item("ADRESSE") = _adr
            End If
            neu.Item("BLATT") = _bnr
            neu.Item("KZ") = _kz
            If tsm_DRUFOR.Checked Then
                neu.Item("FORMEL") = _fnr
            End If
            neu.Item("KOM_9") = _kom
            neu.Item("FAKTOR") = _fak
            If _fak = "0,000" Then
                neu.Item("FAKTOR") = ""
            End If

            If _vz = "-" Then
                If neu.Item("FAKTOR") = "" Then
                    neu.Item("FAKTOR") = "-1,000"
                Else
                    neu.Item("FAKTOR") = "-" & _fak
                End If
            Else
                neu.Item("FAKTOR") = _fak
                If _fak = "0,000" Then
                    neu.Item("FAKTOR") = ""
                End If
            End If



            neu.Item("Ergebnis") = _erg
            neu.Item("Zwischensumme") = _zsu
            If _zsu = "0,000" Then neu.Item("Zwischensumme") = ""
            neu.Item("GRUPPE") = "252"
            neu.Item("WERT1") = _we1
            neu.Item("WERT2") = _we2
            neu.Item("WERT3") = _we3
            If neu.Item("WERT3") = "0,000" Then neu.Item("WERT3") = ""
            ' WERT4 shows, in brackets, the running total of results since sum_52 was last
            ' cleared. For example, results 3 and 4.5 show 7.5 on the second line.
            neu.Item("WERT4") = "[" & sum_52.ToString("###,###,##0.000") & "]"
            If anz_52 < 3 Then
                _we4 = ""
            End If
            If tsm_DRUADR.Checked Then
                neu.Item("ADRESSE") = _adr
            End If
            neu.Item("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
            neu.Item("OZ_Aktuell_KT") = OZ_Aktuell_KT
            LLDRUCK.Tables("POSITION").Rows.Add(neu)
            ' A Z line ends the chain, so the next 52 line adds a new 250 header and starts a new
            ' pair. sum_52 keeps its value until a 91 or catch-all line clears it.
            If _kz = "Z" Then
                anz_52 = 0
            End If
        ElseIf _fnr = "54" Then
            ' Formula 54 follows the same chain pattern with a 255 header, 256 pair rows and 257
            ' line rows. It reads station, width and two depths from values 1 to 4.
            If anz_54 = 0 Then
                neu = LLDRUCK.Tables("POSITION").NewRow
                neu.Item("Verbindung") = Verbindung
                neu.Item("Verteiler") = verteiler_nr
                neu.Item("GRUPPE") = "255"
                neu.Item("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
                neu.Item("OZ_Aktuell_KT") = OZ_Aktuell_KT
                LLDRUCK.Tables("POSITION").Rows.Add(neu)
            End If
            anz_54 = anz_54 + 1
            sum_54 = sum_54 + iBSDec(_erg)
            If anz_54 = 1 Then
                st1 = iBSDec(_we1)
                b1 = iBSDec(_we2)
                t11 = iBSDec(_we3)
                t12 = iBSDec(_we4)
            Else
                st2 = iBSDec(_we1)
                b2 = iBSDec(_we2)
                t21 = iBSDec(_we3)
                t22 = iBSDec(_we4)
                neu = LLDRUCK.Tables("POSITION").NewRow
                neu.Item("Verbindung") = Verbindung
                neu.Item("Verteiler") = verteiler_nr
                neu.Item("GRUPPE") = "256"
                neu.Item("Abstand") = (st2 - st1).ToString("###,###,##0.000")
                '10.01.2011 und Rundung eingeführt
                neu.Item("Breite") = Math.Round(((b1 + b2) / 2), 2, MidpointRounding.AwayFromZero)
                neu.Item("Tiefe") = Math.Round(((t11 + t12 + t21 + t22) / 4), 2, MidpointRounding.AwayFromZero)

                neu.Item("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
                neu.Item("OZ_Aktuell_KT") = OZ_Aktuell_KT
                LLDRUCK.Tables("POSITION").Rows.Add(neu)
                st1 = st2
                b1 = b2
                t11 = t21
                t12 = t22
            End If

            neu = LLDRUCK.Tables("POSITION").NewRow
            neu.Item("Verbindung") = Verbindung
            neu.Item("Verteiler") = verteiler_nr
            If tsm_DRUADR.Checked Then
                neu.Item("ADRESSE") = _adr
            End If
            neu.Item("BLATT") = _bnr
            neu.Item("KZ") = _kz
            If tsm_DRUFOR.Checked Then
                neu.Item("FORMEL") = _fnr
            End If
            neu.Item("KOM_9") = _kom
            neu.Item("FAKTOR") = _fak
            If _fak = "0,000" Then
                neu.Item("FAKTOR") = ""
            End If
            If _vz = "-" Then
                If neu.Item("FAKTOR") = "" Then
                    neu.Item("FAKTOR") = "-1,000"
                Else
                    neu.Item("FAKTOR") = "-" & _fak
                End If
            Else
                neu.Item("FAKTOR") = _fak
                If _fak = "0,000" Then
                    neu.Item("FAKTOR") = ""
                End If
            End If
            neu.Item("Ergebnis") = _erg
            neu.Item("Zwischensumme") = _zsu
            If _zsu = "0,000" Then neu.Item("Zwischensumme") = ""
            neu.Item("GRUPPE") = "257"
            neu.Item("WERT1") = _we1
            neu.Item("WERT2") = _we2
            neu.Item("WERT3") = _we3
            If neu.Item("WERT3") = "0,000" Then neu.Item("WERT3") = ""
            neu.Item("WERT4") = _we4
            If neu.Item("WERT4") = "0,000" Then neu.Item("WERT4") = ""
            ' WERT5 shows the running sum of formula-54 results in brackets. A Z line clears only
            ' anz_54, so this method never sets sum_54 back to zero.
            neu.Item("WERT5") = "[" & sum_54.ToString("###,###,##0.000") & "]"
            If anz_54 < 3 Then
                _we5 = ""
            End If
            If tsm_DRUADR.Checked Then
                neu.Item("ADRESSE") = _adr
            End If
            neu.Item("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
            neu.Item("OZ_Aktuell_KT") = OZ_Aktuell_KT
            LLDRUCK.Tables("POSITION").Rows.Add(neu)
            If _kz = "Z" Then
                anz_54 = 0
            End If
        ElseIf _fnr = "22" Then
            ' The shared row is added at once. The edits below still reach it, because the table
            ' holds this same DataRow object.
            neu.Item("GRUPPE") = "220"
            neu.Item("TERM") = _term
            neu.Item("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
            neu.Item("OZ_Aktuell_KT") = OZ_Aktuell_KT
            LLDRUCK.Tables("POSITION").Rows.Add(neu)
            If _we1 = "0,000" Then
                _we1 = ""
                neu.Item("WERT1") = ""
            End If
            ' When operator 2 or 3 is "=", values 4 and 5 are blanked in both the columns and the
            ' WERTE text.
            If _rz2 = "=" Or _rz3 = "=" Then
                _we4 = ""
                _we5 = ""
                neu.Item("WERT4") = ""
                neu.Item("WERT5") = ""
            End If
            neu.Item("WERTE") = _we1 & "  " & _we2 & "  " & _rz3 & "  " & _we3 & "    " & _we4 & "  " & _we5 & "  " & _rz5
            'Grafik 
            If CB_GRAFIK.Checked = True Then


                ' With CB_GRAFIK checked, consecutive formula-22 lines trace a figure, using
                ' values 2/3 and 4/5 as two X/Y points. F22_Merker = 0 means no figure is open:
                ' the point table is recreated and the first point is kept in F22_1X/F22_1Y as the
                ' closing target.
                If F22_Merker = 0 Then
                    ' Starten
                    Try
                        ' On the first figure the table may not exist yet; the exception is
                        ' swallowed by the empty Catch.
                        dtKOORDINATEN.Dispose()
                    Catch ex As Exception
                    End Try
                    dtKOORDINATEN = New DataTable("KOORDINATEN")
                    dtKOORDINATEN.Columns.Add("X", GetType(Decimal))
                    dtKOORDINATEN.Columns.Add("Y", GetType(Decimal))
                    Try
                        ' A point is recorded only when both of its coordinates are present.
                        If _we2 <> "" And _we3 <> "" Then
                            drKOORDINATEN = dtKOORDINATEN.NewRow
                            drKOORDINATEN.Item("X") = iBSDec(_we2)

                            drKOORDINATEN.Item("Y") = iBSDec(_we3)
                            dtKOORDINATEN.Rows.Add(drKOORDINATEN)
                            F22_1X = iBSDec(_we2)
                            F22_1Y = iBSDec(_we3)
                        End If
                        If _we4 <> "" And _we5 <> "" Then
                            drKOORDINATEN = dtKOORDINATEN.NewRow
                            drKOORDINATEN.Item("X") = iBSDec(_we4)

                            drKOORDINATEN.Item("Y") = iBSDec(_we5)
                            dtKOORDINATEN.Rows.Add(drKOORDINATEN)

                        End If
                    Catch ex As Exception
                    End Try
                    ' A nonzero F22_Merker marks the figure as open for the following lines.
                    F22_Merker = F22_Merker + 1
                Else
                    ' With a figure open, this line's first point is added and compared with the
                    ' starting point. A match closes the figure.
                    Try
                        If _we2 <> "" And _we3 <> "" Then
                            drKOORDINATEN = dtKOORDINATEN.NewRow
                            drKOORDINATEN.Item("X") = iBSDec(_we2)

                            drKOORDINATEN.Item("Y") = iBSDec(_we3)
                            dtKOORDINATEN.Rows.Add(drKOORDINATEN)
                        End If
                        ' Example: a rectangle started at (0,0) closes on the line whose first
                        ' point is (0,0) again. That line's _erg becomes the area text of the
                        ' dialog.
                        If F22_1X = iBSDec(_we2) And F22_1Y = iBSDec(_we3) Then
                            Dim dlg As New KABGR310
                            dlg.ShowInTaskbar = False
                            dlg.GR310_Aktion = "KAL370"
                            dlg.GR310_Fläche = "Fläche = " & iBSDec(_erg).ToString("###,##0.000") & " Qm"

                            ' F22_NR is incremented before the file is named, so a count of 6
                            ' produces Grafik_0007 in the user's F22_ temp folder. The print row
                            ' refers to that name plus ".bmp".
                            F22_NR = F22_NR + 1

                            dlg.GR310_Datei = TMPDIR & "F22_" & BENUTZER & "\Grafik_" & F22_NR.ToString("0000")
                            Try
                                dlg.ShowDialog()
                                dlg.Dispose()
                            Catch ex As Exception
                                ' A failing dialog is reported without stopping, and the 265 row
                                ' is still added.
                                Dim st As New System.Diagnostics.StackTrace()
                                Dim err As New GL.Fehlermeldung(st, ex, False, "")

                            End Try

                            neu = LLDRUCK.Tables("POSITION").NewRow
                            neu.Item("Verbindung") = Verbindung
                            neu.Item("Verteiler") = verteiler_nr
                            neu.Item("F22_Grafik") = dlg.GR310_Datei & ".bmp"
                            neu.Item("GRUPPE") = "265"
                            LLDRUCK.Tables("POSITION").Rows.Add(neu)
                            ' Closing the figure clears F22_Merker and sets the start point to
                            ' -9999 until the next figure records a new one.
                            F22_Merker = 0
                            F22_1X = -9999
                            F22_1Y = -9999

                        End If
                        ' The second point is added and tested only while the figure is still
                        ' open. A figure closed by the first point ignores the second point.
                        If F22_Merker > 0 Then
                            If _we4 <> "" And _we5 <> "" Then
                                drKOORDINATEN = dtKOORDINATEN.NewRow
                                drKOORDINATEN.Item("X") = iBSDec(_we4)

                                drKOORDINATEN.Item("Y") = iBSDec(_we5)
                                dtKOORDINATEN.Rows.Add(drKOORDINATEN)

                            End If
                            If F22_1X = iBSDec(_we4) And F22_1Y = iBSDec(_we5) Then
                                Dim dlg As New KABGR310
                                dlg.ShowInTaskbar = False
                                dlg.GR310_Aktion = "KAL370"
                                dlg.GR310_Fläche = "Fläche = " & iBSDec(_erg).ToString("###,##0.000") & " Qm"

                                F22_NR = F22_NR + 1

                                dlg.GR310_Datei = TMPDIR & "F22_" & BENUTZER & "\Grafik_" & F22_NR.ToString("0000")
                                Try
                                    dlg.ShowDialog()
                                    dlg.Dispose()
                                Catch ex As Exception
                                    Dim st As New System.Diagnostics.StackTrace()
                                    Dim err As New GL.Fehlermeldung(st, ex, False, "")

                                End Try

                                neu = LLDRUCK.Tables("POSITION").NewRow
                                neu.Item("Verbindung") = Verbindung
                                neu.Item("Verteiler") = verteiler_nr
                                neu.Item("F22_Grafik") = dlg.GR310_Datei & ".bmp"
                                neu.Item("GRUPPE") = "265"
                                LLDRUCK.Tables("POSITION").Rows.Add(neu)
                                F22_Merker = 0
                                F22_1X = -9999
                                F22_1Y = -9999

                            End If
                        End If


                    Catch ex As Exception
                    End Try

                End If



            End If
        ElseIf _fnr = "23" Then
            ' Formula-23 results accumulate in Summe_23 until a line with "=" in any operator
            ' field. That line shows the total in Hilfsergebnis_Summe23_S and Hilfsergebnis and
            ' keeps its own helper value in _E. For example, results 2, 3 and 5 give 10 on the "="
            ' line, and the total restarts at zero.
            neu.Item("GRUPPE") = "220"
            neu.Item("TERM") = _term
            neu.Item("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
            neu.Item("OZ_Aktuell_KT") = OZ_Aktuell_KT
            LLDRUCK.Tables("POSITION").Rows.Add(neu)
            If _we3 = "0,000" Then
                neu.Item("WERT3") = ""
            End If
            If _we4 = "0,000" Then
                neu.Item("WERT4") = ""
            End If
            If _we5 = "0,000" Then
                neu.Item("WERT5") = ""
            End If
            neu.Item("WERTE") = _we1 & "  " & _we2 & "    " & _we3 & "  " & _rz3 & "  " & _we4 & "  " & _we5 & "  " & _rz5
            Summe_23 += iBSDec(_erg)
            If _rz1 = "=" Or _rz2 = "=" Or _rz3 = "=" Or _rz4 = "=" Or _rz5 = "=" Then
                neu.Item("Hilfsergebnis_Summe23_E") = neu.Item("Hilfsergebnis")
                neu.Item("Hilfsergebnis_Summe23_S") = Summe_23.ToString("###,###,##0.000")
                neu.Item("Hilfsergebnis") = Summe_23
                Summe_23 = 0
            Else
                neu.Item("Hilfsergebnis_Summe23_S") = ""
            End If


        Else
            ' Any other formula ends a formula-52 chain by clearing its counter and sum.
            anz_52 = 0
            sum_52 = 0
            neu.Item("GRUPPE") = "220"
            neu.Item("TERM") = _term
            neu.Item("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
            neu.Item("OZ_Aktuell_KT") = OZ_Aktuell_KT
            LLDRUCK.Tables("POSITION").Rows.Add(neu)
            ' For formula 00, the operands after the first "=" operator are dropped from the WERTE
            ' text; "=" in rz2 keeps only values 1 and 2. The WERT columns filled earlier keep
            ' their values.
            If _fnr = "00" Then
                If _rz1 = "=" Then
                    _we2 = ""
                    _we3 = ""
                    _we4 = ""
                    _we5 = ""
                ElseIf _rz2 = "=" Then
                    _we3 = ""
                    _we4 = ""
                    _we5 = ""
                ElseIf _rz3 = "=" Then
                    _we4 = ""
                    _we5 = ""
                ElseIf _rz4 = "=" Then
                    _we5 = ""
                End If
            End If

            ' Formula 20 prints operator 1 directly after value 1.
            If _fnr = "20" Then
                neu.Item("WERT1") = neu.Item("WERT1") & _rz1
            End If
            ' These tests read the possibly blanked variables, so a column is cleared only if its
            ' value is still exactly "0,000" here.
            If _we1 = "0,000" Then neu.Item("WERT1") = ""
            If _we2 = "0,000" Then neu.Item("WERT2") = ""
            If _we3 = "0,000" Then neu.Item("WERT3") = ""
            If _we4 = "0,000" Then neu.Item("WERT4") = ""
            If _we5 = "0,000" Then neu.Item("WERT5") = ""
            neu.Item("WERTE") = _we1 & "  " & _rz1 & "  " & _we2 & "  " & _rz2 & "  " & _we3 & "  " & _rz3 & "  " & _we4 & "  " & _rz4 & "  " & _we5 & "  " & _rz5 & " "
        End If

        ' A nonzero subtotal gets its own 260 row after this line's rows. _zsu was already blanked
        ' above when it was "0,000" or "0,00".
        If iBSDec(_zsu) <> 0 Then
            neu = LLDRUCK.Tables("POSITION").NewRow
            neu.Item("Verbindung") = Verbindung
            neu.Item("Verteiler") = verteiler_nr
            neu.Item("Zwischensumme") = _zsu
            neu.Item("GRUPPE") = "260"
            neu.Item("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
            neu.Item("OZ_Aktuell_KT") = OZ_Aktuell_KT
            LLDRUCK.Tables("POSITION").Rows.Add(neu)
        End If


        ' Only the newest dtADR entry is printed as a 270 row, whether or not this line added one.
        ' With Druckgruppe_270 set, the first entry is deleted after each print.
        If tsm_ADRINF.Checked = True And dtADR.Rows.Count > 0 Then '07.05.2020
            Try
                neu = LLDRUCK.Tables("POSITION").NewRow
                neu.Item("GRUPPE") = "270"
                neu.Item("Verbindung") = Verbindung
                neu.Item("Verteiler") = verteiler_nr
                neu.Item("Adress_Info") = dtADR.Rows(dtADR.Rows.Count - 1).Item("TEXT")
                LLDRUCK.Tables("POSITION").Rows.Add(neu)
            Catch ex As Exception
            End Try
            If Druckgruppe_270 = True Then
                dtADR.Rows(0).Delete()
            End If

        End If

        'ANHLL210 Bilder einfügen 02.11.2018
        If _grafik = "" Then
        Else
            ' An existing picture file gets a 275 row. A missing file is logged in dtPROT and
            ' counted in AnzahlHinweise, using ADRESSE from the row neu refers to at this point.
            If IO.File.Exists(_grafik) Then
                Try
                    neu = LLDRUCK.Tables("POSITION").NewRow
                    neu.Item("GRUPPE") = "275"
                    neu.Item("Verbindung") = Verbindung
                    neu.Item("Verteiler") = verteiler_nr
                    neu.Item("Grafik") = _grafik
                    LLDRUCK.Tables("POSITION").Rows.Add(neu)
                Catch ex As Exception
                End Try


            Else
                drPROT = dtPROT.NewRow
                drPROT.Item("TEXT") = "Die Grafikdatei '" & _grafik & "' an der Adresse '" & neu.Item("ADRESSE") & "' ist nicht vorhanden!"
                dtPROT.Rows.Add(drPROT)
                AnzahlHinweise = AnzahlHinweise + 1
            End If

        End If


    End Sub


#End Region


    ''' <summary>
    ''' Looks up the first line reference in _term (up to four digits, a capital letter and one
    ''' digit; "12A3" is address "0012A3") among the project's take-off lines. _ME gets the
    ''' address, _Wert the line's result (ZSU, else ERG) and _pos its OZ; a missing line leaves
    ''' _Wert and _pos empty.
    ''' </summary>
    Private Sub L_ME_AW(ByVal _term As String, ByRef _Wert As String, ByRef _ME As String, ByRef _pos As String)
        ' The regex match is greedy, so "12345A6" yields "2345A6". A match has at most six
        ' characters, so the padded address is always six long.
        _ME = System.Text.RegularExpressions.Regex.Match(_term, "\d{1,4}[A-Z]\d").Value.PadLeft(6, "0"c)
        _Wert = "" : _pos = ""
        ' ODBC ? placeholders bind by position, not by name. The parameters must therefore be
        ' added in the order FIRMA, PROJEKT, ADRESSE.
        Dim cmd As New System.Data.Odbc.OdbcCommand("SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?", cnnPGMKAIBS)
        Try
            cmd.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("ADRESSE", System.Data.Odbc.OdbcType.Char).Value = _ME
            Dim dt As New DataTable
            Dim da As New System.Data.Odbc.OdbcDataAdapter(cmd)
            da.Fill(dt)
            ' Only the first matching row is read. Leaving early here still runs the Finally
            ' block.
            If dt.Rows.Count = 0 Then Exit Sub
            Dim er As Decimal = iBSDec(dt.Rows(0).Item("ZSU"))
            If er = 0 Then er = iBSDec(dt.Rows(0).Item("ERG"))
            _Wert = er.ToString("###,###,##0.000")
            _pos = iBSStr(dt.Rows(0).Item("OZ")).Trim
        Catch ex As Exception
            ' A failed query is reported without rethrowing. The caller then logs whatever outputs
            ' were set before the failure, normally empty ones.
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' The command is disposed on every path: normal end, early exit or error.
            cmd.Dispose()
        End Try
    End Sub
End Class
