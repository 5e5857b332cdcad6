' Loads debtor personal accounts (FIPERS rows with KTOA "D" for the current AppVar.FIRMA) into the
' FIANZ grid and lets the user pick one with the keyboard or the mouse. L_HOLE_FI either loads
' every such account or, when B_KD_MERKER is set and SUEIN holds text, only the accounts of
' addresses whose NAME1 matches that text. It then adds display columns and binds the table to the
' grid through dvFIPERS. The key and click handlers read the grid's active row, refuse accounts
' with a booking block, copy the account number and ZB into KD and ZB, and call L_LESE_AD with the
' address ident before moving focus to AG_NAME1. Both handlers do nothing while StartMerker is
' set.
Imports GL

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "iBS-Code  08.09.2023 13:48:37"

#Region "Rechnungsersteller initialisieren"
    Private Sub L_HOLE_FI()

        ' The grid is unbound and hidden first, so any early exit (no address found, no accounts,
        ' query error) leaves it empty and invisible rather than showing a stale list.
        FIANZ.DataSource = Nothing
        FIANZ.Visible = False

        ' Search mode needs both the flag and a non-empty search text; otherwise the Else branch
        ' loads all debtor accounts of the firm.
        If B_KD_MERKER And SUEIN.Value <> "" Then
            Dim selGLADRES_ As New Odbc.OdbcCommand
            selGLADRES_.Parameters.Clear()

            Try
                'Lesen Adressdaten
                selGLADRES_.Connection = cnnPGMDBIBS
                selGLADRES_.CommandText = "SELECT * FROM GLADRES WHERE LOWER(NAME1) LIKE ? ORDER BY NAME1 ASC"
                ' The search text is wrapped in % on both sides, so a text such as "berg" matches
                ' any NAME1 containing it anywhere, like "Bergmann" or "Goldberg".
                selGLADRES_.Parameters.Add("NAME1", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                selGLADRES_.CommandType = CommandType.Text
                'Datenadapter initialisieren
                daGLADRES.SelectCommand = selGLADRES_
                dtGLADRES = New DataTable
                dtGLADRES.Clear()
                daGLADRES.Fill(dtGLADRES)

                ' With no matching address, ASK shows a one-button message (text T0, button B0,
                ' icon BI) and the grid stays hidden.
                If dtGLADRES.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Adresse mit dem Suchbegriff '" & SUEIN.Value & "' gefunden!")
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
                    Exit Sub
                End If

                Try
                    Dim selFIPERS_ As New Odbc.OdbcCommand
                    selFIPERS_.Parameters.Clear()

                    ' One table collects the accounts of every matched address, because each Fill
                    ' in the loop appends rows: three addresses with two debtor accounts each give
                    ' six rows.
                    dtFIPERS = New DataTable
                    dtFIPERS.Clear()

                    For I As Integer = 0 To dtGLADRES.Rows.Count - 1
                        selFIPERS_ = New Odbc.OdbcCommand
                        Try

                            'Lesen alle Personenkontenköpfe
                            selFIPERS_.Connection = cnnPGMDBIBS
                            selFIPERS_.CommandText = "SELECT * FROM FIPERS WHERE IDENT_ADRESSE = ? AND KTOA = ? AND FIRMA = ?"
                            selFIPERS_.Parameters.Add("IDENT_ADRESSE", Odbc.OdbcType.Int).Value = iBSInt(dtGLADRES.Rows(I).Item("IDENT"))
                            selFIPERS_.Parameters.Add("KTOA", Odbc.OdbcType.Char).Value = "D"
                            selFIPERS_.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                            selFIPERS_.CommandType = CommandType.Text
                            'Datenadapter initialisieren
                            daFIPERS.SelectCommand = selFIPERS_
                            daFIPERS.Fill(dtFIPERS)

                            If dtFIPERS.Rows.Count = 0 Then

                            End If
                        Catch ex As Exception
                            Dim ST_ As New StackTrace
                            Dim FM_ As New Fehlermeldung(ST_, ex, False, "")
                            ' A failure on any address aborts the whole load after Fehlermeldung
                            ' reports it; rows already filled stay in dtFIPERS but are never bound
                            ' to the grid.
                            Exit Sub
                        Finally
                            If selFIPERS_ IsNot Nothing Then selFIPERS_.Dispose()
                        End Try
                    Next I
                Catch ex As Exception
                    Dim ST_ As New StackTrace
                    Dim FM_ As New Fehlermeldung(ST_, ex, False, "")

                    Exit Sub
                Finally
                End Try
            Catch ex As Exception
                Dim ST_ As New StackTrace
                Dim FM_ As New Fehlermeldung(ST_, ex, False, "")
                Exit Sub
            Finally
                If selGLADRES_ IsNot Nothing Then selGLADRES_.Dispose()
            End Try
        Else
            ' Default mode reads every debtor account of the current firm, with no address filter.
            Dim selFIPERS_ As New Odbc.OdbcCommand
            selFIPERS_.Parameters.Clear()

            Try
                'Lesen alle Personenkontenköpfe
                selFIPERS_.Connection = cnnPGMDBIBS
                selFIPERS_.CommandText = "SELECT * FROM FIPERS WHERE KTOA = ? AND FIRMA = ?"
                selFIPERS_.Parameters.Add("KTOA", Odbc.OdbcType.Char).Value = "D"
                selFIPERS_.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                selFIPERS_.CommandType = CommandType.Text
                'Datenadapter initialisieren
                daFIPERS.SelectCommand = selFIPERS_

                dtFIPERS = New DataTable
                dtFIPERS.Clear()

                daFIPERS.Fill(dtFIPERS)

                ' With zero rows, fipers_anz is set to 0 and the grid stays hidden. The search
                ' branch has no such exit and goes on to show an empty grid.
                If dtFIPERS.Rows.Count = 0 Then
                    fipers_anz = 0
                    Exit Sub
                End If
            Catch ex As Exception
                Dim ST_ As New StackTrace
                Dim FM_ As New Fehlermeldung(ST_, ex, False, "")
                Exit Sub
            Finally
                If selFIPERS_ IsNot Nothing Then selFIPERS_.Dispose()
            End Try
        End If
        fipers_anz = dtFIPERS.Rows.Count

        ' The display columns are added after loading because Fill only creates the FIPERS
        ' columns. All nine are strings, so integer values such as KTO are stored in their text
        ' form.
        dtFIPERS.Columns.Add("KNR", System.Type.GetType("System.String"))
        dtFIPERS.Columns.Add("BEZ", System.Type.GetType("System.String"))
        dtFIPERS.Columns.Add("INR", System.Type.GetType("System.String"))
        dtFIPERS.Columns.Add("BSP", System.Type.GetType("System.String"))
        dtFIPERS.Columns.Add("ZB_", System.Type.GetType("System.String"))
        dtFIPERS.Columns.Add("ALL", System.Type.GetType("System.String"))
        dtFIPERS.Columns.Add("MAI", System.Type.GetType("System.String"))
        dtFIPERS.Columns.Add("NA2", System.Type.GetType("System.String"))
        dtFIPERS.Columns.Add("ORT", System.Type.GetType("System.String"))

        ' The progress bar is sized to the row count and UPB advances once per row; the Finally
        ' turns it off even on error.
        L_PB_ANZ("EIN", dtFIPERS.Rows.Count)
        Dim KZ_Name As String = ""
        Try
            For i As Integer = 0 To dtFIPERS.Rows.Count - 1
                UPB.PerformStep()

                With dtFIPERS.Rows(i)
                    .Item("KNR") = iBSInt(dtFIPERS.Rows(i).Item("KTO"))
                    .Item("INR") = iBSInt(dtFIPERS.Rows(i).Item("IDENT_ADRESSE"))
                    ' KZ_Name is passed in and then read back as BEZ, so the name shown comes from
                    ' what L_LESE_ID leaves in that variable.
                    L_LESE_ID(iBSInt(dtFIPERS.Rows(i).Item("IDENT_ADRESSE")), KZ_Name)

                    .Item("BEZ") = KZ_Name
                    ' Either block code "R" or "A" marks the row with BSP = "X"; both selection
                    ' handlers refuse rows that carry this flag.
                    If iBSStr(dtFIPERS.Rows(i).Item("KZ_BU_SPERRE")).Trim = "R" Or iBSStr(dtFIPERS.Rows(i).Item("KZ_BU_SPERRE")).Trim = "A" Then
                        .Item("BSP") = "X"
                    Else
                        .Item("BSP") = ""
                    End If
                    .Item("ZB_") = iBSInt(dtFIPERS.Rows(i).Item("ZB"))
                    ' ALL joins number and name with no separator, so KNR "10001" and BEZ "Meyer"
                    ' give "10001Meyer", one column that contains both.
                    .Item("ALL") = .Item("KNR") & .Item("BEZ")
                    .Item("MAI") = iBSStr(dtFIPERS.Rows(i).Item("FAKT_E_MAIL")).Trim
                    Try
                        ' L_LESE_ID above has just loaded this account's address into dtGLADRES,
                        ' so its first row gives NAME2 and ORT. If that table has no rows, the
                        ' catch leaves both blank instead of aborting the loop.
                        .Item("NA2") = iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim
                        .Item("ORT") = iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
                    Catch ex As Exception
                        .Item("NA2") = ""
                        .Item("ORT") = ""
                    End Try
                End With
            Next i
            ' The grid is bound to a DataView with an empty filter, so all rows show. The Enter
            ' handler later passes this same view to SUCHEN.
            dvFIPERS = New DataView(dtFIPERS)
            dvFIPERS.RowFilter = ""
            FIANZ.DataSource = dvFIPERS
            FIANZ.Visible = True
            ' The grid's width is the splitter width minus the splitter distance, so a splitter
            ' 900 wide with distance 300 gives a grid 600 wide.
            FIANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
            ' Only a full, unfiltered load is kept in dtFIPERS_RETT. It refers to the same
            ' DataTable object, not a copy; the next load assigns a new table to dtFIPERS and
            ' leaves this one in place.
            If SUEIN.Value = "" And B_KD_MERKER = False Then
                dtFIPERS_RETT = dtFIPERS
            End If
        Catch ex As Exception
            Dim ST_ As New StackTrace
            Dim FM_ As New Fehlermeldung(ST_, ex, False, "")
        Finally
            L_PB_ANZ("AUS", 0)
        End Try
    End Sub

#End Region
#Region "Controls"
#Region "Vorgang"
    ''' <summary>
    ''' Arrow, page, Home and End keys are mapped to grid row and cell actions. Setting Handled
    ''' stops the control's default handling of these keys.
    ''' </summary>
    Private Sub FIANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FIANZ.KeyDown
        If StartMerker Then Exit Sub
        Select Case e.KeyValue
            Case Keys.Down
                FIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, False, False)
                e.Handled = True
            Case Keys.Up
                FIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow, False, False)
                e.Handled = True
            Case Keys.Right
                FIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
            Case Keys.Left
                FIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
            Case Keys.PageDown
                FIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case Keys.PageUp
                FIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            Case Keys.Home
                FIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInBand, False, False)
                e.Handled = True
            Case Keys.End
                FIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowInBand, False, False)
                e.Handled = True
            Case Keys.Enter
                Try
                    ' Enter acts only when KD already holds a value; with KD empty it just moves
                    ' focus to AG_NAME1.
                    If KD.Value = "" Then

                    Else
                        ' Reading ActiveRow fails when no row is active. The catch then clears KD,
                        ' refocuses it and exits, the same outcome as for a blocked account.
                        Try
                            If iBSStr(FIANZ.ActiveRow.Cells("BSP").Value).Trim = "X" Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "In diesem Personenkonto ist die Buchungssperre ['R'/'A'] gesetzt!")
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
                                KD.Value = ""
                                KD.Focus()
                                Exit Sub
                            End If
                        Catch ex As Exception
                            KD.Value = ""
                            KD.Focus()
                            Exit Sub
                        Finally
                        End Try

                        ' KD takes the trimmed KNR text, so " 10001" becomes "10001". The loop
                        ' below compares this value with each row's KNR.
                        KD.Value = iBSStr(FIANZ.ActiveRow.Cells("KNR").Value).Trim
                        ZB.Value = iBSInt(FIANZ.ActiveRow.Cells("ZB_").Value)
                        SUCHEN(dvFIPERS, "", False)

                        L_LESE_AD(iBSInt(FIANZ.ActiveRow.Cells("INR").Value))

                        ' The first row whose KNR equals KD is activated, selected and scrolled
                        ' into view. Rows before it are deactivated and deselected, and rows after
                        ' it are left as they are.
                        For Each fa_row As Infragistics.Win.UltraWinGrid.UltraGridRow In FIANZ.Rows

                            If iBSStr(fa_row.Cells("KNR").Value) = iBSStr(KD.Value).Trim Then
                                fa_row.Activated = True
                                fa_row.Selected = True
                                FIANZ.ActiveRowScrollRegion.ScrollRowIntoView(FIANZ.ActiveRow)
                                Exit For
                            Else
                                fa_row.Activated = False
                                fa_row.Selected = False
                            End If

                        Next
                    End If
                Catch ex As Exception
                End Try

                ' Any error in the Enter branch is swallowed, and focus still moves to AG_NAME1.
                AG_NAME1.Focus()
                e.Handled = True
        End Select
    End Sub


    ''' <summary>
    ''' Mouse selection works only in address-search mode and only with an active row. Unlike Enter,
    ''' it clears SUEIN first, does not need KD to hold a value, and leaves KD unchanged when the
    ''' account is blocked.
    ''' </summary>
    Private Sub FIANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles FIANZ.ClickCell
        If StartMerker Then Exit Sub

        If B_KD_MERKER = False Then Exit Sub
        If FIANZ.ActiveRow Is Nothing Then Exit Sub
        SUEIN.Value = ""
        If iBSStr(FIANZ.ActiveRow.Cells("BSP").Value).Trim = "X" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "In diesem Personenkonto ist die Buchungssperre ['R'/'A'] gesetzt!")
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
            Exit Sub
        End If

        ' This takes the loaded KTO column, converted by iBSInt, rather than the KNR display text
        ' that the Enter path uses.
        KD.Value = iBSInt(FIANZ.ActiveRow.Cells("KTO").Value)
        ZB.Value = iBSInt(FIANZ.ActiveRow.Cells("ZB_").Value)
        L_LESE_AD(iBSInt(FIANZ.ActiveRow.Cells("INR").Value))
        AG_NAME1.Focus()
    End Sub

#End Region
#End Region

#End Region

End Class
