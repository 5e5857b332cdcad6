' Starts the form and loads the KABPOA rows for the current firm and project into the PAANZ grid.
' L_START sets the fonts, opens the two ODBC connections and sets up the tooltip. It then runs
' L_HOLE_VG and L_HOLE_PA, and clears StartMerker last. The grid's key and row-activation handlers
' return early while StartMerker is True, so they ignore events raised during loading.
Option Explicit On
Option Strict On

Imports BAR.BAR_Subs
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win
Partial Public Class KABPE111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub L_START()
        START_INI()
        L_SCHRIST()
        PALAB(Me)
        Try
            'Herstellen der Connection 
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            ' If either Open throws, the exception is swallowed and DollarStatus becomes -999, and
            ' loading still continues. A failure on the first Open also skips the second
            ' connection.
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        L_HOLE_VG()
        L_HOLE_PA()
        ' Cleared only after both loads, so events fired while binding PAANZ are ignored by the
        ' handlers.
        StartMerker = False

    End Sub


    Private Sub L_SCHRIST()
        ' Only the exact values "Bold" and "Regular" change fonts, and only for direct children of
        ' the form.
        If SCHRIST = "Bold" Then
            For Each clTXT As Control In Me.Controls
                clTXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each clTXT As Control In Me.Controls
                clTXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If
    End Sub


    Private Sub L_HOLE_PA()
        ' Unbinds the grid before the table is replaced, so it never shows the old table while the
        ' new one is filled.
        PAANZ.DataSource = Nothing

        Using CMD As New OdbcCommand
            Try
                CMD.Connection = cnnPGMKAIBS
                CMD.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER ASC"
                ' ODBC parameters are positional, so this Add order must match the order of the ?
                ' markers.
                CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
                CMD.CommandType = CommandType.Text
                daKABPOA.SelectCommand = CMD

                ' A new table on each call keeps a reload from appending to earlier rows.
                dtKABPOA = New DataTable
                daKABPOA.Fill(dtKABPOA)
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            End Try
        End Using

        'Zusätzliche Spalte ergänzen
        dtKABPOA.Columns.Add("NEPA", GetType(String))
        ' The flag columns are String, so the Boolean values assigned below are stored as the text
        ' "True" or "False".
        dtKABPOA.Columns.Add("FIKA", GetType(String))
        dtKABPOA.Columns.Add("ZULA", GetType(String))
        dtKABPOA.Columns.Add("TEXA", GetType(String))
        For i = 0 To dtKABPOA.Rows.Count - 1
            With dtKABPOA.Rows(i)
                .Item("NEPA") = False
                .Item("FIKA") = False
                .Item("ZULA") = False
                .Item("TEXA") = False
                ' Each flag defaults to False and becomes True only when iBSBool reads the
                ' matching source column as true. For example, NEP true gives NEPA "True".
                If iBSBool(.Item("NEP")) Then .Item("NEPA") = True
                If iBSBool(.Item("FIKTIV")) Then .Item("FIKA") = True
                If iBSBool(.Item("ZULAGE")) Then .Item("ZULA") = True
                If iBSBool(.Item("NURTEXT")) Then .Item("TEXA") = True
            End With
        Next
        PAANZ.DataSource = dtKABPOA

    End Sub

    Private Sub PAANZ_KeyDown(ByVal sender As Object,
                        ByVal e As System.Windows.Forms.KeyEventArgs) Handles PAANZ.KeyDown
        If StartMerker Then Exit Sub


        ' The numbers are Windows key codes. Each mapped key sets Handled so the grid's own
        ' handling of that key is suppressed. Enter (13) is matched but does nothing.
        Select Case e.KeyValue
            Case 38     'PFEIL HOCH
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.AboveCell)
                e.Handled = True
            Case 40     'PFEIL HUNTER
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.BelowCell)
                e.Handled = True
            Case 39     'PFEIL RECHTS
                ' Right and Left expand or collapse child rows instead of moving between cells.
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.ExpandRow)
                e.Handled = True
            Case 37     'PFEIL LINKS
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.CollapseRow)
                e.Handled = True
            Case 34     'Pfeil Bild ab
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.PageDownCell)
                e.Handled = True
            Case 33     'Pfeil Bild auf
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.PageUpCell)
                e.Handled = True
            Case 36     'Home
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.FirstCellInBand)
                e.Handled = True
            Case 35     'End
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.LastCellInBand)
                e.Handled = True
            Case 13     'Enter

        End Select
    End Sub

    Private Sub PAANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles PAANZ.AfterRowActivate
        If StartMerker Then Exit Sub
        If PAANZ.ActiveRow Is Nothing Then Exit Sub
        Try
            ' When reading NUMMER throws, the catch toggles the active row instead. It collapses
            ' an expanded row, or expands a collapsed one and steps to the cell below.
            Dim nr As Integer = iBSInt(PAANZ.ActiveRow.Cells("NUMMER").Value)

        Catch ex As Exception
            If PAANZ.ActiveRow.Expanded Then
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.CollapseRow)
            Else
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.ExpandRow)
                PAANZ.PerformAction(UltraWinGrid.UltraGridAction.BelowCell)
                Dim nr As Integer = iBSInt(PAANZ.ActiveRow.Cells("NUMMER").Value)
            End If
        End Try

    End Sub


End Class
