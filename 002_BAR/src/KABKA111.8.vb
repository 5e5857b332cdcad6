' Sets up the lookup grids and combos of the KABKA111 form and loads the project data behind them.
' L_LESE_ST reads the current project from KABPRO and extends the window caption. If the project's
' status is archived in KASPST, it also shows a warning through ASK and disables the input
' controls. L_HOLE_GR reads the project's KABKOA rows, ordered by group, into dtKABKOA and fills
' ZUGRU with one row per distinct group; if there are no rows it calls L_ANL_KA instead. A ZUGRU
' value change reloads the display through L_HOLE_KA and L_ANZ unless StartMerker is set, and the
' InitializeLayout handlers style each grid, hide unlisted columns and fix the order of the rest.
Imports System.Math
Imports System.String
Imports VB = Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinGrid
Imports TUIPrint
Imports Infragistics.Win
Imports Infragistics.Win.FormattedLinkLabel
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABKA111
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Runs when H_ME builds its layout for the bound data; only ME__, BEZ_ and KZME stay visible,
    ''' captioned ME, Bezeichnung and Nr, with widths 60, 100 and 30 and the shared display colours.
    ''' </summary>
    Private Sub H_ME_InitializeLayout(Sender As Object, E As InitializeLayoutEventArgs) Handles H_ME.InitializeLayout
        Try
            Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = E.Layout.Bands(0)
            Dim GridColumnHPJM As Infragistics.Win.UltraWinGrid.UltraGridColumn
            Dim Position_ As Integer

            H_ME.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            H_ME.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Band.ColHeadersVisible = True

            For Each GridColumnHPJM In Band.Columns
                GridColumnHPJM.Header.Appearance.TextVAlign = VAlign.Bottom
                GridColumnHPJM.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                GridColumnHPJM.CellAppearance.TextVAlign = VAlign.Middle

                ' Keys are compared in lower case, so ME__ and Me__ both match; every column not
                ' named here is hidden, whatever the data source adds.
                Select Case GridColumnHPJM.Key.ToLower
                    Case "me__"
                        GridColumnHPJM.Header.Caption = "ME"
                        GridColumnHPJM.Width = 60
                        GridColumnHPJM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        GridColumnHPJM.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        GridColumnHPJM.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case "bez_"
                        GridColumnHPJM.Header.Caption = "Bezeichnung"
                        GridColumnHPJM.Width = 100
                        GridColumnHPJM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        GridColumnHPJM.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        GridColumnHPJM.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case "kzme"
                        GridColumnHPJM.Header.Caption = "Nr"
                        GridColumnHPJM.Width = 30
                        GridColumnHPJM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        GridColumnHPJM.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        GridColumnHPJM.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case Else
                        GridColumnHPJM.Hidden = True
                End Select
            Next

            ' Position_ starts at -1 and is raised before each assignment, so the three columns
            ' land at positions 0, 1 and 2 in the order written; adding a column means inserting
            ' another raise-and-assign pair at the wanted place.
            Position_ = -1

            Position_ += 1
            E.Layout.Bands(0).Columns("ME__").Header.VisiblePosition = Position_
            Position_ += 1
            E.Layout.Bands(0).Columns("BEZ_").Header.VisiblePosition = Position_
            Position_ += 1
            E.Layout.Bands(0).Columns("KZME").Header.VisiblePosition = Position_

        Catch ex As Exception
            ' Any failure in the layout, such as one of the three keys missing from the column
            ' lookup above, ends here; the exception and the current stack trace go to
            ' GL.Fehlermeldung, and the handler returns without rethrowing.
            Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the cost type list for KAART in memory; nothing is read from the database.
    ''' </summary>
    Private Sub L_HOLE_ZO()

        Dim dtZO As New DataTable
        dtZO.TableName = "zo"
        dtZO.Columns.Add("KEY", GetType(String))
        dtZO.Columns.Add("ZOR", GetType(String))

        ' The first row has neither code nor text, which gives the combo an empty choice ahead of
        ' the real cost types.
        dtZO.Rows.Add("", "")        '0
        dtZO.Rows.Add("L", "Lohn")
        dtZO.Rows.Add("G", "Geräte")
        dtZO.Rows.Add("M", "Material")
        dtZO.Rows.Add("S", "Schalung")
        dtZO.Rows.Add("B", "Subunternehmer")
        dtZO.Rows.Add("T", "Transport")
        dtZO.Rows.Add("D", "Sonstiges")
        dtZO.Rows.Add("A", "ARGE")

        ' With ValueMember KEY and DisplayMember ZOR, the user sees for example Material while
        ' KAART.Value yields the one-letter code M.
        KAART.DataSource = dtZO
        KAART.DisplayMember = "ZOR"
        KAART.ValueMember = "KEY"

    End Sub

    ''' <summary>
    ''' Only the ZOR text column is shown, with an empty caption; KEY is hidden but still supplies
    ''' the combo's value.
    ''' </summary>
    Private Sub KAART_InitializeLayout(Sender As Object, E As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KAART.InitializeLayout
        Try
            Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = E.Layout.Bands(0)
            Dim GridColumnHPJM As Infragistics.Win.UltraWinGrid.UltraGridColumn
            Dim Position_ As Integer

            KAART.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            KAART.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Band.ColHeadersVisible = True

            For Each GridColumnHPJM In Band.Columns
                GridColumnHPJM.Header.Appearance.TextVAlign = VAlign.Bottom
                GridColumnHPJM.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                GridColumnHPJM.CellAppearance.TextVAlign = VAlign.Middle

                Select Case GridColumnHPJM.Key.ToLower
                    Case "zor"
                        GridColumnHPJM.Header.Caption = ""
                        GridColumnHPJM.Width = 100
                        GridColumnHPJM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        GridColumnHPJM.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        GridColumnHPJM.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H

                    Case Else
                        GridColumnHPJM.Hidden = True

                End Select
            Next

            Position_ = -1

            Position_ += 1
            E.Layout.Bands(0).Columns("ZOR").Header.VisiblePosition = Position_


        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Leaves at the first missing piece: no project row, a blank status, or no status row; only an
    ''' archived status leads on to the warning and the disabled inputs.
    ''' </summary>
    Private Sub L_LESE_ST()


        Dim cmdGUMGU As New Odbc.OdbcCommand
        Dim cmdStatus As Odbc.OdbcCommand

        Try
            cmdGUMGU.Parameters.Clear()
            cmdGUMGU.Connection = cnnPGMKAIBS
            cmdGUMGU.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmdGUMGU.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdGUMGU.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            cmdGUMGU.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdGUMGU
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

            ' Without a project row the caption stays unchanged and the status is not checked.
            If dtKABPRO.Rows.Count = 0 Then Exit Sub

            Me.Text = Me.Text & " · " & GL.iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim & " · " & GL.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim

            ' A blank project status skips the status lookup and leaves DollarStatus untouched.
            If GL.iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim = "" Then Exit Sub

            cmdStatus = New Odbc.OdbcCommand

            cmdStatus.Parameters.Clear()
            cmdStatus.Connection = cnnPGMKAIBS
            cmdStatus.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
            ' The status table is filtered by ST_FIRMA, while the project query above uses
            ' PR_FIRMA.
            cmdStatus.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ST_FIRMA
            cmdStatus.Parameters.Add("STATUS", Odbc.OdbcType.Char).Value = GL.iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim
            cmdStatus.CommandType = CommandType.Text
            daKASPST.SelectCommand = cmdStatus
            dtKASPST = New DataTable
            daKASPST.Fill(dtKASPST)

            ' An unknown status sets DollarStatus to -1 and leaves all inputs enabled.
            If dtKASPST.Rows.Count = 0 Then
                DollarStatus = -1
                Exit Sub
            End If

            If GL.iBSStr(dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then

                ' ASKText is cleared and then filled by key: T0 to T5 hold text lines and B0 to B5
                ' button labels. Here that gives one line and one OK button, and BI is passed as
                ' W.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Zuschläge dieses Projektes sind geschützt!")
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
                PutItemID(ASKText, "BI", "W")

                ' DollarStatus is set to 0 before ASK runs; the controls below are disabled only
                ' after ASK returns.
                DollarStatus = 0
                ASK()

                KFAK.Enabled = False
                ZFAK.Enabled = False
                ML.Enabled = False
                BGK.Enabled = False
                AGK.Enabled = False
                WUG.Enabled = False
                CB_MIT_FAK.Enabled = False
                CB_MIT_LEI.Enabled = False

            End If


        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
        Finally
            ' Exit Sub inside the Try still runs this Finally; cmdStatus is still Nothing when the
            ' method left before the status query, which the check allows for.
            If Not cmdGUMGU Is Nothing Then cmdGUMGU.Dispose()
            If Not cmdStatus Is Nothing Then cmdStatus.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the project's KABKOA rows into dtKABKOA, which later readers of that table rely on,
    ''' and builds the distinct group list shown in ZUGRU.
    ''' </summary>
    Private Sub L_HOLE_GR()

        Dim dtGr As New DataTable
        dtGr.Columns.Add("ZGR", GetType(String))

        ' ZUGRU is unbound before the read and is only rebound to the new group table further
        ' down, on the path that does not jump to A.
        ZUGRU.DataSource = Nothing

        ' Zugruppen öffnen
        Dim cmdKOA As New Odbc.OdbcCommand
        Dim intInd_ As Integer
        Dim strGruppe As String

        Try
            cmdKOA.Connection = cnnPGMKAIBS
            cmdKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY GRUPPE ASC, NUMMER ASC"
            cmdKOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKOA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            cmdKOA.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmdKOA
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

            ' An empty project calls L_ANL_KA and jumps to A, so ZUGRU stays unbound; the Finally
            ' still disposes cmdKOA when GoTo leaves the Try.
            If dtKABKOA.Rows.Count = 0 Then
                L_ANL_KA()
                ' Sub dann in UP-Teil beenden
                GoTo A
            End If

        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
        Finally
            If Not cmdKOA Is Nothing Then cmdKOA.Dispose()
        End Try

        ' erst gruppen füllen ##################################################
        Try


                ' Duplicate removal relies on the ORDER BY GRUPPE above, because only neighbouring
                ' equal groups are merged. For groups A, A, B, B, C the first A is added before
                ' the loop, index 0 matches it and is skipped, and the result is A, B, C.
                strGruppe = GL.iBSStr(dtKABKOA.Rows(0).Item("GRUPPE")).Trim
                dtGr.Rows.Add(strGruppe)

                For intInd_ = 0 To dtKABKOA.Rows.Count - 1

                    If strGruppe = GL.iBSStr(dtKABKOA.Rows(intInd_).Item("GRUPPE")).Trim Then
                        Continue For
                    Else
                        strGruppe = GL.iBSStr(dtKABKOA.Rows(intInd_).Item("GRUPPE")).Trim
                        dtGr.Rows.Add(strGruppe)
                    End If
                Next


        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
        Finally

        End Try

        ZUGRU.DataSource = dtGr
        ZUGRU.ValueMember = "ZGR"

        ' Preselects group A; setting Value can raise ZUGRU_ValueChanged, which reloads the
        ' display unless StartMerker is True.
        ZUGRU.Value = "A"

        ZUGRU.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        ZUGRU.Appearance.BackColor = BAR_Global.FARBE_ANZ_H


' Jump target for the path with no KABKOA rows; nothing follows it.
A:


    End Sub

    ''' <summary>
    ''' Ignored while StartMerker is True. Otherwise KAANZ is hidden while L_HOLE_KA and L_ANZ("1")
    ''' reload it for the new group, then shown again, and focus moves to NUMMER.
    ''' </summary>
    Private Sub ZUGRU_ValueChanged(sender As Object, e As EventArgs) Handles ZUGRU.ValueChanged
        If StartMerker = True Then Exit Sub
        KAANZ.Hide()
        L_HOLE_KA()
        L_ANZ("1")
        KAANZ.Show()
        NUMMER.Focus()

    End Sub


    ''' <summary>
    ''' ZUGRU shows no header row and only the ZGR column at width 30; any other column is hidden.
    ''' </summary>
    Private Sub ZUGRU_InitializeLayout(Sender As Object, E As InitializeLayoutEventArgs) Handles ZUGRU.InitializeLayout
        Try
            Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = E.Layout.Bands(0)
            Dim GridColumnHPJM As Infragistics.Win.UltraWinGrid.UltraGridColumn
            Dim Position_ As Integer


            ZUGRU.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            ZUGRU.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Band.ColHeadersVisible = False

            For Each GridColumnHPJM In Band.Columns
                GridColumnHPJM.Header.Appearance.TextVAlign = VAlign.Bottom
                GridColumnHPJM.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                GridColumnHPJM.CellAppearance.TextVAlign = VAlign.Middle

                Select Case GridColumnHPJM.Key.ToLower
                    Case "zgr"
                        GridColumnHPJM.Header.Caption = ""
                        GridColumnHPJM.Width = 30
                        GridColumnHPJM.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        GridColumnHPJM.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        GridColumnHPJM.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H

                    Case Else
                        GridColumnHPJM.Hidden = True

                End Select
            Next

            Position_ = -1

            Position_ += 1
            E.Layout.Bands(0).Columns("ZGR").Header.VisiblePosition = Position_


        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

End Class
