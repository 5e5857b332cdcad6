' Loads and saves per-form header captions in KAVOR, fills two KTR drop-down lists from KABKTR,
' and reads project settings from KABPRO and KABPRZ into form fields. L_HOLE_MT reads the KAVOR
' row keyed by the form name and the fixed user "MATEX", creating it on first use, and copies the
' captions from its DRVOR string to the header text boxes and labels. Each LostFocus handler calls
' L_SETZE_MT, which writes all five text boxes back into that same row. L_HOLE_PR applies KABPRO
' values first and then lets KABPRZ flags override them. Each method passes errors to
' Fehlermeldung with a stack trace and returns.
Imports System.Data.Odbc
Imports GL

Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads the KAVOR row for this form and user "MATEX". When none exists it creates one seeded
    ''' with default captions, so L_SETZE_MT later finds a row to update. Each caption then goes to
    ''' its tst_ text box and related label, with a default used when the stored value is blank.
    ''' </summary>
    Private Sub L_HOLE_MT()
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "MATEX"

            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd

            ' Clearing before Fill keeps rows from an earlier load from staying next to the
            ' freshly read one.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives insert, update and delete statements from the SELECT, so
            ' daKAVOR.Update can write a new or changed row; True names the parameters after the
            ' columns.
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim drvor As String = ""

            ' First use for this form: DRVOR gets four default captions and is inserted. LB_KOM_9
            ' is not seeded here and falls back to "Kommentar" below.
            If dtKAVOR.Rows.Count = 0 Then
                Dim dr As DataRow = dtKAVOR.NewRow
                PutItemID(drvor, "LB_Blatt", "Blatt")
                PutItemID(drvor, "LB_Adresse", "Adresse")
                PutItemID(drvor, "LB_Term", "Ansatz")
                PutItemID(drvor, "LB_Umsatz", "EP € x")

                dr("DRVOR") = drvor
                dr("PROGRAMM") = Me.Name
                dr("BENUTZER") = "MATEX"
                dtKAVOR.Rows.Add(dr)
                ' The new row is in the Added state, so Update runs the generated INSERT.
                daKAVOR.Update(dtKAVOR)
            Else
                drvor = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' An empty trimmed value is replaced by a fixed default; the header colour is applied
            ' either way.
            LB_Blatt = GetItemID(drvor, "LB_Blatt").Trim
            tst_Blatt.Text = LB_Blatt
            If LB_Blatt = "" Then
                LB_Blatt = "Blatt"
                tst_Blatt.Text = LB_Blatt
            End If
            tst_Blatt.BackColor = HeaderFarbe

            LB_Adresse = GetItemID(drvor, "LB_Adresse").Trim
            tst_Adresse.Text = LB_Adresse
            If LB_Adresse = "" Then
                LB_Adresse = "Adresse"
                tst_Adresse.Text = "Adresse"
                B_ADRESSE.Text = LB_Adresse
            End If
            tst_Adresse.BackColor = HeaderFarbe

            B_TERM.Text = GetItemID(drvor, "LB_Term").Trim
            tst_Term.Text = B_TERM.Text
            If B_TERM.Text = "" Then
                B_TERM.Text = "Ansatz"
                tst_Term.Text = "Ansatz"
            End If
            tst_Term.BackColor = HeaderFarbe

            LB_Umsatz.Text = GetItemID(drvor, "LB_Umsatz").Trim
            tst_Umsatz.Text = LB_Umsatz.Text
            If LB_Umsatz.Text = "" Then
                LB_Umsatz.Text = "EP € x"
                tst_Umsatz.Text = "EP € x"
            End If
            tst_Umsatz.BackColor = HeaderFarbe

            B_KOM_9.Text = GetItemID(drvor, "LB_KOM_9").Trim
            tst_KOM_9.Text = B_KOM_9.Text
            If B_KOM_9.Text = "" Then
                B_KOM_9.Text = "Kommentar"
                tst_KOM_9.Text = "Kommentar"
            End If
            tst_KOM_9.BackColor = HeaderFarbe

        Catch ex As Exception
            ' Fehlermeldung receives the stack trace and the exception; the Finally block still
            ' disposes the command after Exit Sub.
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Leaving any one of the five header boxes saves all five, not only the one edited.
    ''' </summary>
    Private Sub tst_Blatt_LostFocus(sender As Object, e As EventArgs) Handles tst_Blatt.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Adresse_LostFocus(sender As Object, e As EventArgs) Handles tst_Adresse.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Term_LostFocus(sender As Object, e As EventArgs) Handles tst_Term.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_Umsatz_LostFocus(sender As Object, e As EventArgs) Handles tst_Umsatz.LostFocus
        L_SETZE_MT()
    End Sub

    Private Sub tst_KOM_9_LostFocus(sender As Object, e As EventArgs) Handles tst_KOM_9.LostFocus
        L_SETZE_MT()
    End Sub

    ''' <summary>
    ''' Re-reads the KAVOR row, writes all five text box values into its DRVOR string under the same
    ''' keys L_HOLE_MT reads, mirrors them onto the display labels and saves. It relies on the row
    ''' L_HOLE_MT creates; with no row, Rows(0) throws and the catch reports it.
    ''' </summary>
    Private Sub L_SETZE_MT()
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "MATEX"

            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim drvor As String = ""
            drvor = dtKAVOR.Rows(0).Item("DRVOR")
            ' dr is the loaded row itself, so changing its fields marks it Modified and the Update
            ' below runs the generated UPDATE.
            Dim dr As DataRow = dtKAVOR.Rows(0)

            PutItemID(drvor, "LB_Adresse", tst_Adresse.Text)
            PutItemID(drvor, "LB_Blatt", tst_Blatt.Text)
            PutItemID(drvor, "LB_Term", tst_Term.Text)
            PutItemID(drvor, "LB_Umsatz", tst_Umsatz.Text)
            PutItemID(drvor, "LB_KOM_9", tst_KOM_9.Text)

            ' No default is substituted here: an emptied box is saved empty and only replaced by
            ' the default on the next L_HOLE_MT.
            LB_Adresse = tst_Adresse.Text
            B_ADRESSE.Text = LB_Adresse
            B_TERM.Text = tst_Term.Text
            LB_Umsatz.Text = tst_Umsatz.Text
            B_KOM_9.Text = tst_KOM_9.Text


            dr("DRVOR") = drvor
            dr("PROGRAMM") = Me.Name
            dr("BENUTZER") = "MATEX"

            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Fills both KTR drop-downs from the KABKTR rows of the current company and project, ordered
    ''' by NUMMER. When there are no rows, or the query fails, the two lists and tss_KTR are hidden
    ''' instead.
    ''' </summary>
    Private Sub L_HOLE_KT()
        TSDD_KTR.DropDownItems.Clear()
        DD_KTR.Items.Clear()

        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER ASC"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

            cmd.CommandType = CommandType.Text
            daKABKTR.SelectCommand = cmd
            ' A new DataTable on each call drops rows from earlier loads.
            dtKABKTR = New DataTable
            daKABKTR.Fill(dtKABKTR)

            If dtKABKTR.Rows.Count = 0 Then
                DD_KTR.Visible = False
                TSDD_KTR.Visible = False
                tss_KTR.Visible = False
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            DD_KTR.Visible = False
            TSDD_KTR.Visible = False
            tss_KTR.Visible = False
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        ' Each entry reads "NUMMER·BEZ"; for example, NUMMER " 10 " and BEZ "Wall " give
        ' "10·Wall". If building that text throws, the entry is the number alone.
        For i As Integer = 0 To dtKABKTR.Rows.Count - 1
            Try
                TSDD_KTR.DropDownItems.Add(iBSStr(dtKABKTR.Rows(i).Item("NUMMER").Trim) & "·" & iBSStr(dtKABKTR.Rows(i).Item("BEZ").Trim))
                DD_KTR.Items.Add(iBSStr(dtKABKTR.Rows(i).Item("NUMMER").Trim) & "·" & iBSStr(dtKABKTR.Rows(i).Item("BEZ").Trim))

            Catch ex As Exception
                TSDD_KTR.DropDownItems.Add(iBSStr(dtKABKTR.Rows(i).Item("NUMMER").Trim))
                DD_KTR.Items.Add(iBSStr(dtKABKTR.Rows(i).Item("NUMMER").Trim))
            End Try
        Next
        DD_KTR.ForeColor = FARBE_ANZ_V
    End Sub

    ''' <summary>
    ''' Loads the project header from KABPRO into A_PROJEKT and the G_OZ digit-count fields, then
    ''' reads option flags from KABPRZ. The rounding fields start as nako 3 and nako_oz False.
    ''' ME_RUND in KABPRO can set nako_oz, and NK2_RUND in KABPRZ, read afterwards, overrides both
    ''' to 2 and False.
    ''' </summary>
    Private Sub L_HOLE_PR()

        nako = 3
        nako_oz = False

        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR

            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd
            daKABPRO.Fill(dtKABPRO)

            ' A missing project shows a one-button message through ASK and closes the form. T0
            ' holds the text, B0 the only button caption, and the other slots are blank.
            If dtKABPRO.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()

                Me.Close()
                Exit Sub
            End If

            Dim Projektnummer, Nummer, KuBez1, KuBez2, KuBez3 As String
            Projektnummer = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            KuBez1 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            KuBez2 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            KuBez3 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            ' Only trailing empty descriptions are dropped. With KuBez1 "A", KuBez2 "B" and KuBez3
            ' "", the result is "P1 - A - B". An empty KuBez2 with a non-empty KuBez3 still shows
            ' all three parts.
            If KuBez3 <> "" Then
                A_PROJEKT.Text = Projektnummer & " - " & KuBez1 & " - " & KuBez2 & " - " & KuBez3
            ElseIf KuBez2 <> "" Then
                A_PROJEKT.Text = Projektnummer & " - " & KuBez1 & " - " & KuBez2
            Else
                A_PROJEKT.Text = Projektnummer & " - " & KuBez1
            End If

            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))
            AdressBereich = iBSStr(dtKABPRO.Rows(0).Item("ADRESSEN")).Trim

            ' A blank ADRESSEN column falls back to a fixed default range.
            If AdressBereich = "" Then AdressBereich = "ABCDEFGH JKLMN PQRSTUVWXYZ"

            If iBSBool(dtKABPRO.Rows(0).Item("ME_RUND")) Then nako_oz = True

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            ' On error the form is closed, and the KABPRZ step is not reached.
            Me.Close()
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        Dim cmd_Z As New OdbcCommand
        cmd_Z.Parameters.Clear()
        Try

            cmd_Z.Connection = cnnPGMKAIBS
            cmd_Z.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmd_Z.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd_Z.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

            cmd_Z.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmd_Z
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            ' With no KABPRZ row the method returns early, and BglA, SchmeOK and REB2009 keep the
            ' values they had before.
            If daKABPRZ.Fill(dtKABPRZ) = 0 Then
                Exit Sub
            End If
            Dim drprz As String = ""

            drprz = dtKABPRZ.Rows(0).Item("DATEN")

            If iBSStr(GetItemID(drprz, "NK2_RUND")) = "T" Then
                nako = 2
                nako_oz = False
            End If
            ' A flag counts as set only when the stored text is exactly "T"; any other value
            ' clears BglA or SchmeOK. BglA also recolours BLATT, and the False branch leaves its
            ' colours as they were.
            If iBSStr(GetItemID(drprz, "BGLA")) = "T" Then
                BglA = True
                BLATT.ForeColor = FARBE_AKT_V
                BLATT.Appearance.BackColor = Color.PeachPuff
            Else
                BglA = False
            End If
            If iBSStr(GetItemID(drprz, "SCHME")) = "T" Then
                SchmeOK = True
            Else
                SchmeOK = False
            End If
            ' REB2009 is reset first, so it ends True only when the KABPRZ entry is "T".
            REB2009 = False
            If iBSStr(GetItemID(drprz, "REB2009")) = "T" Then REB2009 = True

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If cmd_Z IsNot Nothing Then cmd_Z.Dispose()
        End Try

    End Sub

End Class
