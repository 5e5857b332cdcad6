' Saves this form's current settings per user into one text column of the KAVOR table. It loads
' the KAVOR row matching the form name and the current user, and merges twelve display values and
' the STA_FAR flag into that row's DRVOR string by item ID. It then writes the row back through an
' OdbcDataAdapter whose insert, update and delete commands come from a command builder.
Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "via VP: Variablen für diesen Mainmodul global machen"

#End Region

    ''' <summary>
    ''' Only the first fetched row is changed. If no row matches, Rows(0) throws, and the catch
    ''' block reports the error, so nothing is saved.
    ''' </summary>
    Private Sub L_SETZE_VF()

        Dim cmdKAVOR As New System.Data.Odbc.OdbcCommand

        '1 <KeyAttToCodeGroup Name="SetParameterCode">
        '2 <KeyAttTo Datenadapter="daKAVOR" Kommando="SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?">
        'die Parameter werden im Folgenden gebildet und zugewiesen
        cmdKAVOR.Parameters.Clear()

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text
            ' The command builder derives its commands from the SelectCommand, so the
            ' SelectCommand must be assigned before the builder is created.
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            'die Anzahl der zurückgegebenen Datensätze kann zwischen 0 und n liegen
            Dim icbKAVOR As New System.Data.Odbc.OdbcCommandBuilder(daKAVOR)
            ' Passing True makes the builder name its parameters after the columns rather than use
            ' positional placeholders.
            daKAVOR.InsertCommand = icbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = icbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = icbKAVOR.GetDeleteCommand(True)

            '2 <Update>

            Dim strDRVOR_tmp As String = ""
            strDRVOR_tmp = dtKAVOR.Rows(0)("DRVOR")
            With dtKAVOR.Rows(0)

                GL.UFModule.PutItemID(strDRVOR_tmp, "TLANZ_VR", TLANZ_VR)

                GL.UFModule.PutItemID(strDRVOR_tmp, "TLANZ_VG", TLANZ_VG)

                GL.UFModule.PutItemID(strDRVOR_tmp, "TLANZ_VB", TLANZ_VB)

                GL.UFModule.PutItemID(strDRVOR_tmp, "TLANZ_HR", TLANZ_HR)

                GL.UFModule.PutItemID(strDRVOR_tmp, "TLANZ_HG", TLANZ_HG)

                GL.UFModule.PutItemID(strDRVOR_tmp, "TLANZ_HB", TLANZ_HB)

                GL.UFModule.PutItemID(strDRVOR_tmp, "EKANZ_VR", EKANZ_VR)

                GL.UFModule.PutItemID(strDRVOR_tmp, "EKANZ_VG", EKANZ_VG)

                GL.UFModule.PutItemID(strDRVOR_tmp, "EKANZ_VB", EKANZ_VB)

                GL.UFModule.PutItemID(strDRVOR_tmp, "EKANZ_HR", EKANZ_HR)

                GL.UFModule.PutItemID(strDRVOR_tmp, "EKANZ_HG", EKANZ_HG)

                GL.UFModule.PutItemID(strDRVOR_tmp, "EKANZ_HB", EKANZ_hB)

                ' The boolean is stored in the DRVOR string as the text "T" or "F".
                If STA_FAR = True Then
                    GL.UFModule.PutItemID(strDRVOR_tmp, "STA_FAR", "T")
                Else
                    GL.UFModule.PutItemID(strDRVOR_tmp, "STA_FAR", "F")
                End If

                ' The row is only marked modified once the merged string is written back to it.
                .Item("DRVOR") = strDRVOR_tmp

                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER
            End With

            daKAVOR.Update(dtKAVOR)

            '1 </KeyAttToCodeGroup>

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New GL.Fehlermeldung(st, ex, False, "")
            ' Exit Sub still runs the Finally block, so the command is disposed on both the error
            ' path and the success path.
            Exit Sub
        Finally
            '2 </Update>
            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try

    End Sub

End Class
