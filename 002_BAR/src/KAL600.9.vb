' Saves this form's settings back to the database in two steps, sharing the connection cnnPGMKAIBS
' and the adapters daKAVOR and daKABPRZ. The first step loads this form's row from KAVOR for the
' current user, updates its DRVOR string with the window position and the printing choices, and
' writes the row back. The second step loads the row from KABPRZ for the current firm and project,
' updates its DATEN string with the values of the numeric fields, and writes that back. If the
' first step fails, the method exits without running the second.
Imports Infragistics.Win.FormattedLinkLabel
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports BAR.DB_Access
Imports GL
Imports GL.Konstanten

Partial Public Class KAL600
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub L_SETZE_VG()
        Dim cmd As OdbcCommand = New OdbcCommand

        ' The command is new, so this Clear leaves the parameter list as it already is.
        cmd.Parameters.Clear()

        Dim cmdKABPRZ As OdbcCommand
        Dim scbKAVOR As OdbcCommandBuilder
        Dim strDRVOR As String
        Dim a1 As DataRow

        Try

            cmd.Connection = cnnPGMKAIBS
            ' The ODBC parameters are positional, so the two Add calls below must keep the same
            ' order as the question marks.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives the insert, update and delete commands from the SELECT just run,
            ' which lets daKAVOR.Update below write the edited row back. Passing True names the
            ' parameters after the columns.
            scbKAVOR = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = scbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = scbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = scbKAVOR.GetDeleteCommand(True)

            strDRVOR = ""

            ' There must be a row for this program and user. With an empty result, Rows(0) throws,
            ' the Catch reports the error, and the KABPRZ step is skipped.
            strDRVOR = dtKAVOR.Rows(0).Item("DRVOR")


            a1 = dtKAVOR.Rows(0)

            PutItemID(strDRVOR, "X_POS", Me.Location.X)
            PutItemID(strDRVOR, "Y_POS", Me.Location.Y)
            PutItemID(strDRVOR, "Vorlage", Me.DD_DV.Value)
            PutItemID(strDRVOR, "DD_DRU", Me.DD_DRU.Text)

            ' Only the first checked box in this order sets AUSGABE, so PDF wins over preview and
            ' the rest. If no box is checked, AUSGABE is not set and keeps whatever DRVOR already
            ' held.
            If Me.CB_PDF.Checked Then
                PutItemID(strDRVOR, "AUSGABE", "P")
            ElseIf Me.CB_VOR.Checked Then
                PutItemID(strDRVOR, "AUSGABE", "V")
            ElseIf Me.CB_DRD.Checked Then
                PutItemID(strDRVOR, "AUSGABE", "D")
            ElseIf Me.CB_DRW.Checked Then
                PutItemID(strDRVOR, "AUSGABE", "W")
            ElseIf Me.CB_EXL.Checked Then
                PutItemID(strDRVOR, "AUSGABE", "E")
            End If

            If Me.tsm_SCHRIST.Checked Then
                PutItemID(strDRVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(strDRVOR, "tsm_SCHRIST", "F")
            End If

            If Me.tsm_UML.Checked Then
                PutItemID(strDRVOR, "UML", "T")
            Else
                PutItemID(strDRVOR, "UML", "F")
            End If

            ' strDRVOR is whatever the PutItemID calls left in it. PROGRAMM and BENUTZER are set
            ' again to the same values the row was selected by.
            a1.Item("DRVOR") = strDRVOR
            a1.Item("PROGRAMM") = Me.Name
            a1.Item("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(True))
            Dim free As String = ""
            ' The error is handed to GL.Fehlermeldung along with a stack trace of this frame. Exit
            ' Sub still runs the Finally block, so cmd is disposed on every path.
            Dim f As New GL.Fehlermeldung(st, ex, False, free)
            Exit Sub
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try

        cmdKABPRZ = New OdbcCommand

        cmdKABPRZ.Parameters.Clear()

        Try

            cmdKABPRZ.Connection = cnnPGMKAIBS
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmdKABPRZ.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdKABPRZ.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdKABPRZ.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = cmdKABPRZ

            ' A fresh DataTable is used on each call, unlike dtKAVOR, which is cleared and reused.
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            Dim strDATEN As String

            strDATEN = dtKABPRZ.Rows(0).Item("DATEN")

            Dim a2 As DataRow

            a2 = dtKABPRZ.Rows(0)

            ' Most values are multiplied by 100 before iBSInt, so a field holding 12.5 is passed
            ' as iBSInt(1250). The L1 to L6 and B2_BZ/BZN counts and the B3 and B5 STD fields are
            ' passed unscaled, while B1_A3_ANZ is scaled. Reading DATEN back needs the same split.
            PutItemID(strDATEN, "DB_B1_A3_ANZ", CStr(iBSInt(Me.B1_A3_ANZ.Value * 100)))
            PutItemID(strDATEN, "DB_B1_A3_LON", CStr(iBSInt(Me.B1_A3_LON.Value * 100)))


            PutItemID(strDATEN, "DB_B1_L6_ANZ", CStr(iBSInt(Me.B1_L6_ANZ.Value)))
            PutItemID(strDATEN, "DB_B1_L6_LON", CStr(iBSInt(Me.B1_L6_LON.Value * 100)))
            PutItemID(strDATEN, "DB_B1_L5_ANZ", CStr(iBSInt(Me.B1_L5_ANZ.Value)))
            PutItemID(strDATEN, "DB_B1_L5_LON", CStr(iBSInt(Me.B1_L5_LON.Value * 100)))
            PutItemID(strDATEN, "DB_B1_L4_ANZ", CStr(iBSInt(Me.B1_L4_ANZ.Value)))
            PutItemID(strDATEN, "DB_B1_L4_LON", CStr(iBSInt(Me.B1_L4_LON.Value * 100)))
            PutItemID(strDATEN, "DB_B1_L3_ANZ", CStr(iBSInt(Me.B1_L3_ANZ.Value)))
            PutItemID(strDATEN, "DB_B1_L3_LON", CStr(iBSInt(Me.B1_L3_LON.Value * 100)))
            PutItemID(strDATEN, "DB_B1_L2_ANZ", CStr(iBSInt(Me.B1_L2_ANZ.Value)))
            PutItemID(strDATEN, "DB_B1_L2_LON", CStr(iBSInt(Me.B1_L2_LON.Value * 100)))

            PutItemID(strDATEN, "DB_B1_L1_ANZ", CStr(iBSInt(Me.B1_L1_ANZ.Value)))
            PutItemID(strDATEN, "DB_B1_L1_LON", CStr(iBSInt(Me.B1_L1_LON.Value * 100)))

            PutItemID(strDATEN, "DB_B2_BZN", CStr(iBSInt(Me.B2_BZN.Value)))
            PutItemID(strDATEN, "DB_B2_BZ", CStr(iBSInt(Me.B2_BZ.Value)))
            PutItemID(strDATEN, "DB_B2_LE", CStr(iBSInt(Me.B2_LE.Value * 100)))

            PutItemID(strDATEN, "DB_B3_USTD", CStr(iBSInt(Me.B3_USTD.Value)))
            PutItemID(strDATEN, "DB_B3_NSTD", CStr(iBSInt(Me.B3_NSTD.Value)))
            PutItemID(strDATEN, "DB_B3_SSTD", CStr(iBSInt(Me.B3_SSTD.Value)))
            PutItemID(strDATEN, "DB_B3_FSTD", CStr(iBSInt(Me.B3_FSTD.Value)))

            PutItemID(strDATEN, "DB_B3_EZUL", CStr(iBSInt(Me.B3_EZUL.Value * 100)))
            PutItemID(strDATEN, "DB_B3_LZUL", CStr(iBSInt(Me.B3_LZUL.Value * 100)))
            PutItemID(strDATEN, "DB_B3_SZUL", CStr(iBSInt(Me.B3_SZUL.Value * 100)))
            PutItemID(strDATEN, "DB_B3_VZUL", CStr(iBSInt(Me.B3_VZUL.Value * 100)))

            PutItemID(strDATEN, "DB_B4_SOZ", CStr(iBSInt(Me.B4_SOZ.Value * 100)))


            ' Each key ends in _AK although the control ends in _AKT, so renaming either one must
            ' keep the key that is stored in DATEN.
            PutItemID(strDATEN, "DB_B5_AUS_AK", CStr(iBSInt(Me.B5_AUS_AKT.Value * 100)))
            PutItemID(strDATEN, "DB_B5_REG_AK", CStr(iBSInt(Me.B5_REG_AKT.Value * 100)))
            PutItemID(strDATEN, "DB_B5_RZV_AK", CStr(iBSInt(Me.B5_RZV_AKT.Value * 100)))
            PutItemID(strDATEN, "DB_B5_FKO_AK", CStr(iBSInt(Me.B5_FKO_AKT.Value * 100)))
            PutItemID(strDATEN, "DB_B5_VPF_AK", CStr(iBSInt(Me.B5_VPF_AKT.Value * 100)))
            PutItemID(strDATEN, "DB_B5_STD", CStr(iBSInt(Me.B5_STD.Value)))
            PutItemID(strDATEN, "DB_B5_PRO", CStr(iBSInt(Me.B5_PRO.Value * 100)))

            PutItemID(strDATEN, "DB_B6_KGW_PRO", CStr(iBSInt(Me.B6_KGW_PRO.Value * 100)))
            PutItemID(strDATEN, "DB_B6_NNF_PRO", CStr(iBSInt(Me.B6_NNF_PRO.Value * 100)))
            PutItemID(strDATEN, "DB_B6_SON_PRO", CStr(iBSInt(Me.B6_SON_PRO.Value * 100)))

            a2.Item("DATEN") = strDATEN
            a2.Item("FIRMA") = BAR_Global.PR_FIRMA
            a2.Item("PROJEKT") = BAR_Global.PROJEKT_NR

            ' Unlike daKAVOR, no command builder is set up for daKABPRZ in this method.
            daKABPRZ.Update(dtKABPRZ)

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(True))
            Dim free As String = ""
            ' A failure here happens after KAVOR has already been saved, so the two updates are
            ' not all-or-nothing.
            Dim f As New GL.Fehlermeldung(st, ex, False, free)
            Exit Sub
        Finally
            If cmdKABPRZ IsNot Nothing Then
                cmdKABPRZ.Dispose()
            End If
        End Try

    End Sub


End Class
