Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS

Partial Public Class KABGO115
    Inherits iBSForm

#Region "Kalkulation löschen Teil und dazugehörige TL"
    ''' <summary>
    ''' Deletes the calculation rows (KABEKT) and then the sub-item rows (KABTL) of position _oz in
    ''' the current company and project, only when TLLoeschen is set. cnnPGMKAIBS must already be
    ''' open. A failed delete is reported; after a failed KABEKT delete the KABTL rows stay.
    ''' </summary>
    Private Sub L_LOE_TL(ByVal _oz As String)
        Dim cmaPGMKAIBS_KABEKT As New OdbcCommand

        'Kalkulation löschen
        Try
            If TLLoeschen = True Then
                With cmaPGMKAIBS_KABEKT
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    ' ODBC binds "?" by position, so the Parameters.Add order must match. TL >= 0
                    ' leaves rows with a negative or null TL.
                    .CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL >= ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = _oz
                    .Parameters.Add("TL", OdbcType.Int).Value = 0

                    .CommandType = CommandType.Text
                    If .ExecuteNonQuery = Nothing Then
                    End If
                End With

            End If
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmaPGMKAIBS_KABEKT Is Nothing Then
                cmaPGMKAIBS_KABEKT.Dispose()
            End If
        End Try

        ' A failed KABEKT delete ends the sub above, so this delete does not run.
        Dim cmaPGMKAIBS_KABTL As New OdbcCommand

        'Teilleistung löschen
        If TLLoeschen = True Then
            Try
                With cmaPGMKAIBS_KABTL
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR >= ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = _oz
                    .Parameters.Add("NR", OdbcType.Int).Value = 0
                    .CommandType = CommandType.Text
                    If .ExecuteNonQuery() = Nothing Then
                        Return
                    End If
                End With
            Catch ex As Exception
                Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Finally
                If Not cmaPGMKAIBS_KABTL Is Nothing Then
                    cmaPGMKAIBS_KABTL.Dispose()
                End If
            End Try
        End If

    End Sub
#End Region

End Class
