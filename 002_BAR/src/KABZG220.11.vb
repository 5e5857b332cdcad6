' Builds the folder path for the current project: loads the project's KABPRZ row by company and
' project number, takes the BAUAKTE entry from its DATEN field and joins it, plus BAUAKTE_PR when
' set, under the base BAUAKTE path into BAUAKTE_PROJEKT.
Imports System.Data.OleDb
Imports GL.GlobalTypes
Imports GL
Imports WSR
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABZG220
    Inherits iBSForm

#Region "Variablen"
#End Region

#Region "Private Sub"

    Private Sub L_HOLE_BA()

        ' Returns before the reset below, so BAUAKTE_PROJEKT keeps its earlier value.
        If BAUAKTE = "" Then Exit Sub

        ' Cleared first, so every later exit or error leaves the path empty.
        BAUAKTE_PROJEKT = ""
        Dim myBAU As String = ""

        Dim myCmd As New Odbc.OdbcCommand
        myCmd.Parameters.Clear()
        Try
            'Öffnen der DB
            myCmd.Connection = cnnPGMKAIBS

            'Kopfdaten suchen
            myCmd.CommandText = "SELECT * FROM KABPRZ" _
                                & " WHERE" _
                                & " FIRMA = ?" _
                                & " AND PROJEKT = ?"

            ' ODBC binds by position, so add order must match the "?" order.
            myCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            myCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR

            myCmd.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = myCmd

            'Abfrage starten
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            If dtKABPRZ.Rows.Count = 0 Then Exit Sub

            ' Only the first returned row is used.
            myBAU = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE"))
            If myBAU.Length < 4 Then Exit Sub 'wenn Bauakte nicht mind. $Nr hat dann verlassen

            If iBSStr(BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAUAKTE & "\" & myBAU
            Else
                ' Example: base "A", entry "1234", BAUAKTE_PR "P" gives "A\1234\P".
                BAUAKTE_PROJEKT = BAUAKTE & "\" & myBAU & "\" & BAUAKTE_PR
            End If

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim myFehler As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If Not myCmd Is Nothing Then myCmd.Dispose()
        End Try

    End Sub


#End Region

End Class
