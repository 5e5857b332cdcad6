Imports System.Data.Odbc
Imports System.Reflection
Imports Xunit

' BAR chunk B10: the invoice print KAL350 and the lists, on the sample database.
Public Class B10Tests

    Private Const CnnKAIBS As String = "uid=KAIBS;dsn=KAIBS;pwd=ibs"

    ' KAL350 L_UP_NEU: an invoice that is not an instalment gets the next free number of its
    ' project and cost unit (highest AZNR + 1); a cost unit without invoices starts at 1.
    <Fact>
    Public Sub Next_invoice_number_counts_per_project_and_cost_unit()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("DELETE FROM KABPRA WHERE FIRMA = 1 AND PROJEKT = 'B10T'", cnn)
            cnn.Open()
            cmd.ExecuteNonQuery()
            cmd.CommandText = "INSERT INTO KABPRA (FIRMA, PROJEKT, KTR, AZNR, BNR) VALUES (?, ?, ?, ?, ?)"
            For Each r In {({"0", "1"}), ({"0", "3"}), ({"5", "9"})}
                cmd.Parameters.Clear()
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = 1
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = "B10T"
                cmd.Parameters.Add("KTR", OdbcType.Char).Value = r(0)
                cmd.Parameters.Add("AZNR", OdbcType.Int).Value = CInt(r(1))
                cmd.Parameters.Add("BNR", OdbcType.Char).Value = "R" & r(1)
                cmd.ExecuteNonQuery()
            Next
        End Using
        BAR.BAR_Global.PR_FIRMA = 1
        BAR.BAR_Global.PROJEKT_NR = "B10T"

        Using frm As New BAR.KAL350, cnn As New OdbcConnection(CnnKAIBS)
            cnn.Open()
            GetType(BAR.KAL350).GetField("cnnPGMKAIBS", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frm, cnn)
            Dim lUpNeu As MethodInfo = GetType(BAR.KAL350).GetMethod("L_UP_NEU", BindingFlags.NonPublic Or BindingFlags.Instance)

            Dim args() As Object = {"0", 0}
            lUpNeu.Invoke(frm, args)
            Assert.Equal(4, args(1))

            args = New Object() {"7", 0}
            lUpNeu.Invoke(frm, args)
            Assert.Equal(1, args(1))
        End Using
    End Sub

End Class
