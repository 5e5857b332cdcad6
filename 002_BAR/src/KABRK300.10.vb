' Shows names and descriptions read over ODBC and drives the number and customer entry fields of
' the form. L_LESE_ID, L_LESE_PR and L_LESE_KT each run one parameterized SELECT into a fresh
' form-level DataTable and copy the first row into a label, a ByRef string or the G_OZ fields.
' Entry in H_RNR runs at level 1: Return or Tab passes the number to L_ANZ_RK, then moves focus to
' KD or restores ORGRNR. KD runs at level 2, shows the FIANZ grid and filters dvFIPERS through
' SUCHEN as the user types. The shared values ebene, DollarStatus and ASKText link these handlers
' to L_SCHALTEN, ASK and the other screen logic.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports GL.GLModule
Imports GL.UFModule
Imports Infragistics.Win.UltraWinEditors

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Returns NAME1 of the GLADRES row whose IDENT matches through _name1. If there is no row, or
    ''' the query throws (the error is reported through GL.Fehlermeldung), _name1 stays empty.
    ''' </summary>
    Private Sub L_LESE_ID(ByVal _ident As Integer, ByRef _name1 As String)

        ' Cleared first so that every early exit hands back an empty name instead of the caller's
        ' old value.
        _name1 = ""

        Dim cmdDB As New OdbcCommand

        Try
            'lesen der Daten
            With cmdDB
                .Parameters.Clear()
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"

                .Parameters.Add("IDENT", OdbcType.Int).Value = _ident
                .CommandType = CommandType.Text

                daGLADRES.SelectCommand = cmdDB

                ' A new table on each call keeps Fill from adding rows to those of an earlier
                ' lookup.
                dtGLADRES = New DataTable
                daGLADRES.Fill(dtGLADRES)

                ' Leaving from inside the Try still runs the Finally, so the command is disposed
                ' on this path too.
                If dtGLADRES.Rows.Count = 0 Then Exit Sub
            End With

        Catch ex As Exception
            Dim objST As New System.Diagnostics.StackTrace
            Dim objFM As New GL.Fehlermeldung(objST, ex, False, "")
            Exit Sub
        Finally
            cmdDB.Dispose()
        End Try

        ' Reached only when at least one row came back, and only the first row is used.
        _name1 = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim()

    End Sub

    ''' <summary>
    ''' Shows the project description in A_PROJEKT and loads the G_OZ field lengths of project _pnr
    ''' for firm PR_FIRMA. An empty number hides the label. A missing project shows a notice
    ''' instead.
    ''' </summary>
    Private Sub L_LESE_PR(ByVal _pnr As String)

        'wenn Projektnummer gleich "" ist, Bezeichnung ausblenden und raus
        If _pnr = "" Then
            A_PROJEKT.Visible = False
            Exit Sub
        End If

        Dim cmdDB As New OdbcCommand

        cmdDB.Parameters.Clear()

        Try
            'lesen der Projektnummer
            With cmdDB
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("NUMMER", OdbcType.Char).Value = _pnr
                .CommandType = CommandType.Text

                daKABPRO.SelectCommand = cmdDB

                dtKABPRO = New DataTable
                daKABPRO.Fill(dtKABPRO)
                If dtKABPRO.Rows.Count = 0 Then
                    A_PROJEKT.Value = "Projekt ist 'nicht' mehr vorhanden!"
                    A_PROJEKT.Visible = True
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            Dim objST As New System.Diagnostics.StackTrace
            Dim objFM As New GL.Fehlermeldung(objST, ex, False, "")
            Exit Sub
        Finally
            cmdDB.Dispose()
        End Try

        ' Joins the filled description parts with " · ". For example "Neubau", "Halle 3", "" gives
        ' "Neubau · Halle 3". KUBEZ3 is ignored whenever KUBEZ2 is empty.
        If iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim() = "" Then
            A_PROJEKT.Value = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim()
        Else
            If iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim() = "" Then
                A_PROJEKT.Value = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim() & " · " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim()
            Else
                A_PROJEKT.Value = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim() & " · " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim() & " · " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim()
            End If
        End If

        A_PROJEKT.Visible = True

        ' Set only when the project was found. On an empty number, a missing project or a query
        ' error, the G_OZ values keep those of the previous lookup.
        G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
        G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
        G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
        G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
        G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
        G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
        G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

    End Sub

    ''' <summary>
    ''' Shows the description of catalog _knr of type "M" for firm KT_FIRMA in A_KATALOG, with the
    ''' same empty and not-found handling as L_LESE_PR.
    ''' </summary>
    Private Sub L_LESE_KT(ByVal _knr As String)

        'wenn Katalognummer gleich "" ist, Bezeichnung ausblenden und raus
        If _knr = "" Then
            A_KATALOG.Visible = False
            Exit Sub
        End If

        Dim cmdDB As New OdbcCommand

        cmdDB.Parameters.Clear()

        Try

            'lesen der Katalognummer
            With cmdDB
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"

                .Parameters.Add("FIRMA", OdbcType.Int).Value = KT_FIRMA
                .Parameters.Add("TYP", OdbcType.Char).Value = "M"
                .Parameters.Add("NUMMER", OdbcType.Char).Value = _knr
                .CommandType = CommandType.Text

                daKASKAT.SelectCommand = cmdDB
                dtKASKAT = New DataTable
                daKASKAT.Fill(dtKASKAT)


                If dtKASKAT.Rows.Count = 0 Then
                    A_KATALOG.Text = "Der Katalog ist 'nicht' mehr vorhanden!"
                    A_KATALOG.Visible = True
                    Exit Sub
                End If

            End With
        Catch ex As Exception
            Dim objST As New System.Diagnostics.StackTrace
            Dim objFM As New GL.Fehlermeldung(objST, ex, False, "")
            Exit Sub
        Finally
            cmdDB.Dispose()
        End Try


        ' Any exception while reading or showing BEZ hides the label and shows a message. The
        ' message points to normalizing the catalog dates.
        Try
            A_KATALOG.Text = iBSStr(dtKASKAT.Rows(0).Item("BEZ")).Trim()
            A_KATALOG.Visible = True
        Catch ex As Exception
            'Katalogbezeichnung konnte nicht angezeigt werden!
            A_KATALOG.Visible = False
            ' The message is built entry by entry. The T keys carry the text lines and B0 carries
            ' the only button caption. Every unused key is set empty so no old content from
            ' ASKText remains.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Anzeigen der Katalogbezeichnung!")
            PutItemID(ASKText, "T1", "Eventuell müssen die Kataloge (Datum) normiert werden!")
            PutItemID(ASKText, "T2", "-->Stammdaten-->015 Kataloge-->Funktion 'Datum normieren'")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
        End Try


    End Sub


    ''' <summary>
    ''' Ignored while ebene is above 2. Otherwise it sets level 1, switches the screen through
    ''' L_SCHALTEN and highlights the field. The status text depends on DD_TYP: for "R" it shows
    ''' BKR_STD when one is set.
    ''' </summary>
    Private Sub H_RNR_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H_RNR.Enter

        If ebene > 2 Then Exit Sub
        DollarStatus = 0
        ebene = 1
        L_SCHALTEN()

        H_RNR.Appearance.ForeColor = FARBE_AKT_V
        H_RNR.Appearance.BackColor = FARBE_AKT_H

        If DD_TYP.Value = "R" Then
            If BKR_STD = "" Then
                iBS_SetStatusText("Rechnungsnummer")
                Refresh()
            Else
                iBS_SetStatusText("Der Standardbelegkreis ist '" & BKR_STD & "'")
                Refresh()
            End If
        Else
            If DD_TYP.Value = "A" Then
                iBS_SetStatusText("Angebotsnummer")
                Refresh()
            Else
                iBS_SetStatusText("Nummer")
                Refresh()
            End If
        End If

    End Sub


    ''' <summary>
    ''' Only Return or Tab confirm the number. Up and Down click F5 or F6 once, and PageUp and
    ''' PageDown click them six times (0 To 5). Any other key just leaves the handler without
    ''' marking it handled.
    ''' </summary>
    Private Sub H_RNR_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_RNR.KeyDown

        If e.KeyValue = Keys.Return Or e.KeyValue = Keys.Tab Then
            'Rechnungsnummer ist eingegeben worden.
        Else
            Select Case e.KeyValue
                Case Keys.Up
                    F5.PerformClick()
                    e.Handled = True
                Case Keys.PageUp
                    For EP As Integer = 0 To 5
                        F5.PerformClick()
                    Next EP
                    e.Handled = True
                Case Keys.Down
                    F6.PerformClick()
                    e.Handled = True
                Case Keys.PageDown
                    For EP As Integer = 0 To 5
                        F6.PerformClick()
                    Next EP
                    e.Handled = True
            End Select
            Exit Sub
        End If

        ' An empty number only raises the message. No lookup runs and focus stays in the field.
        If H_RNR.Value = "" Then
            'Meldung ausgeben
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Nummer eingegeben!")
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
            PutItemID(ASKText, "BI", "E")
            DollarStatus = 0
            ASK()
        Else

            H_RNR.Appearance.ForeColor = FARBE_WIF_V
            H_RNR.Appearance.BackColor = FARBE_WIF_H
            iBS_SetStatusText("")
            Refresh()

            ' L_ANZ_RK signals through DollarStatus: a negative value puts back the number held in
            ' ORGRNR, otherwise focus moves on to KD, which raises KD_Enter.
            L_ANZ_RK(H_RNR.Value)

            If DollarStatus < 0 Then
                H_RNR.Value = ORGRNR
            Else
                KD.Focus()
            End If

        End If

    End Sub

    Private Sub H_RNR_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles H_RNR.Leave
    End Sub

    ''' <summary>
    ''' Filters dvFIPERS as the user types. "#12" searches "12" with B_STERN True, plain "12" with
    ''' False, and a lone "#" does nothing. An empty field searches "" with False and leaves
    ''' AG_NAME1 untouched.
    ''' </summary>
    Private Sub KD_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KD.TextChanged

        Dim _lookup As String
        Dim laenge As Integer
        Dim B_STERN As Boolean

        _lookup = iBSStr(KD.Value).Trim()

        ' The initial True is always overwritten by one of the two branches below.
        B_STERN = True

        If _lookup = "" Then
            SUCHEN(dvFIPERS, "", False)
            Exit Sub
        Else
            If _lookup.Substring(0, 1) = "#" Then
                laenge = _lookup.Length
                If laenge = 1 Then Exit Sub
                B_STERN = True
                _lookup = _lookup.Substring(1, laenge - 1)
            Else
                B_STERN = False
            End If
            SUCHEN(dvFIPERS, _lookup, B_STERN)

            'Namen löschen
            AG_NAME1.Value = ""

        End If

    End Sub

    ''' <summary>
    ''' Ignored above level 2. Level 1 moves to 2 and switches the screen. With fipers_anz at 0 it
    ''' stops after setting AKT_FELD and the level, so the grid is not shown.
    ''' </summary>
    Private Sub KD_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KD.Enter

        If ebene > 2 Then Exit Sub


        AKT_FELD = "KD"

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        If fipers_anz = 0 Then Exit Sub

        MAANZ.Hide()
        OZANZ.Hide()
        ZEANZ.Hide()

        SUEIN.Enabled = True
        B_SUCH.Enabled = True

        KD.Appearance.ForeColor = FARBE_AKT_V
        KD.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kundennummer der FiBu. Geben Sie hier einen Suchbegriff ein und blättern dann mit den Pfeiltasten weiter. Auslösen mit 'Enter' übernimmt dann den gewählten Satz.")

        Refresh()

        ' Only the customer grid FIANZ is left visible among these lists.
        RKANZ.Hide()
        MWANZ.Hide()
        ZBANZ.Hide()
        PRANZ.Hide()
        KTANZ.Hide()
        KSANZ.Hide()
        MBANZ.Hide()
        FSANZ.Hide()
        GWANZ.Hide()


        FIANZ.Visible = True
        ' Fills the width to the right of the splitter in SPLITTER_OVT.
        FIANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance

        L_GRID_EA()

        ' The search is cleared first so the current customer can be found among all rows.
        SUCHEN(dvFIPERS, "", False)


        ' Compares KNR and KD as text and activates the first match. A non-numeric or zero KD
        ' skips this step.
        If iBSInt(KD.Value) > 0 Then
            Dim p_row As UltraGridRow
            For Each p_row In FIANZ.Rows
                If p_row.Cells("KNR").Value.ToString() = KD.Value.ToString() Then
                    p_row.Activated = True
                    Exit For
                End If
            Next
        End If

        ' Set only when the full entry path ran, not after any of the early exits above.
        B_KD_MERKER = True

    End Sub

End Class
