Partial Friend Class KABZG220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Kabelliste"
    ''' <summary>
    ''' Rolls sub-cable values up into their main rows, sets each main row's share in UPR, fills the
    ''' "***Gesamtsummen" row and copies the totals into the summary fields. Rows with a non-empty
    ''' HKA are counted and summed as sub-cables here; rows with an empty HKA receive the roll-up.
    ''' </summary>
    Public Sub L_HKA_SUM()
        '##################################################################################################
        Dim Anz As Integer = 0
        For Z = 0 To KAANZ.Rows.Count - 1
            If GL.GLModule.iBSStr(KAANZ.Rows(Z).Cells("HKA").Value).Trim <> "" Then Anz = Anz + 1
        Next
        If Anz = 0 Then 'Wenn es keine H-Kabel gibt
            tsb_UKA.Checked = False 'Dann kann H-Kabel nicht aktiviert werden
        End If

        ' When unchecked, the roll-up and shares are skipped and the totals below are built from
        ' whatever the grid already holds.
        If tsb_UKA.Checked = True Then

            Dim HKA As String = "" 'H-Kabel
            Dim NET As Decimal = 0 'Netto
            Dim GEM As Decimal = 0 'Gemeindeanteil
            Dim BGA As Decimal = 0 'Beitragsgrundlage
            Dim AGA As Decimal = 0 'Abzugsanteil
            Dim WUA As Decimal = 0 'Weiterverrechnung
            Dim SUM As Decimal = 0 'Summe aller
            Dim STD As Decimal = 0 'Stückzahl
            For r = 0 To KAANZ.Rows.Count - 1
                'Bevor das nächste H-Kabel bearbeitet wird, sind alle in Spalte 'HKA' vorhandene Daten aus den Unter-kabeln, in die Spalte 'NET' zu schreiben um in der Summenzeile weiterverarbeitet zu werden. Siehe Aufruf am Ende
                'Bis zum ersten H-Kabel sind Unterkabel vorhanden, datenmäßig mit der 1 in Spalte 'HKA' gekennzeichnet, jedoch NUR in der NET-Spalte vorhaden, daher:
                'if the ZELLE is empty then DO
                If GL.GLModule.iBSStr(KAANZ.Rows(r).Cells("HKA").Value).Trim = "" And GL.GLModule.iBSInt(KAANZ.Rows(r).Cells("KNR").Value) < 11 Then
                    ' Must run in its own pass before the roll-up loop, which starts each main row
                    ' from its own cell values. These rows then end up holding only their
                    ' sub-cable sums. Rows with KNR of 11 or more keep their own values, and the
                    ' sub-cable values are added on top of them.
                    KAANZ.Rows(r).Cells("NET").Value = "" 'Netto auf 0 setzen
                    KAANZ.Rows(r).Cells("GEM").Value = "" 'Gemeinde 
                    KAANZ.Rows(r).Cells("BGA").Value = "" 'Beitrag 
                    KAANZ.Rows(r).Cells("AGA").Value = "" 'Abzug 
                    KAANZ.Rows(r).Cells("WUA").Value = "" 'Weiterverrechnung
                    KAANZ.Rows(r).Cells("SUM").Value = "" 'Summe 
                    KAANZ.Rows(r).Cells("STD").Value = "" 'Stückzahl 
                End If
            Next
            For r = 0 To KAANZ.Rows.Count - 1
                'Alle Kabel der H-Kabel Gruppe
                If GL.GLModule.iBSStr(KAANZ.Rows(r).Cells("HKA").Value).Trim = "" Then
                    'Vor dem EINLESEN der Werte für das nächste H-Kabel kommt der "Spurwechsel"
                    'Die Summen ALLER Unterkabel des bisher bearbeiteten H-Kabels in die Netto-Summenzeile schreiben
                    HKA = GL.GLModule.iBSStr(KAANZ.Rows(r).Cells("KNR").Value).Trim 'H-Kabel
                    '###########################################################################################################################
                    '2018/04/03 Komplett neu
                    'Jetzt Daten über die Verteilung der Werte auf die Unterkabel in Summenzeile schreiben, D.H.: Daten von "oben nach unten" kopieren 
                    NET = GL.GLModule.iBSDec(KAANZ.Rows(r).Cells("NET").Value) 'Netto 
                    GEM = GL.GLModule.iBSDec(KAANZ.Rows(r).Cells("GEM").Value) 'Gemeinde
                    BGA = GL.GLModule.iBSDec(KAANZ.Rows(r).Cells("BGA").Value) 'Beitrag
                    AGA = GL.GLModule.iBSDec(KAANZ.Rows(r).Cells("AGA").Value) 'Abzug
                    WUA = GL.GLModule.iBSDec(KAANZ.Rows(r).Cells("WUA").Value) 'Weiterverrechnung
                    SUM = GL.GLModule.iBSDec(KAANZ.Rows(r).Cells("SUM").Value) 'Summe 
                    STD = GL.GLModule.iBSDec(KAANZ.Rows(r).Cells("STD").Value) 'Stückzahl 
                    '2018/06/18 Anfang
                    'Suche nach Unterkabeln, die zu 1 Hauptkabel gehören und Summenbildung
                    For i = 0 To KAANZ.Rows.Count - 1
                        ' HKA must match the main row's trimmed KNR text exactly. When KNR is
                        ' blank, the key is empty, so every row with an empty HKA is added, this
                        ' row included.
                        If GL.GLModule.iBSStr(KAANZ.Rows(i).Cells("HKA").Value).Trim = HKA Then
                            'Summieren der einzelnen Spalten
                            NET = NET + GL.GLModule.iBSDec(KAANZ.Rows(i).Cells("NET").Value) 'Netto 
                            GEM = GEM + GL.GLModule.iBSDec(KAANZ.Rows(i).Cells("GEM").Value) 'Gemeinde
                            BGA = BGA + GL.GLModule.iBSDec(KAANZ.Rows(i).Cells("BGA").Value) 'Beitrag
                            AGA = AGA + GL.GLModule.iBSDec(KAANZ.Rows(i).Cells("AGA").Value) 'Abzug
                            WUA = WUA + GL.GLModule.iBSDec(KAANZ.Rows(i).Cells("WUA").Value) 'Weiterverrechnung
                            SUM = SUM + GL.GLModule.iBSDec(KAANZ.Rows(i).Cells("SUM").Value) 'Summe 
                            STD = STD + GL.GLModule.iBSDec(KAANZ.Rows(i).Cells("STD").Value) 'Stückzahl 
                        End If
                        '2018/06/18 Ende
                    Next i
                    ' Totals are written back as formatted text. Every later pass reads them back
                    ' through iBSDec, not as numbers.
                    KAANZ.Rows(r).Cells("NET").Value = NET.ToString("###,###,##0.00") 'Netto übertragen
                    KAANZ.Rows(r).Cells("GEM").Value = GEM.ToString("###,###,##0.00") 'Gemeinde
                    KAANZ.Rows(r).Cells("BGA").Value = BGA.ToString("###,###,##0.00") 'Beitrag
                    KAANZ.Rows(r).Cells("AGA").Value = AGA.ToString("###,###,##0.00") 'Abzug
                    KAANZ.Rows(r).Cells("WUA").Value = WUA.ToString("###,###,##0.00") 'Weiterverrechnung
                    KAANZ.Rows(r).Cells("SUM").Value = SUM.ToString("###,###,##0.00") 'Summe 
                    KAANZ.Rows(r).Cells("STD").Value = STD.ToString("###,###,##0.00") 'Stückzahl 
                    '###########################################################################################################################
                End If
            Next
            '---------------------UPR---------------------------------------------------
            Dim GesSUM As Decimal = 0
            ' The base for the shares is the sum of SUM over sub-cable rows only.
            For r = 0 To KAANZ.Rows.Count - 1
                If GL.GLModule.iBSStr(KAANZ.Rows(r).Cells("HKA").Value).Trim <> "" Then
                    GesSUM = GesSUM + GL.GLModule.iBSDec(KAANZ.Rows(r).Cells("SUM").Value)
                Else
                End If
            Next
            For r = 0 To KAANZ.Rows.Count - 1
                If GL.GLModule.iBSStr(KAANZ.Rows(r).Cells("HKA").Value).Trim = "" Then
                    If GL.GLModule.iBSDec(KAANZ.Rows(r).Cells("SUM").Value) = 0 OrElse GesSUM = 0 Then
                        KAANZ.Rows(r).Cells("UPR").Value = ""
                    Else
                        ' Share in percent, rounded to 2 places away from zero, for example SUM
                        ' 250 and GesSUM 1000 give 25.00. Rows whose SUM is 0 get an empty UPR
                        ' rather than 0.
                        KAANZ.Rows(r).Cells("UPR").Value = (Math.Round((GL.GLModule.iBSDec(KAANZ.Rows(r).Cells("SUM").Value) * 100) / GesSUM, 2, MidpointRounding.AwayFromZero)).ToString("###,##0.00")
                    End If
                Else
                    If GL.GLModule.iBSStr(KAANZ.Rows(r).Cells("KNR").Value).Trim = "" Then
                        ' Sub-cable rows with a blank KNR get this fixed text, with a comma as the
                        ' decimal mark, whatever the current culture.
                        KAANZ.Rows(r).Cells("UPR").Value = "100,00"
                    End If
                End If
            Next
        End If
        '--------------------------------------------------------------------------------
        'Summe aller Unterkabel und Resumme der H-Kabel
        Dim Status As String = ""
        Dim GNET As Decimal = 0 'GesamtNetto
        Dim GGEM As Decimal = 0 'GesamtGemeindeanteil 
        Dim GBGA As Decimal = 0 'GesamtBeitragsgrundlage
        Dim GAGA As Decimal = 0 'GesamtAbzugsanteil
        Dim GWUA As Decimal = 0 'GesamtWeiterverrechnung
        Dim GSUM As Decimal = 0 'GesamtSumme aller 
        Dim GSTD As Decimal = 0 'GesamtStückzahl 
        Dim GUPR As Decimal = 0 'GesamtUPR
        Try
            For Each RR In KAANZ.Rows 'Unterkabel und H-Kabel
                ' Rows with a blank KNR never count towards the totals.
                If GL.GLModule.iBSStr(RR.Cells("KNR").Value).Trim = "" Then Continue For 'Merkzeile überspringen
                ' Only rows with a non-empty HKA are added, so main rows, whose cells already hold
                ' their sub-cable sums, are not counted twice.
                If RR.Cells("HKA").Value = "" Then Continue For 'Untenkabel überspringen
                GSTD = GSTD + GL.GLModule.iBSDec(RR.Cells("STD").Value) 'GesamtStückzahl 
                GNET = GNET + GL.GLModule.iBSDec(RR.Cells("NET").Value) 'GesamtNetto für H-Kabel
                GGEM = GGEM + GL.GLModule.iBSDec(RR.Cells("GEM").Value) 'GesamtGemeindeanteil für H-Kabel
                GBGA = GBGA + GL.GLModule.iBSDec(RR.Cells("BGA").Value) 'GesamtBeitragsgrundlagefür H-Kabel
                GAGA = GAGA + GL.GLModule.iBSDec(RR.Cells("AGA").Value) 'GesamtAbzugsanteilfür H-Kabel
                GWUA = GWUA + GL.GLModule.iBSDec(RR.Cells("WUA").Value) 'GesamtWeiterverrechnungfür H-Kabel
                GSUM = GSUM + GL.GLModule.iBSDec(RR.Cells("SUM").Value) 'GesamtSumme für aller H-Kabel
                GUPR = GUPR + GL.GLModule.iBSDec(RR.Cells("UPR").Value) 'GesamtUPR
            Next

            For Each RR In KAANZ.Rows 'Unterkabel und H-Kabel
                Try
                    ' The total row is found only by this exact KBZ text. Only the first match is
                    ' filled, and an error on any single row is ignored.
                    If RR.Cells("KBZ").Value = "***Gesamtsummen" Then 'Merkzeile
                        RR.Cells("STD").Value = GSTD.ToString("###,###,##0.00") 'Gesamt-Summe Netto aller H-kabel
                        RR.Cells("NET").Value = GNET.ToString("###,###,##0.00") 'Gesamt-Summe Netto aller H-kabel
                        RR.Cells("GEM").Value = GGEM.ToString("###,###,##0.00")
                        RR.Cells("BGA").Value = GBGA.ToString("###,###,##0.00")
                        RR.Cells("AGA").Value = GAGA.ToString("###,###,##0.00")
                        RR.Cells("WUA").Value = GWUA.ToString("###,###,##0.00")
                        RR.Cells("SUM").Value = GSUM.ToString("###,###,##0.00")
                        RR.Cells("UPR").Value = GUPR.ToString("###,###,##0.00")
                        Exit For
                    Else
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception 'Fehlermeldung mit Stacktrace
            Dim st As StackTrace = New StackTrace
            Dim et As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
            ' Any exception in the summing leaves the method here. The total row and the summary
            ' fields then keep their previous values.
            Exit Sub
        Finally ' Zum Ausführen des Code, unabhängig vom Auftreten einer Ausnahme.
        End Try
        ' If the filtered totals all came to 0, every row is added onto the running totals without the
        ' KNR or HKA filters. That includes main rows and the total row just written.
        If GSUM = 0 AndAlso GSTD = 0 AndAlso GNET = 0 AndAlso GGEM = 0 AndAlso GBGA = 0 AndAlso GAGA = 0 AndAlso GWUA = 0 AndAlso GUPR = 0 Then
            Try
                For Each RR In KAANZ.Rows
                    GSTD = GSTD + GL.GLModule.iBSDec(RR.Cells("STD").Value)
                    GNET = GNET + GL.GLModule.iBSDec(RR.Cells("NET").Value)
                    GGEM = GGEM + GL.GLModule.iBSDec(RR.Cells("GEM").Value)
                    GBGA = GBGA + GL.GLModule.iBSDec(RR.Cells("BGA").Value)
                    GAGA = GAGA + GL.GLModule.iBSDec(RR.Cells("AGA").Value)
                    GWUA = GWUA + GL.GLModule.iBSDec(RR.Cells("WUA").Value)
                    GSUM = GSUM + GL.GLModule.iBSDec(RR.Cells("SUM").Value)
                    GUPR = GUPR + GL.GLModule.iBSDec(RR.Cells("UPR").Value)
                Next
            Catch ex As Exception
            End Try
            For Each RR In KAANZ.Rows 'Unterkabel und H-Kabel
                Try
                    If RR.Cells("KBZ").Value = "***Gesamtsummen" Then
                        RR.Cells("STD").Value = GSTD.ToString("###,###,##0.00") 'Gesamt-Summe Netto aller H-kabel
                        RR.Cells("NET").Value = GNET.ToString("###,###,##0.00")
                        RR.Cells("GEM").Value = GGEM.ToString("###,###,##0.00")
                        RR.Cells("BGA").Value = GBGA.ToString("###,###,##0.00")
                        RR.Cells("AGA").Value = GAGA.ToString("###,###,##0.00")
                        RR.Cells("WUA").Value = GWUA.ToString("###,###,##0.00")
                        RR.Cells("SUM").Value = GSUM.ToString("###,###,##0.00")
                        RR.Cells("UPR").Value = GUPR.ToString("###,###,##0.00")
                        Exit For
                    Else
                    End If
                Catch ex As Exception
                End Try
            Next
        End If
        '-------------------------------------------------------
        KA_NET.Appearance.ForeColor = FARBE_ANZ_V
        KA_NET.Appearance.BackColor = FARBE_ANZ_H
        KA_NET.Value = GNET.ToString("###,###,##0.00")
        KA_GEM.Appearance.ForeColor = FARBE_ANZ_V
        KA_GEM.Appearance.BackColor = FARBE_ANZ_H
        KA_GEM.Value = GGEM.ToString("###,###,##0.00")
        KA_BGK.Appearance.ForeColor = FARBE_ANZ_V
        KA_BGK.Appearance.BackColor = FARBE_ANZ_H
        KA_BGK.Value = GBGA.ToString("###,###,##0.00")
        KA_AGK.Appearance.ForeColor = FARBE_ANZ_V
        KA_AGK.Appearance.BackColor = FARBE_ANZ_H
        KA_AGK.Value = GAGA.ToString("###,###,##0.00")
        KA_WUG.Appearance.ForeColor = FARBE_ANZ_V
        KA_WUG.Appearance.BackColor = FARBE_ANZ_H
        KA_WUG.Value = GWUA.ToString("###,###,##0.00")
        '----------------------------------------------------------------------------
    End Sub
#End Region
End Class
