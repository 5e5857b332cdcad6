Imports System.Data.Odbc
Imports System.IO
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

''' <summary>
''' GL as BAR joins it at the start (iBSStartSettings): the login XML that db/setup.sh writes gives
''' the connections, and a GL screen runs on them.
''' </summary>
Public Class GLTests

    Private Shared ReadOnly LoginXml As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "db", "out", "LOGIN.XML")

    ''' <summary>Reads the login XML as BAR does and fills GLDLLVar as BAR's AppVariable does.</summary>
    Private Shared Function Anmelden(ByRef cnnDBIBS As String, ByRef cnnKAIBS As String) As Boolean
        Dim programm = "", dsn = "", user = "", pwd = "", typ = "", kaDsn = "", kaUser = "", kaPwd = "", benutzer = ""
        Dim firma As Integer
        GL.iBSVariable.InitGLDLLVar()
        ' As in a run from the service: an error goes to ADLOGBUCH instead of a dialog that waits.
        GL.iBSVariable.GLDLLVar.AufrufAusDienst = True
        If Not GL.GLModule.Lese_LOGIN_XML({"BAR.exe", LoginXml}, "KA", programm, dsn, user, pwd, typ, kaDsn, kaUser, kaPwd, firma, benutzer, New DataSet) Then Return False
        cnnDBIBS = "uid=" & user & ";dsn=" & dsn & ";pwd=" & pwd
        cnnKAIBS = "uid=" & kaUser & ";dsn=" & kaDsn & ";pwd=" & kaPwd
        GL.iBSVariable.GLDLLVar.cnnStrgDBIBS = cnnDBIBS
        GL.iBSVariable.GLDLLVar.DBIBS_DBTYP = typ
        GL.iBSVariable.GLDLLVar.Firma = firma
        GL.iBSVariable.GLDLLVar.Benutzer = benutzer
        Return programm = "LOGIN" AndAlso firma = 1
    End Function

    <Fact>
    Public Sub Lese_LOGIN_XML_gibt_beide_Verbindungen()
        Dim cnnDBIBS = "", cnnKAIBS = ""
        Assert.True(Anmelden(cnnDBIBS, cnnKAIBS))
        For Each cnn In {cnnDBIBS, cnnKAIBS}
            Using verbindung As New OdbcConnection(cnn)
                verbindung.Open()
                Assert.Equal(ConnectionState.Open, verbindung.State)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub GLADRESSEN_listet_die_Adressen_nach_der_Suche()
        Dim cnnDBIBS = "", cnnKAIBS = ""
        Assert.True(Anmelden(cnnDBIBS, cnnKAIBS))
        Using cnn As New OdbcConnection(cnnDBIBS), cmd As New OdbcCommand("", cnn)
            cnn.Open()
            cmd.CommandText = "DELETE FROM GLADRES WHERE IDENT IN (990001, 990002)"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "INSERT INTO GLADRES (IDENT, NAME1, STATUS) VALUES (?, ?, ?)"
            For Each adresse In {New Object() {990001, "Testbau GmbH", "A"}, New Object() {990002, "Testbau Inaktiv", "Z"}}
                cmd.Parameters.Clear()
                cmd.Parameters.Add("IDENT", OdbcType.Numeric).Value = adresse(0)
                cmd.Parameters.Add("NAME1", OdbcType.VarChar).Value = adresse(1)
                cmd.Parameters.Add("STATUS", OdbcType.VarChar).Value = adresse(2)
                cmd.ExecuteNonQuery()
            Next
            Try
                Using frm As New GL.GLADRESSEN
                    frm.Show()
                    Application.DoEvents()
                    ' The mask opens in search mode; F8 (btnSpeichern) reads the active addresses.
                    CType(frm.Controls.Find("btnSpeichern", True)(0), Button).PerformClick()
                    Application.DoEvents()
                    Dim grid = CType(frm.Controls.Find("ugAnzeige", True)(0), UltraGrid)
                    Dim idents = grid.Rows.Cast(Of UltraGridRow).Select(Function(r) CLng(r.Cells("IDENT").Value)).ToList()
                    Assert.Contains(990001L, idents)
                    Assert.DoesNotContain(990002L, idents)
                End Using
            Finally
                cmd.Parameters.Clear()
                cmd.CommandText = "DELETE FROM GLADRES WHERE IDENT IN (990001, 990002)"
                cmd.ExecuteNonQuery()
            End Try
        End Using
    End Sub

End Class
