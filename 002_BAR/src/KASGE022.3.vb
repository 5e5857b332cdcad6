' Loads one record of the KASGER table into the form's edit fields and then recomputes the form.
' The record is picked by firm, the catalogue in DD_KAT and the number in H_NUMMER. For each cost
' block (labour, material, depreciation, interest, tax, insurance, repair, tyres), the code reads
' a catalogue row through L_LESE_KASKOA into the shared dtKASKOA and turns it into a bfak_*
' multiplier. When a labour or material group is set, rates from KASLON and KASMAT replace the
' stored values. After all fields are filled, L_RECHNEN runs, and the grid GEANZ is synchronised
' so the row with the shown number is selected.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports System.Windows.Forms

Partial Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Fills the form from the record whose number is in H_NUMMER, or from the grid's active row
    ''' when H_NUMMER is empty. The display steps need the first row of dtKASGER to exist. If it is
    ''' missing, the method falls back to dtGER or leaves early.
    ''' </summary>
    Public Sub L_ANZ()

        If H_NUMMER.Value = "" Then
            Try
                ' With no active row in GEANZ, reading its cells throws, and the number becomes
                ' "0".
                H_NUMMER.Value = iBSStr(GEANZ.ActiveRow.Cells("GNR").Value).Trim
            Catch ex As System.Exception
                H_NUMMER.Value = "0"
            End Try
        End If

        Dim MyCommand As New Odbc.OdbcCommand
        MyCommand.Parameters.Clear()

        Try

            With MyCommand
                .Connection = cnnPGMKAIBS
                ' ODBC binds the ? placeholders by position, not by parameter name, so the three
                ' Parameters.Add calls below must stay in the same order as FIRMA, KATALOG and
                ' NUMMER in this text.
                .CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.GE_FIRMA
                .Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
                .CommandType = CommandType.Text
            End With

            daKASGER.SelectCommand = MyCommand

            ' A fresh table per call means rows from an earlier record never mix with this one.
            dtKASGER = New DataTable
            dtKASGER.Clear()
            daKASGER.Fill(dtKASGER)

            If dtKASGER.Rows.Count = 0 Then

                ' With no matching record, L_ANL_NEU is called with "0" before display continues.
                L_ANL_NEU("0")

            End If

        Catch ex As System.Exception

            ' Any failure in building or running the query goes to Fehlermeldung together with the
            ' current stack trace. The method does not stop here; it goes on to the display steps
            ' below.
            Dim st1 As New StackTrace()
            Dim fm As New Fehlermeldung(st1, ex, False, "")
        Finally

            If (MyCommand IsNot Nothing) Then
                ' Runs in Finally, so the command is disposed whether the fill succeeded or threw.
                MyCommand.Dispose()
            End If

        End Try

        ' Only the number field uses the FARBE_WIF colours; every other field below uses
        ' FARBE_ANZ.
        H_NUMMER.Appearance.ForeColor = BAR_Global.FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = BAR_Global.FARBE_WIF_H
        Try
            ' Throws when dtKASGER has no rows. In that case L_HOLE_GE is called and the first GNR
            ' of dtGER is taken instead. If dtGER is empty too, the method ends with nothing else
            ' filled.
            H_NUMMER.Value = iBSStr(dtKASGER.Rows(0).Item("NUMMER")).Trim
        Catch ex As System.Exception
            L_HOLE_GE()
            If dtGER.Rows.Count > 0 Then
                H_NUMMER.Value = iBSStr(dtGER.Rows(0).Item("GNR")).Trim
            Else
                Exit Sub
            End If
        End Try

        ' Records the number as it stood after loading, separate from whatever the user types into
        ' H_NUMMER afterwards.
        NummerAlt = H_NUMMER.Value

        'STEP002 - STARTET
        LB_KATALOG.Visible = False
        ' The window title is Me_Text plus the catalogue code and its display text, for example "…
        ' [Katalog = 10 · Name]".
        Me.Text = Me_Text & " [Katalog = " & DD_KAT.Value & " · " & DD_KAT.Text & "]"

        'STEP004 - Gerät [Bezeichnung]
        'STEP008 - NOTIZ
        BEZ.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BEZ.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Try
            ' If dtKASGER still has no row at this point, reading BEZ throws and the method exits.
            ' No cost field, factor or grid selection is then updated.
            BEZ.Value = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim
        Catch ex As System.Exception
            Exit Sub
        End Try
        H_ME.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_ME.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        H_ME.Value = iBSStr(dtKASGER.Rows(0).Item("ME")).Trim

        'STEP009 - Lohnkosten
        LO_STD.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        LO_STD.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        LO_STD.Value = iBSDec(dtKASGER.Rows(0).Item("LO_STD"))
        'STEP011 - oberer Bildschirm - Lohnkosten

        DD_KA_LO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_KA_LO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        ' Each cost block below follows the same order: set the value, the catalogue (with a
        ' default when empty), then reset its bfak_* to 1, read the catalogue, and compute the
        ' factor.
        DD_KA_LO.Value = iBSStr(dtKASGER.Rows(0).Item("LO_KA")).Trim
        ' An empty labour catalogue defaults to "1".
        If DD_KA_LO.Value = "" Then DD_KA_LO.Value = "1"

        DD_KT_LO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_KT_LO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        DD_KT_LO.Value = iBSStr(dtKASGER.Rows(0).Item("LO_KAT")).Trim

        LO_GRU.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        LO_GRU.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        LO_GRU.Value = iBSStr(dtKASGER.Rows(0).Item("LO_GRU")).Trim

        'Folgende Zeile nötig - ansonsten wird bei Lohnkosten immer (bei Erfassung kein Dollar 'DM' berechnet
        bfak_lo = 1
        ' L_LESE_KASKOA overwrites the shared dtKASKOA on every call. Each bfak_* must therefore
        ' be computed directly after its own read and before the next block calls it again.
        L_LESE_KASKOA(DD_KA_LO.Value)

        ' The multiplier is computed only when DollarStatus is 0; otherwise bfak_lo stays 1. If
        ' ART is "S", ML joins the product of ZFAK, KFAK, BGK, AGK and WUG. The result is rounded
        ' to 6 places, away from zero. Example: ZFAK 1.1, KFAK 1.05, BGK 1.2, AGK 1, WUG 1 gives
        ' 1.386, and with ML 1.5 it gives 2.079.
        If BAR_Global.DollarStatus = 0 Then
            If iBSStr(dtKASKOA.Rows(0).Item("ART")).Trim = "S" Then
                bfak_lo = Decimal.Round(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(iBSDec(dtKASKOA.Rows(0).Item("ML")), iBSDec(dtKASKOA.Rows(0).Item("ZFAK"))), iBSDec(dtKASKOA.Rows(0).Item("KFAK"))), iBSDec(dtKASKOA.Rows(0).Item("BGK"))), iBSDec(dtKASKOA.Rows(0).Item("AGK"))), iBSDec(dtKASKOA.Rows(0).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
            Else
                bfak_lo = Decimal.Round(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(iBSDec(dtKASKOA.Rows(0).Item("ZFAK")), iBSDec(dtKASKOA.Rows(0).Item("KFAK"))), iBSDec(dtKASKOA.Rows(0).Item("BGK"))), iBSDec(dtKASKOA.Rows(0).Item("AGK"))), iBSDec(dtKASKOA.Rows(0).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
            End If
        End If

        'STEP015 - Lohnkosten, Gruppe
        If LO_GRU.Value <> "" Then
            ' A labour group replaces the stored hourly rate with STD from dtKASLON, but only when
            ' DollarStatus is 0.
            L_LESE_KASLON()
            If BAR_Global.DollarStatus = 0 Then
                LO_STD.Value = iBSDec(dtKASLON.Rows(0).Item("STD"))
            End If
        End If

        'STEP003 - unterer Bildschirm
        'STEP005 - Materialkosten
        MA_EP.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        MA_EP.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        MA_EP.Value = iBSDec(dtKASGER.Rows(0).Item("MA"))

        'STEP006 - Materialkosten, Katalog
        DD_KA_MA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_KA_MA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        DD_KA_MA.Value = iBSStr(dtKASGER.Rows(0).Item("MA_KA")).Trim
        ' An empty material catalogue defaults to "2".
        If DD_KA_MA.Value = "" Then DD_KA_MA.Value = "2"

        DD_KT_MA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_KT_MA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        DD_KT_MA.Value = iBSStr(dtKASGER.Rows(0).Item("MA_KAT")).Trim


        MA_GRU.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        MA_GRU.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        MA_GRU.Value = iBSStr(dtKASGER.Rows(0).Item("MA_GRU")).Trim

        ' Keep the material and labour groups exactly as stored in the record. The on-screen
        ' MA_GRU and LO_GRU can change later, but these values do not.
        MA_GRU_ORG = iBSStr(dtKASGER.Rows(0).Item("MA_GRU")).Trim
        LO_GRU_ORG = iBSStr(dtKASGER.Rows(0).Item("LO_GRU")).Trim

        'Folgende Zeile nötig - ansonsten wird bei Materialkosten immer (bei Erfassung kein Dollar 'DM' berechnet
        bfak_ma = 1

        L_LESE_KASKOA(DD_KA_MA.Value)

        If BAR_Global.DollarStatus = 0 Then
            ' The material factor never includes ML, unlike the labour factor for ART "S". Apart
            ' from that, it is the same five-factor product rounded to 6 places.
            bfak_ma = Decimal.Round(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(iBSDec(dtKASKOA.Rows(0).Item("ZFAK")), iBSDec(dtKASKOA.Rows(0).Item("KFAK"))), iBSDec(dtKASKOA.Rows(0).Item("BGK"))), iBSDec(dtKASKOA.Rows(0).Item("AGK"))), iBSDec(dtKASKOA.Rows(0).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
        End If

        'STEP007 - Materialkosten, Gruppe
        If MA_GRU.Value <> "" Then
            ' With a material group, the unit price comes from dtKASMAT instead of the record's MA
            ' value.
            L_LESE_KASMAT()
            If BAR_Global.DollarStatus = 0 Then
                Try
                    'STEP010 - Preis (EP Materialkosten)
                    MA_EP.Value = iBSDec(dtKASMAT.Rows(0).Item("KPREIS"))
                    ' A fixed discount RAB_DM is subtracted from KPREIS. A percentage RAB_PRO, if
                    ' non-zero, recomputes from KPREIS and overrides the fixed discount rather
                    ' than stacking on it. Example: KPREIS 200, RAB_DM 10, RAB_PRO 7.5 gives first
                    ' 190, then 200 − 15 = 185.00.
                    If iBSDec(dtKASMAT.Rows(0).Item("RAB_DM")) <> 0 Then
                        MA_EP.Value = iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) - iBSDec(dtKASMAT.Rows(0).Item("RAB_DM"))
                    End If
                    If iBSDec(dtKASMAT.Rows(0).Item("RAB_PRO")) <> 0 Then
                        MA_EP.Value = Math.Round(iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) - iBSDec(dtKASMAT.Rows(0).Item("KPREIS")) * iBSDec(dtKASMAT.Rows(0).Item("RAB_PRO")) / 100, 2, MidpointRounding.AwayFromZero)
                    End If
                Catch ex As System.Exception
                    ' Any failure reading dtKASMAT, such as an empty result, leaves a unit price
                    ' of 0.
                    MA_EP.Value = 0
                End Try
            End If
        End If

        'STEP017 - oberer Bildschirm - AFA 
        'STEP018 - Abschreibung AFA
        AFA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        AFA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        AFA.Value = iBSDec(dtKASGER.Rows(0).Item("AFA"))

        DD_KA_AFA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_KA_AFA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        DD_KA_AFA.Value = iBSStr(dtKASGER.Rows(0).Item("KA_AFA")).Trim
        ' An empty depreciation catalogue defaults to "3". The interest, tax, insurance, repair
        ' and tyre catalogues fall back to this value, so AFA has to be filled before them.
        If DD_KA_AFA.Value = "" Then DD_KA_AFA.Value = "3"

        'STEP019 - Faktor
        FAKTOR_AFA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        FAKTOR_AFA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        FAKTOR_AFA.Value = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_AFA"))
        ' A stored factor of 0 is shown as 1. The same rule applies to the interest, tax,
        ' insurance, repair and tyre factors.
        If FAKTOR_AFA.Value = 0 Then FAKTOR_AFA.Value = 1

        'Folgende Zeile nötig - ansonsten wird bei Abschreibung immer (bei Erfassung kein Dollar 'DM' berechnet
        bfak_afa = 1

        L_LESE_KASKOA(DD_KA_AFA.Value)

        If BAR_Global.DollarStatus = 0 Then
            ' Same five-factor product as for material, built from the catalogue just read for
            ' AFA.
            bfak_afa = Decimal.Round(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(iBSDec(dtKASKOA.Rows(0).Item("ZFAK")), iBSDec(dtKASKOA.Rows(0).Item("KFAK"))), iBSDec(dtKASKOA.Rows(0).Item("BGK"))), iBSDec(dtKASKOA.Rows(0).Item("AGK"))), iBSDec(dtKASKOA.Rows(0).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
        End If

        'STEP020 - Zinsen
        'STEP021 - Zinsen
        ZINS.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        ZINS.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        ZINS.Value = iBSDec(dtKASGER.Rows(0).Item("ZINS"))

        'STEP022 - Katalog
        DD_KA_ZINS.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_KA_ZINS.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        DD_KA_ZINS.Value = iBSStr(dtKASGER.Rows(0).Item("KA_ZINS")).Trim
        ' An empty interest catalogue takes the depreciation catalogue, including its "3" default.
        If DD_KA_ZINS.Value = "" Then DD_KA_ZINS.Value = DD_KA_AFA.Value

        'STEP023 - Faktor
        FAKTOR_ZINS.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        FAKTOR_ZINS.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        FAKTOR_ZINS.Value = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_ZINS"))
        If FAKTOR_ZINS.Value = 0 Then FAKTOR_ZINS.Value = 1

        'Folgende Zeile nötig - ansonsten wird bei Zinsen immer (bei Erfassung kein Dollar 'DM' berechnet
        bfak_zins = 1

        L_LESE_KASKOA(DD_KA_ZINS.Value)

        If BAR_Global.DollarStatus = 0 Then
            ' Built from the row L_LESE_KASKOA just read for the interest catalogue. It stays 1
            ' when DollarStatus is not 0.
            bfak_zins = Decimal.Round(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(iBSDec(dtKASKOA.Rows(0).Item("ZFAK")), iBSDec(dtKASKOA.Rows(0).Item("KFAK"))), iBSDec(dtKASKOA.Rows(0).Item("BGK"))), iBSDec(dtKASKOA.Rows(0).Item("AGK"))), iBSDec(dtKASKOA.Rows(0).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
        End If

        'STEP024 - Steuer, Versicherung
        STEUER.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        STEUER.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        STEUER.Value = iBSDec(dtKASGER.Rows(0).Item("STEUER"))

        DD_KA_STEUER.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_KA_STEUER.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        DD_KA_STEUER.Value = iBSStr(dtKASGER.Rows(0).Item("KA_STEUER")).Trim
        ' An empty tax catalogue takes the depreciation catalogue.
        If DD_KA_STEUER.Value = "" Then DD_KA_STEUER.Value = DD_KA_AFA.Value

        FAKTOR_STEUER.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        FAKTOR_STEUER.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        FAKTOR_STEUER.Value = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_STEUER"))
        If FAKTOR_STEUER.Value = 0 Then FAKTOR_STEUER.Value = 1

        'Folgende Zeile nötig - ansonsten wird bei Steuer, Versicherung immer (bei Erfassung kein Dollar 'DM' berechnet
        bfak_steuer = 1

        L_LESE_KASKOA(DD_KA_STEUER.Value)

        If BAR_Global.DollarStatus = 0 Then
            ' The tax factor comes from the catalogue row read for DD_KA_STEUER.
            bfak_steuer = Decimal.Round(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(iBSDec(dtKASKOA.Rows(0).Item("ZFAK")), iBSDec(dtKASKOA.Rows(0).Item("KFAK"))), iBSDec(dtKASKOA.Rows(0).Item("BGK"))), iBSDec(dtKASKOA.Rows(0).Item("AGK"))), iBSDec(dtKASKOA.Rows(0).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
        End If

        'STEP025 - Versicherung 
        VERSI.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VERSI.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        VERSI.Value = iBSDec(dtKASGER.Rows(0).Item("VERSI"))

        DD_KA_VERSI.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_KA_VERSI.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        DD_KA_VERSI.Value = iBSStr(dtKASGER.Rows(0).Item("KA_VERSI")).Trim
        ' An empty insurance catalogue takes the depreciation catalogue.
        If DD_KA_VERSI.Value = "" Then DD_KA_VERSI.Value = DD_KA_AFA.Value

        FAKTOR_VERSI.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        FAKTOR_VERSI.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        FAKTOR_VERSI.Value = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_VERSI"))
        If FAKTOR_VERSI.Value = 0 Then FAKTOR_VERSI.Value = 1

        'Folgende Zeile nötig - ansonsten wird bei Versicherung immer (bei Erfassung kein Dollar 'DM' berechnet
        bfak_versi = 1

        L_LESE_KASKOA(DD_KA_VERSI.Value)

        If BAR_Global.DollarStatus = 0 Then
            ' The insurance factor comes from the catalogue row read for DD_KA_VERSI.
            bfak_versi = Decimal.Round(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(iBSDec(dtKASKOA.Rows(0).Item("ZFAK")), iBSDec(dtKASKOA.Rows(0).Item("KFAK"))), iBSDec(dtKASKOA.Rows(0).Item("BGK"))), iBSDec(dtKASKOA.Rows(0).Item("AGK"))), iBSDec(dtKASKOA.Rows(0).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
        End If

        'STEP026 - Reparatur 
        REP.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        REP.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        REP.Value = iBSDec(dtKASGER.Rows(0).Item("REP"))

        DD_KA_REP.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_KA_REP.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        DD_KA_REP.Value = iBSStr(dtKASGER.Rows(0).Item("KA_REP")).Trim
        ' An empty repair catalogue takes the depreciation catalogue.
        If DD_KA_REP.Value = "" Then DD_KA_REP.Value = DD_KA_AFA.Value

        FAKTOR_REP.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        FAKTOR_REP.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        FAKTOR_REP.Value = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_REP"))
        If FAKTOR_REP.Value = 0 Then FAKTOR_REP.Value = 1

        'Folgende Zeile nötig - ansonsten wird bei Reperatur immer (bei Erfassung kein Dollar 'DM' berechnet
        bfak_rep = 1

        L_LESE_KASKOA(DD_KA_REP.Value)

        If BAR_Global.DollarStatus = 0 Then
            ' The repair factor comes from the catalogue row read for DD_KA_REP.
            bfak_rep = Decimal.Round(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(iBSDec(dtKASKOA.Rows(0).Item("ZFAK")), iBSDec(dtKASKOA.Rows(0).Item("KFAK"))), iBSDec(dtKASKOA.Rows(0).Item("BGK"))), iBSDec(dtKASKOA.Rows(0).Item("AGK"))), iBSDec(dtKASKOA.Rows(0).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
        End If

        'STEP027 - Reifen
        REIFEN.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        REIFEN.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        REIFEN.Value = iBSDec(dtKASGER.Rows(0).Item("REIFEN"))

        DD_KA_REIFEN.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_KA_REIFEN.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        DD_KA_REIFEN.Value = iBSStr(dtKASGER.Rows(0).Item("KA_REIFEN")).Trim
        ' An empty tyre catalogue takes the depreciation catalogue.
        If DD_KA_REIFEN.Value = "" Then DD_KA_REIFEN.Value = DD_KA_AFA.Value

        FAKTOR_REIFEN.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        FAKTOR_REIFEN.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        FAKTOR_REIFEN.Value = iBSDec(dtKASGER.Rows(0).Item("FAKTOR_REIFEN"))
        If FAKTOR_REIFEN.Value = 0 Then FAKTOR_REIFEN.Value = 1

        'Folgende Zeile nötig - ansonsten wird bei Reifen immer (bei Erfassung kein Dollar 'DM' berechnet
        bfak_reifen = 1

        L_LESE_KASKOA(DD_KA_REIFEN.Value)

        If BAR_Global.DollarStatus = 0 Then
            ' The tyre factor comes from the catalogue row read for DD_KA_REIFEN.
            bfak_reifen = Decimal.Round(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(Decimal.Multiply(iBSDec(dtKASKOA.Rows(0).Item("ZFAK")), iBSDec(dtKASKOA.Rows(0).Item("KFAK"))), iBSDec(dtKASKOA.Rows(0).Item("BGK"))), iBSDec(dtKASKOA.Rows(0).Item("AGK"))), iBSDec(dtKASKOA.Rows(0).Item("WUG"))), 6, MidpointRounding.AwayFromZero)
        End If

        'Block Anschaffung
        'STEP019 - Anschaffungswerte
        ANSCHAFFUNG.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        ANSCHAFFUNG.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        ' The acquisition block is copied straight from the record, with no catalogue lookup or
        ' multiplier.
        ANSCHAFFUNG.Value = iBSDec(dtKASGER.Rows(0).Item("ANSCHAFFUNG"))

        'STEP020 - Anschaffungsjahr
        AJAHR.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        AJAHR.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        ' Year, month, tyre hours, SAKO and LSTG are read as integers, while the other fields here
        ' are read as decimals.
        AJAHR.Value = iBSInt(dtKASGER.Rows(0).Item("AJAHR"))

        'STEP021 - Anschaffungsmonat
        STD_MON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        STD_MON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        STD_MON.Value = iBSInt(dtKASGER.Rows(0).Item("STD_MON"))

        'STEP022 - BGL-Nummer
        BGL.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BGL.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        BGL.Value = iBSStr(dtKASGER.Rows(0).Item("BGL")).Trim

        'STEP023 - Gewicht
        GEWICHT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        GEWICHT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        GEWICHT.Value = iBSDec(dtKASGER.Rows(0).Item("GEWICHT"))

        'STEP024 - Std. Reifen
        STD_REIFEN.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        STD_REIFEN.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        STD_REIFEN.Value = iBSInt(dtKASGER.Rows(0).Item("STD_REIFEN"))

        'STEP025 - Std. Kosten
        SAKO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        SAKO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        SAKO.Value = iBSInt(dtKASGER.Rows(0).Item("SAKO"))

        'STEP026 - Lohnst.
        LSTG.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        LSTG.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        LSTG.Value = iBSInt(dtKASGER.Rows(0).Item("LSTG"))

        'STEP027 - Verbrauch
        VERBRAUCH.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VERBRAUCH.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        VERBRAUCH.Value = iBSDec(dtKASGER.Rows(0).Item("VERBRAUCH"))

        'STEP028 - sAfA
        SCHMIFA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        SCHMIFA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        SCHMIFA.Value = iBSDec(dtKASGER.Rows(0).Item("SCHMIFA"))

        'STEP029 - Gruppe
        DD_GRUPPE.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_GRUPPE.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        DD_GRUPPE.Value = iBSStr(dtKASGER.Rows(0).Item("GRUPPE")).Trim

        'STEP030 - letzte Gruppe
        LetzteGruppe = iBSStr(dtKASGER.Rows(0).Item("GRUPPE")).Trim

        ' L_RECHNEN is called only after every field and bfak_* value above has been set.
        L_RECHNEN()

        ' Clears and hides the search box, then calls BAR_Subs.SUCHEN on dvKASGER with empty
        ' search text.
        SUEIN.Value = ""
        SUEIN.Visible = False

        BAR_Subs.SUCHEN(dvKASGER, "", False)

        Dim r As UltraGridRow
        For Each r In GEANZ.Rows

            ' The cell value is compared untrimmed against the trimmed number. The matching row is
            ' activated, selected and scrolled into view, and every other row is deactivated and
            ' deselected.
            If iBSStr(r.Cells("GNR").Value) = iBSStr(H_NUMMER.Value).Trim Then
                r.Activated = True
                r.Selected = True
                GEANZ.ActiveRowScrollRegion.ScrollRowIntoView(GEANZ.ActiveRow)
            Else
                r.Activated = False
                r.Selected = False
            End If

        Next

        ' Focus returns to the number field once the grid selection is in place.
        H_NUMMER.Focus()

    End Sub

End Class
