' Handles the OZANZ grid: when a new quantity is typed into the NEU_ column, the matching KABKTM
' row for PR_FIRMA, PROJEKT_NR, BlattNummer, the selected KTR and the row's OZ is read or created.
' Its NEU value is then updated and the grid's GESN and GPFN cells are recomputed. Keyboard
' handling moves between rows on arrow, page and Enter keys and puts the cursor back into NEU_.
' Sorting is applied to the DefaultView of dtKABPOS. Row activation and resizing call helper
' routines unless the nichts_machen flag is set.
Option Explicit On   
Option Strict Off   

Imports System.Data.Odbc

Imports GL.Settings
Imports GL.User
Imports GL.UFModule
Imports GL.GLModule

Imports iBS.Settings
Imports iBS.Variablen.GlobaleVariablen

Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient


Partial Public Class KABTM305
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Grid Rechts"
   
    Private Sub OZANZ_AfterExitEditMode(ByVal sender As Object, ByVal e As EventArgs) Handles OZANZ.AfterExitEditMode

        ' While StartMerker is True the handler returns at once, so no database access or
        ' recalculation happens.
        If StartMerker = True Then Exit Sub

        Dim NewVal As Decimal = 0
        Dim AktVal As Decimal = 0

        ' Only the NEU_ column yields a value; for any other column NewVal stays 0, and that 0 is
        ' carried into the comparison and write below.
        Select Case OZANZ.ActiveCell.Column.Key

            Case "NEU_"
                Try
                    NewVal = iBSDec(OZANZ.ActiveCell.Value)

                Catch ex As Exception
                    ' Input that cannot be converted is treated as 0 instead of aborting the
                    ' handler.
                    NewVal = 0
                Finally
                End Try
            Case Else

        End Select

        Try
            ' A zero value leaves the cell as it is. A non-zero value is reformatted with three
            ' decimals, e.g. 1234.5 shows as 1,234.500 under an English culture.
            If NewVal = 0 Then
            Else
                Me.OZANZ.ActiveCell.Value = NewVal.ToString("###,###,##0.000")
            End If


        Catch ex As Exception
            ' If formatting or assigning the value fails, the cell is blanked.
            Me.OZANZ.ActiveCell.Value = ""

        End Try

        'Datensatz Holen
        Dim odsk As New Odbc.OdbcCommand

        odsk.Parameters.Clear()

        Try

            odsk.Connection = cnnPGMKAIBS
            ' The five placeholders are positional ODBC parameters, so the Add calls below must
            ' stay in this order.
            odsk.CommandText = "SELECT * FROM KABKTM WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ? AND KTR = ? AND OZ = ?"
            odsk.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            odsk.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            odsk.Parameters.Add("BLATT", OdbcType.Char).Value = BlattNummer
            odsk.Parameters.Add("KTR", OdbcType.Char).Value = Me.DD_KTR.Value
            odsk.Parameters.Add("OZ", OdbcType.Char).Value = Me.OZANZ.ActiveRow.Cells("OZ").Value
            odsk.CommandType = CommandType.Text

            daKABKTM.SelectCommand = odsk
            dtKABKTM = New DataTable
            daKABKTM.Fill(dtKABKTM)

            'If neue Zeile Then Datensatz neu anlegen
            If dtKABKTM.Rows.Count = 0 Then
                'Wenn neu erzeugen

                Dim dr As DataRow
                ' No stored row exists for this key, so one is inserted with NEU and BISHER at 0.
                ' The added row stays in dtKABKTM even if the insert fails, so Rows(0) below still
                ' exists.
                dr = dtKABKTM.NewRow
                dr.Item("NEU") = 0
                dr.Item("BISHER") = 0
                dr.Item("FIRMA") = PR_FIRMA
                dr.Item("PROJEKT") = PROJEKT_NR
                dr.Item("BLATT") = BlattNummer
                dr.Item("OZ") = Me.OZANZ.ActiveRow.Cells("OZ").Value
                dr.Item("KTR") = Me.DD_KTR.Value
                dtKABKTM.Rows.Add(dr)
                Try
                    daKABKTM.Update(dtKABKTM)


                Catch ex As Exception
                    ' On a failed insert, a message with a single OK button is built through
                    ' PutItemID keys and shown by ASK; processing then continues.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Erzeugen Kostenträgermengensatz!")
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
                Finally
                End Try
            End If

            ' Comparing the stored NEU with NewVal skips the recalculation and the second write
            ' when nothing changed.
            AktVal = iBSDec(dtKABKTM.Rows(0).Item("NEU"))

            If AktVal = NewVal Then
                odsk.Dispose()
                Exit Sub
            Else
                dtKABKTM.Rows(0).Item("NEU") = NewVal
            End If


        Catch ex As Exception
            ' Any failure while reading or preparing the record is logged, and the grid cells are
            ' left unchanged.
            Dim objFehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            odsk.Dispose()
            Exit Sub
        Finally

        End Try

        Dim VpEP As Decimal
        Dim GpEP As Decimal
        Dim GpGp As Decimal

        VpEP = iBSDec(Me.OZANZ.ActiveRow.Cells("EPFA").Value)
        ' Total quantity is the new quantity plus BISH. Total price is that times EPFA, rounded to
        ' two places away from zero: e.g. 3 × 1.235 = 3.705 gives 3.71, where banker's rounding
        ' would give 3.70.
        GpEP = NewVal + iBSDec(Me.OZANZ.ActiveRow.Cells("BISH").Value)

        GpGp = System.Math.Round(GpEP * VpEP, 2, MidpointRounding.AwayFromZero)

        Me.OZANZ.ActiveRow.Cells("GESN").Value = GpEP
        Me.OZANZ.ActiveRow.Cells("GPFN").Value = GpGp


        Try
            ' Writes the changed NEU back. Errors are logged, and the command is disposed either
            ' way.
            daKABKTM.Update(dtKABKTM)
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        Finally

            If Not odsk Is Nothing Then odsk.Dispose()

        End Try


    End Sub

    Private Sub OZANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles OZANZ.KeyDown
        ' Vertical navigation keys and Enter move the active row and are marked handled, and
        ' Delete closes the form. Right, Left, End and Home match a case with no action, so they
        ' fall through to the code below.
        Select Case e.KeyValue
            Case Keys.Up
                OZANZ.PerformAction(UltraGridAction.PrevRow, False, False)
                e.Handled = True
            Case Keys.Down
                OZANZ.PerformAction(UltraGridAction.NextRow, True, True)
                e.Handled = True
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
                OZANZ.PerformAction(UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case Keys.PageUp
                OZANZ.PerformAction(UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            Case Keys.Enter
                OZANZ.PerformAction(UltraGridAction.NextRow, False, False)
                e.Handled = True
            Case Keys.Delete
                Me.Close()
                Exit Sub
            Case Keys.End
            Case Keys.Home
        End Select

        ' After every other key, with a row active, the active cell returns to NEU_ in edit mode,
        ' so typing always goes into the new-quantity column.
        Dim zr As UltraGridRow

        zr = Me.OZANZ.ActiveRow
        If zr Is Nothing Then Exit Sub
        Me.OZANZ.ActiveCell = zr.Cells("NEU_")
        Me.OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)

    End Sub

    Private Sub OZANZ_AfterRowActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OZANZ.AfterRowActivate
        ' While nichts_machen is True, activating a row does not call L_OZ_ANZ.
        If nichts_machen = True Then Exit Sub
        L_OZ_ANZ(Me.OZANZ.ActiveRow.Cells("OZ").Value)
    End Sub

    Private Sub OZANZ_BeforeSortChange(sender As Object, e As BeforeSortChangeEventArgs) Handles OZANZ.BeforeSortChange

        Try
            ' Only the top band is re-sorted here; sorting in child bands returns without touching
            ' the view.
            If e.Band.Index > 0 Then
                Exit Sub
            End If

            Dim ug As UltraGrid = CType(sender, UltraGrid)

            ' Only the first sorted column counts. LVME sorts by LVMN and EPFA by EPFN, while GPFN
            ' and every other key sort by their uppercased name; e.g. EPFA descending yields "EPFN
            ' desc".
            If e.SortedColumns.Count > 0 Then

                Dim SortBy As String = ""

                If e.SortedColumns.Item(0).Key.ToUpper = "GPFN" Then
                    SortBy &= "GPFN"
                    If e.SortedColumns.Item(0).SortIndicator = SortIndicator.Descending Then
                        SortBy &= " desc"
                    Else
                        SortBy &= " asc"
                    End If
                ElseIf e.SortedColumns.Item(0).Key.ToUpper = "LVME" Then
                    SortBy &= "LVMN"
                    If e.SortedColumns.Item(0).SortIndicator = SortIndicator.Descending Then
                        SortBy &= " desc"
                    Else
                        SortBy &= " asc"
                    End If

                ElseIf e.SortedColumns.Item(0).Key.ToUpper = "EPFA" Then
                    SortBy &= "EPFN"
                    If e.SortedColumns.Item(0).SortIndicator = SortIndicator.Descending Then
                        SortBy &= " desc"
                    Else
                        SortBy &= " asc"
                    End If
                Else
                    SortBy &= e.SortedColumns.Item(0).Key.ToUpper
                    If e.SortedColumns.Item(0).SortIndicator = SortIndicator.Descending Then
                        SortBy &= " desc"
                    Else
                        SortBy &= " asc"
                    End If
                End If

                dtKABPOS.DefaultView.Sort = SortBy
                ' Rebinding the grid to the view makes the DataView sort decide the order of the
                ' rows shown.
                ug.DataSource = dtKABPOS.DefaultView

            End If

        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        End Try


    End Sub
    Private Sub OZANZ_AfterRowResize(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles OZANZ.AfterRowResize
        If nichts_machen = True Then Exit Sub
        ' nichts_machen is set here and not cleared in this method, so while it stays True, later
        ' resize and row-activation events do nothing.
        nichts_machen = True
        ' The active row's height is stored in ozanz_zh and shown in the status bar before
        ' L_OZANZ_FONT is called.
        ozanz_zh = iBSInt(Me.OZANZ.ActiveRow.Height)
        iBS_SetStatusText(ozanz_zh)
        Call L_OZANZ_FONT()
    End Sub


#End Region


End Class
