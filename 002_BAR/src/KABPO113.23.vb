' Loads a project's position types, project settings and surcharge groups over the ODBC connection
' cnnPGMKAIBS into form-level tables and binds them to grid dropdowns; it also sizes and scales
' the progress bar. L_TEST_PA fills dtKABPOA for PROJEKT_AKT and, when that table is empty, calls
' L_ANL_PA. L_ANL_PA relies on that fill for the table's schema and copies the firm's KASPOA
' template rows into it. L_HOLE_PA reloads the same shared dtKABPOA and daKABPOA for PROJEKT_NR.
' Each loader reports exceptions through Fehlermeldung instead of rethrowing, so callers continue
' with whatever state was reached.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports System.Data.Odbc
Imports Infragistics.Documents.Excel
Imports GL


Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region " Class variables "


#End Region


#Region " Methods "

    ''' <summary>
    ''' Switches the status area between the progress bar and SUEIN. ART "AUS" hides the bar; any
    ''' other value resets the bar, shows it and gives it a maximum counted in chunks of V_MAX
    ''' rather than in single items.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then
            UPB.Hide()
            Me.SUEIN.Show()
        Else
            Me.SUEIN.Hide()
            UPB.Value = 0
            ' The bar takes whatever panel width is left after the fixed-width panels F1 to F8,
            ' F11 and F12.
            UPB.Width = Panel1.Width - F1.Width - F2.Width - F3.Width - F4.Width - F5.Width - F6.Width - F7.Width - F8.Width - F11.Width - F12.Width
            UPB.Show()
            UPB.Show()

            '?/10-1 für 10er Schritt
            If V_MAX < 50 Then
            ElseIf V_MAX < 100 Then
                ' Each band divides by its chunk size, subtracts one and rounds halves away from
                ' zero. For example, 75 gives 7.5 - 1 = 6.5, which rounds to 7, and 300 gives 6 -
                ' 1 = 5. Below 50 the count stays as it is.
                V_MAX = Math.Round((V_MAX / 10) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 500 Then
                V_MAX = Math.Round((V_MAX / 50) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 1000 Then
                V_MAX = Math.Round((V_MAX / 100) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 2000 Then
                V_MAX = Math.Round((V_MAX / 200) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 3000 Then
                V_MAX = Math.Round((V_MAX / 300) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 4000 Then
                V_MAX = Math.Round((V_MAX / 400) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 5000 Then
                V_MAX = Math.Round((V_MAX / 500) - 1, 0, MidpointRounding.AwayFromZero)
            Else
                ' From 5000 upward the chunk size is 1000, so 12000 gives a maximum of 11.
                V_MAX = Math.Round((V_MAX / 1000) - 1, 0, MidpointRounding.AwayFromZero)
            End If

            UPB.Maximum = V_MAX
            ' When UPB_WiN is set, the themed fill is kept. Otherwise the theme is made
            ' transparent so that the colors UPB_FARBE_V and UPB_FARBE_H show.
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If

    End Sub

    ''' <summary>
    ''' Loads the position types for PR_FIRMA and PROJEKT_NR and lists them as text in DD_PAneu. It
    ''' then binds DD_PA to a table that holds every type twice, once keyed by its number and once
    ''' by its short code.
    ''' </summary>
    Public Sub L_HOLE_PA()
        Dim KOMMANDO As New OdbcCommand
        Dim KEY As String
        Dim DV As DataView
        Dim I As Integer
        Try
            KOMMANDO.Connection = cnnPGMKAIBS
            KOMMANDO.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
            KOMMANDO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            KOMMANDO.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            KOMMANDO.CommandType = CommandType.Text

            daKABPOA.SelectCommand = KOMMANDO
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)
            ' KEY is not a database column; it is filled below and becomes DD_PA's value member.
            dtKABPOA.Columns.Add("KEY", GetType(String))

            DD_PAneu.Items.Clear()
            DD_PAneu.ForeColor = Color.Blue
            KEY = ""

            For I = 0 To dtKABPOA.Rows.Count - 1
                ' Entries read "number · name", with the number padded to three digits and the
                ' short code appended in brackets when present. For example, NUMMER 7, name Abc
                ' and KURZ X give "007 · Abc (X)".
                If iBSStr(dtKABPOA.Rows(I).Item("KURZ")).Trim = "" Then KEY = iBSInt(dtKABPOA.Rows(I).Item("NUMMER")).ToString("000") & " · " & iBSStr(dtKABPOA.Rows(I).Item("BEZEICHNUNG")).Trim Else KEY = iBSInt(dtKABPOA.Rows(I).Item("NUMMER")).ToString("000") & " · " & iBSStr(dtKABPOA.Rows(I).Item("BEZEICHNUNG")).Trim & " (" & iBSStr(dtKABPOA.Rows(I).Item("KURZ")).Trim & ")"
                ' NEP takes precedence over NURTEXT, so a row with both flags gets only the NEP
                ' marker.
                If iBSBool(dtKABPOA.Rows(I).Item("NEP")) = True Then KEY = KEY & " (***NEP)" Else If iBSBool(dtKABPOA.Rows(I).Item("NURTEXT")) = True Then KEY = KEY & " (***Textposition)"
                DD_PAneu.Items.Add(KEY)
            Next I

            For Each R As DataRow In dtKABPOA.Rows
                ' The original rows are keyed by their number, so DD_PA can resolve a value given
                ' as a position number.
                R.Item("KEY") = R.Item("NUMMER")
                R.Item("BEZEICHNUNG") = iBSStr(R.Item("BEZEICHNUNG")).Trim
            Next R

            DV = New DataView(dtKABPOA)
            ' DV.Count is read once at the start, and added rows go to the end of the unsorted
            ' view, so the indices still address only original rows. Walking backwards appends the
            ' copies in reverse number order.
            For I = DV.Count - 1 To 0 Step -1
                Dim r1 As DataRowView = DV(I)
                Dim tmprrow As DataRow = dtKABPOA.NewRow
                For Each Column As DataColumn In dtKABPOA.Columns
                    ' Each copy takes its KEY from the trimmed short code and leaves KURZ empty. A
                    ' row without a short code therefore yields a copy keyed by an empty string.
                    If Column.ColumnName = "KURZ" Then
                        tmprrow("KEY") = iBSStr(r1(Column.ColumnName)).Trim
                    ElseIf Column.ColumnName = "KEY" Then
                        'nur Werte übertragen
                    Else
                        tmprrow(Column.ColumnName) = r1(Column.ColumnName)
                    End If
                Next
                dtKABPOA.Rows.Add(tmprrow)
            Next

        Catch ex As Exception
            Dim err As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not KOMMANDO Is Nothing Then KOMMANDO.Dispose()
        End Try
        ' The binding runs even after a failed load. Rows(0) is only activated when the table holds
        ' at least one row.
        DD_PA.DataSource = dtKABPOA
        DD_PA.ValueMember = "KEY"
        DD_PA.DisplayMember = "BEZEICHNUNG"
        If DD_PA.Rows.Count > 0 Then DD_PA.Rows(0).Activated = True
    End Sub

    ''' <summary>
    ''' Reads the position types for PROJEKT_AKT into the shared dtKABPOA. When the project has
    ''' none, it seeds them from the firm's template through L_ANL_PA.
    ''' </summary>
    Private Sub L_TEST_PA()
        Me.iBS_SetStatusText("Lesen der Positionsarten...")
        Me.Refresh()
        Dim KOMMANDO As New OdbcCommand
        KOMMANDO.Parameters.Clear()
        Try
            KOMMANDO.Connection = cnnPGMKAIBS
            KOMMANDO.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER ASC"
            KOMMANDO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            KOMMANDO.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            KOMMANDO.CommandType = CommandType.Text

            daKABPOA.SelectCommand = KOMMANDO
            dtKABPOA = New DataTable
            ' Even when no rows come back, Fill gives dtKABPOA the table's columns, which L_ANL_PA
            ' needs in order to call NewRow.
            daKABPOA.Fill(dtKABPOA)

            If dtKABPOA.Rows.Count = 0 Then
                ' L_ANL_PA runs inside this Try block, so the select command set above is disposed
                ' only after the copying has finished.
                Call L_ANL_PA()
                Exit Sub
            End If

        Catch ex As Exception
            Dim err As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not KOMMANDO Is Nothing Then KOMMANDO.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the KASPOA template rows of PA_FIRMA into dtKABPOA under PR_FIRMA and PROJEKT_AKT and
    ''' writes each one to the database. It depends on dtKABPOA and daKABPOA being in the state
    ''' L_TEST_PA left them.
    ''' </summary>
    Private Sub L_ANL_PA()
        Me.iBS_SetStatusText("Anlegen der Positionsarten...")
        Me.Refresh()
        Dim KOMMANDO As New OdbcCommand
        KOMMANDO.Parameters.Clear()
        Try
            KOMMANDO.Connection = cnnPGMKAIBS
            KOMMANDO.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = ? ORDER BY NUMMER ASC"
            KOMMANDO.Parameters.Add("FIRMA", OdbcType.Int).Value = PA_FIRMA
            KOMMANDO.CommandType = CommandType.Text

            daKASPOA.SelectCommand = KOMMANDO
            dtKASPOA = New DataTable
            dtKASPOA.Clear()
            daKASPOA.Fill(dtKASPOA)

            If dtKASPOA.Rows.Count = 0 Then
                ' With no template rows, the project stays without position types.
                Exit Sub
            End If

            For i As Integer = 0 To dtKASPOA.Rows.Count - 1
                Dim drNeu As DataRow = dtKABPOA.NewRow
                ' Values are assigned as trimmed strings, and the DataRow converts them to each
                ' column's type. A value that does not convert throws an exception and ends the
                ' copying.
                drNeu.Item("FIRMA") = PR_FIRMA
                drNeu.Item("PROJEKT") = PROJEKT_AKT
                drNeu.Item("NUMMER") = iBSStr(dtKASPOA.Rows(i).Item("NUMMER")).Trim
                drNeu.Item("BEZEICHNUNG") = iBSStr(dtKASPOA.Rows(i).Item("BEZEICHNUNG")).Trim
                drNeu.Item("KURZ") = iBSStr(dtKASPOA.Rows(i).Item("KURZ")).Trim
                drNeu.Item("DRUCKBEZ") = iBSStr(dtKASPOA.Rows(i).Item("DRUCKBEZ")).Trim
                drNeu.Item("DRBEZ_MAS") = iBSStr(dtKASPOA.Rows(i).Item("DRBEZ_MAS")).Trim
                drNeu.Item("DRNEP") = iBSStr(dtKASPOA.Rows(i).Item("DRNEP")).Trim
                drNeu.Item("DRNEP") = iBSStr(dtKASPOA.Rows(i).Item("DRNEP")).Trim

                drNeu.Item("NEP") = iBSStr(dtKASPOA.Rows(i).Item("NEP")).Trim
                drNeu.Item("NACHTRAG") = iBSStr(dtKASPOA.Rows(i).Item("NACHTRAG")).Trim
                drNeu.Item("ENTFAELLT") = iBSStr(dtKASPOA.Rows(i).Item("ENTFAELLT")).Trim
                drNeu.Item("ZULAGE") = iBSStr(dtKASPOA.Rows(i).Item("ZULAGE")).Trim
                drNeu.Item("STAFFEL") = iBSStr(dtKASPOA.Rows(i).Item("STAFFEL")).Trim
                drNeu.Item("FIKTIV") = iBSStr(dtKASPOA.Rows(i).Item("FIKTIV")).Trim
                drNeu.Item("NICHT_UM") = iBSStr(dtKASPOA.Rows(i).Item("NICHT_UM")).Trim
                drNeu.Item("NEP_UM") = iBSStr(dtKASPOA.Rows(i).Item("NEP_UM")).Trim
                drNeu.Item("VORUMLAGE") = iBSStr(dtKASPOA.Rows(i).Item("VORUMLAGE")).Trim
                drNeu.Item("NURTEXT") = iBSStr(dtKASPOA.Rows(i).Item("NURTEXT")).Trim
                drNeu.Item("PAUSCHAL") = iBSStr(dtKASPOA.Rows(i).Item("PAUSCHAL")).Trim
                drNeu.Item("REGIE") = iBSStr(dtKASPOA.Rows(i).Item("REGIE")).Trim
                drNeu.Item("GAEB") = iBSStr(dtKASPOA.Rows(i).Item("GAEB")).Trim
                drNeu.Item("ASTRA") = iBSStr(dtKASPOA.Rows(i).Item("ASTRA")).Trim
                drNeu.Item("KOMMENTAR") = iBSStr(dtKASPOA.Rows(i).Item("KOMMENTAR")).Trim
                dtKABPOA.Rows.Add(drNeu)
                Try
                    ' Each Update writes all rows still marked as added. A failed write ends the
                    ' copying and is reported by the outer handler.
                    daKABPOA.Update(dtKABPOA)
                Catch ex As Exception
                    Throw
                End Try
            Next i
        Catch ex As Exception
            Dim err As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not KOMMANDO Is Nothing Then KOMMANDO.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the project settings record from KABPRZ. From its DATEN text it derives the project's
    ''' file path BAUAKTE_PROJEKT and the two note flags.
    ''' </summary>
    Private Sub L_HOLE_BA()

        Me.iBS_SetStatusText("Lesen der Bauakte...")
        Me.Refresh()
        ' Both flags are reset first, so any early exit leaves them false.
        LVMNotiz = False
        VAMNotiz = False

        Dim KOMMANDO As New OdbcCommand

        KOMMANDO.Parameters.Clear()
        Try
            KOMMANDO.Connection = cnnPGMKAIBS
            KOMMANDO.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            KOMMANDO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            KOMMANDO.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            KOMMANDO.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = KOMMANDO
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            Dim DATEN As String = ""

            ' The row count returned by this Fill decides the branch. With zero rows,
            ' BAUAKTE_PROJEKT keeps its previous value.
            If daKABPRZ.Fill(dtKABPRZ) = 0 Then
                Exit Sub
            Else
                ' Only the first row's DATEN is read. A null value there makes CStr throw, and the
                ' handler reports it.
                DATEN = CStr(dtKABPRZ.Rows(0).Item("DATEN"))
                'BAUAKTE
                'wenn kein BAUAKTE-Eintrag gefunden wurde
                If iBSStr(GetItemID(CStr(dtKABPRZ.Rows(0).Item("DATEN")), "BAUAKTE")).Trim = "" Then
                    BAUAKTE_PROJEKT = ""
                Else
                    'wenn KEINE Projektakte definiert ist
                    If iBSStr(BAUAKTE_PR).Trim = "" Then
                        ' The path joins BAUAKTE and the BAUAKTE entry, plus BAUAKTE_PR when it is
                        ' set. For example, BAUAKTE C:\A, entry P1 and BAUAKTE_PR X give
                        ' C:\A\P1\X.
                        BAUAKTE_PROJEKT = BAUAKTE & "\" & iBSStr(GetItemID(CStr(dtKABPRZ.Rows(0).Item("DATEN")), "BAUAKTE")).Trim
                    Else
                        BAUAKTE_PROJEKT = BAUAKTE & "\" & iBSStr(GetItemID(CStr(dtKABPRZ.Rows(0).Item("DATEN")), "BAUAKTE")).Trim & "\" & BAUAKTE_PR
                    End If
                End If

            End If

            ' If either flag is "T", NOTIZ switches to a monospaced font. With neither flag set,
            ' the font is left as it was.
            If iBSStr(GetItemID(DATEN, "LVM_NOTIZ")) = "T" Then
                LVMNotiz = True
                NOTIZ.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular)
            Else
                LVMNotiz = False
            End If

            If iBSStr(GetItemID(DATEN, "VAM_NOTIZ")) = "T" Then
                VAMNotiz = True
                NOTIZ.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular)
            Else
                VAMNotiz = False
            End If

        Catch ex As Exception
            Dim err As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not KOMMANDO Is Nothing Then KOMMANDO.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Reads the project's surcharge rows from KABKOA and builds a one-column table of the groups
    ''' they use for DD_GR, preselecting group A.
    ''' </summary>
    Private Sub L_HOLE_GR()

        Me.iBS_SetStatusText("Lesen der Zuschlagsgruppen...")
        Me.Refresh()
        Dim KOMMANDO As New OdbcCommand
        KOMMANDO.Parameters.Clear()
        Try
            KOMMANDO.Connection = cnnPGMKAIBS
            KOMMANDO.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY GRUPPE ASC, NUMMER ASC"
            KOMMANDO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            KOMMANDO.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            KOMMANDO.CommandType = CommandType.Text

            daKABKOA.SelectCommand = KOMMANDO
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)


            'neue Datatable zum Disabeln von HEKs
            Dim dtGR As New DataTable
            dtGR.Columns.Add("KEY", GetType(String))

            'Übergabedatatable
            Dim Key As String = ""
            Dim KeyNeu As String = ""

            ' Because the query sorts by GRUPPE, skipping repeats of the previous value lists each
            ' group once: A, A, B, C, C gives A, B, C. Key starts empty, so rows without a group
            ' add no entry while they come first.
            For Z As Integer = 0 To dtKABKOA.Rows.Count - 1
                KeyNeu = iBSStr(dtKABKOA.Rows(Z).Item("GRUPPE")).Trim
                If KeyNeu = "" Then
                    KeyNeu = iBSStr(dtKABKOA.Rows(Z).Item("GRUPPE")).Trim
                End If
                If KeyNeu <> Key Then
                    dtGR.Rows.Add(KeyNeu)
                    Key = KeyNeu
                End If
            Next
            DD_GR.DataSource = dtGR
            ' Value A is set whether or not the data contains a group A.
            DD_GR.Value = "A"
        Catch ex As Exception
            Dim err As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not KOMMANDO Is Nothing Then KOMMANDO.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Lays out DD_GR so that only the group column, labelled Gruppe, is visible and no cell can be
    ''' edited.
    ''' </summary>
    Private Sub DD_GR_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)

        Dim band As UltraGridBand
        Dim I As Integer

        Try
            band = e.Layout.Bands(0)

            'Mehrebenen nicht sichtbar
            band.LevelCount = 1
            band.GroupHeadersVisible = False

            band.Groups.Add("T1")

            'Groupfeld solange nicht sichtbar
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            Dim enumGridColumns As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band.Columns.GetEnumerator

            Dim X As String

            While enumGridColumns.MoveNext

                With enumGridColumns.Current

                    ' Every column is disabled and placed in group T1. Because the match uses the
                    ' lower-cased key, KEY from dtGR is the only column kept visible.
                    .CellActivation = Activation.Disabled
                    .Group = band.Groups("T1")
                    X = .Key.ToLower

                    Select Case X
                        Case "key"
                            'Spaltenüberschrift
                            .Header.Caption = "Gruppe"
                            .Header.ToolTipText = "Zuschlagsgruppe A,B,...,Z der Position."
                            .Width = 40
                            .Header.Appearance.TextHAlign = HAlign.Left
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = HAlign.Left

                            .AllowRowFiltering = DefaultableBoolean.False

                            .Level = 0
                        Case Else
                            .Hidden = True
                    End Select
                End With
            End While

            I = 0
            ' KEY is placed first among the visible columns.
            e.Layout.Bands(0).Columns("KEY").Header.VisiblePosition = I
            I += 1

        Catch ex As Exception
            Dim err As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Loads data via L_HOLE_GW, then opens the options menu again after the click.
    ''' </summary>
    Private Sub tsm_GEWERK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_GEWERK.Click
        L_HOLE_GW()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

#End Region

End Class
