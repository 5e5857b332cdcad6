Imports System.Data.Odbc
Imports System.Reflection
Imports Xunit

' BAR chunk B06: costing of the sub-items (KABTK215), on the sample database.
Public Class B06Tests

    Private Const CnnKAIBS As String = "uid=KAIBS;dsn=KAIBS;pwd=ibs"
    Private Const Alle As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    ' KABTK215 marks each position in its lists by the project's position type (KABPOA), found
    ' by number or by short code: "[NEP]" for a no-price item (also when it is text only),
    ' "[Text]" for a text-only one, "[???]" for a type the project does not have.
    <Fact>
    Public Sub Costing_marks_positions_by_their_position_type()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            cmd.CommandText = "DELETE FROM KABPOA WHERE FIRMA = 1 AND PROJEKT = 'B06T'"
            cmd.ExecuteNonQuery()
            For Each z As Object() In {New Object() {1, "TX", "T", "F"}, New Object() {2, "NE", "T", "T"}, New Object() {3, "NO", "F", "F"}}
                cmd.CommandText = "INSERT INTO KABPOA (FIRMA, PROJEKT, NUMMER, KURZ, NURTEXT, NEP) VALUES (1, 'B06T', ?, ?, ?, ?)"
                cmd.Parameters.Clear()
                For Each wert As Object In z
                    cmd.Parameters.AddWithValue("P" & cmd.Parameters.Count, wert)
                Next
                cmd.ExecuteNonQuery()
            Next
        End Using
        Dim glob As Type = GetType(BAR.KABTK215).Assembly.GetType("BAR.BAR_Global")
        glob.GetField("PR_FIRMA", Alle).SetValue(Nothing, 1)
        glob.GetField("PROJEKT_NR", Alle).SetValue(Nothing, "B06T")

        Using frm As New BAR.KABTK215
            Dim cnn As OdbcConnection = CType(GetType(BAR.KABTK215).GetField("cnnPGMKAIBS", Alle).GetValue(frm), OdbcConnection)
            cnn.ConnectionString = CnnKAIBS
            cnn.Open()
            Dim lese As MethodInfo = GetType(BAR.KABTK215).GetMethod("L_LESE_PA", Alle)
            Dim marke = Function(art As String) As String
                            Dim args() As Object = {art, "x"}
                            lese.Invoke(frm, args)
                            Return CStr(args(1))
                        End Function
            Assert.Equal("[Text]", marke("TX"))
            Assert.Equal("[Text]", marke("1"))
            Assert.Equal("[NEP]", marke("NE"))
            Assert.Equal("", marke("3"))
            Assert.Equal("[???]", marke("ZZ"))
            cnn.Close()
        End Using
    End Sub

End Class
