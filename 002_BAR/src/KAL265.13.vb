' Builds a fixed 42-row cost summary from the first row of dtKOPF and shows it in the grid A2017.
' L_A2017 resets dt2017 to four text columns, then walks row indexes 0 to 41. Each index picks one
' caption and one or two dtKOPF values, which are converted through GL.iBSDec and formatted as
' strings. Any exception while reading hides the grid and leaves it unbound. dtKOPF must already
' hold at least one row with every named column before this runs, or the catch path is taken.
Imports CYLARIA.ENTW.iBS

Partial Class KAL265
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Ausgabe (A2017)"

    ''' <summary>
    ''' Can be called again at any time, because each call rebuilds dt2017's schema and contents
    ''' from scratch before binding.
    ''' </summary>
    Private Sub L_A2017()
        ' Rows are cleared before columns so the table is empty when its schema is dropped.
        ' Clearing the columns is what lets a repeat call work, since adding a column name that
        ' already exists raises a duplicate-name exception.
        dt2017.Rows.Clear()
        dt2017.Columns.Clear()
        ' All four columns hold String rather than Decimal, so the grid shows the preformatted
        ' text exactly and cannot sort or sum the amounts numerically.
        dt2017.Columns.Add("LNR", GetType(String))
        dt2017.Columns.Add("KOM", GetType(String))
        dt2017.Columns.Add("PRO", GetType(String))
        dt2017.Columns.Add("EUR", GetType(String))

        Try
            Dim LNR As String = ""
            Dim KOM As String = ""
            Dim PRO As String = ""
            Dim EUR As String = ""

            ' The bound 41 gives exactly 42 rows and matches the last ElseIf branch. An index with
            ' no branch would keep the defaults set below, for example 42 giving LNR "042" with
            ' three empty cells.
            For i As Integer = 0 To 41
                ' This zero-padded default is overwritten by every branch that exists, and the
                ' three texts are reset so that no value leaks from the previous row into a cell a
                ' branch leaves unset.
                LNR = i.ToString("000")
                KOM = ""
                PRO = ""
                EUR = ""
                ' Indexes 0 to 5 form the wage build-up, numbered 1.1 to 1.6. Every row carries a
                ' euro value, and only 1.2, 1.3 and 1.5 also carry a percentage.
                If i = 0 Then
                    LNR = "1.1"
                    KOM = "Mittellohn ML"
                    PRO = ""
                    ' The format "##0.00" always prints at least one integer digit and exactly two
                    ' decimals. For example, 0 becomes "0.00" and 5 becomes "5.00". It has no
                    ' group separator, and the decimal symbol follows the current culture.
                    EUR = GL.iBSDec(dtKOPF.Rows(0)("Lohn:Mittellohn Netto")).ToString("##0.00")
                ElseIf i = 1 Then
                    LNR = "1.2"
                    KOM = "Lohnzusatzkosten"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Lohn:Sozialkostenanteil_Pro")).ToString("##0.00")
                    EUR = GL.iBSDec(dtKOPF.Rows(0)("Lohn:Sozialkostenanteil_Eur")).ToString("##0.00")
                ElseIf i = 2 Then
                    LNR = "1.3"
                    KOM = "Lohnnebenkosten"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Lohn:Lohnnebenkostenanteil_Pro")).ToString("##0.00")
                    EUR = GL.iBSDec(dtKOPF.Rows(0)("Lohn:Lohnnebenkostenanteil_Eur")).ToString("##0.00")
                ElseIf i = 3 Then
                    LNR = "1.4"
                    KOM = "Kalkulationslohn KL"
                    PRO = ""
                    EUR = GL.iBSDec(dtKOPF.Rows(0)("Lohn:Kalkulationslohn_KL")).ToString("##0.00")
                ElseIf i = 4 Then
                    LNR = "1.5"
                    KOM = "Zuschlag auf Kalkulationslohn"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Lohn:ZuschlagAufKalkulationslohn_KL_Pro")).ToString("##0.00")
                    EUR = GL.iBSDec(dtKOPF.Rows(0)("Lohn:ZuschlagAufKalkulationslohn_KL_Eur")).ToString("##0.00")
                ElseIf i = 5 Then
                    LNR = "1.6"
                    KOM = "Verrechnungslohn VL"
                    PRO = ""
                    EUR = GL.iBSDec(dtKOPF.Rows(0)("Lohn:Verrechnungslohn_VL")).ToString("##0.00")
                    '------------------------------------------------------ Lohn
                ElseIf i = 6 Then
                    ' Indexes 6 to 11 start a six-row surcharge block, numbered 2.1 to 2.4. The
                    ' same pattern repeats for Stoff (12 to 17), Gerät (18 to 23), Sonst (24 to
                    ' 29) and Sub__ (30 to 35). The LNR values therefore repeat five times and
                    ' cannot identify a row, so only the row position is unique.
                    LNR = "2.1"
                    KOM = "Lohn: BGK"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Lohn:BGK_Pro")).ToString("##0.00")
                    ' Surcharge rows carry only a percentage. EUR is set to an empty string so the
                    ' euro column stays blank for the whole block.
                    EUR = ""
                ElseIf i = 7 Then
                    LNR = "2.2"
                    KOM = "Lohn: AGK"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Lohn:AGK_Pro")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 8 Then
                    LNR = "2.3.1"
                    KOM = "Lohn: Gewinn"
                    ' The three sub-rows 2.3.1 to 2.3.3 read columns ending in _2017, while BGK,
                    ' AGK and GES read columns without that suffix. Renaming either kind in dtKOPF
                    ' breaks only those rows.
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Lohn:WUG_Pro_2017")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 9 Then
                    LNR = "2.3.2"
                    KOM = "Lohn: Betriebsbezogenes Wagnis (1)"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Lohn:BWA_Pro_2017")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 10 Then
                    LNR = "2.3.3"
                    KOM = "Lohn: Leistungsbezogenes Wagnis (2)"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Lohn:LWA_Pro_2017")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 11 Then
                    LNR = "2.4"
                    KOM = "Lohn: Gesamtzuschlag"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Lohn:GES_Pro")).ToString("##0.00")
                    EUR = ""
                    '------------------------------------------------------ Stoff
                ElseIf i = 12 Then
                    ' The numbering restarts at 2.1 for each cost type. The caption prefix before
                    ' the colon is what tells the blocks apart in the grid.
                    LNR = "2.1"
                    KOM = "Stoff: BGK"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Stoff:BGK_Pro")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 13 Then
                    LNR = "2.2"
                    KOM = "Stoff: AGK"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Stoff:AGK_Pro")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 14 Then
                    LNR = "2.3.1"
                    KOM = "Stoff: Gewinn"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Stoff:WUG_Pro_2017")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 15 Then
                    LNR = "2.3.2"
                    KOM = "Stoff: Betriebsbezogenes Wagnis (1)"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Stoff:BWA_Pro_2017")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 16 Then
                    LNR = "2.3.3"
                    KOM = "Stoff: Leistungsbezogenes Wagnis (2)"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Stoff:LWA_Pro_2017")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 17 Then
                    LNR = "2.4"
                    KOM = "Stoff: Gesamtzuschlag"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Stoff:GES_Pro")).ToString("##0.00")
                    EUR = ""
                    '------------------------------------------------------ Gerät
                ElseIf i = 18 Then
                    LNR = "2.1"
                    KOM = "Gerät: BGK"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Gerät:BGK_Pro")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 19 Then
                    LNR = "2.2"
                    KOM = "Gerät: AGK"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Gerät:AGK_Pro")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 20 Then
                    LNR = "2.3.1"
                    KOM = "Gerät: Gewinn"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Gerät:WUG_Pro_2017")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 21 Then
                    LNR = "2.3.2"
                    KOM = "Gerät: Betriebsbezogenes Wagnis (1)"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Gerät:BWA_Pro_2017")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 22 Then
                    LNR = "2.3.3"
                    KOM = "Gerät: Leistungsbezogenes Wagnis (2)"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Gerät:LWA_Pro_2017")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 23 Then
                    LNR = "2.4"
                    KOM = "Gerät: Gesamtzuschlag"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Gerät:GES_Pro")).ToString("##0.00")
                    EUR = ""
                    '------------------------------------------------------ Sonstige
                ElseIf i = 24 Then
                    LNR = "2.1"
                    KOM = "Sonst: BGK"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Sonst:BGK_Pro")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 25 Then
                    LNR = "2.2"
                    KOM = "Sonst: AGK"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Sonst:AGK_Pro")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 26 Then
                    LNR = "2.3.1"
                    KOM = "Sonst: Gewinn"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Sonst:WUG_Pro_2017")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 27 Then
                    LNR = "2.3.2"
                    KOM = "Sonst: Betriebsbezogenes Wagnis (1)"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Sonst:BWA_Pro_2017")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 28 Then
                    LNR = "2.3.3"
                    KOM = "Sonst: Leistungsbezogenes Wagnis (2)"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Sonst:LWA_Pro_2017")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 29 Then
                    LNR = "2.4"
                    KOM = "Sonst: Gesamtzuschlag"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Sonst:GES_Pro")).ToString("##0.00")
                    EUR = ""
                    '------------------------------------------------------ Sub__
                ElseIf i = 30 Then
                    LNR = "2.1"
                    KOM = "Sub__: BGK"
                    ' The prefix "Sub__" is written with two underscores both in the caption and
                    ' in the dtKOPF column names, and it must stay identical to those column
                    ' names.
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Sub__:BGK_Pro")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 31 Then
                    LNR = "2.2"
                    KOM = "Sub__: AGK"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Sub__:AGK_Pro")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 32 Then
                    LNR = "2.3.1"
                    KOM = "Sub__: Gewinn"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Sub__:WUG_Pro_2017")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 33 Then
                    LNR = "2.3.2"
                    KOM = "Sub__: Betriebsbezogenes Wagnis (1)"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Sub__:BWA_Pro_2017")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 34 Then
                    LNR = "2.3.3"
                    KOM = "Sub__: Leistungsbezogenes Wagnis (2)"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Sub__:LWA_Pro_2017")).ToString("##0.00")
                    EUR = ""
                ElseIf i = 35 Then
                    LNR = "2.4"
                    KOM = "Sub__: Gesamtzuschlag"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Sub__:GES_Pro")).ToString("##0.00")
                    EUR = ""
                    '------------------------------------------------------------
                ElseIf i = 36 Then
                    ' From index 36 the rows switch to the format "###,###,##0.00", which adds
                    ' group separators. For example, 1234567.5 prints as 1,234,567.50 with
                    ' invariant symbols.
                    LNR = "3.1"
                    KOM = "Eigene Lohnkosten"
                    ' PRO is never assigned for this row, so it keeps the empty value from the
                    ' reset above. The same applies to the final sum row.
                    EUR = GL.iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Lohn_Eur")).ToString("###,###,##0.00")
                ElseIf i = 37 Then
                    LNR = "3.2"
                    KOM = "Stoffkosten"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Stoff_Pro")).ToString("###,###,##0.00")
                    ' For 3.2 to 3.5 the PRO cell is filled from a _Pro column and the EUR cell
                    ' from the matching _Ang column. Row 3.1 reads only Gesamtsumme_Lohn_Eur.
                    EUR = GL.iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Stoff_Ang")).ToString("###,###,##0.00")
                ElseIf i = 38 Then
                    LNR = "3.3"
                    KOM = "Gerätekosten"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Gerät_Pro")).ToString("###,###,##0.00")
                    EUR = GL.iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Gerät_Ang")).ToString("###,###,##0.00")
                ElseIf i = 39 Then
                    LNR = "3.4"
                    KOM = "Sonstige Kosten"
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Sonst_Pro")).ToString("###,###,##0.00")
                    EUR = GL.iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Sonst_Ang")).ToString("###,###,##0.00")
                ElseIf i = 40 Then
                    LNR = "3.5"
                    KOM = "Nachunternehmerleistungen"
                    ' This row reads "Gesamtsumme_Sub___Pro", with three underscores: the two from
                    ' the "Sub__" prefix plus the separator. The same applies to
                    ' "Gesamtsumme_Sub___Ang".
                    PRO = GL.iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Sub___Pro")).ToString("###,###,##0.00")
                    EUR = GL.iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Sub___Ang")).ToString("###,###,##0.00")
                ElseIf i = 41 Then
                    ' The last row is labelled with the sigma sign instead of a number, and it
                    ' shows only the net offer total in EUR.
                    LNR = "Σ"
                    KOM = "Angebotssumme (Netto)"
                    EUR = GL.iBSDec(dtKOPF.Rows(0)("Gesamtsumme_Angebot")).ToString("###,###,##0.00")
                End If
                ' The values are added by position, so their order must match the order of the
                ' four Columns.Add calls above.
                dt2017.Rows.Add(LNR, KOM, PRO, EUR)
            Next
        Catch ex As Exception
            ' Any failure ends the fill, for example no row in dtKOPF or a missing column name.
            ' Rows added before the failure stay in dt2017, but the grid is hidden and the exit
            ' skips the binding below.
            A2017.Hide()
            Exit Sub
        End Try

        ' Binding happens only after all 42 rows exist, so the grid never receives a partly filled
        ' table from this call.
        A2017.DataSource = dt2017
        ' Puts the active cell on the euro value of the first row (Mittellohn). This is only
        ' reached after the loop has run through all 42 rows, so Rows(0) exists.
        A2017.Rows(0).Cells("EUR").Activated = True
        A2017.Rows(0).Cells("EUR").Selected = True
    End Sub

#End Region

End Class
