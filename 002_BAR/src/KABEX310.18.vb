Imports System.Data.Odbc

Partial Friend Class KABEX310

    ''' <summary>
    ''' Fills BLANZ with the measurement sheets (KABMEK) of the reference project PROJEKT_REF:
    ''' MAR marks a sheet as source, BNR is its number and TEX its text.
    ''' </summary>
    Private Sub L_HOLE_BL()
        Dim dtBL As New DataTable
        dtBL.Columns.Add("MAR", GetType(Boolean))
        dtBL.Columns.Add("BNR", GetType(String))
        dtBL.Columns.Add("TEX", GetType(String))
        Using cmd As New OdbcCommand("SELECT BLATT, TEXT_01 FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? ORDER BY BLATT", cnnPGMKAIBS)
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_REF
            Try
                daKABMEK.SelectCommand = cmd
                dtKABMEK.Clear()
                daKABMEK.Fill(dtKABMEK)
                For Each dr As DataRow In dtKABMEK.Rows
                    dtBL.Rows.Add(False, iBSStr(dr("BLATT")).Trim, iBSStr(dr("TEXT_01")).Trim)
                Next
            Catch ex As Exception
                Dim objError As New Fehlermeldung(New StackTrace(), ex, False)
            End Try
        End Using
        BLANZ.DataSource = dtBL
    End Sub

    Private Sub L_PB_ANZ(ART As String, V_MAX As Integer)
        If ART = "AUS" Then
            Me.UPB.Hide()
            Return
        End If

        UPB.Value = 0
        UPB.Show()
        UPB.Maximum = V_MAX
        ' UPB_WiN keeps the themed fill. Otherwise the configured fore and back colours are used.
        If UPB_WiN = True Then
            UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
        Else
            UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
            UPB.FillAppearance.ForeColor = UPB_FARBE_V
            UPB.FillAppearance.BackColor = UPB_FARBE_H
        End If
        UPB.Step = 1
    End Sub

    Private Sub L_SCHRIST()
        ' The global Bold setting takes precedence. Otherwise a checked tsm_SCHRIST forces bold.
        ' Regular applies only when neither holds. Only direct children of the form are changed.
        If BAR_Global.SCHRIST = "Bold" OrElse tsm_SCHRIST.Checked Then
            For Each objControl As Windows.Forms.Control In Me.Controls
                objControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf BAR_Global.SCHRIST = "Regular" Then
            For Each objControl As Windows.Forms.Control In Me.Controls
                objControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If
    End Sub

End Class
