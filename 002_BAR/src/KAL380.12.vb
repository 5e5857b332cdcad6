' Loads the stored texts for program KABRK300 and user TEXTE from the KAVOR table into the form's
' fields P13_T, P14_T and TEZEI. All texts live in the DRVOR column of one row as keyed items,
' written with PutItemID and read with GetItemID. If no row exists, a row with default texts is
' created and saved first.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinMaskedEdit
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports iBS4
Imports System.Drawing.Printing
Imports Infragistics.Win


Partial Public Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_HOLE_TE()
        iBS_SetStatusText("Einlesen Texte aktiv...")
        Dim cmdPGMKAIBS As OdbcCommand = New OdbcCommand

        cmdPGMKAIBS.Parameters.Clear()

        Try
            cmdPGMKAIBS.Connection = cnnPGMKAIBS

            ' The "?" placeholders are positional, so the Parameters.Add calls must stay in the
            ' order PROGRAMM, then BENUTZER.
            cmdPGMKAIBS.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdPGMKAIBS.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABRK300"
            cmdPGMKAIBS.Parameters.Add("BENUTZER", OdbcType.Char).Value = "TEXTE"
            cmdPGMKAIBS.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdPGMKAIBS

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cmdbKAVOR As OdbcCommandBuilder
            ' The builder derives insert, update and delete commands from this SELECT; without
            ' them daKAVOR.Update below could not save a new row.
            cmdbKAVOR = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmdbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdbKAVOR.GetDeleteCommand(True)

            Dim DRVOR As String = ""

            ' With no stored row, the defaults are saved at once, so later calls read them through
            ' the Else branch.
            If dtKAVOR.Rows.Count = 0 Then
                'dann wird Tabelle initialisiert
                Dim drKAVOR1 As DataRow = dtKAVOR.NewRow

                PutItemID(DRVOR, "P13", "Steuerschuldnerschaft des Leistungsempfängers [§13b] UStG.")
                PutItemID(DRVOR, "P14", "Die Rechnung ist lt. Schwarzarbeitsbekämpfungsgesetz in Verbindung mit §14b Abs.1 Satz 5 UStG zwei Jahre lang aufzubewahren.")
                PutItemID(DRVOR, "PF", "Postfach")
                PutItemID(DRVOR, "TEZEI", "#")

                drKAVOR1.Item("DRVOR") = DRVOR
                drKAVOR1.Item("PROGRAMM") = "KABRK300"
                drKAVOR1.Item("BENUTZER") = "TEXTE"
                dtKAVOR.Rows.Add(drKAVOR1)
                daKAVOR.Update(dtKAVOR)

            Else
                ' Only the first matching row is used.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            P13_T = iBSStr(GetItemID(DRVOR, "P13")).Trim
            P14_T = iBSStr(GetItemID(DRVOR, "P14")).Trim
            TEZEI = iBSStr(GetItemID(DRVOR, "TEZEI")).Trim

            ' An empty stored value falls back to "#", the same default seeded above.
            If TEZEI = "" Then TEZEI = "#"

        Catch ex As Exception

            ' After an error, the fields keep their previous values, because the assignments above
            ' are skipped.
            Dim objFM = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            cmdPGMKAIBS.Dispose()
            If Not cmdPGMKAIBS Is Nothing Then
                cmdPGMKAIBS.Dispose()
            End If
        End Try

    End Sub

End Class
