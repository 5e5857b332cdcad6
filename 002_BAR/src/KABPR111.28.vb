' Keeps the captions of twelve header labels (the LB_ labels) in one KAVOR row per form and fixed
' user name, and lets the user edit them through the matching tst_ edit boxes. L_HOLE_MT loads
' that row, or creates it if it is missing, then reads each caption out of the DRVOR string with
' GetItemID and fills both the label and its edit box, falling back to a built-in caption when the
' stored value is empty. Leaving any edit box calls L_SETZE_MT, which re-reads the row, packs all
' twelve edit box values back into DRVOR with PutItemID, copies them to the labels and writes the
' row through daKAVOR. Both methods share cnnPGMKAIBS, daKAVOR and dtKAVOR, and L_SETZE_MT depends
' on the row that L_HOLE_MT creates.
Imports System.Data.Odbc
Imports System.Math
Imports Aloaha_ZUGFeRD
Imports BaustoffListe
Imports BaustoffTabelle
Imports BaustoffTabelleKomplett
Imports combit.ListLabel27
Imports GL
Imports iBSGLModule
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '########################################################################################################################################################################


    '########################################################################################################################################################################

    Private Sub L_HOLE_MT()

        ' Selects the settings row by this form's Me.Name and the fixed user name. L_SETZE_MT
        ' repeats the same command text and parameters, so both must change together.
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "MUSTERNUTZER"
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            ' Clearing first leaves only the rows of this fill in the table, so Rows(0) below is
            ' the row just read and not one left from an earlier call.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete statements from the SELECT above, and
            ' daKAVOR.Update needs them to write the new or changed row. Passing True names the
            ' generated parameters after the columns.
            Dim com As New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = com.GetInsertCommand(True)
            daKAVOR.UpdateCommand = com.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = com.GetDeleteCommand(True)


            Dim MyPar As String
            MyPar = ""

            ' On the first run for this form and user a row is created, so that L_SETZE_MT, which
            ' always reads Rows(0), finds one later. Only the Kennung and Kürzel captions go into
            ' DRVOR here. The other keys stay absent and get their built-in captions from the
            ' fallbacks below.
            If dtKAVOR.Rows.Count = 0 Then

                Dim nRow As DataRow = dtKAVOR.NewRow

                'DRVOR   Kennung ItemList

                PutItemID(MyPar, "LB_Kennung", "Kennung")
                PutItemID(MyPar, "LB_Kuerzel", "Kürzel")

                ' MyPar is the value stored in DRVOR, so the code relies on the PutItemID calls
                ' having built it up.
                nRow.Item("DRVOR") = MyPar
                nRow.Item("PROGRAMM") = Me.Name
                nRow.Item("BENUTZER") = "MUSTERNUTZER"
                dtKAVOR.Rows.Add(nRow)

                ' Writes the new row at once through the generated insert command.
                daKAVOR.Update(dtKAVOR)


            Else

                ' A null DRVOR cannot convert to String, so this line throws, control drops into
                ' the Catch, and no label is set.
                MyPar = dtKAVOR.Rows.Item(0).Item("DRVOR")
            End If


            ' Every caption follows the same pattern: read the key, trim it, show it on the label
            ' and in its edit box, and use the default text when the result is empty. For example,
            ' a stored "  " trims to "" and shows "Kennung".
            LB_Kennung.Text = iBSStr(GetItemID(MyPar, "LB_Kennung")).Trim
            tst_Kennung.Text = LB_Kennung.Text
            If LB_Kennung.Text = "" Then
                LB_Kennung.Text = "Kennung"
                tst_Kennung.Text = "Kennung"
            End If

            tst_Kennung.BackColor = BAR_Global.HeaderFarbe


            LB_KUERZEL.Text = iBSStr(GetItemID(MyPar, "LB_Kuerzel")).Trim
            tst_Kuerzel.Text = LB_KUERZEL.Text
            If LB_KUERZEL.Text = "" Then
                LB_KUERZEL.Text = "Kürzel"
                tst_Kuerzel.Text = "Kürzel"

            End If
            tst_Kuerzel.BackColor = BAR_Global.HeaderFarbe

            LB_Bauherr.Text = iBSStr(GetItemID(MyPar, "LB_Bauherr")).Trim
            tst_Bauherr.Text = LB_Bauherr.Text
            If LB_Bauherr.Text = "" Then
                LB_Bauherr.Text = "Bauherr"
                tst_Bauherr.Text = "Bauherr"
            End If
            tst_Bauherr.BackColor = BAR_Global.HeaderFarbe


            LB_Planung.Text = iBSStr(GetItemID(MyPar, "LB_Planung")).Trim
            tst_Planung.Text = LB_Planung.Text
            If LB_Planung.Text = "" Then
                LB_Planung.Text = "Planung"
                tst_Planung.Text = "Planung"
            End If
            tst_Planung.BackColor = BAR_Global.HeaderFarbe

            LB_Bieter.Text = iBSStr(GetItemID(MyPar, "LB_Bieter")).Trim
            tst_Bieter.Text = LB_Bieter.Text
            If LB_Bieter.Text = "" Then
                ' The default differs from the key name here: an empty Bieter value shows "Bieter
                ' (AN)".
                LB_Bieter.Text = "Bieter (AN)"
                tst_Bieter.Text = "Bieter (AN)"
            End If
            tst_Bieter.BackColor = BAR_Global.HeaderFarbe

            LB_Zusatztext_1.Text = iBSStr(GetItemID(MyPar, "LB_Zusatztext_1")).Trim
            tst_Zusatztext_1.Text = LB_Zusatztext_1.Text
            If LB_Zusatztext_1.Text = "" Then
                LB_Zusatztext_1.Text = "Zusatztext 1"
                tst_Zusatztext_1.Text = "Zusatztext 1"
            End If
            tst_Zusatztext_1.BackColor = BAR_Global.HeaderFarbe

            LB_Zusatztext_2.Text = iBSStr(GetItemID(MyPar, "LB_Zusatztext_2")).Trim
            tst_Zusatztext_2.Text = LB_Zusatztext_2.Text
            If LB_Zusatztext_2.Text = "" Then
                LB_Zusatztext_2.Text = "Zusatztext 2"
                tst_Zusatztext_2.Text = "Zusatztext 2"
            End If
            tst_Zusatztext_2.BackColor = BAR_Global.HeaderFarbe

            LB_Zusatztext_3.Text = iBSStr(GetItemID(MyPar, "LB_Zusatztext_3")).Trim
            tst_Zusatztext_3.Text = LB_Zusatztext_3.Text
            If LB_Zusatztext_3.Text = "" Then
                LB_Zusatztext_3.Text = "Zusatztext 3"
                tst_Zusatztext_3.Text = "Zusatztext 3"
            End If
            tst_Zusatztext_3.BackColor = BAR_Global.HeaderFarbe

            LB_Zusatztext_4.Text = iBSStr(GetItemID(MyPar, "LB_Zusatztext_4")).Trim
            tst_Zusatztext_4.Text = LB_Zusatztext_4.Text
            If LB_Zusatztext_4.Text = "" Then
                LB_Zusatztext_4.Text = "Zusatztext 4"
                tst_Zusatztext_4.Text = "Zusatztext 4"
            End If
            tst_Zusatztext_4.BackColor = BAR_Global.HeaderFarbe

            LB_Zusatztext_5.Text = iBSStr(GetItemID(MyPar, "LB_Zusatztext_5")).Trim
            tst_Zusatztext_5.Text = LB_Zusatztext_5.Text
            If LB_Zusatztext_5.Text = "" Then
                LB_Zusatztext_5.Text = "Zusatztext 5"
                tst_Zusatztext_5.Text = "Zusatztext 5"
            End If
            tst_Zusatztext_5.BackColor = BAR_Global.HeaderFarbe


            ' The label controls are named LB_KALKULATOR and LB_BAULEITER, but their keys are
            ' "LB_Kalkulator" and "LB_Bauleiter". The keys must stay spelled exactly as L_SETZE_MT
            ' writes them.
            LB_KALKULATOR.Text = iBSStr(GetItemID(MyPar, "LB_Kalkulator")).Trim
            tst_Kalkulator.Text = LB_KALKULATOR.Text
            If LB_KALKULATOR.Text = "" Then
                LB_KALKULATOR.Text = "Kalkulator"
                tst_Kalkulator.Text = "Kalkulator"
            End If
            tst_Kalkulator.BackColor = BAR_Global.HeaderFarbe


            LB_BAULEITER.Text = iBSStr(GetItemID(MyPar, "LB_Bauleiter")).Trim
            tst_Bauleiter.Text = LB_BAULEITER.Text
            If LB_BAULEITER.Text = "" Then
                LB_BAULEITER.Text = "Bauleiter"
                tst_Bauleiter.Text = "Bauleiter"
            End If
            tst_Bauleiter.BackColor = BAR_Global.HeaderFarbe



        Catch ex As System.Exception
            ' Any failure while loading, creating or reading the row ends here. The error goes to
            ' GL.Fehlermeldung, and the labels keep whatever was set before the failure.
            Dim st As New StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")

        Finally

            ' The command is disposed in every case. daKAVOR still refers to it as SelectCommand,
            ' and each method assigns a fresh command before its next Fill.
            cmd.Dispose()

        End Try
    End Sub

    ''' <summary>
    ''' Leaving any of the twelve edit boxes saves all twelve captions, not only the edited one.
    ''' Each leave costs one read and one write of the KAVOR row.
    ''' </summary>
    Private Sub tst_Kennung_LostFocus(sender As Object, e As System.EventArgs) Handles tst_Kennung.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Kuerzel_LostFocus(sender As Object, e As EventArgs) Handles tst_Kuerzel.LostFocus
        L_SETZE_MT()
    End Sub
    Private Sub tst_Bauherr_LostFocus(sender As Object, e As EventArgs) Handles tst_Bauherr.LostFocus
        L_SETZE_MT()
    End Sub
    Private Sub tst_Planung_LostFocus(sender As Object, e As EventArgs) Handles tst_Planung.LostFocus
        L_SETZE_MT()
    End Sub
    Private Sub tst_Bieter_LostFocus(sender As Object, e As EventArgs) Handles tst_Bieter.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Zusatztext_1_LostFocus(sender As Object, e As EventArgs) Handles tst_Zusatztext_1.LostFocus
        L_SETZE_MT()
    End Sub
    Private Sub tst_Zusatztext_2_LostFocus(sender As Object, e As EventArgs) Handles tst_Zusatztext_2.LostFocus
        L_SETZE_MT()
    End Sub
    Private Sub tst_Zusatztext_3_LostFocus(sender As Object, e As EventArgs) Handles tst_Zusatztext_3.LostFocus
        L_SETZE_MT()
    End Sub
    Private Sub tst_Zusatztext_4_LostFocus(sender As Object, e As EventArgs) Handles tst_Zusatztext_4.LostFocus
        L_SETZE_MT()
    End Sub
    Private Sub tst_Zusatztext_5_LostFocus(sender As Object, e As EventArgs) Handles tst_Zusatztext_5.LostFocus
        L_SETZE_MT()
    End Sub
    Private Sub tst_Kalkulator_LostFocus(sender As Object, e As EventArgs) Handles tst_Kalkulator.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Bauleiter_LostFocus(sender As Object, e As EventArgs) Handles tst_Bauleiter.LostFocus
        L_SETZE_MT()
    End Sub


    ''' <summary>
    ''' Writes the text of all twelve edit boxes into the DRVOR string of this form's and user's row
    ''' and copies it onto the labels. The row is re-read first, so the update compares against the
    ''' current database values rather than a stale dtKAVOR.
    ''' </summary>
    Private Sub L_SETZE_MT()
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "MUSTERNUTZER"
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim com As New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = com.GetInsertCommand(True)
            daKAVOR.UpdateCommand = com.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = com.GetDeleteCommand(True)

            Dim MyPar As String
            MyPar = ""

            ' Assumes the row exists, as L_HOLE_MT creates it. With no row, Rows.Item(0) throws
            ' and the Catch reports the error without saving. Starting from the stored DRVOR keeps
            ' any keys this method does not overwrite.
            MyPar = dtKAVOR.Rows.Item(0).Item("DRVOR")
            Dim NewRow As DataRow = dtKAVOR.Rows(0)

            PutItemID(MyPar, "LB_Kennung", tst_Kennung.Text)
            PutItemID(MyPar, "LB_Kuerzel", tst_Kuerzel.Text)
            PutItemID(MyPar, "LB_Bauherr", tst_Bauherr.Text)
            PutItemID(MyPar, "LB_Planung", tst_Planung.Text)
            PutItemID(MyPar, "LB_Bieter", tst_Bieter.Text)
            PutItemID(MyPar, "LB_Zusatztext_1", tst_Zusatztext_1.Text)
            PutItemID(MyPar, "LB_Zusatztext_2", tst_Zusatztext_2.Text)
            PutItemID(MyPar, "LB_Zusatztext_3", tst_Zusatztext_3.Text)
            PutItemID(MyPar, "LB_Zusatztext_4", tst_Zusatztext_4.Text)
            PutItemID(MyPar, "LB_Zusatztext_5", tst_Zusatztext_5.Text)

            ' The labels take the text unchanged: unlike in L_HOLE_MT there is no trim and no
            ' default. An emptied box therefore leaves an empty label until the next load
            ' substitutes the default caption.
            LB_Kennung.Text = tst_Kennung.Text
            LB_KUERZEL.Text = tst_Kuerzel.Text
            LB_Bauherr.Text = tst_Bauherr.Text
            LB_Planung.Text = tst_Planung.Text
            LB_Bieter.Text = tst_Bieter.Text
            LB_Zusatztext_1.Text = tst_Zusatztext_1.Text
            LB_Zusatztext_2.Text = tst_Zusatztext_2.Text
            LB_Zusatztext_3.Text = tst_Zusatztext_3.Text
            LB_Zusatztext_4.Text = tst_Zusatztext_4.Text
            LB_Zusatztext_5.Text = tst_Zusatztext_5.Text

            PutItemID(MyPar, "LB_Kalkulator", tst_Kalkulator.Text)
            PutItemID(MyPar, "LB_Bauleiter", tst_Bauleiter.Text)

            LB_KALKULATOR.Text = tst_Kalkulator.Text
            LB_BAULEITER.Text = tst_Bauleiter.Text

            ' PROGRAMM and BENUTZER get the same values the row was selected by, so only DRVOR
            ' actually changes.
            NewRow.Item("DRVOR") = MyPar
            NewRow.Item("PROGRAMM") = Me.Name
            NewRow.Item("BENUTZER") = "MUSTERNUTZER"

            ' Sends the edited row through the builder's update command. Because the table was
            ' just refilled, its original values match the database.
            daKAVOR.Update(dtKAVOR)

        Catch ex As System.Exception
            ' Errors, including a missing row, are reported through GL.Fehlermeldung. If the
            ' failure comes before Update, the database row stays as it was.
            Dim st As New StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")

        Finally

            cmd.Dispose()
        End Try

    End Sub


End Class
