Imports System.Data.Odbc
Imports System.Reflection
Imports Xunit

' BAR chunk B11: the master data screens (KAS*), on the sample database.
Public Class B11Tests

    Private Const CnnKAIBS As String = "uid=KAIBS;dsn=KAIBS;pwd=ibs"

    Private Shared Function Artikel(cmd As OdbcCommand, katalog As String) As Integer
        cmd.CommandText = "SELECT COUNT(*) FROM KASMAT WHERE FIRMA = 1 AND KATALOG = ?"
        cmd.Parameters.Clear()
        cmd.Parameters.Add("KATALOG", OdbcType.Char).Value = katalog
        Return CInt(cmd.ExecuteScalar())
    End Function

    ' KASKT015 deleting a material catalogue: L_MA_PRUEF counts its articles for the question,
    ' L_MA_LOESCH removes the articles of the catalogue shown (row 0 of dtKASKAT) and no other.
    <Fact>
    Public Sub Deleting_a_catalogue_removes_its_articles_only()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KASMAT WHERE FIRMA = 1 AND KATALOG IN ('B11K1', 'B11K2')", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
            For Each r In {({"B11K1", "1"}), ({"B11K1", "2"}), ({"B11K2", "1"})}
                cmd.CommandText = "INSERT INTO KASMAT (FIRMA, KATALOG, NUMMER) VALUES (1, ?, ?)"
                cmd.Parameters.Clear()
                cmd.Parameters.Add("KATALOG", OdbcType.Char).Value = r(0)
                cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = r(1)
                cmd.ExecuteNonQuery()
            Next
            BAR.BAR_Global.MA_FIRMA = 1

            Using frm As New BAR.KASKT015
                Dim t As Type = GetType(BAR.KASKT015)
                Const F As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
                t.GetField("cnnPGMKAIBS", F).SetValue(frm, cnn)
                Dim kat As New DataTable
                kat.Columns.Add("NUMMER", GetType(String))
                kat.Rows.Add("B11K1")
                t.GetField("dtKASKAT", F).SetValue(frm, kat)

                t.GetMethod("L_MA_PRUEF", F).Invoke(frm, New Object() {"B11K1"})
                Assert.Equal(2, t.GetField("anz_kat", F).GetValue(frm))

                t.GetMethod("L_MA_LOESCH", F).Invoke(frm, Nothing)
            End Using
            Assert.Equal(0, Artikel(cmd, "B11K1"))
            Assert.Equal(1, Artikel(cmd, "B11K2"))
        End Using
    End Sub

End Class
