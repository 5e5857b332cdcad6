' Runs a search whenever the user edits an ANR, SAK or KST cell in the RDANZ grid, passing the
' cell text to SUCHEN with a data view chosen by column and a flag set by a leading "#".
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.GL
Imports CYLARIA.ENTW.Tools
Imports CYLARIA.ENTW.BA
Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub RDANZ_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles RDANZ.CellChange
        Try
            If RDANZ.ActiveCell.Column.Key <> "ANR" And RDANZ.ActiveCell.Column.Key <> "SAK" And RDANZ.ActiveCell.Column.Key <> "KST" Then Exit Sub
            Dim sSuchTxt As String = GL.GLModule.iBSStr(RDANZ.ActiveCell.Text).Trim
            Dim bSuchSel As Boolean
            bSuchSel = True
            If sSuchTxt = "" Then Exit Sub
            ' A leading "#" is stripped and sets the flag, so "#12" searches "12" with True, "12"
            ' with False, and "#" alone searches nothing.
            If sSuchTxt.Substring(0, 1) = "#" Then
                Dim iStartlen As Integer = sSuchTxt.Length
                If iStartlen = 1 Then Exit Sub
                bSuchSel = True
                sSuchTxt = sSuchTxt.Substring(1, iStartlen - 1)
            Else
                bSuchSel = False
            End If
            If RDANZ.ActiveCell.Column.Key = "SAK" Then
                SUCHEN(dvFISACH, sSuchTxt, bSuchSel)
            ElseIf RDANZ.ActiveCell.Column.Key = "KST" Then
                SUCHEN(dvBBKSTK, sSuchTxt, bSuchSel)
            ElseIf RDANZ.ActiveCell.Column.Key = "ANR" Then
                ' Commas become dots, so "1,5" is searched as "1.5".
                sSuchTxt = sSuchTxt.Replace(",", ".")
                ' PROJEKT takes precedence over KATALOG; if both are empty, no search runs.
                If PROJEKT.Value <> "" Then
                    SUCHEN(dvKABPOS, sSuchTxt, bSuchSel)
                ElseIf KATALOG.Value <> "" Then
                    SUCHEN(dvKASMAT, sSuchTxt, bSuchSel)
                End If
            End If
        Catch ex As Exception
            ' Any exception only shows this fixed message.
            MessageBox.Show("Mira: " & "Zeile = 10183", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
End Class
