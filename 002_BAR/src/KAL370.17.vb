' Loads the project header and the per-program settings for the KAL370 form. L_HOLE_PR reads the
' KABPRO row for PR_FIRMA and PROJEKT_NR. From it, it sets the window caption, the project display
' strings, the OZ digit counts, the letterhead path and NaKoOZ, then reads the builder, planner
' and bidder addresses. L_HOLE_MT and L_SETZE_MT share daKAVOR and dtKAVOR and work on one KAVOR
' row, keyed by program name and a fixed BENUTZER value, whose DRVOR column is a keyed string read
' and written with GetItemID and PutItemID. L_HOLE_MT has to run before L_SETZE_MT, because only
' L_HOLE_MT creates that row when it is missing. Every LostFocus on a caption or LU box saves all
' of them again through L_SETZE_MT.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports System.Math
Imports System.Data.Odbc

Partial Public Class KAL370
    Inherits iBSForm

    ''' <summary>
    ''' If no project row is found or an exception occurs, this calls L_ENDE and returns before any
    ''' address lookup.
    ''' </summary>
    Private Sub L_HOLE_PR()
        Dim cmd As OdbcCommand = New OdbcCommand
        Dim ME_DIV As String
        Dim ME_DVZ As String
        Dim ME_LSTCHG As String

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            ' The ODBC placeholders are positional, so the parameters must be added in the same
            ' order as the question marks in the SELECT.
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd
            ' Fill appends to dtKABPRO without clearing it first, and everything below reads only
            ' Rows(0).
            daKABPRO.Fill(dtKABPRO)

            If dtKABPRO.Rows.Count = 0 Then
                ' ASKText is reset so that no keys from an earlier dialog carry over. The dialog
                ' gets one message line (T0), blank lines T1 to T5, a single OK button (B0), and
                ' BI set to "I".
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                ' L_ENDE followed by Exit Sub stops the method here, so the address code after the
                ' Try never runs without a project row.
                L_ENDE()
                Exit Sub
            End If
            Dim ME_NR As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim ME_BEZ1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim ME_BEZ2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim ME_BEZ3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            Text = Me_Text & " [" & ME_NR & " / " & ME_BEZ1 & "]"
            PROJEKT_AKT = PROJEKT_NR
            PROJEKT_ANZ = ME_NR & " / " & ME_BEZ1
            ' Digit counts for each OZ level, from S5 down to S1, then position and index, are
            ' converted with iBSInt into the shared G_OZ fields.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

            Pfadname_Briefbogen = iBSStr(dtKABPRO.Rows(0).Item("BRIEFBOGEN")).Trim

            ' Nach Kapitel / Losen / OZ mit RUND
            If iBSBool(dtKABPRO.Rows(0).Item("ME_RUND")) Then NaKoOZ = True


        Catch ex As Exception
            ' The error is reported through Fehlermeldung with the full stack trace, and the form
            ' is then ended just as in the not-found case.
            Dim st As New Diagnostics.StackTrace(True)
            Dim meldung As New GL.Fehlermeldung(st, ex)
            L_ENDE()
            Exit Sub
        Finally
            ' Finally also runs on both Exit Sub paths above, so the command is disposed on every
            ' exit.
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        'Bauherr Projektdaten 
        ME_DIV = "" : ME_DVZ = "" : ME_LSTCHG = ""
        ' An address is read only for a positive id. The role code (BH builder, PL planner, AB
        ' bidder) tells L_LESE_AD which slot to fill, so a BAUHERR1 of 0 skips the builder.
        If iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")) > 0 Then L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")), "BH")

        'Planer Projektdaten 
        If iBSInt(dtKABPRO.Rows(0).Item("BAUHERR2")) > 0 Then L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BAUHERR2")), "PL")

        'Bieter 
        If iBSInt(dtKABPRO.Rows(0).Item("BIETER")) > 0 Then L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BIETER")), "AB")

        ' With BIETER = 0, the bidder data comes from L_LESE_FI instead of L_LESE_AD. A negative
        ' BIETER triggers neither call.
        If iBSInt(dtKABPRO.Rows(0).Item("BIETER")) = 0 Then L_LESE_FI()

    End Sub
    ''' <summary>
    ''' Loads the one KAVOR row for this program (Name) and the fixed BENUTZER "WELROVIA". DRVOR
    ''' holds all three captions and the five LU values as keyed entries.
    ''' </summary>
    Private Sub L_HOLE_MT()

        Dim cmd As OdbcCommand = New OdbcCommand
        cmd.Parameters.Clear()

        Dim builder As OdbcCommandBuilder
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "WELROVIA"
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)


            ' The builder derives the INSERT, UPDATE and DELETE commands from the SELECT on
            ' daKAVOR. Passing True makes it name the parameters after the columns. daKAVOR.Update
            ' needs these commands, here and in L_SETZE_MT.
            builder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = builder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = builder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = builder.GetDeleteCommand(True)

            Dim DRVOR As String = ""

            ' On first use, only the three caption keys are written. The LU keys are absent, so
            ' the LU boxes get whatever GetItemID returns for a missing key.
            If dtKAVOR.Rows.Count = 0 Then
                Dim NewRow As DataRow = dtKAVOR.NewRow()
                PutItemID(DRVOR, "LB_KOM1", "Kommentar 1")
                PutItemID(DRVOR, "LB_KOM2", "Kommentar 2")
                PutItemID(DRVOR, "LB_KOM3", "Kommentar 3")
                NewRow.Item("DRVOR") = DRVOR
                NewRow.Item("PROGRAMM") = Name
                NewRow.Item("BENUTZER") = "WELROVIA"
                dtKAVOR.Rows.Add(NewRow)
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' A blank stored caption falls back to "Kommentar n" on the screen only. The stored
            ' value stays blank until L_SETZE_MT writes the box text back.
            LB_KOM1.Text = iBSStr(GetItemID(DRVOR, "LB_KOM1")).Trim
            tst_KOM1.Text = LB_KOM1.Text
            If LB_KOM1.Text = "" Then LB_KOM1.Text = "Kommentar 1" : tst_KOM1.Text = "Kommentar 1"
            tst_KOM1.BackColor = HeaderFarbe

            LB_KOM2.Text = iBSStr(GetItemID(DRVOR, "LB_KOM2")).Trim
            tst_KOM2.Text = LB_KOM2.Text
            If LB_KOM2.Text = "" Then LB_KOM2.Text = "Kommentar 2" : tst_KOM2.Text = "Kommentar 2"
            tst_KOM2.BackColor = HeaderFarbe

            LB_KOM3.Text = iBSStr(GetItemID(DRVOR, "LB_KOM3")).Trim
            tst_KOM3.Text = LB_KOM3.Text
            If LB_KOM3.Text = "" Then LB_KOM3.Text = "Kommentar 3" : tst_KOM3.Text = "Kommentar 3"
            tst_KOM3.BackColor = HeaderFarbe

            ' tst_SLEEP only gets the header colour here. Its text is neither loaded nor saved by
            ' this code.
            tst_SLEEP.BackColor = HeaderFarbe

            ' Unlike the captions, the LU texts get no default when they are blank.
            tst_LU01.Text = iBSStr(GetItemID(DRVOR, "LU01")).Trim
            tst_LU01.BackColor = HeaderFarbe

            tst_LU02.Text = iBSStr(GetItemID(DRVOR, "LU02")).Trim
            tst_LU02.BackColor = HeaderFarbe

            tst_LU03.Text = iBSStr(GetItemID(DRVOR, "LU03")).Trim
            tst_LU03.BackColor = HeaderFarbe

            tst_LU04.Text = iBSStr(GetItemID(DRVOR, "LU04")).Trim
            tst_LU04.BackColor = HeaderFarbe

            tst_LU05.Text = iBSStr(GetItemID(DRVOR, "LU05")).Trim
            tst_LU05.BackColor = HeaderFarbe

        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace(True)
            Dim meldung As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Each LostFocus handler saves every caption and every LU value, not just the box that lost
    ''' focus.
    ''' </summary>
    Private Sub tst_KOM1_LostFocus(sender As Object, e As EventArgs) Handles tst_KOM1.LostFocus
        L_SETZE_MT()
    End Sub
    Private Sub tst_KOM2_LostFocus(sender As Object, e As EventArgs) Handles tst_KOM2.LostFocus
        L_SETZE_MT()
    End Sub
    Private Sub tst_KOM3_LostFocus(sender As Object, e As EventArgs) Handles tst_KOM3.LostFocus
        L_SETZE_MT()
    End Sub
    Private Sub tst_LU01_LostFocus(sender As Object, e As EventArgs) Handles tst_LU01.LostFocus
        ' The LU text is copied into LIUEB before saving. The LU02 to LU05 handlers also move the
        ' focus to LIUEB afterwards, but this one does not.
        LIUEB.value = tst_LU01.Text
        L_SETZE_MT()
    End Sub
    ''' <summary>
    ''' A click only hands the text to LIUEB and focuses it. It does not save.
    ''' </summary>
    Private Sub tst_LU01_Click(sender As Object, e As EventArgs) Handles tst_LU01.Click
        LIUEB.value = tst_LU01.Text
        LIUEB.Focus()
    End Sub
    Private Sub tst_LU02_LostFocus(sender As Object, e As EventArgs) Handles tst_LU02.LostFocus
        LIUEB.value = tst_LU02.Text
        L_SETZE_MT()
        LIUEB.Focus()
    End Sub
    Private Sub tst_LU02_Click(sender As Object, e As EventArgs) Handles tst_LU02.Click
        LIUEB.value = tst_LU02.Text
        LIUEB.Focus()
    End Sub
    Private Sub tst_LU03_LostFocus(sender As Object, e As EventArgs) Handles tst_LU03.LostFocus
        LIUEB.value = tst_LU03.Text
        L_SETZE_MT()
        LIUEB.Focus()
    End Sub
    Private Sub tst_LU03_Click(sender As Object, e As EventArgs) Handles tst_LU03.Click
        LIUEB.value = tst_LU03.Text
        LIUEB.Focus()
    End Sub
    Private Sub tst_LU04_LostFocus(sender As Object, e As EventArgs) Handles tst_LU04.LostFocus
        LIUEB.value = tst_LU04.Text
        L_SETZE_MT()
        LIUEB.Focus()
    End Sub
    Private Sub tst_LU04_Click(sender As Object, e As EventArgs) Handles tst_LU04.Click
        LIUEB.value = tst_LU04.Text
        LIUEB.Focus()
    End Sub
    Private Sub tst_LU05_LostFocus(sender As Object, e As EventArgs) Handles tst_LU05.LostFocus
        LIUEB.value = tst_LU05.Text
        L_SETZE_MT()
        LIUEB.Focus()
    End Sub
    Private Sub tst_LU05_Click(sender As Object, e As EventArgs) Handles tst_LU05.Click
        LIUEB.value = tst_LU05.Text
        LIUEB.Focus()
    End Sub

    ''' <summary>
    ''' Rereads the KAVOR row, writes the current caption and LU box texts into its DRVOR string,
    ''' and saves the row with the commands built from the same SELECT.
    ''' </summary>
    Private Sub L_SETZE_MT()

        Dim cmd As OdbcCommand = New OdbcCommand
        cmd.Parameters.Clear()
        Dim builder As OdbcCommandBuilder

        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "WELROVIA"
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd

            ' Clearing before Fill makes Rows(0) the freshly read row, so Update sends only the
            ' change made below.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            builder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = builder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = builder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = builder.GetDeleteCommand(True)

            Dim DRVOR As String = ""


            ' The row is expected to exist already, having been created by L_HOLE_MT. With an
            ' empty table this throws, the Catch reports it, and nothing is saved.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            Dim row As DataRow
            row = dtKAVOR.Rows(0)

            PutItemID(DRVOR, "LB_KOM1", tst_KOM1.Text)
            ' The labels get the raw text without Trim or a default. A cleared box therefore
            ' leaves its label blank, unlike the fallback used in L_HOLE_MT.
            LB_KOM1.Text = tst_KOM1.Text

            PutItemID(DRVOR, "LB_KOM2", tst_KOM2.Text)
            LB_KOM2.Text = tst_KOM2.Text

            PutItemID(DRVOR, "LB_KOM3", tst_KOM3.Text)
            LB_KOM3.Text = tst_KOM3.Text

            PutItemID(DRVOR, "LU01", tst_LU01.Text)
            PutItemID(DRVOR, "LU02", tst_LU02.Text)
            PutItemID(DRVOR, "LU03", tst_LU03.Text)
            PutItemID(DRVOR, "LU04", tst_LU04.Text)
            PutItemID(DRVOR, "LU05", tst_LU05.Text)

            row.Item("DRVOR") = DRVOR
            ' PROGRAMM and BENUTZER are set to the values the row was selected by, so the key
            ' stays the same and Update issues an UPDATE for the modified row.
            row.Item("PROGRAMM") = Name
            row.Item("BENUTZER") = "WELROVIA"
            daKAVOR.Update(dtKAVOR)


        Catch ex As Exception
            ' On any failure the stored KAVOR row keeps its previous content, while the labels may
            ' already show the new texts.
            Dim st As New Diagnostics.StackTrace(True)
            Dim meldung As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()

        End Try

    End Sub
End Class
