Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' F5 "OZ --": the position before the current one.
    ''' </summary>
    Private Sub F5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F5.Click
        L_NAECHSTE_OZ("<")
    End Sub

    ''' <summary>
    ''' F6 "OZ +": the position after the current one.
    ''' </summary>
    Private Sub F6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F6.Click
        L_NAECHSTE_OZ(">")
    End Sub

    ''' <summary>
    ''' "F7: Abbruch" drops the entry in progress and releases the form; "F7: Ende" closes it.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F7.Click
        If F7.Text = "F7: Abbruch" Then
            L_FREIGABE()
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Moves from OZAktuell to the nearest position below ("&lt;") or above ("&gt;"), passing over
    ''' the stage rows, which have no position part, and shows it. At the first or last position
    ''' nothing changes.
    ''' </summary>
    Private Sub L_NAECHSTE_OZ(ByVal richtung As String)
        L_SPEICHERN_PRUEF()
        Dim dtOZ As New DataTable
        Using cmd As New Odbc.OdbcCommand
            Try
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT OZ FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ " & richtung & " ? ORDER BY OZ" & If(richtung = "<", " DESC", "")
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = iBSStr(OZAktuell)
                Dim da As New Odbc.OdbcDataAdapter(cmd)
                da.Fill(dtOZ)
            Catch ex As Exception
                Dim fm As New Fehlermeldung(New StackTrace(True), ex)
                Exit Sub
            End Try
        End Using
        For Each dr As DataRow In dtOZ.Rows
            KAS113_LSHIFT(iBSStr(dr("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            If G_POS <> "" Then
                OZAktuell = iBSStr(dr("OZ"))
                For Each R As UltraGridRow In OZANZ.Rows
                    R.Activated = False
                    R.Selected = False
                Next
                For Each O As UltraGridRow In OZANZ.Rows
                    If L_HOLE_OZ(O) Then Exit For
                Next
                L_ANZ_OZ()
                Exit Sub
            End If
        Next
    End Sub
End Class
