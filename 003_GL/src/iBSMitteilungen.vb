''' <summary>
''' Timer handler that counts the current user's messages that are either 'NEU' or 'WV' with a
''' reminder time that has already passed, and switches the icon of the messages tree node to a flag
''' when at least one is found. Each tick opens its own ODBC connection and closes it again in
''' Finally.
''' </summary>
Module iBSMitteilungen
  ''' <summary>
  ''' Diese Prozedur wird in regelmäßigen Abständen aufgerufen, um zu sehen,
  ''' ob neue (oder zur Erinnerung gesetzte) Mitteilungen eingetroffen sind.
  ''' </summary>
  Friend Sub timerMitteilung_Tick(sender As Object, e As EventArgs)
    Dim cnnGLDLL As Odbc.OdbcConnection = Nothing
    Dim cmd As Odbc.OdbcCommand = Nothing
    Try
      cnnGLDLL = New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)
      cnnGLDLL.Open()
      cmd = New Odbc.OdbcCommand
      cmd.Connection = cnnGLDLL
      ' ODBC uses positional ? placeholders, so the two parameters below must be added in the same
      ' order as they appear here; their names do not bind them.
      cmd.CommandText = "SELECT COUNT(*) FROM GLMITTEILUNG " _
                      & "WHERE EMPFAENGER = ? " _
                      & "  AND (STATUS = 'NEU' " _
                      & "OR (STATUS = 'WV' AND ERINNERUNG_AB <= ?))"
      cmd.CommandType = CommandType.Text
      cmd.Parameters.Add("EMPFAENGER", Odbc.OdbcType.VarChar).Value = GLDLLVar.Benutzer
      ' A 'WV' message counts once its reminder time is at or before this tick; for example, a
      ' reminder set for 10:05 is first counted on the first tick at or after 10:05.
      cmd.Parameters.Add("ERINNERUNG_AB", Odbc.OdbcType.DateTime).Value = Now
      ' The count is converted with iBSInt before it is compared with zero.
      Dim anzahlMitteilungen As Integer = iBSInt(cmd.ExecuteScalar)
      If anzahlMitteilungen > 0 Then
        'wenigstens eine Meldung
        GLDLLVar.MitteilungsNode.ImageKey = "flag_16.png"
        GLDLLVar.MitteilungsNode.SelectedImageKey = "flag_16.png"
      Else
        'keine offenen Meldungen
        GLDLLVar.MitteilungsNode.ImageKey = "opts_16.png"
        GLDLLVar.MitteilungsNode.SelectedImageKey = "opts_16.png"
      End If
    Catch ex As Exception
      ' On any error the node icons are left unchanged and the error is reported; the next tick
      ' tries again.
      Dim Fehler As New Fehlermeldung(New StackTrace, ex, False)
    Finally
      If cmd IsNot Nothing Then cmd.Dispose()
      If cnnGLDLL IsNot Nothing Then
        ' The connection is closed only if it is not already closed, because the failure may have
        ' happened before Open or during Open.
        If cnnGLDLL.State <> ConnectionState.Closed Then cnnGLDLL.Close()
        cnnGLDLL.Dispose()
      End If
    End Try
  End Sub

End Module
