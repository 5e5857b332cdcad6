Imports System.Data.Odbc
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' BAR chunk B06: costing of the sub-items (KABTK215) and its master-data lists, on the sample database.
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

    ' KABLM215 (material list of the costing, opened from KABTK215 and KABEN220) lists the
    ' materials of the catalogue with the purchase price: list price less the flat discount, the
    ' percent discount of the list price instead where one is set, no price for a zero list price.
    <Fact>
    Public Sub Material_list_shows_the_purchase_price_after_discounts()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            cmd.CommandText = "DELETE FROM KASMAT WHERE FIRMA = 1 AND KATALOG = 'B06T'"
            cmd.ExecuteNonQuery()
            For Each z As Object() In {New Object() {"100", "Beton", "m3", 1234.5D, 34.5D, 0D},
                                      New Object() {"200", "Kies", "t", 12.5D, 1D, 15D},
                                      New Object() {"300", "Sand", "t", 0D, 0D, 10D}}
                cmd.CommandText = "INSERT INTO KASMAT (FIRMA, KATALOG, NUMMER, KBEZ, ME, KPREIS, RAB_DM, RAB_PRO) VALUES (1, 'B06T', ?, ?, ?, ?, ?, ?)"
                cmd.Parameters.Clear()
                For Each wert As Object In z
                    cmd.Parameters.AddWithValue("P" & cmd.Parameters.Count, wert)
                Next
                cmd.ExecuteNonQuery()
            Next
        End Using
        Dim teil As Assembly = GetType(BAR.KABTK215).Assembly
        teil.GetType("BAR.BAR_Global").GetField("MA_FIRMA", Alle).SetValue(Nothing, 1)

        Dim kablm215 As Type = teil.GetType("BAR.KABLM215")
        Using frm As Form = CType(Activator.CreateInstance(kablm215), Form)
            kablm215.GetField("uk_ma", Alle).SetValue(frm, "B06T")
            Dim cnn As OdbcConnection = CType(kablm215.GetField("cnnPGMKAIBS", Alle).GetValue(frm), OdbcConnection)
            cnn.ConnectionString = CnnKAIBS
            cnn.Open()
            kablm215.GetMethod("L_MA_EIN", Alle).Invoke(frm, Nothing)
            cnn.Close()
            Dim dt As DataTable = CType(kablm215.GetField("dtKASMAT", Alle).GetValue(frm), DataTable)

            Assert.Equal("Beton Kies Sand", String.Join(" ", dt.Rows(0)("BZ"), dt.Rows(1)("BZ"), dt.Rows(2)("BZ")))
            Assert.Equal(1200D, Decimal.Parse(CStr(dt.Rows(0)("EK"))))
            Assert.Equal(10.63D, Decimal.Parse(CStr(dt.Rows(1)("EK"))))
            Assert.Equal("", dt.Rows(2)("EK"))
        End Using
    End Sub

End Class
