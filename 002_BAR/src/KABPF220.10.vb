' Looks up one project position of the current firm and project and returns its NEP flag and
' trimmed description. It also gives the F5, F7 and F8 buttons a bold look while the mouse is over
' them. The lookup fills the form-level table dtKABPOA1 through daKABPOA1, so that table keeps the
' last position read. The three buttons share one HoverFont, created on mouse enter and disposed
' on mouse leave.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABPF220
	Inherits CYLARIA.ENTW.iBS.iBSForm

	Private Sub L_LESE_PA(ByVal _part As String, ByRef _nep As String, ByRef _bpa As String)
		' Both outputs start empty, so a failed query returns "" for each, while a query with no
		' matching row returns "????" as the description.
		_nep = "" : _bpa = ""
		Dim cmd As New OdbcCommand
		Try
			'*** Projektposition aus Projekt einlesen ***********************************************************************
			With cmd
				.Connection = cnnPGMKAIBS
				' The input is matched against both the position number and the short code, so
				' either may be entered; only the first matching row is used.
				.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
				.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
				.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
				.Parameters.Add("NUMMER", OdbcType.Int).Value = iBSInt((_part))
				.Parameters.Add("KURZ", OdbcType.Char).Value = _part
				.CommandType = CommandType.Text

				daKABPOA1.SelectCommand = cmd
				dtKABPOA1 = New DataTable
				daKABPOA1.Fill(dtKABPOA1)
				If dtKABPOA1.Rows.Count = 0 Then
					_bpa = "????"
					Exit Sub
				End If
			End With
		Catch ex As Exception
			Dim ErrMsg As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
			Exit Sub
		Finally
			' This also runs on the early exits, and the filled table stays usable after the
			' command is disposed.
			cmd?.Dispose()
		End Try

		'*** NEP-Kennzeichen füllen *********************************************************************
		If iBSBool(dtKABPOA1.Rows(0)("NURTEXT")) Then
			_nep = "NEP"
		ElseIf iBSBool(dtKABPOA1.Rows(0)("NEP")) Then
			_nep = "NEP"
		End If

		'*** Bezeichnung/Kurzbezeichnung holen *********************************************************************
		_bpa = iBSStr(dtKABPOA1.Rows(0)("BEZEICHNUNG")).Trim
	End Sub

	Private HoverFont As Font = Nothing

	Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
		F5.ForeColor = FTAbs
		If HoverFont Is Nothing Then HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
		F5.Font = HoverFont
		F5.Focus()
	End Sub

	Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
		F5.ForeColor = FTAbi
		F5.Font = FTAf0
		' The font is disposed only after the button is set back to FTAf0, so no button keeps a
		' disposed font.
		If HoverFont IsNot Nothing Then HoverFont.Dispose() : HoverFont = Nothing
	End Sub

	Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
		F7.ForeColor = FTAbs
		If HoverFont Is Nothing Then HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
		F7.Font = HoverFont
		F7.Focus()
	End Sub

	Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
		F7.ForeColor = FTAbi
		F7.Font = FTAf0
		If HoverFont IsNot Nothing Then HoverFont.Dispose() : HoverFont = Nothing
	End Sub

	Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
		F8.ForeColor = FTAbs
		If HoverFont Is Nothing Then HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
		F8.Font = HoverFont
		F8.Focus()
	End Sub

	Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
		F8.ForeColor = FTAbi
		F8.Font = FTAf0
		If HoverFont IsNot Nothing Then HoverFont.Dispose() : HoverFont = Nothing
	End Sub

End Class
