' Saves and redisplays one KASFIT record for the KASFT001 form, keyed by the company number in
' H_NUMMER. L_SPEICHERN re-reads that record through daKASFIT, writes the editor values into its
' first row, copies them into form-level fields, and pushes the change with daKASFIT.Update before
' handing over to L_ANZ. L_ANZ reads the same record again and calls L_ANL_NEU when no row exists.
' It then fills and colours each editor from row 0, syncs the FAANZ grid selection and sets focus.
' Both methods share cnnPGMKAIBS, daKASFIT and dtKASFIT, and each replaces dtKASFIT with a fresh
' table on every lookup.
Imports GL
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Partial Class KASFT001
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Stores the editors into the KASFIT row for H_NUMMER and then redisplays it; a failure in the
    ''' write step ends the method before the redisplay.
    ''' </summary>
    Sub L_SPEICHERN()

        Dim cmdKASFIT As Odbc.OdbcCommand


        cmdKASFIT = New Odbc.OdbcCommand
        cmdKASFIT.Parameters.Clear()

        Try

            cmdKASFIT.Connection = cnnPGMKAIBS
            ' The ? placeholder is positional under ODBC, so the parameter name does not bind it;
            ' the single Int parameter added below fills it.
            cmdKASFIT.CommandText = "SELECT * FROM KASFIT WHERE FIRMA = ?"
            cmdKASFIT.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(H_NUMMER.Value)
            cmdKASFIT.CommandType = CommandType.Text
            daKASFIT.SelectCommand = cmdKASFIT
            ' A fresh table per call means no rows from an earlier lookup remain; Fill marks the
            ' loaded row Unchanged, so the column writes below mark it Modified and Update sends
            ' just that row.
            dtKASFIT = New DataTable
            dtKASFIT.Clear()
            daKASFIT.Fill(dtKASFIT)
        Catch ex As Exception
            Dim MyTrace As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(MyTrace, ex, False)
        Finally
            cmdKASFIT.Dispose()
        End Try


        Try
            ' Only Rows(0) is written; if the select found no row, this index raises, the handler
            ' below reports it and the method exits without calling L_ANZ.
            dtKASFIT.Rows(0)("FA_FIRMA") = iBSInt(FA_FIRMA_EIN.Value)
            dtKASFIT.Rows(0)("ST_FIRMA") = iBSInt(ST_FIRMA_EIN.Value)
            dtKASFIT.Rows(0)("PA_FIRMA") = iBSInt(PA_FIRMA_EIN.Value)
            dtKASFIT.Rows(0)("KA_FIRMA") = iBSInt(KA_FIRMA_EIN.Value)
            dtKASFIT.Rows(0)("KT_FIRMA") = iBSInt(KT_FIRMA_EIN.Value)
            dtKASFIT.Rows(0)("MA_FIRMA") = iBSInt(MA_FIRMA_EIN.Value)
            dtKASFIT.Rows(0)("GE_FIRMA") = iBSInt(GE_FIRMA_EIN.Value)
            dtKASFIT.Rows(0)("LO_FIRMA") = iBSInt(LO_FIRMA_EIN.Value)
            dtKASFIT.Rows(0)("TL_FIRMA") = iBSInt(TL_FIRMA_EIN.Value)
            dtKASFIT.Rows(0)("EH_FIRMA") = iBSInt(EH_FIRMA_EIN.Value)
            dtKASFIT.Rows(0)("ZB_FIRMA") = iBSInt(ZB_FIRMA_EIN.Value)
            dtKASFIT.Rows(0)("US_FIRMA") = iBSInt(US_FIRMA_EIN.Value)
            dtKASFIT.Rows(0)("SD_FIRMA") = iBSInt(SD_FIRMA_EIN.Value)
            dtKASFIT.Rows(0)("GW_FIRMA") = iBSInt(GW_FIRMA_EIN.Value)
            dtKASFIT.Rows(0)("UV_FIRMA") = iBSInt(UV_FIRMA_EIN.Value)
            dtKASFIT.Rows(0)("PR_FIRMA") = iBSInt(PR_FIRMA_EIN.Value)
            ' The KUERZEL_WE editor feeds the KUERZEL_EURO column, and text values are trimmed
            ' before they are stored.
            dtKASFIT.Rows(0)("KUERZEL_EURO") = iBSStr(KUERZEL_WE.Value).Trim()
            dtKASFIT.Rows(0)("KOMMENTAR") = iBSStr(KOMMENTAR.Value).Trim()
            Kürzel_WE = iBSStr(KUERZEL_WE.Value).Trim()
            dtKASFIT.Rows(0)("BAUAKTE") = iBSStr(H_BAUAKTE.Value).Trim
            ' The form-level company fields are copied from the same editors; because this happens
            ' before daKASFIT.Update, they already hold the entered values if Update raises.
            PR_FIRMA = iBSInt(PR_FIRMA_EIN.Value)
            SD_FIRMA = iBSInt(SD_FIRMA_EIN.Value)
            MA_FIRMA = iBSInt(MA_FIRMA_EIN.Value)
            KT_FIRMA = iBSInt(KT_FIRMA_EIN.Value)
            FA_FIRMA = iBSInt(FA_FIRMA_EIN.Value)
            US_FIRMA = iBSInt(US_FIRMA_EIN.Value)
            EH_FIRMA = iBSInt(EH_FIRMA_EIN.Value)
            ZB_FIRMA = iBSInt(ZB_FIRMA_EIN.Value)
            PA_FIRMA = iBSInt(PA_FIRMA_EIN.Value)
            KA_FIRMA = iBSInt(KA_FIRMA_EIN.Value)
            MA_FIRMA = iBSInt(MA_FIRMA_EIN.Value)
            GE_FIRMA = iBSInt(GE_FIRMA_EIN.Value)
            LO_FIRMA = iBSInt(LO_FIRMA_EIN.Value)
            TL_FIRMA = iBSInt(TL_FIRMA_EIN.Value)
            GW_FIRMA = iBSInt(GW_FIRMA_EIN.Value)
            ST_FIRMA = iBSInt(ST_FIRMA_EIN.Value)
            UV_FIRMA = iBSInt(UV_FIRMA_EIN.Value)
            daKASFIT.Update(dtKASFIT)
        Catch ex As Exception
            Dim MyTrace As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(MyTrace, ex, False)
            Exit Sub
        Finally
        End Try

        ' Reloading after a successful save shows the values as stored, and H_NUMMER then takes
        ' focus, overriding any focus L_ANZ gave to SUEIN.
        L_ANZ()
        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Loads the KASFIT row for H_NUMMER into the editors, colours them, records ProjektFirma and
    ''' Bauakte_ORG, selects the matching FAANZ row and places focus.
    ''' </summary>
    Sub L_ANZ()

        Dim cmdKASFIT As Odbc.OdbcCommand

        cmdKASFIT = New Odbc.OdbcCommand
        Try
            cmdKASFIT.Connection = cnnPGMKAIBS
            cmdKASFIT.CommandText = "SELECT * FROM KASFIT WHERE FIRMA = ?"
            cmdKASFIT.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(H_NUMMER.Value)
            cmdKASFIT.CommandType = CommandType.Text
            daKASFIT.SelectCommand = cmdKASFIT
            dtKASFIT = New DataTable
            daKASFIT.Fill(dtKASFIT)

            ' An empty result for that company number leads to L_ANL_NEU before the editors are
            ' filled from row 0.
            If dtKASFIT.Rows.Count = 0 Then
                L_ANL_NEU()
            End If

        Catch ex As Exception
            Dim MyTrace As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(MyTrace, ex, False)
        Finally
            cmdKASFIT.Dispose()
        End Try

        ' H_NUMMER and PR_FIRMA_EIN get the FARBE_WIF pair, and all other editors get the
        ' FARBE_ANZ pair; every value is read from row 0 and trimmed as text.
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
        H_NUMMER.Value = iBSStr(dtKASFIT.Rows(0)("FIRMA")).Trim()
        FA_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        FA_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        FA_FIRMA_EIN.Value = iBSStr(dtKASFIT.Rows(0)("FA_FIRMA")).Trim()
        ST_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        ST_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        ST_FIRMA_EIN.Value = iBSStr(dtKASFIT.Rows(0)("ST_FIRMA")).Trim()
        PA_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        PA_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        PA_FIRMA_EIN.Value = iBSStr(dtKASFIT.Rows(0)("PA_FIRMA")).Trim()
        KA_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        KA_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        KA_FIRMA_EIN.Value = iBSStr(dtKASFIT.Rows(0)("KA_FIRMA")).Trim()
        KT_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        KT_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        KT_FIRMA_EIN.Value = iBSStr(dtKASFIT.Rows(0)("KT_FIRMA")).Trim()
        MA_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        MA_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        MA_FIRMA_EIN.Value = iBSStr(dtKASFIT.Rows(0)("MA_FIRMA")).Trim()
        GE_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        GE_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        GE_FIRMA_EIN.Value = iBSStr(dtKASFIT.Rows(0)("GE_FIRMA")).Trim()
        LO_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        LO_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        LO_FIRMA_EIN.Value = iBSStr(dtKASFIT.Rows(0)("LO_FIRMA")).Trim()
        TL_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        TL_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        TL_FIRMA_EIN.Value = iBSStr(dtKASFIT.Rows(0)("TL_FIRMA")).Trim()
        EH_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        EH_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        EH_FIRMA_EIN.Value = iBSStr(dtKASFIT.Rows(0)("EH_FIRMA")).Trim()
        ZB_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        ZB_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        ZB_FIRMA_EIN.Value = iBSStr(dtKASFIT.Rows(0)("ZB_FIRMA")).Trim()
        US_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        US_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        US_FIRMA_EIN.Value = iBSStr(dtKASFIT.Rows(0)("US_FIRMA")).Trim()
        SD_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        SD_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        SD_FIRMA_EIN.Value = iBSStr(dtKASFIT.Rows(0)("SD_FIRMA")).Trim()
        GW_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        GW_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        GW_FIRMA_EIN.Value = iBSStr(dtKASFIT.Rows(0)("GW_FIRMA")).Trim()
        UV_FIRMA_EIN.Appearance.ForeColor = FARBE_ANZ_V
        UV_FIRMA_EIN.Appearance.BackColor = FARBE_ANZ_H
        UV_FIRMA_EIN.Value = iBSStr(dtKASFIT.Rows(0)("UV_FIRMA")).Trim()

        PR_FIRMA_EIN.Appearance.ForeColor = FARBE_WIF_V
        PR_FIRMA_EIN.Appearance.BackColor = FARBE_WIF_H
        PR_FIRMA_EIN.Value = iBSStr(dtKASFIT.Rows(0)("PR_FIRMA")).Trim()
        ' ProjektFirma is taken from the editor just filled, so it follows the stored PR_FIRMA
        ' value of this record.
        ProjektFirma = iBSInt(PR_FIRMA_EIN.Value)

        KUERZEL_WE.Appearance.ForeColor = FARBE_ANZ_V
        KUERZEL_WE.Appearance.BackColor = FARBE_ANZ_H
        KUERZEL_WE.Value = iBSStr(dtKASFIT.Rows(0)("KUERZEL_EURO")).Trim()

        KOMMENTAR.Appearance.ForeColor = FARBE_ANZ_V
        KOMMENTAR.Appearance.BackColor = FARBE_ANZ_H
        KOMMENTAR.Value = iBSStr(dtKASFIT.Rows(0)("KOMMENTAR")).Trim

        H_BAUAKTE.Appearance.ForeColor = FARBE_ANZ_V
        H_BAUAKTE.Appearance.BackColor = FARBE_ANZ_H
        H_BAUAKTE.Value = iBSStr(dtKASFIT.Rows(0)("BAUAKTE")).Trim
        ' Bauakte_ORG keeps the loaded value apart from H_BAUAKTE, which the user can edit
        ' afterwards.
        Bauakte_ORG = iBSStr(dtKASFIT.Rows(0)("BAUAKTE")).Trim

        ' Rows are compared as integers, so an FNR of 12 matches an H_NUMMER text of "12"; a
        ' matching row is activated and selected, and every other row is cleared.
        For Each GRD As Infragistics.Win.UltraWinGrid.UltraGridRow In FAANZ.Rows
            If iBSInt(GRD.Cells("FNR").Value) = iBSInt(H_NUMMER.Value) Then
                GRD.Activated = True
                GRD.Selected = True
            Else
                GRD.Activated = False
                GRD.Selected = False
            End If
        Next

        ' And evaluates both sides; with SUEIN holding "Mei" and SUEIN_AKTIV True, the caret lands
        ' at position 3 after the text, otherwise H_NUMMER gets focus.
        If SUEIN.Value <> "" And SUEIN_AKTIV = True Then
            SUEIN.Focus()
            SUEIN.SelectionStart = SUEIN.TextLength
        Else
            H_NUMMER.Focus()
        End If

    End Sub

End Class
