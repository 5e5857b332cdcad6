' Handles a selection change in the DD_BKR dropdown by clearing dependent input and rebuilding a
' list, styles that dropdown so only its BEZ column shows, and loads two settings rows from table
' KAVOR over ODBC. L_HOLE_VA reads the row for this form and user "ALLE", seeding it with default
' document-type labels when absent, then fills the ART_* fields and their _Rett copies. L_HOLE_TE
' reads the "TEXTE" row into toolbar text boxes and asks the user to confirm a fallback when the
' catalog letter is empty. Both methods share daKAVOR and dtKAVOR, so each call replaces the table
' contents and adapter commands left by the other.
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub DD_BKR_ValueChanged(sender As Object, e As EventArgs) Handles DD_BKR.ValueChanged
        '############################################################
        '
        '   Änderung von DD_BKR
        '
        '############################################################
        If StartMerker = True Then Exit Sub
        ' The old number and search text are cleared so they do not carry over to the new
        ' selection; then the list is rebuilt and focus moves to H_RNR.
        H_RNR.Value = Nothing
        SUEIN.Value = ""
        L_RK_LIST()

        H_RNR.Focus()
    End Sub

    Private Sub DD_BKR_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DD_BKR.InitializeLayout
        ''' <summary>
        ''' Layout formatieren 
        ''' </summary> 
        Try
            'Layout der Grid formatieren             
            Dim band As UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            ' ExtendLastColumn stretches the last visible column to the grid width; with BEZ the
            ' only visible column, BEZ fills the dropdown.
            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
            With DD_BKR.DisplayLayout
                .Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                .Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            End With
            ' Column headers are hidden, so the dropdown shows only the values.
            band.ColHeadersVisible = False
            Dim S As UltraWinGrid.UltraGridColumn
            Dim AnzCol As Integer
            For Each S In band.Columns
                S.Header.Appearance.TextVAlign = VAlign.Middle
                S.Header.Appearance.BackColor = HeaderFarbe
                S.CellAppearance.TextVAlign = VAlign.Middle
                ' The key is lowercased so "BEZ" and "bez" both match; every other column falls to
                ' Case Else and is hidden.
                Select Case S.Key.ToLower
                    Case "bez"
                        S.Header.Caption = "Bezeichnung"
                        S.Width = 400
                        S.CellAppearance.TextHAlign = HAlign.Left
                        S.CellAppearance.ForeColor = FARBE_ANZ_V
                        S.CellAppearance.BackColor = FARBE_ANZ_H

                    Case Else
                        S.Hidden = True
                End Select
            Next
            ' -1 plus 1 gives 0, so BEZ is placed at the first visible position.
            AnzCol = -1
            AnzCol += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = AnzCol

        Catch ex As Exception
            ' Errors are reported through Fehlermeldung and not rethrown, so formatting done
            ' before the failure stays in effect.
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub
    Public Sub L_HOLE_VA()
        Dim OdbCmd As New Odbc.OdbcCommand
        OdbCmd.Parameters.Clear()
        Try
            OdbCmd.Connection = cnnPGMKAIBS
            ' ODBC uses positional ? markers, so the parameters must be added in the same order as
            ' the markers: PROGRAMM first, then BENUTZER.
            OdbCmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            OdbCmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            OdbCmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

            OdbCmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = OdbCmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete commands from the select.
            ' daKAVOR.Update below needs the insert command to write a seeded row.
            Dim builder As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = builder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = builder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = builder.GetDeleteCommand(True)
            Dim DRVOR As String = ""
            ' With no stored row, a DRVOR string is built from key/value defaults and saved, so
            ' later calls read it instead of seeding again. ART_X is not seeded and gets its
            ' fallback below.
            If dtKAVOR.Rows.Count = 0 Then
                Dim dr As DataRow = dtKAVOR.NewRow
                PutItemID(DRVOR, "ART_N", "Rechnung")
                PutItemID(DRVOR, "ART_A", "Abschlagsrechnung")
                PutItemID(DRVOR, "ART_T", "Teilschlussrechnung")
                PutItemID(DRVOR, "ART_S", "Schlussrechnung")
                PutItemID(DRVOR, "ART_G", "Gutschrift")
                PutItemID(DRVOR, "ART_W", "Rechnung")
                PutItemID(DRVOR, "ART_O", "Angebot")
                PutItemID(DRVOR, "ART_K", "Kostenzusammenstellung")
                PutItemID(DRVOR, "ART_B", "Belastungsanzeige")
                PutItemID(DRVOR, "ART_L", "Lieferschein")
                PutItemID(DRVOR, "ANGEBOT", "Angebot")
                PutItemID(DRVOR, "Betrefftext", "F")
                'Ruft man einen bereits erlassenen Auftrag auf, in dem die Textvorgabe "11" 
                'enthalten ist, so ist dort der eingetragene Text verbindlich. 
                'Die Textvorgabe der Firmenstammdaten und der Vorgabe „Z3“ werden nicht als Konstantentext im Auftrag hinterlegt. 

                PutItemID(DRVOR, "Laenge_RNR", "")
                'Maximal-Länge bei Eingabe der Rechnungs-Nr in Maskenfeld


                PutItemID(DRVOR, "TEZEI", "")


                ' The new row gets the same PROGRAMM and BENUTZER values the select filters on, so
                ' the next call finds it.
                dr.Item("DRVOR") = DRVOR
                dr.Item("PROGRAMM") = Me.Name
                dr.Item("BENUTZER") = "ALLE"
                dtKAVOR.Rows.Add(dr)
                daKAVOR.Update(dtKAVOR)
            Else
                ' Only the first matching row is used if several exist.
                DRVOR = dtKAVOR.Rows(0)!DRVOR

            End If

            ART_N = iBSStr(GetItemID(DRVOR, "ART_N")).Trim
            ART_N_Rett = ART_N
            ART_A = iBSStr(GetItemID(DRVOR, "ART_A")).Trim
            ART_A_Rett = ART_A
            ART_T = iBSStr(GetItemID(DRVOR, "ART_T")).Trim
            ART_T_Rett = ART_T
            ART_S = iBSStr(GetItemID(DRVOR, "ART_S")).Trim
            ART_S_Rett = ART_S
            ART_G = iBSStr(GetItemID(DRVOR, "ART_G")).Trim
            ART_G_Rett = ART_G

            ART_W = iBSStr(GetItemID(DRVOR, "ART_W")).Trim
            ART_W_Rett = ART_W
            ART_O = iBSStr(GetItemID(DRVOR, "ART_O")).Trim
            ART_O_Rett = ART_O
            ART_K = iBSStr(GetItemID(DRVOR, "ART_K")).Trim
            ART_B = iBSStr(GetItemID(DRVOR, "ART_B")).Trim
            ART_L = iBSStr(GetItemID(DRVOR, "ART_L")).Trim
            ART_X = iBSStr(GetItemID(DRVOR, "ART_X")).Trim
            ' Any label stored as empty or missing gets its built-in default. For example, an
            ' empty ART_K becomes "Kostenzusammenstellung".
            If ART_N = "" Then ART_N = "Rechnung"
            If ART_A = "" Then ART_A = "Abschlagsrechnung"
            If ART_T = "" Then ART_T = "Teilschlussrechnung"
            If ART_S = "" Then ART_S = "Schlussrechnung"
            If ART_G = "" Then ART_G = "Gutschrift"
            If ART_W = "" Then ART_W = "Rechnung"
            If ART_O = "" Then ART_O = "Angebot"
            If ART_K = "" Then ART_K = "Kostenzusammenstellung"
            If ART_B = "" Then ART_B = "Belastungsanzeige"
            If ART_L = "" Then ART_L = "Lieferschein"
            If ART_X = "" Then ART_X = "Stornorechnung"

            ' The _Rett copies are set again after the fallbacks, so each one ends up equal to its
            ' final, defaulted label rather than the raw stored value assigned above.
            ART_N_Rett = ART_N
            ART_A_Rett = ART_A
            ART_T_Rett = ART_T
            ART_S_Rett = ART_S
            ART_G_Rett = ART_G

            ART_W_Rett = ART_W
            ART_O_Rett = ART_O
            ART_X_Rett = ART_X
            ART_K_Rett = ART_K
            ART_B_Rett = ART_B
            ART_L_Rett = ART_L
            ' ANG_T has no fallback; it stays empty if the ANGEBOT key is missing or blank.
            ANG_T = iBSStr(GetItemID(DRVOR, "ANGEBOT")).Trim
        Catch ex As Exception
            ' On failure the method exits early, and ART_* fields not yet assigned keep their
            ' previous values.
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If OdbCmd IsNot Nothing Then
                OdbCmd.Dispose()
            End If
        End Try


    End Sub

    Private Sub L_HOLE_TE()
        'Konstante Texte lesen
        Dim OdbCmd As New Odbc.OdbcCommand
        OdbCmd.Parameters.Clear()
        Try

            OdbCmd.Connection = cnnPGMKAIBS
            OdbCmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' This select uses the literal program name with user "TEXTE", unlike L_HOLE_VA, which
            ' uses Me.Name with "ALLE".
            OdbCmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABRK300"
            OdbCmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "TEXTE"

            OdbCmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = OdbCmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim builder As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = builder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = builder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = builder.GetDeleteCommand(True)
            Dim DRVOR As String = ""
            ' The seeded defaults cover P13, P14, PF, TEZEI and BA_KAT only. Bearbeitung and
            ' Zusatztext read as empty from a fresh row; Zusatztext then gets its own fallback
            ' below.
            If dtKAVOR.Rows.Count = 0 Then
                Dim dr As DataRow = dtKAVOR.NewRow
                PutItemID(DRVOR, "P13", "Steuerschuldnerschaft des Leistungsempfängers [§13b] UStG.")
                PutItemID(DRVOR, "P14", "Die Rechnung ist lt. Schwarzarbeitsbekämpfungsgesetz in Verbindung mit §14b Abs.1 Satz 5 UStG zwei Jahre lang aufzubewahren.")
                PutItemID(DRVOR, "PF", "Postfach")
                PutItemID(DRVOR, "TEZEI", "#")
                PutItemID(DRVOR, "BA_KAT", "M")
                dr.Item("DRVOR") = DRVOR
                dr.Item("PROGRAMM") = Me.Name
                dr.Item("BENUTZER") = "TEXTE"
                dtKAVOR.Rows.Add(dr)
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = dtKAVOR.Rows(0)!DRVOR
            End If
            ' Each text box takes its trimmed stored value and is coloured with the global header
            ' colour.
            tst_P13.Text = iBSStr(GetItemID(DRVOR, "P13")).Trim
            tst_P13.BackColor = BAR_Global.HeaderFarbe
            tst_P14.Text = iBSStr(GetItemID(DRVOR, "P14")).Trim
            tst_P14.BackColor = BAR_Global.HeaderFarbe
            tst_PF.Text = iBSStr(GetItemID(DRVOR, "PF")).Trim
            tst_PF.BackColor = BAR_Global.HeaderFarbe
            tst_TEZEI.Text = iBSStr(GetItemID(DRVOR, "TEZEI")).Trim
            tst_TEZEI.BackColor = BAR_Global.HeaderFarbe
            tst_Bearbeitung.Text = iBSStr(GetItemID(DRVOR, "Bearbeitung")).Trim
            tst_Bearbeitung.BackColor = BAR_Global.HeaderFarbe
            tst_KAT.Text = iBSStr(GetItemID(DRVOR, "BA_KAT")).Trim
            tst_KAT.BackColor = BAR_Global.HeaderFarbe

            ' PF and TEZEI fall back to their seed values when stored empty; P13, P14 and
            ' Bearbeitung can stay blank.
            If tst_PF.Text = "" Then tst_PF.Text = "Postfach"
            If tst_TEZEI.Text = "" Then tst_TEZEI.Text = "#"
            tst_TEXT_03.Text = iBSStr(GetItemID(DRVOR, "Zusatztext")).Trim
            tst_TEXT_03.BackColor = BAR_Global.HeaderFarbe
            If tst_TEXT_03.Text = "" Then
                tst_TEXT_03.Text = "Zusatztext"
            End If

            ' When the catalog letter is empty, ASKText is rebuilt from scratch with the message
            ' under T0 and "OK" under B0, all other entries blank. DollarStatus is reset to 0
            ' before ASK is called.
            If tst_KAT.Text = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Katalognummer für die Rechnungskopfdaten ist nicht vorhanden und wird auf 'M' gesetzt [-->Konstante Texte]!")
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
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                ' "M" is written only to the text box; the stored KAVOR row is not updated here.
                tst_KAT.Text = "M"
            End If
        Catch ex As Exception
            ' Errors are reported without rethrowing, and the remaining text boxes keep whatever
            ' they held before.
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            OdbCmd.Dispose()
            If OdbCmd IsNot Nothing Then
                OdbCmd.Dispose()
            End If
        End Try


    End Sub

End Class
