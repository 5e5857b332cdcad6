' Computes the next IDENT for GLADRES, preferring a configured number range. NextIDENT opens its
' own ODBC connection and relies on ErmittleLuecke having loaded the range once into shared
' GLDLLVar fields, guarded by AdressLueckeErmittelt. The number is only computed from MAX(IDENT),
' not reserved or inserted.
Imports System.Data.Odbc

Public Module telleRioAdressen

    ''' <summary>Eine möglichst niedrige Adressen-IDENT suchen</summary>
    Public Function NextIDENT() As Long
        ' With range 200 to 1000000 the first query reads MAX(IDENT) between 199 and 1000000; a
        ' MAX of 500 returns 501.
        Dim cn As OdbcConnection = Nothing
        Dim cmd As OdbcCommand = Nothing
        Dim newIDENT As Long
        Try
            cn = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            cn.Open()
            cmd = New OdbcCommand
            cmd.Connection = cn

            If Not iBSVariable.GLDLLVar.AdressLueckeErmittelt Then ErmittleLuecke()
            If iBSVariable.GLDLLVar.AdressLueckeVon > 0 AndAlso iBSVariable.GLDLLVar.AdressLueckeBis > 0 Then
                cmd.CommandText = "SELECT MAX(IDENT) FROM GLADRES WHERE IDENT >= ?   AND IDENT <= ?"
                cmd.CommandType = CommandType.Text
                cmd.Parameters.Add("IDENT_VON", OdbcType.Numeric).Value = iBSVariable.GLDLLVar.AdressLueckeVon - 1
                cmd.Parameters.Add("IDENT_BIS", OdbcType.Numeric).Value = iBSVariable.GLDLLVar.AdressLueckeBis
                newIDENT = GLModule.iBSLng(cmd.ExecuteScalar)
                ' Only a MAX from Von to Bis-1 is used. A MAX of 199, meaning nothing inside the
                ' range, or one equal to Bis, meaning the range is full, falls through to the
                ' overall MAX+1.
                If newIDENT >= iBSVariable.GLDLLVar.AdressLueckeVon AndAlso newIDENT < iBSVariable.GLDLLVar.AdressLueckeBis Then Return newIDENT + 1
            End If

            cmd.CommandText = "SELECT MAX(IDENT) FROM GLADRES"
            cmd.CommandType = CommandType.Text
            newIDENT = GLModule.iBSLng(cmd.ExecuteScalar)
            Return newIDENT + 1
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ei As New Fehlermeldung(st, ex, False, "")
            ' Any error is reported through Fehlermeldung and returns 0, which callers must treat
            ' as no valid IDENT.
            Return 0
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
            If cn IsNot Nothing Then
                If Not cn.State = ConnectionState.Closed Then cn.Close()
                cn.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Reads the DATEN value as "von-bis"; "200-1000000" sets Von 200 and Bis 1000000.
    ''' </summary>
    Private Sub ErmittleLuecke()
        Dim wrkDatZeile As DataRow
        Dim wrkSplitte() As String

        Try
            If iBSVariable.GLDLLVar.AdressLueckeErmittelt Then Exit Sub
            ' The flag is set before reading, so a missing parameter or an exception is not
            ' retried during the process's lifetime.
            iBSVariable.GLDLLVar.AdressLueckeErmittelt = True

            iBSVariable.GLDLLVar.AdressLueckeVon = 0
            iBSVariable.GLDLLVar.AdressLueckeBis = 0

            ' Parameter GLADRES_LUECKE, LUECKE_FUELLEN
            ' 200 - 1.000.000
            wrkDatZeile = DBZugriff.GetGLPARAM_1ROW(0, "GLADRES_LUECKE", "LUECKE_FUELLEN")
            If wrkDatZeile Is Nothing Then Exit Sub

            wrkSplitte = wrkDatZeile.Item("DATEN").ToString.Split("-"c)
            ' Any other number of parts, or a non-positive bound, leaves both at 0, which turns
            ' off the range search in NextIDENT.
            If wrkSplitte.Length <> 2 Then Exit Sub

            If GLModule.iBSLng(wrkSplitte(0)) > 0 AndAlso GLModule.iBSLng(wrkSplitte(1)) > 0 Then
                iBSVariable.GLDLLVar.AdressLueckeVon = GLModule.iBSLng(wrkSplitte(0))
                iBSVariable.GLDLLVar.AdressLueckeBis = GLModule.iBSLng(wrkSplitte(1))
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ei As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

End Module
