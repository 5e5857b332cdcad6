Imports System.Data.Odbc
Imports Xunit

' BAR's start (iBSStartSettings.Main, PROGRAMM=LOGIN): iBSLOGIN.Pruefen_Benutzer reads the user's
' ADUSER row and signs on only if iBS_PassWort.KlarCode accepts the typed password.
Public Class StartTests

    Private Const CnnDBIBS As String = "uid=DBIBS;dsn=DBIBS;pwd=ibs"

    Private Shared Function GespeichertesPasswort(ByVal benutzer As String) As String
        Using cnn As New OdbcConnection(CnnDBIBS), cmd As New OdbcCommand("SELECT PASSWORT FROM ADUSER WHERE BENUTZER = ?", cnn)
            cnn.Open()
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = benutzer
            Return cmd.ExecuteScalar().ToString.TrimEnd
        End Using
    End Function

    <Fact>
    Public Sub Login_takes_the_sample_users_password_and_refuses_a_wrong_one()
        Dim gespeichert As String = GespeichertesPasswort("IBS")
        Dim pw As New BAR.iBS_PassWort

        Assert.True(pw.KlarCode("ibs", gespeichert))
        Assert.False(pw.KlarCode("IBS", gespeichert))
        Assert.False(pw.KlarCode("ibs1", gespeichert))
    End Sub

    ' The password screens store KlarCode(text); CodeKlar gives the text back. Odd and even
    ' positions shift in opposite directions and wrap round the alphabet; other signs stay.
    <Fact>
    Public Sub Stored_password_code_reads_back_and_is_accepted()
        Dim pw As New BAR.iBS_PassWort
        Dim klar As String = "zZ9a-1y.x"
        Dim code As String = pw.KlarCode(klar)

        Assert.NotEqual(klar, code)
        Assert.Equal(klar, pw.CodeKlar(code))
        Assert.True(pw.KlarCode(klar, code))
        Assert.True(pw.KlarCode(klar & "  ", code & " "))
    End Sub

End Class
