' Builds the single cover-letter row that this part of KAL250 adds to the ANSCHREIBEN table of
' LLDRUCK. It pulls values from the form controls, from the first row of dtKABPRO and from
' form-level fields holding addresses, totals and discount data. The opening and closing rich-text
' templates get their placeholders filled in for the row and are then restored. Any exception
' before the row is added stops the whole step and goes to Fehlermeldung.
Imports System.Runtime.InteropServices
Imports System.Text
Imports GL
Imports GL.GLModule
Imports VS
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS
Imports iBSDB
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports Infragistics.Win

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm



    Private Sub L_DEF_ANS()
        Try
            ' NewRow only creates a detached row with the table's columns; it becomes part of the
            ' table at the final Rows.Add, so an aborted run leaves the table unchanged.
            Dim ans As DataRow = LLDRUCK.Tables("ANSCHREIBEN").NewRow
            If Not Me.CB_ANSCH.Checked Then
                ans.Item("Mit_Anschreiben") = False
            Else : ans.Item("Mit_Anschreiben") = True
            End If

            ans.Item("Verbindung") = "Anschreiben"
            ans.Item("Angebotsart") = Me.H_TEXT.Value
            ans.Item("Angebotsart_KZ") = Me.DD_ART.Value
            ans.Item("Unser_Zeichen") = Me.H_UZEI1.Value

            ' Format "d" is the current culture's short date, so the printed layout follows the
            ' machine's regional settings.
            ans.Item("Druck_Datum") = GL.GLModule.iBSDate(Me.H_DATUM.Value).ToString("d")

            Dim datum As Date = Me.H_DATUM.Value
            ' The binding deadline is the print date plus the whole months typed into tsm_DIV_BF,
            ' e.g. 15.03. plus 3 gives 15.06.; AddMonths clamps the day, so 31.01. plus 1 gives
            ' the last day of February. The same value fills every #BF placeholder below.
            datum = datum.AddMonths(iBSInt(Me.tsm_DIV_BF.Text))
            ans.Item("Druck_Datum_Bindefrist") = datum.ToString("d")

            ' Every dtKABPRO lookup reads Rows(0), so an empty table throws here and the outer
            ' handler skips the row.
            ans.Item("Projektnummer") = iBSStr(BAR_Global.PROJEKT_NR).Trim
            ' Joins number and first short name, e.g. "4711" and "Schule" give "4711 - Schule".
            ans.Item("Projektnummer_Kurzbezeichnung_1") = iBSStr(BAR_Global.PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            ans.Item("Kurzbezeichnung_1") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            ans.Item("Kurzbezeichnung_2") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            ans.Item("Kurzbezeichnung_3") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            ans.Item("Kürzel") = iBSStr(dtKABPRO.Rows(0).Item("KUERZEL")).Trim
            ans.Item("Projektbeschreibung") = iBSStr(dtKABPRO.Rows(0).Item("TEXT")).Trim


            Try
                ' Splitting on the full line break gives one entry per description line; a text
                ' with only three lines fills _01 to _03, then bez(3) throws, the empty handler
                ' swallows it and _04 to _10 stay unset.
                Dim bez() As String = dtKABPRO.Rows(0).Item("TEXT").Split(New String() {vbNewLine}, StringSplitOptions.None)

                ans.Item("Projektbeschreibung_01") = bez(0).Replace(vbNewLine, "")
                ans.Item("Projektbeschreibung_02") = bez(1).Replace(vbNewLine, "")
                ans.Item("Projektbeschreibung_03") = bez(2).Replace(vbNewLine, "")
                ans.Item("Projektbeschreibung_04") = bez(3).Replace(vbNewLine, "")
                ans.Item("Projektbeschreibung_05") = bez(4).Replace(vbNewLine, "")
                ans.Item("Projektbeschreibung_06") = bez(5).Replace(vbNewLine, "")
                ans.Item("Projektbeschreibung_07") = bez(6).Replace(vbNewLine, "")
                ans.Item("Projektbeschreibung_08") = bez(7).Replace(vbNewLine, "")
                ans.Item("Projektbeschreibung_09") = bez(8).Replace(vbNewLine, "")
                ans.Item("Projektbeschreibung_10") = bez(9).Replace(vbNewLine, "")


            Catch ex As Exception

            End Try

            ans.Item("Kalkulator") = iBSStr(dtKABPRO.Rows(0).Item("KALKULATOR")).Trim
            ans.Item("Bauleiter") = iBSStr(dtKABPRO.Rows(0).Item("BAUFUEHRER")).Trim
            ans.Item("Submission") = GL.GLModule.iBSDate(dtKABPRO.Rows(0).Item("SUBMISSION")).ToString("d")
            ' A date that formats as 01.01.0001, the minimum Date in a day.month.year short
            ' format, is printed as an empty field instead.
            If ans.Item("Submission") = "01.01.0001" Then ans.Item("Submission") = ""
            ans.Item("Uhrzeit") = GL.GLModule.iBSDate(dtKABPRO.Rows(0).Item("UHRZEIT")).ToString("t")
            ' The same applies to the time, so a real midnight value is also printed as empty.
            If ans.Item("Uhrzeit") = "00:00" Then ans.Item("Uhrzeit") = ""

            ans.Item("Bauzeit_Von") = GL.GLModule.iBSDate(dtKABPRO.Rows(0).Item("BAUBEGINN")).ToString("d")
            ans.Item("Bauzeit_Bis") = GL.GLModule.iBSDate(dtKABPRO.Rows(0).Item("BAUENDE")).ToString("d")

            ' L_LESE_AD runs only for a positive bidder number; otherwise the bi_ fields keep
            ' whatever they already hold.
            If GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("BIETER")) > 0 Then
                L_LESE_AD(GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("BIETER")), "BI")
            End If

            ans.Item("Bieter_Adresse") = Me.BIETER.Value
            ans.Item("Bieter_Name1") = bi_name1
            ans.Item("Bieter_Name2") = bi_name2
            ans.Item("Bieter_Strasse") = bi_strase
            ans.Item("Bieter_Ort") = bi_ort__
            ans.Item("Bieter_Telefon") = bi_tel__
            ans.Item("Bieter_Fax") = bi_fax__
            ans.Item("Bieter_Mail") = bi_mail_

            ans.Item("Bauherr_Adresse") = Me.BAUHERR.Text
            ans.Item("Bauherr_Name1") = bh_name1
            ans.Item("Bauherr_Telefon") = bh_tel__
            ans.Item("Bauherr_Fax") = bh_fax__
            ans.Item("Bauherr_Mail") = bh_mail_
            ans.Item("Bauherr_Ort") = bh_ort__

            ans.Item("Bauherr_Anrede") = bh_anrede
            ans.Item("Bauherr_Vorname") = bh_vname
            ans.Item("Bauherr_Name2") = bh_name2
            ans.Item("Bauherr_Str") = bh_str
            ans.Item("Bauherr_PLZ") = bh_plz
            ans.Item("Bauherr_LKZ") = bh_lkz
            ans.Item("Bauherr_Name3") = bh_name3
            ans.Item("Bauherr_Name4") = bh_name4

            ans.Item("Planer_Adresse") = Me.PLANER.Text
            Try
                ' Only the first line of the planner text goes into Planer_Name1; a failure here
                ' is ignored and the column stays unset.
                Dim www() As String = Me.PLANER.Value.Split(vbNewLine)
                ans.Item("Planer_Name1") = www(0)
            Catch ex As Exception

            End Try

            ans.Item("Planer_Telefon") = pl_tel__
            ans.Item("Planer_Fax") = pl_fax__
            ans.Item("Planer_Mail") = pl_mail_

            ' The placeholders are replaced inside the RTF markup and written to the control until
            ' the texts are taken over, then both templates are put back. A placeholder broken
            ' up by formatting codes does not match.
            Dim anfang_rtf As String = Me.H_ANFANG.Rtf
            ' Both templates are saved before editing so that the restore further down can put
            ' them back.
            Dim ende_rtf As String = Me.H_ENDE.Rtf
            Try
                Dim bug As New System.Text.StringBuilder()
                bug.Append(Me.H_ANFANG.Rtf)
                bug.Replace("$Projektnummer", ans.Item("Projektnummer"))
                bug.Replace("$Kurzbezeichnung_1", ans.Item("Kurzbezeichnung_1"))
                bug.Replace("$Kurzbezeichnung_2", ans.Item("Kurzbezeichnung_2"))
                bug.Replace("$Kurzbezeichnung_3", ans.Item("Kurzbezeichnung_3"))
                bug.Replace("$Unser_Zeichen", ans.Item("Unser_Zeichen"))
                bug.Replace("$Druck_Datum", ans.Item("Druck_Datum"))
                ' The pattern gives two decimals with group separators, e.g. 1234567.5 becomes
                ' 1.234.567,50 € under German settings.
                bug.Replace("$Summe_Netto", gpn.ToString("###,###,##0.00") & " €")
                bug.Replace("$Summe_Brutto", gpb.ToString("###,###,##0.00") & " €")
                ' $Summe_MWST_Prozent has to be replaced before $Summe_MWST, which is its prefix;
                ' the other order would turn "$Summe_MWST_Prozent" into the tax amount followed by
                ' "_Prozent".
                bug.Replace("$Summe_MWST_Prozent", mwst_satz.ToString("##0.00") & " %")
                bug.Replace("$Summe_MWST", gpm.ToString("###,###,##0.00") & " €")
                bug.Replace("$Summe_Anzahl_Positionen", anzpo.ToString("#####0"))
                ' #BF receives the binding deadline computed above.
                bug.Replace("#BF", datum.ToString("d"))
                Me.H_ANFANG.Rtf = bug.ToString
            Catch ex As Exception
            End Try

            Try
                Dim bts As New System.Text.StringBuilder()
                ' The closing text gets the same set as the opening one except $Unser_Zeichen and
                ' $Druck_Datum, which stay literal here.
                bts.Append(Me.H_ENDE.Rtf)
                bts.Replace("$Projektnummer", ans.Item("Projektnummer"))
                bts.Replace("$Kurzbezeichnung_1", ans.Item("Kurzbezeichnung_1"))
                bts.Replace("$Kurzbezeichnung_2", ans.Item("Kurzbezeichnung_2"))
                bts.Replace("$Kurzbezeichnung_3", ans.Item("Kurzbezeichnung_3"))

                bts.Replace("$Summe_Netto", gpn.ToString("###,###,##0.00") & " €")
                bts.Replace("$Summe_Brutto", gpb.ToString("###,###,##0.00") & " €")
                bts.Replace("$Summe_MWST_Prozent", mwst_satz.ToString("##0.00") & " %")
                bts.Replace("$Summe_MWST", gpm.ToString("###,###,##0.00") & " €")
                bts.Replace("$Summe_Anzahl_Positionen", anzpo.ToString("#####0"))
                bts.Replace("#BF", datum.ToString("d"))
                Me.H_ENDE.Rtf = bts.ToString

            Catch ex As Exception
            End Try


            ' RTF_AKTIV decides whether the report receives the filled markup or only its plain
            ' text.
            If BAR_Global.RTF_AKTIV Then
                ans.Item("Text_Anfang") = H_ANFANG.Rtf
                ans.Item("Text_Ende") = H_ENDE.Rtf
            Else
                ans.Item("Text_Anfang") = H_ANFANG.Text
                ans.Item("Text_Ende") = H_ENDE.Text
            End If
            ' Restoring after the copy keeps the placeholders in the controls, so a later print
            ' can fill them again with new values.
            Me.H_ANFANG.Rtf = anfang_rtf
            Me.H_ENDE.Rtf = ende_rtf

            ans.Item("Nachlaß_BEZ") = Nachlass_Bez
            ' The discount percentage carries two spaces before the sign, unlike the tax
            ' percentage.
            ans.Item("Nachlaß_SUM") = Nachlass_Sum.ToString("###,###,##0.00") & " €"
            ans.Item("Nachlaß_PRO") = Nachlass_Pro.ToString("###,###,##0.00") & "  %"

            ans.Item("Summe_Netto_ohne_NL") = gpn_onl.ToString("###,###,##0.00") & " €"
            ' Summe_Netto in the row comes from gpn_org, while the $Summe_Netto placeholder above
            ' used gpn, so the two can differ.
            ans.Item("Summe_Netto") = gpn_org.ToString("###,###,##0.00") & " €"
            ans.Item("Summe_Brutto") = gpb.ToString("###,###,##0.00") & " €"
            ans.Item("Summe_MWST") = gpm.ToString("###,###,##0.00") & " €"
            ans.Item("Summe_MWST_Prozent") = mwst_satz.ToString("##0.00") & " %"
            ' The letterhead path is written under two column names with the same value.
            ans.Item("Pfadname_Briefbogen") = Pfadname_Briefbogen
            ans.Item("Briefbogen_Pfadname") = Pfadname_Briefbogen
            ' The row is added only when every step above completed.
            LLDRUCK.Tables("ANSCHREIBEN").Rows.Add(ans)

        Catch ex As Exception
            ' The exception and the current stack trace are passed to Fehlermeldung; the partly
            ' filled row is dropped.
            Dim meldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

End Class
