' Turns the cost values in the first row of dtKASGER into per-unit prices and writes each result
' as one entry into the first free row of the EKEIN grid. L_HOLE_GE_ALL adds AFA, REP, ZINS,
' VERSI, STEUER and REIFEN into a single entry booked under the KA_AFA cost type, while
' L_HOLE_GE_AFA and L_HOLE_GE_REP each write a separate entry for one component. Each method looks
' up its cost type with KAS210_LEKA and reads ZFAK and BFAK from the matching dtKABKOA_ALLE row:
' ZFAK drives the KOX amount and BFAK drives EP_. The methods rely on form state being set before
' the call, namely dtKASGER, ka_gruppe, art_g, ge_nr, SDARechenart and Korrekturfaktor. After an
' entry is written, each method calls L_SCHALTEN("EIN") and gives the TLEIN header a number if it
' still has none.
Imports GL.GLModule
Imports System.Data.SqlClient
Imports GL
Imports GL.UFModule
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The four parameters are only copied into the RAF, RAL, FAK and LEI cells, and passed on to
    ''' L_HOLE_GE_BS in the BEZ_FIRMA branch. Unlike the single-component methods, this one does not
    ''' stop when AFA is zero, so a record with only REP or REIFEN values still produces an entry.
    ''' </summary>
    Private Sub L_HOLE_GE_ALL(_raf As String, _ral As String, _fak As String, _lei As String)
        Dim snr As String
        Dim bez As String
        Dim me_ As String
        Dim EPR As Decimal
        Dim FAKTOR As Decimal
        Dim BasisMon As Decimal
        Dim kos As Decimal
        Dim kox As Decimal
        Dim ep_sum As Decimal
        Dim zuschlag_anteil As Decimal
        Dim buchfaktor_anteil As Decimal
        ' Only row 0 of dtKASGER is read. A blank KA_AFA ends the method before any lookup, so no
        ' message is shown and no row is written.
        Dim ka_afa As String = iBSStr(dtKASGER.Rows(0).Item("KA_AFA")).Trim
        If ka_afa = "" Then
            Exit Sub
        End If

        snr = iBSStr(dtKASGER.Rows(0).Item("NUMMER")).Trim
        bez = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim
        me_ = iBSStr(dtKASGER.Rows(0).Item("ME")).Trim
        Dim HIT As Integer = 0
        ' After this call the code treats a negative DollarStatus as "cost type not found" and
        ' uses HIT as the row index into dtKABKOA_ALLE.
        Call KAS210_LEKA(ka_gruppe, ka_afa, HIT)
        ' On a miss, a single-line message with one OK button is built in ASKText. DollarStatus is
        ' reset to 0 before ASK, so the negative value is not left behind for the next status
        ' check. The method then returns without touching the grid.
        If DollarStatus < 0 Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Die Kostenart '" & ka_afa & "' ist nicht vorhanden!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            Call ASK()
            Exit Sub
        End If
        Dim art As String = iBSStr(dtKABKOA_ALLE.Rows(HIT).Item("ART")).Trim
        Dim we As Decimal = iBSDec(dtKABKOA_ALLE.Rows(HIT).Item("ML"))
        ' zfak scales each component into the KOX total and bfak scales it into the EP_ total.
        Dim zfak As Decimal = iBSDec(dtKABKOA_ALLE.Rows(HIT).Item("ZFAK"))
        Dim bfak As Decimal = iBSDec(dtKABKOA_ALLE.Rows(HIT).Item("BFAK"))

        ' BasisMon is the divisor for the first five components. A value of zero or less means the
        ' amounts are used without division.
        BasisMon = iBSDec(dtKASGER.Rows(0).Item("STD_MON"))
        kos = 0
        kox = 0
        ep_sum = 0

        'SDA
        If SDARechenart = "V" Then
            BasisMon = 0 'Basis
        End If

        'AFA
        FAKTOR = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_AFA"))
        If FAKTOR = 0 Then FAKTOR = 1
        EPR = iBSDec(dtKASGER.Rows(0).Item("AFA"))
        EPR = Math.Round(EPR * FAKTOR, 2, MidpointRounding.AwayFromZero)
        If BasisMon > 0 Then
            EPR = Math.Round(EPR / BasisMon, 2, MidpointRounding.AwayFromZero)
        End If
        kos = kos + EPR
        ' Because each component is rounded on its own before summing, kox and ep_sum can differ
        ' by a few cents from rounding kos times the factor once.
        zuschlag_anteil = Math.Round(EPR * zfak, 2, MidpointRounding.AwayFromZero)
        buchfaktor_anteil = Math.Round(EPR * bfak, 2, MidpointRounding.AwayFromZero)
        kox = kox + zuschlag_anteil
        ep_sum = ep_sum + buchfaktor_anteil

        'REP
        FAKTOR = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_REP"))
        If FAKTOR = 0 Then FAKTOR = 1
        EPR = iBSDec(dtKASGER.Rows(0).Item("REP"))
        EPR = Math.Round(EPR * FAKTOR, 2, MidpointRounding.AwayFromZero)
        If BasisMon > 0 Then
            EPR = Math.Round(EPR / BasisMon, 2, MidpointRounding.AwayFromZero)
        End If
        kos = kos + EPR
        zuschlag_anteil = Math.Round(EPR * zfak, 2, MidpointRounding.AwayFromZero)
        buchfaktor_anteil = Math.Round(EPR * bfak, 2, MidpointRounding.AwayFromZero)
        kox = kox + zuschlag_anteil
        ep_sum = ep_sum + buchfaktor_anteil


        'ZINS
        FAKTOR = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_ZINS"))
        If FAKTOR = 0 Then FAKTOR = 1
        EPR = iBSDec(dtKASGER.Rows(0).Item("ZINS"))
        EPR = Math.Round(EPR * FAKTOR, 2, MidpointRounding.AwayFromZero)
        If BasisMon > 0 Then
            EPR = Math.Round(EPR / BasisMon, 2, MidpointRounding.AwayFromZero)
        End If
        kos = kos + EPR
        zuschlag_anteil = Math.Round(EPR * zfak, 2, MidpointRounding.AwayFromZero)
        buchfaktor_anteil = Math.Round(EPR * bfak, 2, MidpointRounding.AwayFromZero)
        kox = kox + zuschlag_anteil
        ep_sum = ep_sum + buchfaktor_anteil

        'VERSI
        FAKTOR = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_VERSI"))
        If FAKTOR = 0 Then FAKTOR = 1
        EPR = iBSDec(dtKASGER.Rows(0).Item("VERSI"))
        EPR = Math.Round(EPR * FAKTOR, 2, MidpointRounding.AwayFromZero)
        If BasisMon > 0 Then
            EPR = Math.Round(EPR / BasisMon, 2, MidpointRounding.AwayFromZero)
        End If
        kos = kos + EPR
        zuschlag_anteil = Math.Round(EPR * zfak, 2, MidpointRounding.AwayFromZero)
        buchfaktor_anteil = Math.Round(EPR * bfak, 2, MidpointRounding.AwayFromZero)
        kox = kox + zuschlag_anteil
        ep_sum = ep_sum + buchfaktor_anteil

        'STEUER
        FAKTOR = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_STEUER"))
        If FAKTOR = 0 Then FAKTOR = 1
        EPR = iBSDec(dtKASGER.Rows(0).Item("STEUER"))
        EPR = Math.Round(EPR * FAKTOR, 2, MidpointRounding.AwayFromZero)
        If BasisMon > 0 Then
            EPR = Math.Round(EPR / BasisMon, 2, MidpointRounding.AwayFromZero)
        End If
        kos = kos + EPR
        zuschlag_anteil = Math.Round(EPR * zfak, 2, MidpointRounding.AwayFromZero)
        buchfaktor_anteil = Math.Round(EPR * bfak, 2, MidpointRounding.AwayFromZero)
        kox = kox + zuschlag_anteil
        ep_sum = ep_sum + buchfaktor_anteil

        'REIFEN
        BasisMon = iBSDec(dtKASGER.Rows(0).Item("STD_REIFEN"))
        FAKTOR = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_REIFEN"))
        If FAKTOR = 0 Then FAKTOR = 1
        EPR = iBSDec(dtKASGER.Rows(0).Item("REIFEN"))
        EPR = Math.Round(EPR * FAKTOR, 2, MidpointRounding.AwayFromZero)
        If BasisMon > 0 Then
            EPR = Math.Round(EPR / BasisMon, 2, MidpointRounding.AwayFromZero)
        End If
        kos = kos + EPR
        zuschlag_anteil = Math.Round(EPR * zfak, 2, MidpointRounding.AwayFromZero)
        buchfaktor_anteil = Math.Round(EPR * bfak, 2, MidpointRounding.AwayFromZero)
        kox = kox + zuschlag_anteil
        ep_sum = ep_sum + buchfaktor_anteil

        ' When all six components add up to zero, no grid row is filled.
        If kos = 0 Then
            Exit Sub
        End If

        ' A Korrekturfaktor of 0 keeps only kos. The surcharge and booking totals are cleared, and
        ' the row later gets KOF "0" and MAR False.
        If Korrekturfaktor = 0 Then
            kox = 0
            ep_sum = 0
        End If

        ' The BEZ_FIRMA match is case-insensitive because of ToLower. L_HOLE_GE_BS runs before
        ' Altetro_gkos is read and added. That value is added to kos only, so kox and ep_sum are
        ' not adjusted for it.
        If AppVar.BEZ_FIRMA.ToLower.IndexOf("altetro") >= 0 Then
            Call L_HOLE_GE_BS(_raf, _ral, _fak, _lei)
            kos = kos + Altetro_gkos
        End If

        Try
            ' The first row whose KA_ or EP_ cell is empty is filled and the method returns. If
            ' every row is occupied, nothing is written and no message appears.
            For Each row In EKEIN.Rows
                If row.Cells("KA_").Value = "" Or row.Cells("EP_").Value = "" Then
                    row.Cells("ART").Value = art_g
                    row.Cells("SNR").Value = snr
                    row.Cells("BEZ").Value = bez.Trim
                    row.Cells("ME_").Value = me_.Trim
                    row.Cells("KA_").Value = ka_afa.Trim
                    ' The ZFA cell shows bfak, not zfak, with six decimals.
                    row.Cells("ZFA").Value = bfak.ToString("##0.000000")
                    row.Cells("KOF").Value = ""
                    ' KOS, KOX and EP_ are stored as text formatted with the current culture's
                    ' group and decimal separators, not as numbers.
                    row.Cells("KOS").Value = kos.ToString("###,###,##0.00")
                    row.Cells("KOX").Value = kox.ToString("###,###,##0.00")
                    row.Cells("EP_").Value = ep_sum.ToString("###,###,##0.00")
                    row.Cells("KAT").Value = ge_nr

                    row.Cells("RAF").Value = _raf
                    row.Cells("RAL").Value = _ral
                    ' RAF and RAL are stored as passed, while FAK and LEI are converted to Decimal
                    ' with iBSDec.
                    row.Cells("FAK").Value = iBSDec(_fak)
                    row.Cells("LEI").Value = iBSDec(_lei)
                    If Korrekturfaktor = 0 Then
                        row.Cells("KOF").Value = "0"
                        row.Cells("MAR").Value = False
                    End If
                    ' Once the row is filled, L_SCHALTEN("EIN") runs. If the TLEIN header still
                    ' has NR_ 0, KAS210_TL_HNR is called with OZAktuell and TLAktuell is written
                    ' into NR_. Only the first entry therefore assigns the number, and later
                    ' entries keep it.
                    Call L_SCHALTEN("EIN")
                    If TLEIN.Rows(0).Cells("NR_").Value = 0 Then
                        Call KAS210_TL_HNR(OZAktuell, TLAktuell)
                        TLEIN.Rows(0).Cells("NR_").Value = TLAktuell
                    End If
                    ' Returning here limits each call to exactly one new entry.
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            ' The exception is handed to Fehlermeldung. Cells already written before the failure
            ' stay in the row.
            Dim F As New Fehlermeldung(New StackTrace(), ex, False, "")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Writes the AFA component alone, labelled by appending " : AfA" to BEZ. A zero AFA amount or
    ''' a blank KA_AFA ends the method before the cost-type lookup, so no "not found" message
    ''' appears for empty amounts.
    ''' </summary>
    Private Sub L_HOLE_GE_AFA(_raf As String, _ral As String, _fak As String, _lei As String)
        Dim snr As String
        Dim bez As String
        Dim me_ As String
        Dim EPR As Decimal
        Dim FAKTOR As Decimal
        Dim BasisMon As Decimal
        Dim ka_afa As String = iBSStr(dtKASGER.Rows(0).Item("KA_AFA")).Trim
        EPR = iBSDec(dtKASGER.Rows(0).Item("AFA"))
        If ka_afa = "" Or EPR = 0 Then
            Exit Sub
        End If
        BasisMon = iBSDec(dtKASGER.Rows(0).Item("STD_MON"))
        FAKTOR = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_AFA"))
        ' The SDA override is applied before the factor, but the result equals L_HOLE_GE_ALL's AFA
        ' step because the divisor is only used afterwards.
        If SDARechenart = "V" Then  'SDA
            BasisMon = 0 'Basis
        End If
        If FAKTOR = 0 Then FAKTOR = 1
        ' Example: AFA 1200 with FAKTOR_AFA 1.5 gives 1800.00, and with STD_MON 150 the result is
        ' 12.00.
        EPR = Math.Round(EPR * FAKTOR, 2, MidpointRounding.AwayFromZero)
        If BasisMon > 0 Then
            EPR = Math.Round(EPR / BasisMon, 2, MidpointRounding.AwayFromZero)
        End If
        snr = iBSStr(dtKASGER.Rows(0).Item("NUMMER")).Trim
        bez = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim & " : AfA"
        me_ = iBSStr(dtKASGER.Rows(0).Item("ME")).Trim
        Dim HIT As Integer = 0
        ' Same lookup and miss handling as in L_HOLE_GE_ALL: a negative DollarStatus shows the
        ' message, resets the status and returns.
        Call KAS210_LEKA(ka_gruppe, ka_afa, HIT)
        If DollarStatus < 0 Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Die Kostenart '" & ka_afa & "' ist nicht vorhanden!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            Call ASK()
            Exit Sub
        End If
        Dim art As String = iBSStr(dtKABKOA_ALLE.Rows(HIT).Item("ART")).Trim
        Dim we As Decimal = iBSDec(dtKABKOA_ALLE.Rows(HIT).Item("ML"))
        Dim zfak As Decimal = iBSDec(dtKABKOA_ALLE.Rows(HIT).Item("ZFAK"))
        Dim bfak As Decimal = iBSDec(dtKABKOA_ALLE.Rows(HIT).Item("BFAK"))

        Dim kos_pos As Decimal = Math.Round(we * bfak, 2, MidpointRounding.AwayFromZero)
        ' Continuing the example, EPR 12.00 with zfak 0.05 gives kox_pos 0.60, and with bfak 1.1
        ' gives epr_pos 13.20.
        Dim kox_pos As Decimal = Math.Round(EPR * zfak, 2, MidpointRounding.AwayFromZero)
        Dim epr_pos As Decimal = Math.Round(EPR * bfak, 2, MidpointRounding.AwayFromZero)

        ' As in the combined method, Korrekturfaktor 0 leaves only the base amount in the row.
        If Korrekturfaktor = 0 Then
            kox_pos = 0
            epr_pos = 0
        End If

        Try
            For Each row In EKEIN.Rows
                If row.Cells("KA_").Value = "" Or row.Cells("EP_").Value = "" Then
                    row.Cells("ART").Value = art_g
                    row.Cells("SNR").Value = snr
                    row.Cells("BEZ").Value = bez.Trim
                    row.Cells("ME_").Value = me_.Trim
                    row.Cells("KA_").Value = ka_afa.Trim
                    row.Cells("ZFA").Value = bfak.ToString("##0.000000")
                    row.Cells("KOF").Value = ""
                    ' KOS receives the per-unit AfA amount itself, after factor and division.
                    row.Cells("KOS").Value = EPR.ToString("###,###,##0.00")
                    row.Cells("KOX").Value = kox_pos.ToString("###,###,##0.00")
                    row.Cells("EP_").Value = epr_pos.ToString("###,###,##0.00")
                    row.Cells("KAT").Value = ge_nr

                    row.Cells("RAF").Value = _raf
                    row.Cells("RAL").Value = _ral
                    row.Cells("FAK").Value = iBSDec(_fak)
                    row.Cells("LEI").Value = iBSDec(_lei)
                    If Korrekturfaktor = 0 Then
                        row.Cells("KOF").Value = "0"
                        row.Cells("MAR").Value = False
                    End If
                    ' Same header numbering as in L_HOLE_GE_ALL: only a TLEIN header with NR_ 0
                    ' gets a new number.
                    Call L_SCHALTEN("EIN")
                    If TLEIN.Rows(0).Cells("NR_").Value = 0 Then
                        Call KAS210_TL_HNR(OZAktuell, TLAktuell)
                        TLEIN.Rows(0).Cells("NR_").Value = TLAktuell
                    End If
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            Dim F As New Fehlermeldung(New StackTrace(), ex, False, "")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Writes the REP component alone under KA_REP, labelled " : Reparatur". It uses the same
    ''' factor, divisor, rounding and Korrekturfaktor rules as L_HOLE_GE_AFA, with REP and
    ''' FAKTOR_REP as inputs.
    ''' </summary>
    Private Sub L_HOLE_GE_REP(_raf As String, _ral As String, _fak As String, _lei As String)
        Dim snr As String
        Dim bez As String
        Dim me_ As String
        Dim EPR As Decimal
        Dim FAKTOR As Decimal
        Dim BasisMon As Decimal
        Dim ka_rep As String = iBSStr(dtKASGER.Rows(0).Item("KA_REP")).Trim
        EPR = iBSDec(dtKASGER.Rows(0).Item("REP"))
        ' A blank KA_REP or a zero REP amount ends the method without a lookup or a message.
        If ka_rep = "" Or EPR = 0 Then
            Exit Sub
        End If
        BasisMon = iBSDec(dtKASGER.Rows(0).Item("STD_MON"))
        FAKTOR = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_REP"))
        ' Under SDARechenart "V" the repair amount is only multiplied by its factor and never
        ' divided by STD_MON.
        If SDARechenart = "V" Then 'SDA
            BasisMon = 0 'Basis
        End If
        If FAKTOR = 0 Then FAKTOR = 1
        EPR = Math.Round(EPR * FAKTOR, 2, MidpointRounding.AwayFromZero)
        If BasisMon > 0 Then
            EPR = Math.Round(EPR / BasisMon, 2, MidpointRounding.AwayFromZero)
        End If
        snr = iBSStr(dtKASGER.Rows(0).Item("NUMMER")).Trim
        bez = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim & " : Reparatur"
        me_ = iBSStr(dtKASGER.Rows(0).Item("ME")).Trim
        Dim HIT As Integer = 0
        ' A miss here names ka_rep in the message and returns before any grid row is chosen.
        Call KAS210_LEKA(ka_gruppe, ka_rep, HIT)
        If DollarStatus < 0 Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Die Kostenart '" & ka_rep & "' ist nicht vorhanden!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            Call ASK()
            Exit Sub
        End If
        Dim art As String = iBSStr(dtKABKOA_ALLE.Rows(HIT).Item("ART")).Trim
        Dim we As Decimal = iBSDec(dtKABKOA_ALLE.Rows(HIT).Item("ML"))
        Dim zfak As Decimal = iBSDec(dtKABKOA_ALLE.Rows(HIT).Item("ZFAK"))
        Dim bfak As Decimal = iBSDec(dtKABKOA_ALLE.Rows(HIT).Item("BFAK"))

        Dim kos_pos As Decimal = Math.Round(we * bfak, 2, MidpointRounding.AwayFromZero)
        ' kox_pos and epr_pos are derived from the already divided EPR, so they are per-unit
        ' amounts too.
        Dim kox_pos As Decimal = Math.Round(EPR * zfak, 2, MidpointRounding.AwayFromZero)
        Dim epr_pos As Decimal = Math.Round(EPR * bfak, 2, MidpointRounding.AwayFromZero)

        If Korrekturfaktor = 0 Then
            kox_pos = 0
            epr_pos = 0
        End If

        Try
            For Each row In EKEIN.Rows
                ' The same first-free-row rule applies: an empty KA_ or EP_ cell marks the row
                ' that gets this entry.
                If row.Cells("KA_").Value = "" Or row.Cells("EP_").Value = "" Then
                    row.Cells("ART").Value = art_g
                    row.Cells("SNR").Value = snr
                    row.Cells("BEZ").Value = bez.Trim
                    row.Cells("ME_").Value = me_.Trim
                    row.Cells("KA_").Value = ka_rep.Trim
                    row.Cells("ZFA").Value = bfak.ToString("##0.000000")
                    row.Cells("KOF").Value = ""
                    row.Cells("KOS").Value = EPR.ToString("###,###,##0.00")
                    row.Cells("KOX").Value = kox_pos.ToString("###,###,##0.00")
                    row.Cells("EP_").Value = epr_pos.ToString("###,###,##0.00")
                    row.Cells("KAT").Value = ge_nr

                    row.Cells("RAF").Value = _raf
                    row.Cells("RAL").Value = _ral
                    row.Cells("FAK").Value = iBSDec(_fak)
                    row.Cells("LEI").Value = iBSDec(_lei)

                    If Korrekturfaktor = 0 Then
                        row.Cells("KOF").Value = "0"
                        row.Cells("MAR").Value = False
                    End If
                    Call L_SCHALTEN("EIN")
                    If TLEIN.Rows(0).Cells("NR_").Value = 0 Then
                        Call KAS210_TL_HNR(OZAktuell, TLAktuell)
                        TLEIN.Rows(0).Cells("NR_").Value = TLAktuell
                    End If
                    ' Of the three methods, only this one moves focus to the EKEIN grid after
                    ' filling a row.
                    EKEIN.Focus()
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            ' Errors are reported through Fehlermeldung and not rethrown, so the caller cannot
            ' tell whether the entry was written.
            Dim F As New Fehlermeldung(New StackTrace(), ex, False, "")
        Finally
        End Try
    End Sub

End Class
