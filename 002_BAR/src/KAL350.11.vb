Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports GL

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Returns in _lv the quantity for position _oz, counted over sheets H_BLVON..H_BLBIS and
    ''' filtered by DD_KTR when it is set. _ep and _std are used only to build dtBLASU. On no rows
    ''' or a query error, _lv and Zuwachs_Menge stay 0.
    ''' </summary>
    Public Sub L_KABMED(ByVal _oz As String, ByRef _lv As Decimal, ByVal _ep As Decimal, ByVal _std As Decimal)
        'Zuwachsmenge zurücksetzen
        Zuwachs_Menge = 0

        ' _lv is ByRef, so it is cleared first; every early exit below then hands back 0.
        _lv = 0

        Dim cmdDBRead As New OdbcCommand
        cmdDBRead.Parameters.Clear()

        Try
            cmdDBRead.Connection = cnnPGMKAIBS

            cmdDBRead.CommandText = "SELECT DISTINCT KABMED.*, KABMEK.TEXT_01 FROM KABMED, KABMEK " _
                                & "WHERE KABMEK.FIRMA = ? AND KABMEK.PROJEKT = ? " _
                                & "AND KABMED.PROJEKT = ? " _
                                & "AND KABMEK.BLATT = KABMED.BLATT " _
                                & "AND KABMED.OZ = ? " _
                                & "AND KABMEK.AKTIV_KZ = ? " _
                                & "AND KABMED.MKZ = ? " _
                                & "ORDER BY KABMED.BLATT ASC, KABMED.ADRESSE ASC"

            ' ODBC binds "?" placeholders by position, not by name, so the parameters must be
            ' added in the order of the placeholders.
            cmdDBRead.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDBRead.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            ' PROJEKT is added twice because the query has two project placeholders, one for
            ' KABMEK and one for KABMED.
            cmdDBRead.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDBRead.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            DBZugriff.MacheCmdParameterBool(cmdDBRead, "AKTIV_KZ", True)
            ' Only KABMED rows with MKZ 3 are read.
            cmdDBRead.Parameters.Add("MKZ", OdbcType.Int).Value = 3

            cmdDBRead.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmdDBRead
            dtKABMED = New DataTable
            ' dtKABMED stays filled after the call, so other code on the form sees the rows of the
            ' last position read.
            daKABMED.Fill(dtKABMED)

            If dtKABMED.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            ' The error goes to Fehlermeldung, and the method returns with _lv still 0.
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If cmdDBRead IsNot Nothing Then
                cmdDBRead.Dispose()
            End If
        End Try

        ' _kz_k holds the KZ of the position's first line (the line with an empty ADRNAE).
        ' Following lines inherit it until the next first line.
        Dim _kz_k As String         'Kz's leeren für Vergleich
        _kz_k = ""

        Dim _ktr_k As String
        _ktr_k = ""


        For i As Integer = 0 To dtKABMED.Rows.Count - 1   'Tabelle durchlaufen
            ' The query already filters KABMEK by firm, but KABMED.FIRMA is not in the WHERE
            ' clause, so KABMED rows of other firms are dropped here.
            If PR_FIRMA = iBSInt(dtKABMED.Rows(i).Item("FIRMA")) Then
                ' This is an ordinal string comparison of trimmed sheet numbers, so it matches
                ' numeric order only when the sheet numbers have equal width.
                If iBSStr(dtKABMED.Rows(i).Item("BLATT")).Trim >= H_BLVON.Value _
                And iBSStr(dtKABMED.Rows(i).Item("BLATT")).Trim <= H_BLBIS.Value Then
                    'Kz der ersten Zeile der Position übernehmen
                    If iBSStr(dtKABMED.Rows(i).Item("ADRNAE")).Trim = "" Then
                        _kz_k = iBSStr(dtKABMED.Rows(i).Item("KZ")).Trim
                    End If

                    ' The quantity is skipped for a position whose first line has KZ "H", and for
                    ' any single line marked "*". The ARNR and dtBLASU steps below still run for
                    ' these lines.
                    If _kz_k = "H" Or iBSStr(dtKABMED.Rows(i).Item("KZ")).Trim = "*" Then
                    Else

                        ' With no cost unit chosen every line counts; otherwise only lines whose
                        ' KTR equals DD_KTR count.
                        If DD_KTR.Value = "" Then
                            ' For FORMEL 54, only lines with KZ "Z" add their ZSU, and the other
                            ' lines add nothing. For any other formula, ERG is added.
                            If iBSInt(dtKABMED.Rows(i).Item("FORMEL")) = 54 Then
                                If iBSStr(dtKABMED.Rows(i).Item("KZ")).Trim = "Z" Then
                                    _lv = _lv + iBSDec(dtKABMED.Rows(i).Item("ZSU"))
                                End If
                            Else
                                _lv = _lv + iBSDec(dtKABMED.Rows(i).Item("ERG"))
                            End If
                        Else
                            If iBSStr(dtKABMED.Rows(i).Item("KTR")).Trim = DD_KTR.Value Then
                                If iBSInt(dtKABMED.Rows(i).Item("FORMEL")) = 54 Then
                                    If iBSStr(dtKABMED.Rows(i).Item("KZ")).Trim = "Z" Then
                                        _lv = _lv + iBSDec(dtKABMED.Rows(i).Item("ZSU"))
                                    End If
                                Else
                                    _lv = _lv + iBSDec(dtKABMED.Rows(i).Item("ERG"))
                                End If
                            End If
                        End If

                        'Enthält die Zeile eine Pauschale mit Faktor ungleich 0 und ungleich 1
                        If iBSInt(dtKABMED.Rows(i).Item("FORMEL")) = 52 And iBSStr(dtKABMED.Rows(i).Item("KZ")).Trim = "Z" Then

                            ' The factor scales the whole running _lv, not just this line.
                            ' Example: _lv = 10 and FAKTOR = 2.5 give 25.000, rounded to 3 places
                            ' away from zero. A factor of 0 or 1 leaves _lv untouched.
                            If iBSDec(dtKABMED.Rows(i).Item("FAKTOR")) <> 0 And _
                               iBSDec(dtKABMED.Rows(i).Item("FAKTOR")) <> 1 Then

                                'Pauschale zu Faktor multiplizieren und runden
                                _lv = Math.Round((iBSDec(dtKABMED.Rows(i).Item("FAKTOR")) * _lv), 3, MidpointRounding.AwayFromZero)

                            End If

                        End If

                        '###################################################
                        'Menge als Summe in Zuwachs Menge zwischenspeichern
                        If Zuwachs_Merker Then
                            ' ERG is added once for each BLANZ grid row that matches this sheet
                            ' and is flagged NEU, ignoring the KTR filter. Two matching grid rows
                            ' add it twice.
                            For _i As Integer = 0 To BLANZ.Rows.Count - 1
                                If iBSStr(BLANZ.Rows(_i).Cells("BNR").Value).Trim = iBSStr(dtKABMED.Rows(i).Item("BLATT")).Trim And BLANZ.Rows(_i).Cells("NEU").Value = True Then
                                    Zuwachs_Menge = Zuwachs_Menge + iBSDec(dtKABMED.Rows(i).Item("ERG"))
                                End If
                            Next
                        End If
                    End If


                    ' ARNR is set only on rows with no ARNR yet, matched by firm, project and
                    ' address. Errors in this update are swallowed, so the loop goes on.
                    If tsm_ARNR.Checked = True And SB_ARNR.Value > 0 Then
                        Dim cmdDBupdate As New OdbcCommand
                        Try
                            cmdDBupdate.Connection = cnnPGMKAIBS
                            cmdDBupdate.Parameters.Clear()
                            cmdDBupdate.CommandText = "UPDATE KABMED SET ARNR = ?" _
                                                    & " WHERE FIRMA = ? AND PROJEKT = ?" _
                                                    & " AND ADRESSE = ?" _
                                                    & " AND ARNR IS NULL"
                            cmdDBupdate.Parameters.Add("ARNR", OdbcType.Int).Value = SB_ARNR.Value
                            cmdDBupdate.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            cmdDBupdate.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                            cmdDBupdate.Parameters.Add("ADRESSE", OdbcType.Char).Value = iBSStr(dtKABMED.Rows(i).Item("ADRESSE")).Trim
                            cmdDBupdate.CommandType = CommandType.Text
                            cmdDBupdate.ExecuteNonQuery()
                        Catch ex As Exception
                        Finally
                            If cmdDBupdate IsNot Nothing Then
                                cmdDBupdate.Dispose()
                            End If
                        End Try
                    End If

                    ' dtBLASU keeps one row per sheet number (BNR). FAK and STD are the sum over
                    ' its lines of ERG*_ep and ERG*_std, each term rounded to 2 places. Example:
                    ' ERG 12.5 and _ep 3.40 give 42.50.
                    If CB_BLASU.Checked = True Then
                        Dim bn_exist As Boolean = False
                        If dtBLASU.Rows.Count = 0 Then
                            drBLASU = dtBLASU.NewRow
                            drBLASU.Item("BNR") = iBSStr(dtKABMED.Rows(i).Item("BLATT")).Trim
                            ' Here the line's own KZ decides, not the inherited _kz_k. An "H" or
                            ' "*" line only creates the sheet row and leaves FAK and STD unset.
                            If iBSStr(dtKABMED.Rows(i).Item("KZ")).Trim = "H" Or iBSStr(dtKABMED.Rows(i).Item("KZ")).Trim = "*" Then
                            Else
                                drBLASU.Item("FAK") = Math.Round(iBSDec(dtKABMED.Rows(i).Item("ERG")) * _ep, 2, MidpointRounding.AwayFromZero)
                                drBLASU.Item("STD") = Math.Round(iBSDec(dtKABMED.Rows(i).Item("ERG")) * _std, 2, MidpointRounding.AwayFromZero)
                            End If
                            dtBLASU.Rows.Add(drBLASU)
                        Else
                            bn_exist = False
                            ' This is a linear search over all rows. bn_exist records whether the
                            ' sheet already had a row, so a new row is added only for an unseen
                            ' sheet.
                            For b As Integer = 0 To dtBLASU.Rows.Count - 1
                                If iBSStr(dtKABMED.Rows(i).Item("BLATT")).Trim = iBSStr(dtBLASU.Rows(b).Item("BNR")).Trim Then
                                    bn_exist = True
                                    If iBSStr(dtKABMED.Rows(i).Item("KZ")).Trim = "H" Or iBSStr(dtKABMED.Rows(i).Item("KZ")).Trim = "*" Then
                                    Else
                                        dtBLASU.Rows(b).Item("FAK") = dtBLASU.Rows(b).Item("FAK") + Math.Round(iBSDec(dtKABMED.Rows(i).Item("ERG")) * _ep, 2, MidpointRounding.AwayFromZero)
                                        dtBLASU.Rows(b).Item("STD") = dtBLASU.Rows(b).Item("STD") + Math.Round(iBSDec(dtKABMED.Rows(i).Item("ERG")) * _std, 2, MidpointRounding.AwayFromZero)
                                    End If
                                End If
                            Next
                            If bn_exist = False Then
                                drBLASU = dtBLASU.NewRow
                                drBLASU.Item("BNR") = iBSStr(dtKABMED.Rows(i).Item("BLATT")).Trim
                                If iBSStr(dtKABMED.Rows(i).Item("KZ")).Trim = "H" Or iBSStr(dtKABMED.Rows(i).Item("KZ")).Trim = "*" Then
                                Else
                                    drBLASU.Item("FAK") = Math.Round(iBSDec(dtKABMED.Rows(i).Item("ERG")) * _ep, 2, MidpointRounding.AwayFromZero)
                                    drBLASU.Item("STD") = Math.Round(iBSDec(dtKABMED.Rows(i).Item("ERG")) * _std, 2, MidpointRounding.AwayFromZero)
                                End If
                                dtBLASU.Rows.Add(drBLASU)
                            End If
                        End If
                    End If

                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' Returns in _lv the sum of KABKTM.NEU for position _oz and the chosen cost unit over all
    ''' sheets up to SB_ARNR. It returns 0 when SB_ARNR is 0, when no rows are found, or when the
    ''' query fails before any row is summed.
    ''' </summary>
    Public Sub L_MENGE_KTM(ByVal _oz As String, ByRef _lv As Decimal)

        _lv = 0
        If SB_ARNR.Value = 0 Then Exit Sub
        Dim _ktr As String
        _ktr = DD_KTR.Value

        ' An empty cost unit is looked up as KTR "0".
        If _ktr = "" Then
            _ktr = "0"
        End If

        Dim RNR As String
        RNR = SB_ARNR.Value
        ' The number is left-padded to three characters because BLATT is compared as text.
        ' Example: 7 becomes "007" and 12 becomes "012", so "BLATT <= ?" orders like numbers.
        ' Values with three or more digits are left as they are.
        Select Case RNR.Length
            Case 1
                RNR = "00" & RNR
            Case 2
                RNR = "0" & RNR
        End Select

        Dim cmdDBRead As New OdbcCommand
        cmdDBRead.Parameters.Clear()

        Try
            cmdDBRead.Connection = cnnPGMKAIBS
            cmdDBRead.CommandText = "SELECT * FROM KABKTM WHERE FIRMA = ? " _
                                & "AND PROJEKT = ? " _
                                & "AND KTR = ? " _
                                & "AND OZ = ? " _
                                & "AND BLATT <= ?  ORDER BY BLATT ASC"
            cmdDBRead.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDBRead.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDBRead.Parameters.Add("KTR", OdbcType.Char).Value = _ktr
            cmdDBRead.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            cmdDBRead.Parameters.Add("BLATT", OdbcType.Char).Value = RNR

            cmdDBRead.CommandType = CommandType.Text
            daKABKTM.SelectCommand = cmdDBRead
            dtKABKTM = New DataTable
            daKABKTM.Fill(dtKABKTM)

            If dtKABKTM.Rows.Count = 0 Then
                Exit Sub
            End If

            ' The sum runs inside the Try, so an error while reading a row leaves _lv with the
            ' part summed so far.
            For i As Integer = 0 To dtKABKTM.Rows.Count - 1
                _lv = _lv + iBSDec(dtKABKTM.Rows(i).Item("NEU"))
            Next

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If cmdDBRead IsNot Nothing Then
                cmdDBRead.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Opens a stage-1 block when stage display (CB_SS) is on. It emits group 110 with the position
    ''' text and resets gp1 so that the following positions build its subtotal.
    ''' </summary>
    Private Sub L_GR110()

        Dim _oz As String = ""
        Dim _text As String = ""

        If Not CB_SS.Checked Then Exit Sub

        '   OZ Stufe 2 einlesen
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, "", "")
        ' L_OZEIN takes G_DROZ both as input and as output, and _oz receives the short text that
        ' becomes KURZTEXT.
        L_OZEIN(G_DROZ, _oz, _text, G_DROZ)

        ' A negative DollarStatus after the lookup marks the stage as missing. L_GR210 then skips
        ' the closing rows.
        If DollarStatus < 0 Then
            stufe1_fehlt = True
            Exit Sub
        Else
            stufe1_fehlt = False
        End If

        ' With tsm_HSTU, L_GR999 runs when G_OZST2 is 0 and there is more than one position.
        ' poanz_merker = 1 then stops the tsm_JSTU branch from running L_GR999 a second time;
        ' L_GR210 resets it to 0.
        If tsm_HSTU.Checked Then
            If G_OZST2 = 0 And AnzPos > 1 Then            'Hauptstufen --> Gruppe 999
                L_GR999()
                poanz_merker = 1
            End If
        End If

        If poanz_merker = 0 Then
            If tsm_JSTU.Checked Then
                L_GR999()
            End If
        End If

        gp1 = 0
        'Gruppe  110 Position Stufe 2  aufbereiten ---xx.
        Dim o_row As DataRow
        o_row = LLDRUCK.Tables("POSITION").NewRow
        o_row("Verbindung") = Verbindung
        o_row("Verteiler") = verteiler_nr
        o_row("GRUPPE") = "110"
        o_row("OZ") = G_DROZ
        o_row("KURZTEXT") = _oz
        ' start_s1 and start_t1 carry the number and text to L_GR210, which prints the closing
        ' subtotal row.
        start_s1 = G_ST1            ' Sortierung wenn mehr als 2 Strichpunkte
        start_t1 = _oz
        LLDRUCK.Tables("POSITION").Rows.Add(o_row)

    End Sub

    ''' <summary>
    ''' Closes a stage-1 block. It emits group 210 with the subtotal, optional groups 212 and 213
    ''' for a percentage adjustment, and a summary row in dtSTUS. Then it resets gp1 and
    ''' poanz_merker.
    ''' </summary>
    Private Sub L_GR210()

        If Not CB_SS.Checked Then Exit Sub
        If stufe1_fehlt Then Exit Sub
        If start_s1 = "" Then Exit Sub
        ' With a zero subtotal no closing rows are written at all.
        If gp1 = 0 Then Exit Sub

        Dim row As DataRow
        row = LLDRUCK.Tables("POSITION").NewRow
        row("Verbindung") = Verbindung
        row("Verteiler") = verteiler_nr

        ' Builds the full number from the highest filled stage down. Example: start_s2 = "01",
        ' start_s1 = "02", with s3..s5 empty, gives "01.02". start_s1 is overwritten with the
        ' joined value.
        If start_s5 <> "" Then
            start_s1 = start_s5 & "." & start_s4 & "." & start_s3 & "." & start_s2 & "." & start_s1
        ElseIf start_s4 <> "" Then
            start_s1 = start_s4 & "." & start_s3 & "." & start_s2 & "." & start_s1
        ElseIf start_s3 <> "" Then
            start_s1 = start_s3 & "." & start_s2 & "." & start_s1
        ElseIf start_s2 <> "" Then
            start_s1 = start_s2 & "." & start_s1
        End If

        row("GRUPPE") = "210"
        row("OZ") = start_s1
        row("KURZTEXT") = start_t1
        ' The "###,###,##0.00" format always shows two decimals and group separators of the
        ' current culture. Example: 1234567.5 becomes "1,234,567.50".
        row("GP") = gp1.ToString("###,###,##0.00")
        row("GP_VOR") = gp1_vor.ToString("###,###,##0.00")
        row("GP_NEU") = gp1_neu.ToString("###,###,##0.00")
        If gp1 = 0 Then
            row("GP") = ""
        End If
        LLDRUCK.Tables("POSITION").Rows.Add(row)

        Dim dro As String = ""
        ' The row is already in the table. A DataRow is a reference, so setting OZ after Add still
        ' changes the printed row.
        L_DRUCK_OZ(start_s1, "1", dro)

        If dro <> "" Then
            row("OZ") = dro
        End If

        ' The sign of NLStufe decides the label: a positive value is a surcharge ("Zulage"), and a
        ' zero or negative value uses "Nachlass".
        Dim NLtext As String = "Nachlass"
        If NLStufe > 0 Then NLtext = "Zulage"
        Dim gp_nl As Decimal
        gp_nl = 0
        If NLStufe = 0 Then

        Else
            ' Example: gp1 = 1000 and NLStufe = -3 give gp_nl = -30.00. Row 212 shows "-3.0000 %"
            ' and "-30.00", and gp1 becomes 970.00.
            gp_nl = Math.Round((gp1 * NLStufe) / 100, 2, MidpointRounding.AwayFromZero)

            'Gruppe 212 Nachlass
            row = LLDRUCK.Tables("POSITION").NewRow
            row("Verbindung") = Verbindung
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "212"
            row("OZ") = ""
            row("KURZTEXT") = NLtext
            row("NL") = NLStufe.ToString("##0.0000") & " %"
            row("GP") = gp_nl.ToString("###,###,##0.00")
            If gp1 = 0 Then
                row("GP") = ""
            End If
            LLDRUCK.Tables("POSITION").Rows.Add(row)
            'Gp1 bis gpn addieren mit Nachlass
            gp1 = Math.Round(gp1 + gp_nl, 2, MidpointRounding.AwayFromZero)
            ' The same amount is added to the higher stage subtotals and to gpn, so the enclosing
            ' stages and the total include this adjustment.
            gp2 = Math.Round(gp2 + gp_nl, 2, MidpointRounding.AwayFromZero)
            gp3 = Math.Round(gp3 + gp_nl, 2, MidpointRounding.AwayFromZero)
            gp4 = Math.Round(gp4 + gp_nl, 2, MidpointRounding.AwayFromZero)
            gp5 = Math.Round(gp5 + gp_nl, 2, MidpointRounding.AwayFromZero)
            gpn = Math.Round(gpn + gp_nl, 2, MidpointRounding.AwayFromZero)

            ' Group 213 shows the subtotal after the adjustment.
            row = LLDRUCK.Tables("POSITION").NewRow
            row("Verbindung") = Verbindung
            row("Verteiler") = verteiler_nr
            row("GRUPPE") = "213"
            row("OZ") = ""
            row("KURZTEXT") = "Neue Zwischensumme"
            row("GP") = gp1.ToString("###,###,##0.00")
            If gp1 = 0 Then
                row("GP") = ""
            End If
            LLDRUCK.Tables("POSITION").Rows.Add(row)
        End If

        'Zusätzliche Informationen an Stufentabelle
        Dim o_row As DataRow
        ' dtSTUS gets one summary row per closed stage-1 block, with ST "1". It uses the display
        ' number from L_DRUCK_OZ when there is one.
        o_row = dtSTUS.NewRow
        o_row("OZ") = start_s1
        If dro <> "" Then
            o_row("OZ") = dro
        End If
        o_row("KT") = start_t1
        o_row("GP") = gp1.ToString("###,###,##0.00")
        o_row("ST") = "1"
        o_row("GP_VOR") = gp1_vor.ToString("###,###,##0.00")
        o_row("GP_NEU") = gp1_neu.ToString("###,###,##0.00")
        ' gp1_vor and gp1_neu are cleared only after they are copied, so the next block starts
        ' from zero.
        gp1_vor = 0
        gp1_neu = 0
        dtSTUS.Rows.Add(o_row)


        poanz_merker = 0
        gp1 = 0

    End Sub
    ''' <summary>
    ''' Opens a stage-2 block in the same way as L_GR110. It resets both gp2 and gp1 and emits group
    ''' 120, which can also carry the long text.
    ''' </summary>
    Private Sub L_GR120()

        Dim _oz As String = ""
        Dim _text As String = ""

        If Not CB_SS.Checked Then Exit Sub

        '   OZ Stufe 2 einlesen
        KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, G_ST3, G_ST2, "", "", "")
        L_OZEIN(G_DROZ, _oz, _text, G_DROZ)

        ' stufe2_fehlt is set here in the same way L_GR110 sets stufe1_fehlt.
        If DollarStatus < 0 Then
            stufe2_fehlt = True
            Exit Sub
        Else
            stufe2_fehlt = False
        End If

        '*********************************************
        '   Sonderbehandlung wg neuer HSTU Funktion
        '*********************************************
        If tsm_HSTU.Checked Then
            ' Same rule as in L_GR110, but it checks G_OZST3 for the stage-2 level.
            If G_OZST3 = 0 And AnzPos > 1 Then            'Hauptstufen --> Gruppe 999
                L_GR999()
                poanz_merker = 1
            End If
        End If

        If poanz_merker = 0 Then
            If tsm_JSTU.Checked Then
                L_GR999()
            End If
        End If
        '*********************************************

        gp2 = 0
        gp1 = 0
        'Gruppe  120 Position Stufe 2  aufbereiten Zr ---xxx.
        Dim o_row As DataRow
        o_row = LLDRUCK.Tables("POSITION").NewRow
        o_row("Verbindung") = Verbindung
        o_row("Verteiler") = verteiler_nr
        o_row("GRUPPE") = "120"
        o_row("OZ") = G_DROZ

        o_row("KURZTEXT") = _oz
        o_row("LANGTEXT") = _text
        ' The long text is read in any case and cleared here when CB_LT is off, so the row keeps
        ' its shape.
        If Not CB_LT.Checked Then o_row("LANGTEXT") = ""
        ' start_s2 is the prefix that L_GR210 puts before the stage-1 number when it builds the
        ' joined number.
        start_s2 = G_ST2
        start_t2 = _oz
        LLDRUCK.Tables("POSITION").Rows.Add(o_row)

    End Sub

End Class
