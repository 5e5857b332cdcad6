Imports System.Data.Odbc
Imports Xunit

' The database that stands in for the Oracle server (db/setup.sh): given SQL of the code, run over
' the login XML's DSN as the code runs it.
Public Class DatabaseTests

    Private Const CnnDBIBS As String = "uid=DBIBS;dsn=DBIBS;pwd=ibs"
    Private Const CnnKAIBS As String = "uid=KAIBS;dsn=KAIBS;pwd=ibs"

    ' GL telleRioGlobal.NLS_LANG_ok: its INSERT names a table alias, and the start goes on only if
    ' 1.1 reads back as "1,1".
    <Fact>
    Public Sub NLS_LANG_ok_statements_read_back_1_1_in_German()
        Dim name As String = "TMP_" & Now.Ticks.ToString
        Using cnn As New OdbcConnection(CnnDBIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            Try
                cmd.CommandText = "CREATE TABLE " & name & " (FELD NUMBER(2,1))"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "INSERT INTO " & name & " FELD VALUES (1.1)"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "SELECT FELD FROM " & name
                Assert.Equal("1,1", cmd.ExecuteScalar().ToString())
            Finally
                cmd.CommandText = "DROP TABLE " & name
                cmd.ExecuteNonQuery()
            End Try
        End Using
    End Sub

    ' BAR KABGL113: the DELETE without FROM removes the project's rows, and no other.
    <Fact>
    Public Sub Delete_without_from_removes_the_projects_rows()
        Using cnn As New OdbcConnection(CnnKAIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            cmd.CommandText = "DELETE FROM KABKTM WHERE FIRMA = 1 AND PROJEKT IN ('T1', 'T2')"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "INSERT INTO KABKTM (FIRMA, PROJEKT, BLATT, OZ, KTR) VALUES (?, ?, ?, ?, ?)"
            For Each projekt As String In {"T1", "T2"}
                cmd.Parameters.Clear()
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = 1
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = projekt
                cmd.Parameters.Add("BLATT", OdbcType.Char).Value = "1"
                cmd.Parameters.Add("OZ", OdbcType.Char).Value = "01.0010"
                cmd.Parameters.Add("KTR", OdbcType.Char).Value = "100"
                cmd.ExecuteNonQuery()
            Next

            cmd.CommandText = "DELETE KABKTM WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Clear()
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = 1
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = "T1"
            Assert.Equal(1, cmd.ExecuteNonQuery())

            cmd.CommandText = "SELECT PROJEKT FROM KABKTM WHERE FIRMA = 1 AND PROJEKT IN ('T1', 'T2')"
            cmd.Parameters.Clear()
            Assert.Equal("T2", cmd.ExecuteScalar().ToString())
        End Using
    End Sub

End Class
