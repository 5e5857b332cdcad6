' Loads the sub-items of one position into the TLEKT grid and renumbers a single sub-item.
' L_TLEKT_ANZ stores the position key, switches the visible panels and reinitialises the grid. It
' then reads the matching KABTL rows ordered by NR and copies them into the grid row by row.
' L_TLEKT_UM rejects a new number that already exists under position LEPO. Otherwise it changes NR
' in KABTL from tlekt_tnr_akt to tlekt_tnr_neu, then changes TL in KABEKT the same way, reporting
' failure through DollarStatus. Both share the connection cnnPGMKAIBS, the adapter daKABTL with
' table dtKABTL, and the keys PR_FIRMA and PROJEKT_NR.
Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_TLEKT_ANZ(ByRef _oz As String)

        ' The position key is kept in POSITION_REF before anything else, so it is set even if the
        ' query below fails or returns nothing.
        POSITION_REF = _oz

        TLEKT.Show()
        EKTTL.Show()
        TLEIN.Hide()

        ' The grid is reset before filling, so an empty result leaves it in its initialised state.
        L_TLINI_TLEKT()

        Dim CMDSQL As New Odbc.OdbcCommand

        Try

            With CMDSQL

                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' ODBC binds the ? placeholders by position, not by parameter name, so the Add
                ' calls must follow the placeholder order FIRMA, PROJEKT, OZ.
                .CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
                .CommandType = CommandType.Text

                daKABTL.SelectCommand = CMDSQL

                dtKABTL.Clear()

                ' A fresh DataTable replaces the old one, so Fill builds its columns from this
                ' query instead of reusing an earlier schema.
                dtKABTL = New DataTable

                daKABTL.Fill(dtKABTL)

                ' With no KABTL rows for this position the grid is left as L_TLINI_TLEKT prepared
                ' it.
                If dtKABTL.Rows.Count = 0 Then Exit Sub

                For i = 0 To dtKABTL.Rows.Count - 1

                    ' Results are written by index into rows the grid already holds, so it must
                    ' contain at least as many rows as the query returned.
                    TLEKT.Rows(i).Cells("TNR").Value = iBSStr(dtKABTL.Rows(i).Item("NR")).Trim
                    TLEKT.Rows(i).Cells("SNR").Value = iBSStr(dtKABTL.Rows(i).Item("STAMM")).Trim
                    TLEKT.Rows(i).Cells("BEZ").Value = iBSStr(dtKABTL.Rows(i).Item("BEZ")).Trim
                    TLEKT.Rows(i).Cells("ME_").Value = iBSStr(dtKABTL.Rows(i).Item("ME")).Trim

                    TLEKT.Rows(i).Cells("RAF").Value = iBSStr(dtKABTL.Rows(i).Item("RAF")).Trim
                    TLEKT.Rows(i).Cells("RAL").Value = iBSStr(dtKABTL.Rows(i).Item("RAL")).Trim

                    TLEKT.Rows(i).Cells("FAK").Value = iBSDec(dtKABTL.Rows(i).Item("FAK"))
                    TLEKT.Rows(i).Cells("LEI").Value = iBSDec(dtKABTL.Rows(i).Item("LEI"))
                    TLEKT.Rows(i).Cells("STD").Value = iBSDec(dtKABTL.Rows(i).Item("STD"))
                    TLEKT.Rows(i).Cells("EP_").Value = iBSDec(dtKABTL.Rows(i).Item("KOS"))

                    ' A factor of 0 or 1 blanks the RAF text. For example, FAK = 1 shows FAK 1
                    ' with an empty RAF, while FAK = 2 keeps the stored RAF. RAL follows LEI in
                    ' the same way.
                    If iBSDec(dtKABTL.Rows(i).Item("FAK")) = 0 Or iBSDec(dtKABTL.Rows(i).Item("FAK")) = 1 Then TLEKT.Rows(i).Cells("RAF").Value = ""
                    If iBSDec(dtKABTL.Rows(i).Item("LEI")) = 0 Or iBSDec(dtKABTL.Rows(i).Item("LEI")) = 1 Then TLEKT.Rows(i).Cells("RAL").Value = ""

                Next

            End With

        Catch ex As Exception
            ' The error is reported through Fehlermeldung, and any rows already copied stay in the
            ' grid.
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If CMDSQL IsNot Nothing Then CMDSQL.Dispose()
        End Try

    End Sub

    Private Sub L_TLEKT_UM()

        ' DollarStatus stays 0 when the rename succeeds and is set to -1 when it is rejected or
        ' fails.
        DollarStatus = 0

        Dim CMDSQL As New Odbc.OdbcCommand

        Try

            With CMDSQL

                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' Looks up the target number tlekt_tnr_neu under position LEPO to detect a
                ' duplicate before renaming.
                .CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?  AND NR = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = LEPO
                .Parameters.Add("NR", Odbc.OdbcType.Int).Value = tlekt_tnr_neu
                .CommandType = CommandType.Text

                daKABTL.SelectCommand = CMDSQL

                dtKABTL.Clear()

                dtKABTL = New DataTable

                daKABTL.Fill(dtKABTL)

                If dtKABTL.Rows.Count > 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Teilleistung '" & tlekt_tnr_neu & "' ist schon vorhanden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "I")
                    ' DollarStatus is set to 0 around the ASK dialog and then to -1, so the caller
                    ' sees the rename as rejected.
                    DollarStatus = 0
                    ASK()
                    DollarStatus = -1
                    ' The command is disposed here by hand, because this Try block's Finally is
                    ' empty.
                    CMDSQL.Dispose()
                    Exit Sub
                End If

            End With

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            DollarStatus = -1
            CMDSQL.Dispose()
            Exit Sub
        Finally

        End Try

        ' Reuses the same command object for the update, since the first block only disposes it on
        ' its early exits.
        Try

            With CMDSQL

                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' Both NR parameters share a name, but binding is positional. The first sets the
                ' new number and the last matches the current number tlekt_tnr_akt.
                .CommandText = "UPDATE KABTL SET NR = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
                .Parameters.Add("NR", Odbc.OdbcType.Int).Value = tlekt_tnr_neu
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = LEPO
                .Parameters.Add("NR", Odbc.OdbcType.Int).Value = tlekt_tnr_akt
                .CommandType = CommandType.Text

                daKABTL.SelectCommand = CMDSQL

                dtKABTL.Clear()

                dtKABTL = New DataTable

                ' Fill runs the UPDATE statement; the filled table is not used afterwards.
                daKABTL.Fill(dtKABTL)

            End With

        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Teilleistung '" & tlekt_tnr_akt & "' konnte nicht umbenannt werden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            ' On failure the KABEKT update below is skipped, so neither table is changed.
            Exit Sub
        Finally
            If CMDSQL IsNot Nothing Then CMDSQL.Dispose()
        End Try

        'EKT'en-key/aktion
        Dim CMDSQL2 As New Odbc.OdbcCommand
        ' Runs only after the KABTL renumbering succeeded, so entries in KABEKT keyed by the old
        ' TL follow the new number.
        Try

            With CMDSQL2

                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' The same positional binding applies: the new TL first, the current TL last.
                .CommandText = "UPDATE KABEKT SET TL = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ?"
                .Parameters.Add("NR", Odbc.OdbcType.Int).Value = tlekt_tnr_neu
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = LEPO
                .Parameters.Add("NR", Odbc.OdbcType.Int).Value = tlekt_tnr_akt
                .CommandType = CommandType.Text

                daKABEKT.SelectCommand = CMDSQL2

                dtKABEKT.Clear()
                dtKABEKT = New DataTable

                daKABEKT.Fill(dtKABEKT)

            End With

        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Der EKT '" & tlekt_tnr_akt & "' konnte nicht umbenannt werden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F")
            ' This handler does not set DollarStatus to -1 after ASK, and the KABTL renumbering
            ' made above stays in place.
            DollarStatus = 0
            ASK()
        Finally
            If CMDSQL2 IsNot Nothing Then CMDSQL2.Dispose()
        End Try

    End Sub

End Class
