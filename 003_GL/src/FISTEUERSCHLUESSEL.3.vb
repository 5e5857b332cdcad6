' Handles keyboard shortcuts for the form and looks up a description text from GLBELA.
' ProcessDialogKey maps F1 to help, F7 and Escape to the end button, F8 to save and Ctrl+N to new,
' and passes every other key to the base class. ProcessCmdKey turns certain Enter presses into
' Tab. BELA_BEZ reads the trimmed BEZ for a BELA number on the connection cnnPGM, for firm 0.
Imports Infragistics.Win.UltraWinGrid
Imports combit.ListLabel27
Imports Infragistics.Win.UltraWinEditors
Imports EloixClientCS

Partial Public Class FISTEUERSCHLUESSEL
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Die F1-Taste hat Bezug zur Hilfe des Arbeitsgebietes und wird hier ausgewertet
        If keyData = Keys.F1 Then
            Dim [Global] As New telleRioGlobal
            [Global].HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)

            Return True
        End If

        ' Endebutton kann durch Escape und F7 ausgeloest werden
        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            ' Setting focus first moves it off the current control before the click runs.
            Me.btnEnde.Focus()
            Me.btnEnde.PerformClick()
            Return True
        End If

        ' Mit F8 wird der Speichern-Button aktiviert
        If keyData = Keys.F8 Then
            ' At level 1, or any level other than 2 and 99, F8 is not consumed and falls through
            ' to the base class.
            Select Case Me.iBSEbene
                Case 1
                    ' Keine Aktion
                Case 2
                    Me.btnSpeichern.Focus()
                    Me.btnSpeichern.PerformClick()
                    Return True
                Case 99
                    Me.btnSpeichern.Focus()
                    Me.btnSpeichern.PerformClick()
                    Return True
            End Select
        End If

        ' Matches only plain Ctrl+N, because holding Shift or Alt as well gives a different key
        ' value.
        If keyData = (Keys.N Or Keys.Control) Then
            Me.btnNeu.Focus()
            Me.btnNeu.PerformClick()
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            'Enter soll tab machen
            If keyData = Keys.Enter Then
                ' Only an Enter whose LParam equals this value becomes Tab; any other Enter goes
                ' to the base handler.
                If iBSInt(msg.LParam) = 18612225 Then
                    System.Windows.Forms.SendKeys.Send("{TAB}")

                    Return True
                End If
            End If

            Return MyBase.ProcessCmdKey(msg, keyData)

        Catch ex As Exception
            Dim fehlermeldung As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

        ' This is reached only after an exception has been reported, so the key then counts as not
        ' handled.
        Return False
    End Function

    Private Function BELA_BEZ(ByVal ue_BELA As Integer) As String
        Dim l_cmd As Odbc.OdbcCommand = Nothing

        Try
            ' Zero or negative numbers return an empty string without running a query.
            If ue_BELA <= 0 Then
                Return ""
            End If

            l_cmd = New Odbc.OdbcCommand
            l_cmd.Connection = cnnPGM
            l_cmd.CommandText = "SELECT RTRIM(BEZ) FROM GLBELA WHERE FIRMA = 0 " & _
                                "  AND BELA = ?"
            l_cmd.CommandType = CommandType.Text
            l_cmd.Parameters.Add("BELA", Odbc.OdbcType.Int).Value = ue_BELA


            Return iBSStr(l_cmd.ExecuteScalar).TrimEnd
        Catch ex As Exception
            Dim fehlermeldung As New Fehlermeldung(New StackTrace, ex, False, "")

            Return ""
        Finally
            ' On the early return l_cmd is still Nothing, which is why it is checked before
            ' Dispose.
            If l_cmd IsNot Nothing Then
                l_cmd.Dispose()
            End If
        End Try
    End Function
End Class
