' Loads one shared settings record from the KAVOR table over the form's ODBC connection. If no
' record exists yet, it creates and saves a default one. It then unpacks the record's DRVOR text
' into form-level fields: five integer values and one Boolean flag for each of the MA, LO, GE and
' TL groups. Errors are handled by Fehlermeldung, and the command is always disposed.
Imports System.Data.Odbc
Imports iBSpvc
Imports Infragistics.Win.UltraWinGrid.CellClickAction
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinEditors
Imports System.Resources
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "globale Variable"

#End Region


    ''' <summary>
    ''' Looks up the row where PROGRAMM is "STAUF" and BENUTZER is "ALLE". Both the lookup and any
    ''' insert use these same two key values, so a later call finds the row this call created.
    ''' </summary>
    Sub L_HOLE_SM()


        Dim myCmd As New OdbcCommand
        myCmd.Parameters.Clear()

        Try

            myCmd.Connection = cnnPGMKAIBS
            myCmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            myCmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "STAUF"
            myCmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

            myCmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = myCmd

            ' The table is cleared before Fill so rows from an earlier call are not kept alongside
            ' the new result.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete commands from the select above.
            ' daKAVOR.Update below needs the insert command to save a new row.
            Dim mySqlCommandBuilder As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = mySqlCommandBuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = mySqlCommandBuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = mySqlCommandBuilder.GetDeleteCommand(True)

            ' drvor holds every setting as one string built by PutItemID and read back by
            ' GetItemID under keys such as "MA_ST5".
            Dim drvor As String = ""

            ' On first use, each group flag is written as "F" and each integer setting and
            ' position as "0". The new row is saved at once, so the parsing below always reads a
            ' complete string.
            If dtKAVOR.Rows.Count = 0 Then
                Dim drKAVOR As DataRow
                drKAVOR = dtKAVOR.NewRow
                PutItemID(drvor, "TL_GRU", "F")
                PutItemID(drvor, "MA_GRU", "F")
                PutItemID(drvor, "GE_GRU", "F")
                PutItemID(drvor, "LO_GRU", "F")
                PutItemID(drvor, "TL_ST5", "0")
                PutItemID(drvor, "TL_ST4", "0")
                PutItemID(drvor, "TL_ST3", "0")
                PutItemID(drvor, "TL_ST2", "0")
                PutItemID(drvor, "TL_ST1", "0")
                PutItemID(drvor, "MA_ST5", "0")
                PutItemID(drvor, "MA_ST4", "0")
                PutItemID(drvor, "MA_ST3", "0")
                PutItemID(drvor, "MA_ST2", "0")
                PutItemID(drvor, "MA_ST1", "0")
                PutItemID(drvor, "GE_ST5", "0")
                PutItemID(drvor, "GE_ST4", "0")
                PutItemID(drvor, "GE_ST3", "0")
                PutItemID(drvor, "GE_ST2", "0")
                PutItemID(drvor, "GE_ST1", "0")
                PutItemID(drvor, "LO_ST5", "0")
                PutItemID(drvor, "LO_ST4", "0")
                PutItemID(drvor, "LO_ST3", "0")
                PutItemID(drvor, "LO_ST2", "0")
                PutItemID(drvor, "LO_ST1", "0")
                PutItemID(drvor, "X_POS", "0")
                PutItemID(drvor, "Y_POS", "0")
                drKAVOR("DRVOR") = drvor
                drKAVOR("PROGRAMM") = "STAUF"
                drKAVOR("BENUTZER") = "ALLE"
                dtKAVOR.Rows.Add(drKAVOR)
                daKAVOR.Update(dtKAVOR)
            Else
                ' Only the first matching row is used, even if the query returns several.
                drvor = dtKAVOR.Rows(0)("DRVOR")
            End If


            ' These integer settings are read back with iBSInt, whether they come from the stored
            ' string or from the freshly built default.
            mast5 = iBSInt(GetItemID(drvor, "MA_ST5"))
            mast4 = iBSInt(GetItemID(drvor, "MA_ST4"))
            mast3 = iBSInt(GetItemID(drvor, "MA_ST3"))
            mast2 = iBSInt(GetItemID(drvor, "MA_ST2"))
            mast1 = iBSInt(GetItemID(drvor, "MA_ST1"))
            ' The flag is True only for the exact value "T". The default "F", or any other text,
            ' gives False, so a new record leaves all four flags False.
            If iBSStr(GetItemID(drvor, "MA_GRU")) = "T" Then
                magru = True
            Else
                magru = False
            End If


            lost5 = iBSInt(GetItemID(drvor, "LO_ST5"))
            lost4 = iBSInt(GetItemID(drvor, "LO_ST4"))
            lost3 = iBSInt(GetItemID(drvor, "LO_ST3"))
            lost2 = iBSInt(GetItemID(drvor, "LO_ST2"))
            lost1 = iBSInt(GetItemID(drvor, "LO_ST1"))
            If iBSStr(GetItemID(drvor, "LO_GRU")) = "T" Then
                logru = True
            Else
                logru = False
            End If

            gest5 = iBSInt(GetItemID(drvor, "GE_ST5"))
            gest4 = iBSInt(GetItemID(drvor, "GE_ST4"))
            gest3 = iBSInt(GetItemID(drvor, "GE_ST3"))
            gest2 = iBSInt(GetItemID(drvor, "GE_ST2"))
            gest1 = iBSInt(GetItemID(drvor, "GE_ST1"))
            If iBSStr(GetItemID(drvor, "GE_GRU")) = "T" Then
                gegru = True
            Else
                gegru = False
            End If

            tlst5 = iBSInt(GetItemID(drvor, "TL_ST5"))
            tlst4 = iBSInt(GetItemID(drvor, "TL_ST4"))
            tlst3 = iBSInt(GetItemID(drvor, "TL_ST3"))
            tlst2 = iBSInt(GetItemID(drvor, "TL_ST2"))
            tlst1 = iBSInt(GetItemID(drvor, "TL_ST1"))
            If iBSStr(GetItemID(drvor, "TL_GRU")) = "T" Then
                tlgru = True
            Else
                tlgru = False
            End If


        Catch ex As Exception

            ' The error goes to Fehlermeldung and the method returns early. Fields not yet
            ' assigned keep their previous values.
            Dim myStackTrace As New StackTrace
            Dim neu As New Fehlermeldung(myStackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Runs on success and after an error, so the command is released either way.
            If Not (myCmd Is Nothing) Then
                myCmd.Dispose()
            End If
        End Try

    End Sub


End Class
