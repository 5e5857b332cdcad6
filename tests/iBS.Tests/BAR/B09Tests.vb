Imports System.Data.Odbc
Imports System.Reflection
Imports Xunit

' BAR chunk B09: the quantity take-off (KABME310 and its sheets), on the sample database.
Public Class B09Tests

    Private Const CnnKAIBS As String = "uid=KAIBS;dsn=KAIBS;pwd=ibs"

    Private Shared Sub Zeile(cmd As OdbcCommand, adresse As String, erg As Decimal, zsu As Decimal)
        cmd.CommandText = "INSERT INTO KABMED (FIRMA, PROJEKT, ADRESSE, OZ, BLATT, ERG, ZSU) VALUES (?, ?, ?, ?, ?, ?, ?)"
        cmd.Parameters.Clear()
        cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = 1
        cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = "B09T"
        cmd.Parameters.Add("ADRESSE", OdbcType.Char).Value = adresse
        cmd.Parameters.Add("OZ", OdbcType.Char).Value = "01.0010"
        cmd.Parameters.Add("BLATT", OdbcType.Int).Value = 1
        cmd.Parameters.Add("ERG", OdbcType.Decimal).Value = erg
        cmd.Parameters.Add("ZSU", OdbcType.Decimal).Value = zsu
        cmd.ExecuteNonQuery()
    End Sub

    ' KABME310 L_ME_AW: a line reference in a term (digits, a capital letter, one digit; "12A3"
    ' is line 0012A3 of the project) is replaced by that line's subtotal ZSU, or by its result
    ' ERG where ZSU is 0; the rest of the term stays around it.
    <Fact>
    Public Sub Line_reference_in_a_term_takes_the_lines_subtotal_else_its_result()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KABMED WHERE FIRMA = 1 AND PROJEKT = 'B09T'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
            Zeile(cmd, "0012A3", 5D, 0D)
            Zeile(cmd, "0007B1", 4D, 2.5D)
        End Using
        BAR.BAR_Global.PR_FIRMA = 1
        BAR.BAR_Global.PROJEKT_NR = "B09T"

        Using frm As New BAR.KABME310
            frm.cnnPGMKAIBS.ConnectionString = CnnKAIBS
            frm.cnnPGMKAIBS.Open()
            Dim lMeAw As MethodInfo = GetType(BAR.KABME310).GetMethod("L_ME_AW", BindingFlags.NonPublic Or BindingFlags.Instance)

            Dim args() As Object = {"2*12A3+1"}
            lMeAw.Invoke(frm, args)
            Assert.Equal("2*5,000+1", args(0))

            args = New Object() {"7B1/2"}
            lMeAw.Invoke(frm, args)
            Assert.Equal("2,500/2", args(0))
            frm.cnnPGMKAIBS.Close()
        End Using
    End Sub

End Class
