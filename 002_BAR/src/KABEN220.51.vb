' Keeps a stored settings string in sync with the MT text fields of this form. When a watched
' field loses focus, the form writes the field texts into the DRVOR column of its KAVOR row, then
' calls L_ANZ_TL. L_SETZE_MT reads the row for this form name and the fixed user MATEX into the
' form-level adapter daKAVOR and table dtKAVOR, using the shared ODBC connection cnnPGMKAIBS. It
' puts each field's text into the string through GL.PutItemID and writes the row back. Saving
' relies on that row already existing; it does not create one.
Imports System.Data.Odbc

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Globale Variablen für die Datenverwaltung

    Private Sub tst_MT_TL_RAL_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_TL_RAL.LostFocus
        ' Each LostFocus handler here runs the same pair in this order, so the stored string is
        ' current before L_ANZ_TL runs. A field that should trigger this needs its own handler
        ' like these.
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_TL_STD_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_TL_STD.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_TL_KOS_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_TL_KOS.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_TL_ZUL_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_TL_ZUL.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_TL_EP__LostFocus(sender As Object, e As EventArgs) Handles tst_MT_TL_EP_.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_EK_NR__LostFocus(sender As Object, e As EventArgs) Handles tst_MT_EK_NR_.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_EK_ART_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_EK_ART.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_EK_SNR_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_EK_SNR.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_EK_BEZ_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_EK_BEZ.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_EK_ME__LostFocus(sender As Object, e As EventArgs) Handles tst_MT_EK_ME_.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_EK_KA__LostFocus(sender As Object, e As EventArgs) Handles tst_MT_EK_KA_.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_EK_EIS_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_EK_EIS.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_EK_EIB_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_EK_EIB.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_EK_KOF_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_EK_KOF.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_EK_RAF_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_EK_RAF.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_EK_RAL_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_EK_RAL.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_EK_STD_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_EK_STD.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_EK_KOS_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_EK_KOS.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_EK_ZUL_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_EK_ZUL.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    Private Sub tst_MT_EK_EP__LostFocus(sender As Object, e As EventArgs) Handles tst_MT_EK_EP_.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    ''' <summary>
    ''' Any failure, such as a missing row, is caught below, so a LostFocus never throws, but
    ''' nothing is saved for that call.
    ''' </summary>
    Private Sub L_SETZE_MT()
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' Me.Name gives the form's name, so each form using this code keeps its own KAVOR row;
            ' the user key is a fixed literal, whoever is logged in.
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "MATEX"
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            ' Clearing first leaves only the freshly read rows, so Rows(0) below is the row just
            ' fetched rather than one left from an earlier call.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete statements from the select; the Update
            ' at the end needs them, and an update command can only be built if the SELECT returns
            ' a primary or unique key column. Passing True names parameters after the columns.
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim drVOR As DataRow
            Dim xDRVOR As String = ""
            ' If the query found no row, Rows(0) throws and control goes to the Catch. The
            ' existing DRVOR text is the starting point, not an empty string.
            xDRVOR = GL.iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim
            drVOR = dtKAVOR.Rows(0)
            ' The key written for each field is its control name as a literal, so renaming a
            ' control also requires changing the matching string here.
            GL.PutItemID(xDRVOR, "tst_MT_TL_NR_", tst_MT_TL_NR_.Text)
            GL.PutItemID(xDRVOR, "tst_MT_TL_SNR", tst_MT_TL_SNR.Text)
            GL.PutItemID(xDRVOR, "tst_MT_TL_BEZ", tst_MT_TL_BEZ.Text)
            GL.PutItemID(xDRVOR, "tst_MT_TL_ME_", tst_MT_TL_ME_.Text)
            GL.PutItemID(xDRVOR, "tst_MT_TL_RAF", tst_MT_TL_RAF.Text)
            GL.PutItemID(xDRVOR, "tst_MT_TL_RAL", tst_MT_TL_RAL.Text)
            GL.PutItemID(xDRVOR, "tst_MT_TL_STD", tst_MT_TL_STD.Text)
            GL.PutItemID(xDRVOR, "tst_MT_TL_KOS", tst_MT_TL_KOS.Text)
            GL.PutItemID(xDRVOR, "tst_MT_TL_ZUL", tst_MT_TL_ZUL.Text)
            GL.PutItemID(xDRVOR, "tst_MT_TL_EP_", tst_MT_TL_EP_.Text)
            GL.PutItemID(xDRVOR, "tst_MT_EK_NR_", tst_MT_EK_NR_.Text)
            GL.PutItemID(xDRVOR, "tst_MT_EK_ART", tst_MT_EK_ART.Text)
            GL.PutItemID(xDRVOR, "tst_MT_EK_SNR", tst_MT_EK_SNR.Text)
            GL.PutItemID(xDRVOR, "tst_MT_EK_BEZ", tst_MT_EK_BEZ.Text)
            GL.PutItemID(xDRVOR, "tst_MT_EK_ME_", tst_MT_EK_ME_.Text)
            GL.PutItemID(xDRVOR, "tst_MT_EK_KA_", tst_MT_EK_KA_.Text)
            GL.PutItemID(xDRVOR, "tst_MT_EK_EIS", tst_MT_EK_EIS.Text)
            GL.PutItemID(xDRVOR, "tst_MT_EK_EIB", tst_MT_EK_EIB.Text)
            GL.PutItemID(xDRVOR, "tst_MT_EK_KOF", tst_MT_EK_KOF.Text)
            GL.PutItemID(xDRVOR, "tst_MT_EK_RAF", tst_MT_EK_RAF.Text)
            GL.PutItemID(xDRVOR, "tst_MT_EK_RAL", tst_MT_EK_RAL.Text)
            GL.PutItemID(xDRVOR, "tst_MT_EK_STD", tst_MT_EK_STD.Text)
            GL.PutItemID(xDRVOR, "tst_MT_EK_KOS", tst_MT_EK_KOS.Text)
            GL.PutItemID(xDRVOR, "tst_MT_EK_ZUL", tst_MT_EK_ZUL.Text)
            GL.PutItemID(xDRVOR, "tst_MT_EK_EP_", tst_MT_EK_EP_.Text)
            drVOR("DRVOR") = xDRVOR
            drVOR("PROGRAMM") = Me.Name
            drVOR("BENUTZER") = "MATEX"
            ' Sends the changed row back through the update command built above.
            daKAVOR.Update(dtKAVOR)

        Catch excn As Exception
            ' The error object is built from the current stack trace and the exception; nothing is
            ' rethrown, so the calling handler still goes on to L_ANZ_TL.
            Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, excn, False, "")
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

End Class
