' Fills the KABPOS table of the LLDRUCK data set with the rows of an outline listing that has up
' to five levels, followed by a grand total block. Each L_GR1n0 method adds the heading row of
' level n (A_KZ V1 to V5), with texts fetched by L_OZEIN, and keeps that level's number and short
' text in start_sn and start_tn. The matching L_GR2n0 method later adds a sum row (S1 to S5) from
' those kept values and the running totals gpn and ghn. A heading call zeroes the totals of its
' own level and of every lower level; this code only reads and resets them. L_GRGES closes the
' list with the grand totals, a VAT row and the summary fields of the first KOPF row.
Imports System.Data.Odbc
Imports GL

Partial Public Class KAL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Oberklasse

    'in KABPOS_1

    'S1

    'S2

    'S3

    'S4

    'S5

    'In Gruppen

#Region "alte Listen"

#Region "Gruppen bis Leerzeichen"
    ''' <summary>
    ''' Adds the level-1 heading row and starts a new level-1 group. At most one separator row comes
    ''' before it, because the first branch zeroes gp1 before the second branch tests it.
    ''' </summary>
    Private Sub L_GR110()

        ' With CB_UM checked, none of the group methods adds a heading row or a sum row.
        If CB_UM.Checked Then Exit Sub

        'Summenpositionen ausgeben
        If tsm_HSTU.Checked Then
            ' Under tsm_HSTU the separator depends on G_OZST2 being 0. Zeroing gp1 here also stops
            ' the tsm_JSTU branch below from adding a second separator.
            If G_OZST2 = 0 Then
                Dim MyRowS1 As DataRow = LLDRUCK.Tables("KABPOS").NewRow
                MyRowS1("Verbindung") = Verbindung
                MyRowS1("A_KZ") = "SW"
                LLDRUCK.Tables("KABPOS").Rows.Add(MyRowS1)
                gp1 = 0
                gh1 = 0
            End If
        End If
        ' Otherwise a separator is added under tsm_JSTU only when the previous level-1 group had a
        ' nonzero price total.
        If gp1 = 0 Then
        Else
            'Leerzeiele einfügen in Summenspalte
            If tsm_JSTU.Checked Then
                Dim MyRowS1 As DataRow = LLDRUCK.Tables("KABPOS").NewRow
                MyRowS1("Verbindung") = Verbindung
                MyRowS1("A_KZ") = "SW"
                LLDRUCK.Tables("KABPOS").Rows.Add(MyRowS1)
            End If
        End If
        ' The totals are zeroed in every case, so the sum row of the new group counts only what
        ' comes after this heading.
        gp1 = 0
        gh1 = 0

        Dim MyRow As DataRow
        MyRow = LLDRUCK.Tables("KABPOS").NewRow
        MyRow("Verbindung") = Verbindung
        Dim _kt As String
        Dim _lt As String
        _kt = "" : _lt = ""
        ' KAS113_RSHIFT gets G_DROZ first, then the level values G_ST5 down to G_ST1, with blanks
        ' in the remaining slots. G_DROZ is then the OZ that L_OZEIN looks up.
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, "", "")
        ' G_DROZ is passed both as the OZ to look up and as _doz, so both ByRef parameters refer
        ' to the same field.
        L_OZEIN(G_DROZ, _kt, _lt, G_DROZ)
        MyRow("A_KZ") = "V1"
        MyRow("A_OZ") = G_DROZ
        MyRow("A_KURZTEXT") = _kt
        MyRow("A_LANGTEXT") = _lt
        ' Unticking CB_LT or CB_KT blanks the text only in this row. start_t1 still keeps the
        ' short text for the sum row.
        If CB_LT.Checked = False Then MyRow("A_LANGTEXT") = ""
        If CB_KT.Checked = False Then MyRow("A_KURZTEXT") = ""
        ' L_GR210 prints these as the number and the text of this group's sum row. G_ST1 is read
        ' after the lookup has run.
        start_s1 = G_ST1
        start_t1 = _kt
        LLDRUCK.Tables("KABPOS").Rows.Add(MyRow)
    End Sub
    ''' <summary>
    ''' Adds the sum row of the current level-1 group. While start_s1 is empty, which is the case
    ''' before L_GR110 has run, no row is written.
    ''' </summary>
    Private Sub L_GR210()

        If CB_UM.Checked Then Exit Sub

        If start_s1 = "" Then Exit Sub
        If CB_SUM.Checked = False Then
        Else
            Dim MyRow As DataRow = LLDRUCK.Tables("KABPOS").NewRow
            MyRow("Verbindung") = Verbindung
            ' The number is joined from the highest non-empty level downwards. For example,
            ' start_s3 "01", start_s2 "02" and start_s1 "05", with s4 and s5 empty, gives
            ' "01.02.05". Levels below the highest one are joined even when they are empty. The
            ' result is stored back in start_s1 and stays there until L_GR110 sets it again.
            If start_s5 <> "" Then
                start_s1 = start_s5 + "." + start_s4 + "." + start_s3 + "." + start_s2 + "." + start_s1
            Else
                If start_s4 <> "" Then
                    start_s1 = start_s4 + "." + start_s3 + "." + start_s2 + "." + start_s1
                Else
                    If start_s3 <> "" Then
                        start_s1 = start_s3 + "." + start_s2 + "." + start_s1
                    Else
                        If start_s2 <> "" Then
                            start_s1 = start_s2 + "." + start_s1
                        End If
                    End If
                End If
            End If
            MyRow("A_KZ") = "S1"
            MyRow("A_OZ") = start_s1
            MyRow("A_KURZTEXT") = start_t1
            ' The format uses the current culture's separators, so 1234.5 prints as 1.234,50 under
            ' a German culture. A zero total leaves the cell blank instead of showing 0,00.
            MyRow("A_GP") = gp1.ToString("###,###,##0.00")
            MyRow("A_GH") = gh1.ToString("###,###,##0.00") + " h"
            If gp1 = 0 Then MyRow("A_GP") = ""
            If gh1 = 0 Then MyRow("A_GH") = ""
            LLDRUCK.Tables("KABPOS").Rows.Add(MyRow)
        End If
    End Sub
    ''' <summary>
    ''' Works like L_GR110 for level 2, except that the separator test looks at G_OZST3 and the
    ''' level-1 totals are cleared as well.
    ''' </summary>
    Private Sub L_GR120()

        If CB_UM.Checked Then Exit Sub

        'Summenpositionen ausgeben
        If tsm_HSTU.Checked Then
            If G_OZST3 = 0 Then
                Dim MyRowS2 As DataRow = LLDRUCK.Tables("KABPOS").NewRow
                MyRowS2("Verbindung") = Verbindung
                MyRowS2("A_KZ") = "SW"
                LLDRUCK.Tables("KABPOS").Rows.Add(MyRowS2)
                gp2 = 0
                gh2 = 0
                gp1 = 0
                gh1 = 0
            End If
        End If
        If gp2 = 0 Then
        Else
            'Leerzeiele einfügen in Summenspalte
            If tsm_JSTU.Checked Then
                Dim MyRowS1 As DataRow = LLDRUCK.Tables("KABPOS").NewRow
                MyRowS1("Verbindung") = Verbindung
                MyRowS1("A_KZ") = "SW"
                LLDRUCK.Tables("KABPOS").Rows.Add(MyRowS1)
            End If
        End If
        gp2 = 0
        gh2 = 0
        gp1 = 0
        gh1 = 0

        Dim MyRow As DataRow
        MyRow = LLDRUCK.Tables("KABPOS").NewRow
        MyRow("Verbindung") = Verbindung
        Dim _kt As String
        Dim _lt As String
        _kt = "" : _lt = ""
        ' The level-1 slot is passed blank, so only G_ST5 to G_ST2 go into KAS113_RSHIFT.
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, "", "", "")
        L_OZEIN(G_DROZ, _kt, _lt, G_DROZ)
        MyRow("A_KZ") = "V2"
        MyRow("A_OZ") = G_DROZ
        MyRow("A_KURZTEXT") = _kt
        MyRow("A_LANGTEXT") = _lt
        If CB_LT.Checked = False Then MyRow("A_LANGTEXT") = ""
        If CB_KT.Checked = False Then MyRow("A_KURZTEXT") = ""
        start_s2 = G_ST2
        start_t2 = _kt
        LLDRUCK.Tables("KABPOS").Rows.Add(MyRow)
    End Sub
    ''' <summary>
    ''' Sum row for level 2. The prefix starts at the highest non-empty level among start_s5,
    ''' start_s4 and start_s3, and the joined number replaces start_s2.
    ''' </summary>
    Private Sub L_GR220()

        If CB_UM.Checked Then Exit Sub

        If start_s2 = "" Then Exit Sub
        If CB_SUM.Checked = False Then
        Else
            Dim MyRow As DataRow = LLDRUCK.Tables("KABPOS").NewRow
            MyRow("Verbindung") = Verbindung
            If start_s5 <> "" Then
                start_s2 = start_s5 + "." + start_s4 + "." + start_s3 + "." + start_s2
            ElseIf start_s4 <> "" Then
                start_s2 = start_s4 + "." + start_s3 + "." + start_s2
            ElseIf start_s3 <> "" Then
                start_s2 = start_s3 + "." + start_s2
            End If
            MyRow("A_KZ") = "S2"
            MyRow("A_OZ") = start_s2
            MyRow("A_KURZTEXT") = start_t2
            MyRow("A_GP") = gp2.ToString("###,###,##0.00")
            MyRow("A_GH") = gh2.ToString("###,###,##0.00") + " h"
            If gp2 = 0 Then MyRow("A_GP") = ""
            If gh2 = 0 Then MyRow("A_GH") = ""
            LLDRUCK.Tables("KABPOS").Rows.Add(MyRow)
        End If
    End Sub
    ''' <summary>
    ''' Level-3 heading. The separator test uses G_OZST4, and the totals of levels 3, 2 and 1 are
    ''' cleared.
    ''' </summary>
    Private Sub L_GR130()

        If CB_UM.Checked Then Exit Sub

        'Summenpositionen ausgeben
        If tsm_HSTU.Checked Then
            If G_OZST4 = 0 Then
                Dim MyRowS3 As DataRow = LLDRUCK.Tables("KABPOS").NewRow
                MyRowS3("Verbindung") = Verbindung
                MyRowS3("A_KZ") = "SW"
                LLDRUCK.Tables("KABPOS").Rows.Add(MyRowS3)
                gp3 = 0
                gh3 = 0
                gp2 = 0
                gh2 = 0
                gp1 = 0
                gh1 = 0
            End If
        End If
        If gp3 = 0 Then
        Else
            'Leerzeiele einfügen in Summenspalte
            If tsm_JSTU.Checked Then
                Dim MyRowS1 As DataRow = LLDRUCK.Tables("KABPOS").NewRow
                MyRowS1("Verbindung") = Verbindung
                MyRowS1("A_KZ") = "SW"
                LLDRUCK.Tables("KABPOS").Rows.Add(MyRowS1)
            End If
        End If
        gp3 = 0
        gh3 = 0
        gp2 = 0
        gh2 = 0
        gp1 = 0
        gh1 = 0

        Dim MyRow As DataRow
        MyRow = LLDRUCK.Tables("KABPOS").NewRow
        MyRow("Verbindung") = Verbindung
        Dim _kt As String
        Dim _lt As String
        _kt = "" : _lt = ""
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, "", "", "", "")
        L_OZEIN(G_DROZ, _kt, _lt, G_DROZ)
        MyRow("A_KZ") = "V3"
        MyRow("A_OZ") = G_DROZ
        MyRow("A_KURZTEXT") = _kt
        MyRow("A_LANGTEXT") = _lt
        If CB_LT.Checked = False Then MyRow("A_LANGTEXT") = ""
        If CB_KT.Checked = False Then MyRow("A_KURZTEXT") = ""
        start_s3 = G_ST3
        start_t3 = _kt
        LLDRUCK.Tables("KABPOS").Rows.Add(MyRow)
    End Sub
    ''' <summary>
    ''' Level-3 sum row. The number is prefixed by start_s5 and start_s4, or by start_s4 alone.
    ''' </summary>
    Private Sub L_GR230()

        If CB_UM.Checked Then Exit Sub

        If start_s3 = "" Then Exit Sub
        If CB_SUM.Checked = False Then
        Else
            Dim MyRow As DataRow = LLDRUCK.Tables("KABPOS").NewRow
            MyRow("Verbindung") = Verbindung
            If start_s5 <> "" Then
                start_s3 = start_s5 + "." + start_s4 + "." + start_s3
            ElseIf start_s4 <> "" Then
                start_s3 = start_s4 + "." + start_s3
            End If
            MyRow("A_KZ") = "S3"
            MyRow("A_OZ") = start_s3
            MyRow("A_KURZTEXT") = start_t3
            MyRow("A_GP") = gp3.ToString("###,###,##0.00")
            MyRow("A_GH") = gh3.ToString("###,###,##0.00") + " h"
            If gp3 = 0 Then MyRow("A_GP") = ""
            If gh3 = 0 Then MyRow("A_GH") = ""
            LLDRUCK.Tables("KABPOS").Rows.Add(MyRow)
        End If
    End Sub
    ''' <summary>
    ''' Level-4 heading. The separator test uses G_OZST5, and all totals from level 4 down are
    ''' cleared.
    ''' </summary>
    Private Sub L_GR140()

        If CB_UM.Checked Then Exit Sub

        'Summenpositionen ausgeben
        If tsm_HSTU.Checked Then
            If G_OZST5 = 0 Then
                Dim MyRowS4 As DataRow = LLDRUCK.Tables("KABPOS").NewRow
                MyRowS4("Verbindung") = Verbindung
                MyRowS4("A_KZ") = "SW"
                LLDRUCK.Tables("KABPOS").Rows.Add(MyRowS4)
                gp4 = 0
                gh4 = 0
                gp3 = 0
                gh3 = 0
                gp2 = 0
                gh2 = 0
                gp1 = 0
                gh1 = 0
            End If
        End If
        If gp4 = 0 Then
        Else
            'Leerzeiele einfügen in Summenspalte
            If tsm_JSTU.Checked Then
                Dim MyRowS1 As DataRow = LLDRUCK.Tables("KABPOS").NewRow
                MyRowS1("Verbindung") = Verbindung
                MyRowS1("A_KZ") = "SW"
                LLDRUCK.Tables("KABPOS").Rows.Add(MyRowS1)
            End If
        End If
        gp4 = 0
        gh4 = 0
        gp3 = 0
        gh3 = 0
        gp2 = 0
        gh2 = 0
        gp1 = 0
        gh1 = 0


        Dim MyRow As DataRow
        MyRow = LLDRUCK.Tables("KABPOS").NewRow
        MyRow("Verbindung") = Verbindung
        Dim _kt As String
        Dim _lt As String
        _kt = "" : _lt = ""
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, "", "", "", "", "")
        L_OZEIN(G_DROZ, _kt, _lt, G_DROZ)
        MyRow("A_KZ") = "V4"
        MyRow("A_OZ") = G_DROZ
        MyRow("A_KURZTEXT") = _kt
        MyRow("A_LANGTEXT") = _lt
        If CB_LT.Checked = False Then MyRow("A_LANGTEXT") = ""
        If CB_KT.Checked = False Then MyRow("A_KURZTEXT") = ""
        start_s4 = G_ST4
        start_t4 = _kt
        LLDRUCK.Tables("KABPOS").Rows.Add(MyRow)
    End Sub
    ''' <summary>
    ''' Level-4 sum row. Only start_s5 can come before the number.
    ''' </summary>
    Private Sub L_GR240()

        If CB_UM.Checked Then Exit Sub

        If start_s4 = "" Then Exit Sub
        If CB_SUM.Checked = False Then
        Else
            Dim MyRow As DataRow = LLDRUCK.Tables("KABPOS").NewRow
            MyRow("Verbindung") = Verbindung
            If start_s5 <> "" Then start_s4 = start_s5 + "." + start_s4
            MyRow("A_KZ") = "S4"
            MyRow("A_OZ") = start_s4
            MyRow("A_KURZTEXT") = start_t4
            MyRow("A_GP") = gp4.ToString("###,###,##0.00")
            MyRow("A_GH") = gh4.ToString("###,###,##0.00") + " h"
            If gp4 = 0 Then MyRow("A_GP") = ""
            If gh4 = 0 Then MyRow("A_GH") = ""
            LLDRUCK.Tables("KABPOS").Rows.Add(MyRow)
        End If
    End Sub
    ''' <summary>
    ''' Level-5 heading. With tsm_HSTU checked, a separator comes before every such heading because
    ''' no higher level value is tested. All level totals are cleared.
    ''' </summary>
    Private Sub L_GR150()

        If CB_UM.Checked Then Exit Sub

        'Summenpositionen ausgeben
        If tsm_HSTU.Checked Then
            Dim MyRowS5 As DataRow = LLDRUCK.Tables("KABPOS").NewRow
            MyRowS5("Verbindung") = Verbindung
            MyRowS5("A_KZ") = "SW"
            LLDRUCK.Tables("KABPOS").Rows.Add(MyRowS5)
            gp5 = 0
            gh5 = 0
            gp4 = 0
            gh4 = 0
            gp3 = 0
            gh3 = 0
            gp2 = 0
            gh2 = 0
            gp1 = 0
            gh1 = 0
        End If

        If gp5 = 0 Then
        Else
            'Leerzeiele einfügen in Summenspalte
            If tsm_JSTU.Checked Then
                Dim MyRowSG As DataRow = LLDRUCK.Tables("KABPOS").NewRow
                MyRowSG("Verbindung") = Verbindung
                MyRowSG("A_KZ") = "SW"
                LLDRUCK.Tables("KABPOS").Rows.Add(MyRowSG)
            End If
        End If
        gp5 = 0
        gh5 = 0
        gp4 = 0
        gh4 = 0
        gp3 = 0
        gh3 = 0
        gp2 = 0
        gh2 = 0
        gp1 = 0
        gh1 = 0

        Dim MyRow As DataRow
        MyRow = LLDRUCK.Tables("KABPOS").NewRow
        MyRow("Verbindung") = Verbindung
        Dim _kt As String
        Dim _lt As String
        _kt = "" : _lt = ""
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, "", "", "", "", "", "")
        L_OZEIN(G_DROZ, _kt, _lt, G_DROZ)
        MyRow("A_KZ") = "V5"
        MyRow("A_OZ") = G_DROZ
        MyRow("A_KURZTEXT") = _kt
        MyRow("A_LANGTEXT") = _lt
        If CB_LT.Checked = False Then MyRow("A_LANGTEXT") = ""
        If CB_KT.Checked = False Then MyRow("A_KURZTEXT") = ""
        start_s5 = G_ST5
        start_t5 = _kt
        LLDRUCK.Tables("KABPOS").Rows.Add(MyRow)
    End Sub
    ''' <summary>
    ''' Level-5 sum row. start_s5 is printed unchanged because no level lies above it.
    ''' </summary>
    Private Sub L_GR250()

        If CB_UM.Checked Then Exit Sub

        If start_s5 = "" Then Exit Sub
        If CB_SUM.Checked = False Then
        Else
            Dim MyRow As DataRow = LLDRUCK.Tables("KABPOS").NewRow
            MyRow("Verbindung") = Verbindung
            MyRow("A_KZ") = "S5"
            MyRow("A_OZ") = start_s5
            MyRow("A_KURZTEXT") = start_t5
            MyRow("A_GP") = gp5.ToString("###,###,##0.00")
            MyRow("A_GH") = gh5.ToString("###,###,##0.00") + " h"
            If gp5 = 0 Then MyRow("A_GP") = ""
            If gh5 = 0 Then MyRow("A_GH") = ""
            LLDRUCK.Tables("KABPOS").Rows.Add(MyRow)
        End If
    End Sub
    ''' <summary>
    ''' Adds the grand total row and a row with VAT added, then writes net, gross, VAT, rate and
    ''' position count into the first KOPF row, which must exist. Only an unchecked CB_SUM stops
    ''' this method; CB_UM does not.
    ''' </summary>
    Private Sub L_GRGES(_i As Integer)
        If CB_SUM.Checked = False Then Exit Sub
        Dim MyRow As DataRow = LLDRUCK.Tables("KABPOS").NewRow
        MyRow("Verbindung") = Verbindung
        MyRow("A_KZ") = "GS"
        MyRow("A_OZ") = "Σ"
        MyRow("A_KURZTEXT") = "Gesamtsummen"
        MyRow("A_GP") = gpg.ToString("###,###,##0.00")
        MyRow("A_GH") = ghg.ToString("###,###,##0.00") + " h"
        ' The "#####" format prints nothing for 0, so a count of zero leaves AnzahlPositionen
        ' blank.
        MyRow("AnzahlPositionen") = _i.ToString("#####")
        If gpg = 0 Then MyRow("A_GP") = ""
        If ghg = 0 Then MyRow("A_GH") = ""
        LLDRUCK.Tables("KABPOS").Rows.Add(MyRow)
        'MwSt einfügen
        Dim dbl_gpmwst As Decimal                        'Mit MwSt
        ' The VAT is rounded to cents, with halves rounded away from zero, before it is added. For
        ' example, gpg 10.05 at a rate of 19 gives 1.9095, which rounds to 1.91, for a gross of
        ' 11.96.
        dbl_gpmwst = gpg + Math.Round(gpg * mwst_satz / 100, 2, MidpointRounding.AwayFromZero)
        MyRow = LLDRUCK.Tables("KABPOS").NewRow
        MyRow("Verbindung") = Verbindung
        MyRow("A_KZ") = "MW"
        MyRow("A_OZ") = "Σ"
        ' The rate appears in the short text, for example "Gesamtsumme [+19,00 %]" for 19 under a
        ' German culture.
        MyRow("A_KURZTEXT") = "Gesamtsumme [+" & mwst_satz.ToString("##0.00") & " %]"
        MyRow("A_GP") = dbl_gpmwst.ToString("###,###,##0.00")
        If gpg = 0 Then MyRow("A_GP") = ""
        If ghg = 0 Then MyRow("A_GH") = ""
        LLDRUCK.Tables("KABPOS").Rows.Add(MyRow)
        'Bei den fälligen Zahlungen eintragen
        LLDRUCK.Tables("KOPF").Rows(0).Item("Summe_Netto") = Math.Round(dbl_gpmwst / (1 + (mwst_satz / 100)), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " €"
        ' The net written just above is recomputed from the gross rather than taken from gpg. For
        ' example, 11.96 / 1.19 = 10.0504, which rounds to 10.05, so the VAT becomes 11.96 − 10.05
        ' = 1.91.
        LLDRUCK.Tables("KOPF").Rows(0).Item("Summe_Brutto") = dbl_gpmwst.ToString("###,###,##0.00") & " €"
        ' The VAT equals gross minus the rounded net.
        LLDRUCK.Tables("KOPF").Rows(0).Item("Summe_MWST") = (dbl_gpmwst - Math.Round(dbl_gpmwst / (1 + (mwst_satz / 100)), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & " €"
        LLDRUCK.Tables("KOPF").Rows(0).Item("Summe_MWST_Prozent") = mwst_satz.ToString("##0.00") & " %"
        ' This count comes from anzpo, not from _i as in the GS row. The "#####0" format prints 0
        ' as "0".
        LLDRUCK.Tables("KOPF").Rows(0).Item("Summe_Anzahl_Positionen") = anzpo.ToString("#####0")
    End Sub
#End Region

    'Lese OZ-Bibliothek
    Private Sub L_OZEIN(ByRef _oz As String, ByRef _kt As String, ByRef _lt As String, ByRef _doz As String)
        ' Looks up the KABPOS row with KZ_STUFE true for the current firm, project and OZ _oz. It
        ' returns the short text in _kt and the long text as RTF in _lt.
        Dim cmdSELECT As New OdbcCommand
        ' Any exception ends the lookup with a message; _kt and _lt then keep the values passed in.
        Try
            cmdSELECT.Parameters.Clear()
            cmdSELECT.Connection = cnnPGMKAIBS
            ' ODBC binds the "?" markers by position, so the parameters must be added in the order
            ' FIRMA, PROJEKT, OZ, KZ_STUFE.
            cmdSELECT.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KZ_STUFE = ?"
            cmdSELECT.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdSELECT.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdSELECT.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            MacheCmdParameterBool(cmdSELECT, "KZ_STUFE", True)
            cmdSELECT.CommandType = CommandType.Text
            daKABPOS_1.SelectCommand = cmdSELECT
            ' A new DataTable is created on each call, so dtKABPOS_1 afterwards holds only this
            ' lookup's rows.
            dtKABPOS_1 = New DataTable
            daKABPOS_1.Fill(dtKABPOS_1)
            ' With no match, _kt becomes "????" and _lt keeps its passed value. With several
            ' matches, only the first row is used.
            If dtKABPOS_1.Rows.Count = 0 Then
                _kt = "????"
            Else
                _kt = iBSStr(dtKABPOS_1.Rows(0)("TEXT")).Trim
                ' The found row's OZ is converted with CStr and passed to KAS113_LSHIFT together
                ' with the G_ level fields and _doz. A DBNull OZ throws here, after _kt has
                ' already been set.
                KAS113.KAS113_LSHIFT(CStr(dtKABPOS_1.Rows(0)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _doz)
                If RTF_AKTIV = True Then
                    _lt = iBSStr(dtKABPOS_1.Rows(0).Item("RTF_LANG")).Trim
                    ' In Visual Basic an empty string compares equal to Nothing, so an empty
                    ' RTF_LANG falls back to the plain LANG text.
                    If _lt = Nothing Then
                        ' Setting RTB.Text and then reading RTB.Rtf turns the plain text into RTF.
                        ' This way _lt holds RTF on every path that sets it.
                        RTB.Text = iBSStr(dtKABPOS_1.Rows(0)("LANG")).Trim
                        _lt = RTB.Rtf
                    End If
                Else
                    RTB.Text = iBSStr(dtKABPOS_1.Rows(0)("LANG")).Trim
                    _lt = RTB.Rtf
                End If
            End If
        Catch ex As Exception
            ' After a failure the calling heading method still adds its row, using whatever texts
            ' were set before the error.
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' The command is disposed on every path, after Fill has used it.
            If Not (cmdSELECT Is Nothing) Then cmdSELECT.Dispose()
        End Try
    End Sub

#End Region

#Region "Dim-Bereiche"

#End Region

End Class
