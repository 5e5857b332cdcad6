' Menu handlers of the KABEN220 form. One handler returns to the TLEKT grid after ending any
' pending input mode. The others open the fast viewer or, through L_AUFRUF, one of several
' subforms as a modal dialog. L_AUFRUF stores the current OZ in POSUCH_OZ before opening, keeps
' this form disabled while the dialog is shown, and calls L_OZ_TREE afterwards.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports iBS.DBJasonHelper

Imports System.Drawing.Color

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_TLANZ_Click(sender As Object, e As EventArgs) Handles tsm_TLANZ.Click

        ' An F7 caption containing "Abbruch" marks an active input mode, so clicking F7 ends that
        ' mode before the entry panels are deactivated.
        If Not F7.Text.IndexOf("Abbruch") < 0 Then
            F7.PerformClick()
        End If

        L_DEAKT_TLEIN()
        L_DEAKT_EKEIN()

        TLEKT.Rows.CollapseAll(True)
        TLEKT.Focus()
        ' With no rows, Rows(0) throws and the empty Catch leaves the grid without an active row.
        Try
            TLEKT.Rows(0).Activated = True
        Catch ex As Exception
        End Try

    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click

        KAS111_FASTVIEWER_CLIENT()

    End Sub

    Private Sub tsm_KABKO113_Click(sender As Object, e As EventArgs) Handles tsm_KABKO113.Click

        L_AUFRUF("KABKO113")

    End Sub

    Private Sub tsm_KABUP113_Click(sender As Object, e As EventArgs) Handles tsm_KABUP113.Click

        L_AUFRUF("KABUP113")

    End Sub

    Private Sub tsm_KABGL113_Click(sender As Object, e As EventArgs) Handles tsm_KABGL113.Click

        L_AUFRUF("KABGL113")

    End Sub

    Private Sub tsm_KABSA113_Click(sender As Object, e As EventArgs) Handles tsm_KABSA113.Click

        L_AUFRUF("KABSA113")

    End Sub

    Private Sub tsm_KAL113_Click(sender As Object, e As EventArgs) Handles tsm_KAL113.Click

        L_AUFRUF("KAL113")

    End Sub

    Private Sub tsm_KABKA215_Click(sender As Object, e As EventArgs) Handles tsm_KABKA215.Click

        L_AUFRUF("KABKA215")

    End Sub

    Private Sub tsm_POSUCH1_Click(sender As Object, e As EventArgs) Handles tsm_POSUCH1.Click

        tsm_POSUCH.PerformClick()

    End Sub

    Private Sub L_AUFRUF(ByVal _art As String)
        '-----------------------------------------------------------
        ' Aufrufen
        '-----------------------------------------------------------
        If StartMerker Then Exit Sub

        DollarStatus = 0
        Cursor.Current = Cursors.WaitCursor

        ' Saves the current OZ in POSUCH_OZ before the selected dialog opens.
        POSUCH_OZ = OZAktuell
        Try

            Dim AUSWFormS As Form = New Form

            If _art = "KABKO113" Then
                AUSWFormS = KABKO113
            ElseIf _art = "KABUP113" Then
                AUSWFormS = KABUP113
            ElseIf _art = "KABUP113" Then
                AUSWFormS = KABEU111
            ElseIf _art = "KABGL113" Then
                AUSWFormS = KABGL113
            ElseIf _art = "KABSA113" Then
                AUSWFormS = KABSA113
            ElseIf _art = "KABKA215" Then
                AUSWFormS = KABKA215
            ElseIf _art = "KAL113" Then
                AUSWFormS = KAL113
            End If
            Try
                Me.Enabled = False

                AUSWFormS.AutoScroll = True
                AUSWFormS.ShowInTaskbar = False
                AUSWFormS.ShowDialog()
                AUSWFormS.Dispose()

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim fh As New GL.Fehlermeldung(st, ex)
                Exit Sub
            Finally
                ' Runs even after the Exit Sub in the Catch, so this form is re-enabled whether or
                ' not the dialog throws.
                Me.Enabled = True
            End Try

        Catch ex As Exception
        End Try
        ' Reached only when no exception occurred, because the early Exit Sub above skips this
        ' tree refresh.
        L_OZ_TREE()
    End Sub
End Class
