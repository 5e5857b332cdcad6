' Saves the form's current settings for this program and user into the KAVOR table, then stores
' the last address used in the project's KABPRZ row. L_SETZE_VG reads the settings row, writes
' each control's state into its DRVOR string as keyed entries through GL.PutItemID, and sends the
' row back through an adapter whose commands come from an OdbcCommandBuilder. It then calls
' L_SETZE_PRZ, which does the same for the LETZTE_ADR key of DATEN. Both methods use cnnPGMKAIBS
' and report errors through GL.Fehlermeldung instead of throwing.
#Region "Imports"
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.text
Imports VB = Microsoft.VisualBasic
Imports iBSGL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
#End Region
Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablendeklaration"

#End Region

    ''' <summary>
    ''' Edits the first row read for Me.Name and AppVar.BENUTZER; if no such row exists, Rows(0)
    ''' throws, the error is reported and nothing is saved, L_SETZE_PRZ included.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdPGMKAIBS As New OdbcCommand
        cmdPGMKAIBS.Parameters.Clear()

        Try
            cmdPGMKAIBS.Connection = cnnPGMKAIBS
            cmdPGMKAIBS.CommandText =
            "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            ' ODBC parameters are positional, so the order of these Add calls must match the order
            ' of the ? placeholders; the names given here do not bind them.
            cmdPGMKAIBS.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdPGMKAIBS.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            cmdPGMKAIBS.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdPGMKAIBS

            ' Clearing first makes row 0 the row just read rather than one left over from an
            ' earlier call on the same table.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives the insert, update and delete statements from the select;
            ' GetUpdateCommand needs a key or unique column in the KAVOR result, and True makes
            ' parameter names follow column names.
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim drvor As String = ""

            ' DRVOR is one string of keyed entries; it is changed in this local copy and only
            ' written back to the row further down.
            drvor = dtKAVOR.Rows(0).Item("DRVOR")
            Dim dr As DataRow = dtKAVOR.Rows(0)

            GL.PutItemID(drvor, "X_POS", CStr(Me.Location.X))
            GL.PutItemID(drvor, "Y_POS", CStr(Me.Location.Y))
            GL.PutItemID(drvor, "PfadnameMail", PfadnameMail)
            GL.PutItemID(drvor, "Vorlage", CStr(DD_DV.Value))
            GL.PutItemID(drvor, "UZEI", CStr(H_UZEI.Value))
            GL.PutItemID(drvor, "LIUEB", CStr(LIUEB.Value))
            GL.PutItemID(drvor, "TBNummer", TBNummer)
            GL.PutItemID(drvor, "tst_SLEEP", tst_SLEEP.Text)
            GL.PutItemID(drvor, "Verteiler", CStr(SB_VT.Value))
            GL.PutItemID(drvor, "DD_DRU", DD_DRU.Text)
            ' Flags are stored as "T" or "F" rather than as Boolean values.
            If (tsm_CENTER.Checked) Then GL.PutItemID(drvor, "ZENTRIERT", "T") Else GL.PutItemID(drvor, "ZENTRIERT", "F")
            If (tsm_SCHRIST.Checked) Then GL.PutItemID(drvor, "tsm_SCHRIST", "T") Else GL.PutItemID(drvor, "tsm_SCHRIST", "F")
            If CB_EM.Checked Then GL.PutItemID(drvor, "MAIL", "T") Else GL.PutItemID(drvor, "MAIL", "F")
            If CB_EINBLA.Checked Then GL.PutItemID(drvor, "CB_EINBLA", "T") Else GL.PutItemID(drvor, "CB_EINBLA", "F")
            If CB_VORTRAG.Checked Then GL.PutItemID(drvor, "CB_VORTRAG", "T") Else GL.PutItemID(drvor, "CB_VORTRAG", "F")
            If CB_1OZ.Checked Then GL.PutItemID(drvor, "CB_1OZ", "T") Else GL.PutItemID(drvor, "CB_1OZ", "F")
            If CB_1BL.Checked Then GL.PutItemID(drvor, "CB_1BL", "T") Else GL.PutItemID(drvor, "CB_1BL", "F")
            If CB_ERG.Checked Then GL.PutItemID(drvor, "CB_ERG", "T") Else GL.PutItemID(drvor, "CB_ERG", "F")
            If CB_GRAFIK.Checked Then GL.PutItemID(drvor, "CB_GRAFIK", "T") Else GL.PutItemID(drvor, "CB_GRAFIK", "F")
            If CB_UNZ.Checked Then GL.PutItemID(drvor, "CB_UNZ", "T") Else GL.PutItemID(drvor, "CB_UNZ", "F")
            If CB_ENDE.Checked Then GL.PutItemID(drvor, "CB_ENDE", "T") Else GL.PutItemID(drvor, "CB_ENDE", "F")
            If tsm_ZUSA.Checked Then GL.PutItemID(drvor, "tsm_ZUSA", "T") Else GL.PutItemID(drvor, "tsm_ZUSA", "F")
            If tsm_DRUBLA.Checked Then GL.PutItemID(drvor, "tsm_DRUBLA", "T") Else GL.PutItemID(drvor, "tsm_DRUBLA", "F")

            If tsm_DRUADR.Checked Then GL.PutItemID(drvor, "tsm_DRUADR", "T") Else GL.PutItemID(drvor, "tsm_DRUADR", "F")
            If tsm_DRUFOR.Checked Then GL.PutItemID(drvor, "tsm_DRUFOR", "T") Else GL.PutItemID(drvor, "tsm_DRUFOR", "F")

            If CB_WARTEN.Checked Then GL.PutItemID(drvor, "VerteilerWarten", "T") Else GL.PutItemID(drvor, "VerteilerWarten", "F")
            ' AUSGABE takes the letter of the first checked option in the order PDF, VOR, DRD,
            ' DRW, EXL; if none is checked, no AUSGABE entry is put at all.
            If CB_PDF.Checked Then
                GL.PutItemID(drvor, "AUSGABE", "P")
            ElseIf CB_VOR.Checked Then
                GL.PutItemID(drvor, "AUSGABE", "V")
            ElseIf CB_DRD.Checked Then
                GL.PutItemID(drvor, "AUSGABE", "D")
            ElseIf CB_DRW.Checked Then
                GL.PutItemID(drvor, "AUSGABE", "W")
            ElseIf CB_EXL.Checked Then
                GL.PutItemID(drvor, "AUSGABE", "E")
            End If
            If tsm_ADRINF.Checked Then GL.PutItemID(drvor, "tsm_ADRINF", "T") Else GL.PutItemID(drvor, "tsm_ADRINF", "F")
            If tsm_OZANZ.Checked Then GL.PutItemID(drvor, "tsm_OZANZ", "T") Else GL.PutItemID(drvor, "tsm_OZANZ", "F")
            GL.PutItemID(drvor, "Pfadname_BLU", Pfadname_BLU)
            GL.PutItemID(drvor, "Pfadname_VAL", CStr(DD_BL.Value))
            If tsm_Menge_0.Checked Then GL.PutItemID(drvor, "Menge_0", "T") Else GL.PutItemID(drvor, "Menge_0", "F")
            ' Assigning the row's columns marks it Modified, so the Update call below sends an
            ' UPDATE for it.
            dr.Item("DRVOR") = drvor
            dr.Item("PROGRAMM") = Me.Name
            dr.Item("BENUTZER") = AppVar.BENUTZER

            ' Only rows whose state changed since Fill are written to the table.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            ' Leaving here skips the L_SETZE_PRZ call at the end; Finally still disposes the
            ' command.
            Exit Sub
        Finally
            If cmdPGMKAIBS IsNot Nothing Then
                cmdPGMKAIBS.Dispose()
            End If
        End Try
        ' Reached only after the settings row was saved without an exception.
        L_SETZE_PRZ()
    End Sub
    Private Sub L_SETZE_PRZ()
        ' With no last address there is nothing to store, so KABPRZ is not read or touched.
        If LetzteAdresse = "" Then
            Exit Sub
        End If

        Dim cmdPGMKAIBS As New OdbcCommand
        cmdPGMKAIBS.Parameters.Clear()
        Try
            cmdPGMKAIBS.Connection = cnnPGMKAIBS
            cmdPGMKAIBS.CommandText =
            "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"

            ' FIRMA is bound as Int and PROJEKT as Char, in the same order as the placeholders.
            cmdPGMKAIBS.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdPGMKAIBS.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR

            cmdPGMKAIBS.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdPGMKAIBS


            dtKABPRZ.Clear()
            daKABPRZ.Fill(dtKABPRZ)

            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cb.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cb.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cb.GetDeleteCommand(True)

            Dim daten As String = ""

            ' Same read-edit-write pattern as above, so an empty result for this company and
            ' project throws here and ends up in the Catch.
            daten = dtKABPRZ.Rows(0).Item("DATEN")
            Dim dr As DataRow = dtKABPRZ.Rows(0)

            ' Only the LETZTE_ADR key is written into DATEN; the key columns are set back to the
            ' same filter values.
            GL.PutItemID(daten, "LETZTE_ADR", LetzteAdresse)
            dr.Item("DATEN") = daten
            dr.Item("FIRMA") = BAR_Global.PR_FIRMA
            dr.Item("PROJEKT") = BAR_Global.PROJEKT_NR


            daKABPRZ.Update(dtKABPRZ)


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            ' The error is shown but not rethrown, so the caller cannot tell whether the address
            ' was saved.
            Exit Sub
        Finally
            If cmdPGMKAIBS IsNot Nothing Then
                cmdPGMKAIBS.Dispose()
            End If
        End Try

    End Sub
End Class
