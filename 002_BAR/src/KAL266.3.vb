' Works out, for one position (OZ) of the current company and project, how its unit price splits
' into hours, wage, material, equipment, other and subcontract shares, and defines the tables of a
' print dataset. L_LESE_TL reads the KABTL rows of the position and calls L_LESE_EKT for each of
' them. L_LESE_EKT reads that row's KABEKT rows, calls L_LESE_KA to load each one's KABKOA row
' into BAR_Global.dtKABKOA, and adds the row's cost to an epauf_* field. L_LESE_TL then scales
' those fields and balances them against the target price. The results leave only through the
' shared epauf_* fields, which these methods reset and add to. L_DEF_TAB separately builds the
' KOPF and Position tables, linked by the "Verbindung" column.
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports GL.GLModule
Imports Infragistics.Win.UltraWinEditors
Partial Public Class KAL266
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' The parameters are ByVal, so changes to _ep_kal stay local and the caller sees only the
    ''' epauf_* fields.
    ''' </summary>
    Private Sub L_LESE_TL(ByVal _oz As String, ByVal _ep_kal As Decimal, ByVal _ep_zil As Decimal, ByVal _prozent As Decimal)

        ' EP-Kal va im normalfall kalkulatorischer Lohn + Material + Geraet + Sonstiges + Sub. Aber bei Abweichung aus dem KV hier angepasst

        epauf_h = 0
        epauf_lo = 0
        epauf_ma = 0
        epauf_ge = 0
        epauf_su = 0
        epauf_so = 0
        epauf_neu = 0

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? " & _
                                                  "AND PROJEKT = ? " & _
                                                  "AND OZ = ? " & _
                                            "ORDER BY NR"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            cmd.CommandType = CommandType.Text

            ' dtKABTL is replaced on every call, so it holds only the rows of this OZ, ordered by
            ' NR.
            daKABTL.SelectCommand = cmd
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
            ' Berechnung Teilleistungsfaktor und Teilleistungsleistung je LV-Pos
            Dim _tlfak As Decimal
            Dim _tlleis As Decimal
            ' With no rows _ep_kal becomes 0, so a nonzero _ep_zil later takes the H_* percentage
            ' split.
            If dtKABTL.Rows.Count = 0 Then
                ' LV-Position ohne TL
                ' kalkulatorischer Einheitspreis aus dem KV
                _ep_kal = 0
            Else
                ' max. 4 Teilleistungen je LV-Position
                For _Zähler As Integer = 0 To dtKABTL.Rows.Count - 1
                    ' berechnung kalkul. Anteil je Teilleistung
                    epauf_h = epauf_h + iBSDec(dtKABTL.Rows(_Zähler).Item("STD"))
                    ' A zero FAK or LEI counts as 1. LEI is a divisor in L_LESE_EKT and FAK a
                    ' multiplier, so a zero would divide by zero or wipe out the cost.
                    _tlfak = iBSDec(dtKABTL.Rows(_Zähler).Item("FAK"))
                    If _tlfak = 0 Then
                        _tlfak = 1
                    End If
                    _tlleis = iBSDec(dtKABTL.Rows(_Zähler).Item("LEI"))
                    If _tlleis = 0 Then
                        _tlleis = 1
                    End If
                    ' epauf_h sums STD from these KABTL rows, while L_LESE_EKT adds the money
                    ' shares.
                    L_LESE_EKT(_oz, iBSInt(dtKABTL.Rows(_Zähler).Item("NR")), _tlfak, _tlleis)
                Next

                ' abweichung aus dem KV
                If _prozent <> 0 Then
                    ' Each value grows by _prozent percent and is rounded to 2 places, for example
                    ' 200 at -5 gives 190.00. epauf_su is scaled too, but epauf_h is not.
                    _ep_kal = Math.Round(_ep_kal + (_ep_kal * _prozent) / 100, 2, MidpointRounding.AwayFromZero)
                    epauf_lo = Math.Round(epauf_lo + (epauf_lo * _prozent) / 100, 2, MidpointRounding.AwayFromZero)
                    epauf_ma = Math.Round(epauf_ma + (epauf_ma * _prozent) / 100, 2, MidpointRounding.AwayFromZero)
                    epauf_ge = Math.Round(epauf_ge + (epauf_ge * _prozent) / 100, 2, MidpointRounding.AwayFromZero)
                    epauf_su = Math.Round(epauf_su + (epauf_su * _prozent) / 100, 2, MidpointRounding.AwayFromZero)
                    epauf_so = Math.Round(epauf_so + (epauf_so * _prozent) / 100, 2, MidpointRounding.AwayFromZero)
                End If

                ' reduzierung Einheitspreis/ Aufteilung Zielpreis
                If iBSDec(dtKABPRO.Rows(0).Item("FAK_EP")) <> 0 Then
                    ' dtKABPRO must already hold a row, or Rows(0) throws and the Catch ends the
                    ' method. A FAK_EP of 0.9 turns 190.00 into 171.00.
                    _ep_kal = Math.Round(_ep_kal * iBSDec(dtKABPRO.Rows(0).Item("FAK_EP")), 2, MidpointRounding.AwayFromZero)
                    epauf_lo = Math.Round(epauf_lo * iBSDec(dtKABPRO.Rows(0).Item("FAK_EP")), 2, MidpointRounding.AwayFromZero)
                    epauf_ma = Math.Round(epauf_ma * iBSDec(dtKABPRO.Rows(0).Item("FAK_EP")), 2, MidpointRounding.AwayFromZero)
                    epauf_ge = Math.Round(epauf_ge * iBSDec(dtKABPRO.Rows(0).Item("FAK_EP")), 2, MidpointRounding.AwayFromZero)
                    epauf_su = Math.Round(epauf_su * iBSDec(dtKABPRO.Rows(0).Item("FAK_EP")), 2, MidpointRounding.AwayFromZero)
                    epauf_so = Math.Round(epauf_so * iBSDec(dtKABPRO.Rows(0).Item("FAK_EP")), 2, MidpointRounding.AwayFromZero)
                End If

            End If

            ' kalkul. Einheitpreis zu Submissioneinheitspreis
            Dim _e_Ka_zu_sub As Decimal = 1
            ' The ratio falls back to 1 when either price is 0. Otherwise it is target over
            ' calculated, rounded to 2 places: 31 over 30 gives 1.03.
            If _ep_zil = 0 Then
                _e_Ka_zu_sub = 1
            Else
                If _ep_kal = 0 Then
                    _e_Ka_zu_sub = 1
                Else
                    _e_Ka_zu_sub = Math.Round(_ep_zil / _ep_kal, 2, MidpointRounding.AwayFromZero)
                End If

                If _ep_zil <> 0 Then
                    If _ep_kal = 0 Then
                        ' A target price with no calculated price clears any partial amounts, so
                        ' the percentage split below starts from zero. Shares whose H_* value is
                        ' not positive stay 0.
                        epauf_h = 0
                        epauf_lo = 0
                        epauf_ma = 0
                        epauf_ge = 0
                        epauf_su = 0
                        epauf_so = 0
                    End If
                End If

                ' aufteilungspreis kalkulation
                If _ep_kal = 0 Then
                    'Keine Absolute Kalkulation im KV
                    _ep_kal = _ep_zil
                    ' Example: target 80 with H_LO 25 gives epauf_lo 20.00, and with mi_brut 40
                    ' epauf_h becomes 0.5000. The ratio was already set to 1 while _ep_kal was
                    ' still 0.
                    If H_LO.Value > 0 Then epauf_lo = Math.Round((_ep_kal * H_LO.Value) / 100, 2, MidpointRounding.AwayFromZero)
                    If H_MA.Value > 0 Then epauf_ma = Math.Round((_ep_kal * H_MA.Value) / 100, 2, MidpointRounding.AwayFromZero)
                    If H_GE.Value > 0 Then epauf_ge = Math.Round((_ep_kal * H_GE.Value) / 100, 2, MidpointRounding.AwayFromZero)
                    If H_NU.Value > 0 Then epauf_so = Math.Round((_ep_kal * H_NU.Value) / 100, 2, MidpointRounding.AwayFromZero)
                    If epauf_lo > 0 And mi_brut <> 0 Then epauf_h = Math.Round(epauf_lo / mi_brut, 4, MidpointRounding.AwayFromZero)
                End If
            End If

            ' Aufteilungspreis zu Submissioneinheitspreis
            ' kal. Lohn
            If CB_NUA.Checked = True And epauf_su = _ep_kal Then
                'Anhand Subanteil der ab Kal193 so kalkuliert wird
                epauf_lo = Math.Round((epauf_su * H_LO.Value) / 100, 2, MidpointRounding.AwayFromZero)
                ' Reached when CB_NUA is checked and the subcontract share equals the whole price.
                ' That amount is spread by the H_* percentages and epauf_su keeps its value.
                epauf_ma = Math.Round((epauf_su * H_MA.Value) / 100, 2, MidpointRounding.AwayFromZero)
                epauf_ge = Math.Round((epauf_su * H_GE.Value) / 100, 2, MidpointRounding.AwayFromZero)
                epauf_so = Math.Round((epauf_su * H_NU.Value) / 100, 2, MidpointRounding.AwayFromZero)

                'Sicherheitshalber
                If mi_brut > 0 Then
                    ' Hours are derived from the wage only when no hours were collected and
                    ' mi_brut is positive.
                    If epauf_lo > 0 And epauf_h = 0 Then epauf_h = Math.Round(epauf_lo / mi_brut, 4, MidpointRounding.AwayFromZero)
                End If
            Else
                ' Every share is scaled by the rounded ratio; hours keep 4 places and money keeps
                ' 2.
                epauf_h = Math.Round(epauf_h * _e_Ka_zu_sub, 4, MidpointRounding.AwayFromZero)
                epauf_lo = Math.Round(epauf_lo * _e_Ka_zu_sub, 2, MidpointRounding.AwayFromZero)
                epauf_ma = Math.Round(epauf_ma * _e_Ka_zu_sub, 2, MidpointRounding.AwayFromZero)
                epauf_ge = Math.Round(epauf_ge * _e_Ka_zu_sub, 2, MidpointRounding.AwayFromZero)
                ' The subcontract amount is folded into "other" before scaling and then zeroed, so
                ' in this path the Sub column is always 0.
                epauf_so = epauf_so + epauf_su
                epauf_su = 0
                epauf_so = Math.Round(epauf_so * _e_Ka_zu_sub, 2, MidpointRounding.AwayFromZero)
            End If

            Dim _differenz_summe_abs As Decimal = 0
            If _ep_zil <> 0 Then
                ' From here on the target price, where there is one, is the total the shares must
                ' add up to.
                _ep_kal = _ep_zil
            End If
            'Summenmässiger Abgleich
            If CB_NUA.Checked = True And epauf_su = _ep_kal Then
                ' Both branches subtract the same four shares. epauf_su is not subtracted, because
                ' in the CB_NUA case it is the whole price and the other shares are its breakdown.
                _differenz_summe_abs = _ep_kal - epauf_lo - epauf_ma - epauf_ge - epauf_so
            Else
                _differenz_summe_abs = _ep_kal - epauf_lo - epauf_ma - epauf_ge - epauf_so
            End If

            'absolut Kalkulation im LV. Aufteilung bleibt in der Summe. Dh. bei Bedarf Anpassung bei einem der Anteile
            If _differenz_summe_abs <> 0 Then
                ' Rounding leaves a small gap, which is added to one share so that the four shares
                ' equal _ep_kal. Example: 10.00 and 20.00 scaled by 1.03 give 10.30 and 20.60,
                ' which is 0.10 short of 31, so epauf_ma becomes 20.70.
                If epauf_ma > 0 Then
                    epauf_ma = epauf_ma + _differenz_summe_abs
                ElseIf epauf_lo > 0 Then
                    epauf_lo = epauf_lo + _differenz_summe_abs
                ElseIf epauf_ge > 0 Then
                    epauf_ge = epauf_ge + _differenz_summe_abs
                ElseIf epauf_su > 0 Then
                    ' epauf_su is positive here only on the CB_NUA path, since the other path set
                    ' it to 0, and even then the gap goes into epauf_so.
                    epauf_so = epauf_so + _differenz_summe_abs
                ElseIf epauf_ma < 0 Then
                    epauf_ma = epauf_ma + _differenz_summe_abs
                ElseIf epauf_lo < 0 Then
                    epauf_lo = epauf_lo + _differenz_summe_abs
                ElseIf epauf_ge < 0 Then
                    epauf_ge = epauf_ge + _differenz_summe_abs
                Else
                    ' If every share is zero and epauf_su is not positive, the whole gap lands in
                    ' "other".
                    epauf_so = epauf_so + _differenz_summe_abs
                End If
            End If


        Catch ex As Exception
            ' The error is shown through GL.Fehlermeldung and the method stops, leaving the
            ' epauf_* fields as far as they were computed.
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub



    ''' <summary>
    ''' Adds the cost of one KABTL row (_tl) of the position to the epauf_* fields, row by row from
    ''' KABEKT. _tfak and _tlei arrive from L_LESE_TL already forced to nonzero.
    ''' </summary>
    Private Sub L_LESE_EKT(ByVal _oz As String, ByVal _tl As Integer, ByVal _tfak As Decimal, ByVal _tlei As Decimal)
        Dim hilf_tlei As Decimal = _tlei

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? " & _
                                                   "AND PROJEKT = ? " & _
                                                   "AND OZ = ? " & _
                                                   "AND TL = ? " & _
                                             "ORDER BY NR"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            cmd.Parameters.Add("TL", Odbc.OdbcType.Int).Value = _tl

            cmd.CommandType = CommandType.Text

            daKABEKT.SelectCommand = cmd
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)

            ' With no KABEKT rows nothing is added, and the position keeps only the KABTL hours
            ' for this row.
            If dtKABEKT.Rows.Count = 0 Then
                'Solche Fälle dürfen nicht vorkommen
                Exit Sub
            End If
            ' Berechnung EKT je Teilleistung (Material, Gerät, Lohn, Sonstiges, Subunternehmer)


            For Zähler As Integer = 0 To dtKABEKT.Rows.Count - 1
                Dim _fak As Decimal
                Dim _lei As Decimal
                Dim _kofz As Decimal
                Dim _mkostz As Decimal

                _fak = iBSDec(dtKABEKT.Rows(Zähler).Item("FAK"))
                _lei = iBSDec(dtKABEKT.Rows(Zähler).Item("LEI"))
                _kofz = iBSDec(dtKABEKT.Rows(Zähler).Item("KOF"))

                ' This call replaces BAR_Global.dtKABKOA and sets DollarStatus, so it must come
                ' before the Rows(0) reads below. A missing KABKOA row or a failed query sets -1
                ' and the row is skipped.
                L_LESE_KA(iBSStr(dtKABEKT.Rows(Zähler).Item("KA")).Trim)
                If BAR_Global.DollarStatus = 0 Then
                    ' The quantity factor is _tfak*FAK*KOF/(_tlei*LEI), rounded to 6 places. For
                    ' example 2*1*3/(4*1) gives 1.5.
                    If _lei = 0 Then
                        _lei = 1
                    End If
                    'MasterFaktor berücksichtigen
                    _mkostz = Math.Round((_tfak * _fak * _kofz) / (_tlei * _lei), 6, MidpointRounding.AwayFromZero)
                    ' oriinal-Leistung zurücksetzen
                    _tlei = hilf_tlei

                    ' multiplikation fremdstunden
                    Dim _basisktheo As Decimal = Math.Round(iBSDec(BAR_Global.dtKABKOA.Rows(0).Item("ML")) * iBSDec(BAR_Global.dtKABKOA.Rows(0).Item("BFAK")), 2, MidpointRounding.AwayFromZero)
                    ' For ART "S" the cost is ML*BFAK (rounded to 2 places) times the factor times
                    ' the row's STD: ML 50, BFAK 1.2 and STD 2 give 60*1.5*2 = 180. Any other ART
                    ' gives factor*KOS*BFAK.
                    Dim _kfa As Decimal
                    'wenn Ka Art mit Kontrollstunden dann Satz mit stunden multiplizieren
                    If iBSStr(BAR_Global.dtKABKOA.Rows(0).Item("ART")).Trim = "S" Then
                        _kfa = Math.Round(_basisktheo * _mkostz * iBSDec(dtKABEKT.Rows(Zähler).Item("STD")), 6, MidpointRounding.AwayFromZero)
                    Else
                        _kfa = Math.Round(_mkostz * iBSDec(dtKABEKT.Rows(Zähler).Item("KOS")) * iBSDec(BAR_Global.dtKABKOA.Rows(0).Item("BFAK")), 6, MidpointRounding.AwayFromZero)
                    End If

                    ' KAART picks the bucket: L wage, M material, G equipment, B subcontract, D
                    ' other. Any other code adds nothing.
                    If iBSStr(BAR_Global.dtKABKOA.Rows(0).Item("KAART")).Trim = "L" Then
                        epauf_lo = epauf_lo + _kfa
                    ElseIf iBSStr(BAR_Global.dtKABKOA.Rows(0).Item("KAART")).Trim = "M" Then
                        epauf_ma = epauf_ma + _kfa
                    ElseIf iBSStr(BAR_Global.dtKABKOA.Rows(0).Item("KAART")).Trim = "G" Then
                        epauf_ge = epauf_ge + _kfa
                    ElseIf iBSStr(BAR_Global.dtKABKOA.Rows(0).Item("KAART")).Trim = "B" Then
                        ' Both branches add to the subcontract share, so CB_NUA makes no
                        ' difference here.
                        If CB_NUA.Checked = True Then
                            epauf_su = epauf_su + _kfa
                        Else
                            epauf_su = epauf_su + _kfa
                        End If
                    ElseIf iBSStr(BAR_Global.dtKABKOA.Rows(0).Item("KAART")).Trim = "D" Then
                        epauf_so = epauf_so + _kfa
                    End If
                End If
            Next

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Loads the KABKOA row of group "A" and number _ka for the current company and project into
    ''' BAR_Global.dtKABKOA. The result is reported only through BAR_Global.DollarStatus: 0 when
    ''' found, -1 when not.
    ''' </summary>
    Sub L_LESE_KA(ByVal _ka As String)
        ' The status is reset first so that a failure on an earlier KA does not block this one.
        BAR_Global.DollarStatus = 0

        Dim cmd As New OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? " & _
                                                    "AND PROJEKT = ?  " & _
                                                    "AND GRUPPE = ? " & _
                                                    "AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmd.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _ka
            cmd.CommandType = CommandType.Text

            BAR_Global.daKABKOA.SelectCommand = cmd
            BAR_Global.dtKABKOA = New DataTable
            BAR_Global.daKABKOA.Fill(BAR_Global.dtKABKOA)

            ' With no row the status is -1, which makes L_LESE_EKT skip the row instead of reading
            ' Rows(0).
            If BAR_Global.dtKABKOA.Rows.Count = 0 Then
                ' kein Eintrag in Kalkulationsbasis (Kalkulationsart) vorhanden 
                BAR_Global.DollarStatus = -1
                Exit Sub
            End If

        Catch ex As Exception
            ' A failed query also yields -1, so callers treat it like a missing row.
            BAR_Global.DollarStatus = -1
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Builds a new print DataSet, LLDRUCK, with a KOPF header table and a Position table,
    ''' replacing any earlier one.
    ''' </summary>
    Private Sub L_DEF_TAB()
        dtKOPF = New DataTable("KOPF")
        dtPOSITION = New DataTable("Position")
        ' The text before the first "-->" in DD_DV names the DataSet and is stored as
        ' LLAuswahlVorlage. Without a separator the whole value is used.
        Dim _vh() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        ' Dateitabelle anlegen mit Spalten
        Try
            LLDRUCK = New DataSet(_vh(0) & ".Druck")
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", _vh(0))
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            ' KOPF is registered as the data member. The other properties are stored as fixed
            ' strings for the consumer of the DataSet.
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")
            ' Def. Tabelle
            dtKOPF.Columns.Add("Verbindung", GetType(String))
            dtKOPF.Columns.Add("Bezeichnung", GetType(String))
            dtKOPF.Columns.Add("Datumzeit", GetType(Date))
            dtKOPF.Columns.Add("Firma", GetType(Decimal))
            dtKOPF.Columns.Add("Firma_Bezeichnung", GetType(String))
            dtKOPF.Columns.Add("Datum", GetType(String))
            dtKOPF.Columns.Add("Uhrzeit", GetType(String))
            dtKOPF.Columns.Add("Benutzer_kurz", GetType(String))
            dtKOPF.Columns.Add("Benutzer", GetType(String))
            dtKOPF.Columns.Add("Anwendungs_Name", GetType(String))
            dtKOPF.Columns.Add("Anwendungs_Release", GetType(String))
            dtKOPF.Columns.Add("Anwendungs_Copyright", GetType(String))
            dtKOPF.Columns.Add("Programm_Name", GetType(String))
            dtKOPF.Columns.Add("Formular", GetType(String))
            dtKOPF.Columns.Add("Verteiler_Drucker", GetType(String))
            'BV
            dtKOPF.Columns.Add("Projektnummer", GetType(String))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_1", GetType(String))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_2", GetType(String))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_3", GetType(String))
            dtKOPF.Columns.Add("AG Name 1", GetType(String))
            dtKOPF.Columns.Add("Submission", GetType(String))

            dtKOPF.Columns.Add("EFB:Vergabenummer", GetType(String))

            LLDRUCK.Tables.Add(dtKOPF)

            ' Def. Tabelle

            dtPOSITION.Columns.Add("Verbindung", GetType(String))
            dtPOSITION.Columns.Add("GRUPPE", GetType(String))
            dtPOSITION.Columns.Add("OZ", GetType(String))
            dtPOSITION.Columns.Add("Kurztext", GetType(String))
            dtPOSITION.Columns.Add("OZ+Kurztext", GetType(String))
            dtPOSITION.Columns.Add("LV_Menge", GetType(Decimal))
            dtPOSITION.Columns.Add("ME", GetType(String))
            dtPOSITION.Columns.Add("EP", GetType(Decimal))
            ' Anteil_Lohn_Std takes epauf_h and the Eur columns take the money shares, matching
            ' the fields filled by L_LESE_TL.
            dtPOSITION.Columns.Add("Anteil_Lohn_Std", GetType(Decimal))
            dtPOSITION.Columns.Add("Anteil_Lohn_Eur", GetType(Decimal))
            dtPOSITION.Columns.Add("Anteil_Stoff_Eur", GetType(Decimal))
            dtPOSITION.Columns.Add("Anteil_Gerät_Eur", GetType(Decimal))
            dtPOSITION.Columns.Add("Anteil_Sonstiges_Eur", GetType(Decimal))
            dtPOSITION.Columns.Add("Anteil_Sub_Eur", GetType(Decimal))

            LLDRUCK.Tables.Add(dtPOSITION)

            ' By default the relation also adds constraints: each KOPF Verbindung must be unique,
            ' and each non-null Position Verbindung must match a KOPF row, or adding the row
            ' throws.
            LLDRUCK.Relations.Add(New DataRelation("V0", dtKOPF.Columns("Verbindung"), dtPOSITION.Columns("Verbindung")))

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

    End Sub

End Class
