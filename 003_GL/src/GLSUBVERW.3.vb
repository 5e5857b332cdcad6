' Handles this form's function keys: F1 opens help, F2 runs TasteF2, F7 or Escape ends the form
' and F8 saves. One specific Enter message becomes a Tab. Two ODBC helpers on the shared
' connection cnnPGMDBIBS either fetch a single FIFIAMT row by NR or refresh three count cells of a
' grid row for one GLADRES IDENT. Both report exceptions through Fehlermeldung and do not rethrow
' them.
Imports System.Data.Common
Imports Infragistics.Win
Imports System.Data.Odbc
Imports System.Security.Principal
Imports combit.ListLabel27
Imports telleRioProperties
Imports telleRioExtensionsV2
Imports Infragistics.Win.UltraWinGrid
Imports telleRioWindowsControls2.telleRioAllControls
Imports System.Security.AccessControl
Imports WinSCP
Imports System.Xml.XPath
Imports System.Web
Imports CYLARIA.ENTW.iBS

Partial Public Class GLSUBVERW

    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Formularservices"
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean ' Hilfefunktion etc.
        If keyData = Keys.F1 Then
            Dim ibg As New telleRioGlobal
            ' Help is opened with the application's home setting and this form's name, and the key
            ' is marked handled.
            ibg.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, MyBase.Name)
            Return True
        ElseIf keyData = Keys.F2 Then
            ' There is no Return here, so after TasteF2 the key still goes to the base handling at
            ' the end.
            TasteF2()
        ElseIf (keyData = Keys.F7) OrElse (keyData = Keys.Escape) Then
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            ' Moving focus to the save button first lets the control being edited lose focus
            ' before the save click runs.
            btnSpeichern.Focus()
            btnSpeichern.PerformClick()
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ' ENTER-taste
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            Dim Taste As Integer = iBSInt(msg.LParam)
            Select Case Taste
                ' Only an Enter whose LParam equals this value is turned into a Tab; any other
                ' Enter goes to the base handler.
                Case 18612225
                    SendKeys.Send("{TAB}")
                    Return True
                Case Else
            End Select
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region

    Private Function GET_FIFIAMT_1ROW(ue_NR As Integer) As DataRow
        Dim cm As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim dt As New DataTable

        Try
            cm = New OdbcCommand
            cm.Connection = cnnPGMDBIBS
            cm.CommandText = "SELECT * FROM FIFIAMT WHERE NR = ?"
            cm.CommandType = CommandType.Text
            cm.Parameters.Add("NR", OdbcType.Int).Value = ue_NR
            da = New OdbcDataAdapter(cm)
            da.Fill(dt)
            ' Only the first matching row is returned. When nothing matches, or when the query
            ' throws, the caller gets Nothing.
            If dt.Rows.Count > 0 Then
                Return dt.Rows.Item(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim f As New Fehlermeldung(ST, ex, False, "")
            Return Nothing
        Finally
            dt.Dispose()
            If Not da Is Nothing Then da.Dispose()
            If Not cm Is Nothing Then cm.Dispose()
        End Try
    End Function
    Private Sub AktualisiereAnzahl(ByRef ue_UDR As UltraGridRow)
        Dim cm As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Try
            cm = New OdbcCommand
            cm.Connection = cnnPGMDBIBS
            ' The three subqueries count, for one IDENT, the GLFREISTELLUNG rows with ART 'J' or
            ' 'N', the rows with ART 'U', and the GLBESCHEINIGUNG rows.
            cm.CommandText = "SELECT IDENT, (SELECT COUNT(*) FROM GLFREISTELLUNG WHERE GLFREISTELLUNG.IDENT = GLADRES.IDENT AND GLFREISTELLUNG.ART IN ('J', 'N')) AS XANZ_GLFREISTELLUNG, " & _
                " (SELECT COUNT(*) FROM GLFREISTELLUNG WHERE GLFREISTELLUNG.IDENT = GLADRES.IDENT AND GLFREISTELLUNG.ART = 'U') AS XANZ_UST1TG, " & _
                " (SELECT COUNT(*) FROM GLBESCHEINIGUNG WHERE GLBESCHEINIGUNG.IDENT = GLADRES.IDENT) AS XANZ_GLBESCHEINIGUNG FROM GLADRES WHERE IDENT = ?"
            cm.Parameters.Add("IDENT", OdbcType.Numeric).Value = iBSLng(ue_UDR.Cells("IDENT").Value)
            cm.CommandType = CommandType.Text
            da = New OdbcDataAdapter(cm)
            da.Fill(dt)
            ' The cells are written only when exactly one GLADRES row has this IDENT. With no
            ' match, the grid row keeps its old counts.
            If dt.Rows.Count = 1 Then
                ue_UDR.Cells("XANZ_GLFREISTELLUNG").Value = iBSInt(dt.Rows(0)("XANZ_GLFREISTELLUNG"))
                ue_UDR.Cells("XANZ_UST1TG").Value = iBSInt(dt.Rows(0)("XANZ_UST1TG"))
                ue_UDR.Cells("XANZ_GLBESCHEINIGUNG").Value = iBSInt(dt.Rows(0)("XANZ_GLBESCHEINIGUNG"))
                ' Update commits the new cell values from the grid row to its data source.
                ue_UDR.Update()
            End If
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim f As New Fehlermeldung(ST, ex, False, "")
        Finally
            dt.Dispose()
            If Not da Is Nothing Then da.Dispose()
            If Not cm Is Nothing Then cm.Dispose()
        End Try
    End Sub
End Class
