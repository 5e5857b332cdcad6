' Menu handlers and helpers of the KABEN220 form: option notices, the layout switch for the second
' target row, grid mode changes that may close the form, registration of the current user in the
' KAVOR table, and modal launches of other forms. Most handlers build a message in ASKText with
' PutItemID, set DollarStatus to 0 and call ASK; where the answer matters, DollarStatus is read
' afterwards, with 1 for the first button and 2 for the second. Many handlers end by reopening
' their menu chain with ShowDropDown, from the top level down, so the menu stays open after a
' click. L_OZ2 moves controls by fixed pixel amounts, so the way it is shown and the way it is
' hidden must stay mirror images of each other.
Imports GL

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '************************************************************************************
    '* Zuschlagfaktor einzelne Niveaustufen ... und Gesamtkorrekturfaktor
    Private Sub tsm_KFAKTOR_Click(sender As Object, e As EventArgs) Handles tsm_KFAKTOR.Click
        ' L_ANZ_OZ runs before the notice in both cases; only the wording of the notice depends on
        ' the checked state.
        L_ANZ_OZ()

        If tsm_KFAKTOR.Checked = True Then
            '................................................................................
            ' Hinweis ... Korrekturfaktor auf Nettowerte anwenden vorhanden ...
            '
            ASKText = ""
            ' Every slot from T0 to T5 and from B0 to B5 is written, even when empty, so ASKText
            ' always carries the full set of keys. Only B0 gets a caption, so the notice has a
            ' single OK button.
            PutItemID(ASKText, "T0", "Ein vorhandener Korrekturfaktor der Projektzuschläge wird auf die wird beim")
            PutItemID(ASKText, "T1", "Lesen der Geräte- oder Materialstammdaten ermittelten Nettowerte angewandt und verrechnet!")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "Eine Verrechnung in den Gesamtzuschlag der Kostenart erfolgt nicht!")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            ' The answer is not read in this handler; the reset only keeps DollarStatus from
            ' holding an older answer.
            DollarStatus = 0

            '2.Anfrage (OK)
            ASK()
        Else
            '................................................................................
            ' Hinweis ... Korrekturfaktor mit Gesamtzuschlag verrechnen ...
            '
            ASKText = ""
            PutItemID(ASKText, "T0", "Ein vorhandener Korrekturfaktor der Projektzuschläge wird in den Gesamtzuschlag der Kostenart verrechnet!")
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

            '2.Anfrage (OK)
            ASK()
        End If

        ' Reopens the options menu so it stays open after the click.
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    '************************************************************************************
    '* Darstellung Einheit in der Übersicht (damit umschalten)
    Private Sub tsm_ME_Click(sender As Object, e As EventArgs) Handles tsm_ME.Click
        ' This handler does nothing but reopen the options menu; the checked state is left as the
        ' click set it.
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    '************************************************************************************
    '* Darstellung Bezeichner in der Übersicht
    Private Sub tsm_BEZ_Click(sender As Object, e As EventArgs) Handles tsm_BEZ.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    '************************************************************************************
    '* Darstellung Bezeichner in einer Kostenartenübersicht
    Private Sub tsm_BEZ_KOS_Click(sender As Object, e As EventArgs) Handles tsm_BEZ_KOS.Click
        ' The parent menu has to be open before its submenu can drop down, so the two calls keep
        ' this order.
        tsm_OPTIONEN.ShowDropDown()
        tsm_BEZ.ShowDropDown()
    End Sub
    '************************************************************************************
    '* Darstellung Einzelpreis mit Faktor in einer Kostenartenübersicht
    Private Sub tsm_EP_FAK_Click(sender As Object, e As EventArgs) Handles tsm_EP_FAK.Click
        ' As with tsm_ME, the handler only keeps the options menu open.
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    '************************************************************************************
    '* Ziel 2 sichtbar oder nicht
    Private Sub tsm_OZ2_Click(sender As Object, e As EventArgs) Handles tsm_OZ2.Click
        ' The work is in L_OZ2, so the same layout switch can also run at start, before L_VAM_EIN.
        L_OZ2()
    End Sub
    ''' <summary>
    ''' Follows the checked state of tsm_OZ2: shown moves things by +30, hidden by -30. Example:
    ''' SPLITTER_VLI at Y 100 with height 400 becomes Y 130 and height 370 when shown, and returns
    ''' to Y 100 and height 400 when hidden. Running a branch twice in a row shifts twice, so each
    ''' call must go with a real change of the checked state.
    ''' </summary>
    Private Sub L_OZ2()
        If tsm_OZ2.Checked = True Then
            '................................................................
            ' Ziel 2 (Spalten, Boxen) sichtbar machen
            '
            SPLITTER_VLI.Height = SPLITTER_VLI.Height - 30
            ' The splitter gives up 30 at its top edge. GB_PROJEKT and H_KURZ grow by the same 30
            ' to make room for the second target row.
            SPLITTER_VLI.Location = New Point(SPLITTER_VLI.Location.X, SPLITTER_VLI.Location.Y + 30)

            GB_PROJEKT.Height = GB_PROJEKT.Height + 30

            H_KURZ.Height = H_KURZ.Height + 30
            ' A single-line text box keeps a fixed height, so Multiline is set to let the added 30
            ' take effect. The hidden branch turns it off again.
            H_KURZ.Multiline = True

            ' The target-2 fields sit 25 below the calculated fields and have the same width,
            ' forming a row directly under them.
            EP_ZIEL2.Location = New Point(EP_KALK.Location.X, EP_KALK.Location.Y + 25)
            EP_ZIEL2.Width = EP_KALK.Width

            GP_ZIEL2.Location = New Point(GP_KALK.Location.X, GP_KALK.Location.Y + 25)
            GP_ZIEL2.Width = GP_KALK.Width

            LB_EP_ZIEL2.Visible = True
            EP_ZIEL2.Visible = True
            GP_ZIEL2.Visible = True

            '.....................................................................................................
            ' OK mit Zielwerten ... verschieben nach unten, aufgrund des EP2-Feldes bei den Summenwerten
            '
            LB_EP_ZIEL2.Location = New Point(GH_KALK.Location.X, GH_KALK.Location.Y + 25)
            ' The label takes the place under GH_KALK. The first-target label and fields are
            ' hidden, so only one target row shows at a time.
            LB_EP_ZIEL2.Width = GH_KALK.Width
            LB_EP_ZIEL.Visible = False
            EP_ZIEL.Visible = False
            GP_ZIEL.Visible = False

            '.....................................................................................................
            ' Platz für Auswertung nach der Maske verschieben ...
            '
            SPLITTER_HL4.Location = New Point(SPLITTER_HL4.Location.X, SPLITTER_HL4.Location.Y - 30)
            SPLITTER_HL4.Height = SPLITTER_HL4.Height + 30

            KURZ.Location = New Point(KURZ.Location.X, KURZ.Location.Y - 30)
            KURZ.Height = KURZ.Height + 30

            NOTIZ.Location = New Point(NOTIZ.Location.X, NOTIZ.Location.Y - 30)
            NOTIZ.Height = NOTIZ.Height + 30

            H_PA.Visible = True
            ' H_PA shares the row of LB_EP_ZIEL2 and spans the summed widths of the position
            ' columns from H_ST5 to B_ROT.
            H_PA.Location = New Point(H_ST5.Location.X, LB_EP_ZIEL2.Location.Y)
            H_PA.Width = H_ST5.Width + H_ST4.Width + H_ST3.Width + H_ST2.Width + H_ST1.Width + H_POS.Width + H_IND.Width + B_ROT.Width

            '.....................................................................................................
            ' Platz für Materialverteiler der Vorbeschaffung einrichten ...
            '
            If tsm_VAM.Checked = True Then
                ' Gives back the 160 that L_VAM_EIN or the other branch took beside the short text. At
                ' start this runs before L_VAM_EIN, and nothing was taken yet.
                If Not StartMerker Then H_KURZ.Width = H_KURZ.Width + 160
                ' The place of LB_VA and VA_MENGE depends on both flags: 30 below LB_LV and
                ' LV_MENGE, or 180 to the left on the same row. The hidden branch below uses the
                ' opposite placement for each tsm_VAM state.
                LB_VA.Location = New Point(LB_LV.Location.X, LB_LV.Location.Y + 30)
                VA_MENGE.Location = New Point(LV_MENGE.Location.X, LV_MENGE.Location.Y + 30)
            Else
                LB_VA.Location = New Point(LB_LV.Location.X - 180, LB_LV.Location.Y)
                VA_MENGE.Location = New Point(LV_MENGE.Location.X - 180, LV_MENGE.Location.Y)
            End If

            '.....................................................................................................
            ' Breite der Positionsangabe halbieren ... und Dropdown-Feld bereitstellen
            '
            If tsm_OZ2_MGW.Checked = True Then
                ' With tsm_OZ2_MGW set, H_PA keeps only the three ST columns, and DD_GW starts
                ' right at its end with the width of the remaining columns. Together they span the
                ' same width H_PA had on its own.
                H_PA.Width = H_ST5.Width + H_ST4.Width + H_ST3.Width
                DD_GW.Location = New Point(H_PA.Location.X + H_PA.Width, H_PA.Location.Y)
                DD_GW.Width = H_ST2.Width + H_ST1.Width + H_POS.Width + H_IND.Width + B_ROT.Width
                DD_GW.Visible = True

                ' L_HOLE_GW is called only on this path, when the dropdown has just been made
                ' visible.
                L_HOLE_GW()
            End If
        Else
            '................................................................
            ' Ziel 2 (Spalten, Boxen) nicht sichtbar machen
            '
            SPLITTER_VLI.Location = New Point(SPLITTER_VLI.Location.X, SPLITTER_VLI.Location.Y - 30)
            SPLITTER_VLI.Height = SPLITTER_VLI.Height + 30

            GB_PROJEKT.Height = GB_PROJEKT.Height - 30

            H_KURZ.Height = H_KURZ.Height - 30
            H_KURZ.Multiline = False

            LB_EP_ZIEL2.Visible = False
            EP_ZIEL2.Visible = False
            GP_ZIEL2.Visible = False

            LB_EP_ZIEL.Visible = True
            EP_ZIEL.Visible = True
            GP_ZIEL.Visible = True

            H_PA.Visible = False
            ' DD_GW is hidden whether or not tsm_OZ2_MGW had shown it.
            DD_GW.Visible = False

            SPLITTER_HL4.Height = SPLITTER_HL4.Height - 30
            SPLITTER_HL4.Location = New Point(SPLITTER_HL4.Location.X, SPLITTER_HL4.Location.Y + 30)

            KURZ.Height = KURZ.Height - 30
            KURZ.Location = New Point(KURZ.Location.X, KURZ.Location.Y + 30)

            NOTIZ.Height = NOTIZ.Height - 30
            NOTIZ.Location = New Point(NOTIZ.Location.X, NOTIZ.Location.Y + 30)

            '.....................................................................................................
            ' Platz für Materialverteiler der Vorbeschaffung einrichten ...
            '
            If tsm_VAM.Checked = True Then
                ' Takes back the 160 that the shown branch gave to the short text when tsm_VAM is
                ' set.
                H_KURZ.Width = H_KURZ.Width - 160
                LB_VA.Location = New Point(LB_LV.Location.X - 180, LB_LV.Location.Y)
                VA_MENGE.Location = New Point(LV_MENGE.Location.X - 180, LV_MENGE.Location.Y)
            Else
                LB_VA.Location = New Point(LB_LV.Location.X, LB_LV.Location.Y + 30)
                VA_MENGE.Location = New Point(LV_MENGE.Location.X, LV_MENGE.Location.Y + 30)
            End If
        End If

    End Sub
    '************************************************************************************
    '* Grid variabel setzen
    Private Sub tsm_GRID_VAR_Click(sender As Object, e As EventArgs) Handles tsm_GRID_VAR.Click
        ' If the item reads unchecked, it is only checked again, with no prompt. The mode switch
        ' and the prompt run only when it reads checked, so the item never ends up unchecked.
        If tsm_GRID_VAR.Checked = False Then
            tsm_GRID_VAR.Checked = True
        Else
            tsm_GRID_VAR.Checked = True
            ' GRID_VAR and GRID_FIX are kept mutually exclusive; the fixed-grid handler clears
            ' this one the same way.
            tsm_GRID_FIX.Checked = False

            ' The options menu is opened before the grid submenu, because the submenu can only
            ' drop down from an open parent.
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRID.ShowDropDown()

            ASKText = ""
            ' The new grid mode takes effect only when the program is started again. B0 offers to
            ' close now and B1 cancels.
            PutItemID(ASKText, "T0", "Diese Änderung wird erst beim erneuten Aufruf dieses Programmes wirksam.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Jetzt Beenden")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0

            '2.Anfrage (Jetzt Beenden)
            ASK()

            '.....................................................
            '
            If DollarStatus = 1 Then
                ' An answer of 1, the first button, runs L_SETZE_VG and then closes the form.
                L_SETZE_VG()
                Me.Close()
            Else
                ' Any other answer keeps the form open, runs L_ANZ_TL, and triggers F10's Click
                ' handler through PerformClick, as if the user had pressed it.
                L_ANZ_TL()

                F10.PerformClick()
            End If
        End If
    End Sub
    '************************************************************************************
    '* Grid fix setzen
    Private Sub tsm_GRID_FIX_Click(sender As Object, e As EventArgs) Handles tsm_GRID_FIX.Click
        ' Mirror of tsm_GRID_VAR_Click with the two items swapped; the same rules on checking and
        ' on the answer apply.
        If tsm_GRID_FIX.Checked = False Then
            tsm_GRID_FIX.Checked = True
        Else
            tsm_GRID_FIX.Checked = True      'Darstellung in Ergebnisliste und Auswertung immer fixiert
            tsm_GRID_VAR.Checked = False     'Variable Darstellung in EL und AUS

            tsm_OPTIONEN.ShowDropDown()
            tsm_GRID.ShowDropDown()

            ASKText = ""
            PutItemID(ASKText, "T0", "Diese Änderung wird erst beim erneuten Aufruf dieses Programmes wirksam.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Jetzt Beenden")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0

            '2.Anfrage (Jetzt Beenden)
            ASK()

            If DollarStatus = 1 Then
                L_SETZE_VG()
                Me.Close()
            Else
                L_ANZ_TL()

                F10.PerformClick()
            End If

        End If
    End Sub
    '************************************************************************************
    '* Anmeldung für Programm ..
    Private Sub L_ANMELDEN()
        ' Works in two independent steps, each in its own Try. First it warns about one other user
        ' registered under "210START" whose DRVOR holds the same PROJEKT_NR, and can remove that
        ' user's entry. Then it creates or updates the current user's row. An exception in the
        ' first step does not stop the second.
        Dim l_string As String

        DollarStatus = 0
        l_string = ""

        Dim cmd As New Odbc.OdbcCommand

        cmd.Parameters.Clear()

        Try
            '............................................................................................
            ' Anwender dort bereits abmelden ...
            '
            cmd.Connection = cnnPGMKAIBS
            ' Rows come sorted by BENUTZER, so when several other users share the project, the
            ' warning names the first of them in that order.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? ORDER BY BENUTZER"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"
            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            If daKAVOR.Fill(dtKAVOR) > 0 Then
                For i As Integer = 0 To dtKAVOR.Rows.Count - 1 'Anzahl Zeilen in DataTable
                    l_string = CStr(dtKAVOR.Rows(i)("DRVOR"))
                    ' A match needs the same project and a different user, so the current user's
                    ' own row never raises the warning.
                    If PROJEKT_NR = iBSStr(GetItemID(l_string, "PROJEKT_NR")).Trim And
                        AppVar.BENUTZER <> iBSStr(dtKAVOR.Rows(i)("BENUTZER")).Trim Then

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Hinweis: In einem Kalkulationsprogramm [210, 213, 215 oder 220] arbeitet der Anwender:")
                        PutItemID(ASKText, "T1", "'" & iBSStr(dtKAVOR.Rows(i)("BENUTZER")).Trim & "'")
                        PutItemID(ASKText, "T2", "ebenfalls in diesem Projekt [" & PROJEKT_NR & "]!")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "Benutzer '" & iBSStr(dtKAVOR.Rows(i)("BENUTZER")).Trim & "' abmelden.")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "!")
                        DollarStatus = 0

                        '2.Anfrage '210STARTT
                        ASK()

                        ' 2 is the second button, B1, the offer to log off that user. With OK
                        ' nothing is removed.
                        If DollarStatus = 2 Then
                            '... abmelden des alten Benutzers
                            L_ABMELDEN(iBSStr(dtKAVOR.Rows(i)("BENUTZER")).Trim)

                        End If
                        ' The loop ends after the first match, whatever the answer, so at most one
                        ' warning is shown.
                        Exit For
                    End If
                Next i
            End If

        Catch ex As Exception

        End Try

        '............................................................................................
        ' Jetzt: Anwender dieses Users anmelden ...
        '
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives insert, update and delete statements from the select on
            ' KAVOR. Passing True makes it name the parameters after the columns.
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            ' A row is added when none exists. An existing row gets the current PROJEKT_NR
            ' in its DRVOR.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim aRow As DataRow
                aRow = dtKAVOR.NewRow

                l_string = ""
                ' A new row's DRVOR holds only the PROJEKT_NR item, written in the same PutItemID
                ' format that the first step reads with GetItemID.
                PutItemID(l_string, "PROJEKT_NR", PROJEKT_NR)
                aRow("DRVOR") = l_string
                aRow("PROGRAMM") = "210START"
                aRow("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(aRow)

                daKAVOR.Update(dtKAVOR)
            Else
                ' Only the first returned row is updated. Its existing DRVOR text is passed to
                ' PutItemID, so other items stored there stay in the string.
                Dim eRow As DataRow = dtKAVOR.Rows(0)
                l_string = iBSStr(eRow("DRVOR"))
                PutItemID(l_string, "PROJEKT_NR", PROJEKT_NR)
                eRow("DRVOR") = l_string

                daKAVOR.Update(dtKAVOR)
            End If

        Catch ex As Exception

        End Try
    End Sub
    '************************************************************************************
    '* Abmelden ...
    Private Sub L_ABMELDEN(_user As String)
        ' Deletes every "210START" row of the given user, whatever project is stored in DRVOR. The
        ' parameter order BENUTZER, PROGRAMM matches the ? marks in the statement.
        Dim cmd As New Odbc.OdbcCommand

        Try
            cmd.Connection = cnnPGMKAIBS

            cmd.Parameters.Clear()

            cmd.CommandText = "DELETE FROM KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = _user
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"
            cmd.CommandType = CommandType.Text

            cmd.ExecuteNonQuery()

        Catch ex As Exception

        Finally
            ' The command is disposed in Finally, so this happens whether the delete succeeds or
            ' throws.
            If cmd IsNot Nothing Then cmd.Dispose()

        End Try

    End Sub

#Region "Work-Flow-Programme-Starten"
    '************************************************************************************
    '* Auftragsgeber 115 aufrufen ...
    Private Sub tsm_KABGO115_Click(sender As Object, e As EventArgs) Handles tsm_KABGO115.Click
        ' Launch pattern shared by the other menu launches: wait cursor, a new form kept out of
        ' the taskbar, and this form disabled while the modal dialog runs. Finally re-enables this
        ' form even if the dialog throws.
        Cursor.Current = Cursors.WaitCursor
        Dim GO115 As New KABGO115

        GO115.ShowInTaskbar = False
        Try
            Me.Enabled = False 'Formular sperren
            GO115.ShowDialog()
            GO115.Dispose()
        Catch ex As Exception
        Finally
            Me.Enabled = True 'Formular freigeben
        End Try
    End Sub
    '************************************************************************************
    '* Auswertung 280 aufrufen ...
    Private Sub tsm_KAL280_Click(sender As Object, e As EventArgs) Handles tsm_KAL280.Click
        ' Same modal launch as for KABGO115, here for KAL280.
        Cursor.Current = Cursors.WaitCursor
        Dim AWS280 As New KAL280

        AWS280.ShowInTaskbar = False


        Try
            Me.Enabled = False 'Formular sperren
            AWS280.ShowDialog()
            AWS280.Dispose()
        Catch ex As Exception
        Finally
            Me.Enabled = True 'Formular freigeben
        End Try
    End Sub
    '************************************************************************************
    '* Auswertung 285 aufrufen ...
    Private Sub tsm_KAL285_Click(sender As Object, e As EventArgs) Handles tsm_KAL285.Click
        ' Same modal launch, for KAL285.
        Cursor.Current = Cursors.WaitCursor
        Dim AWS285 As New KAL285

        AWS285.ShowInTaskbar = False


        Try
            Me.Enabled = False 'Formular sperren
            AWS285.ShowDialog()
            AWS285.Dispose()
        Catch ex As Exception
        Finally
            Me.Enabled = True 'Formular freigeben
        End Try
    End Sub
    '************************************************************************************
    '* Zu detailierten Auswertung KABPS115 aufrufen ...
    Private Sub tsm_KABPS115_Click(sender As Object, e As EventArgs) Handles tsm_KABPS115.Click
        ' Same modal launch, for KABPS115.
        Cursor.Current = Cursors.WaitCursor
        Dim PS115 As New KABPS115

        PS115.ShowInTaskbar = False

        Try
            Me.Enabled = False 'Formular sperren
            PS115.ShowDialog()
            PS115.Dispose()
        Catch ex As Exception
        Finally
            Me.Enabled = True 'Formular freigeben
        End Try
    End Sub
    '************************************************************************************
    '* Start Posuch aufrufen ...
    Public Sub L_POSUCH_ANZ()
        ' OZAktuell has to be set from POSUCH_OZ before L_ANZ_OZ runs, so the display uses the
        ' value from the search.
        OZAktuell = POSUCH_OZ
        L_ANZ_OZ()
    End Sub
    Private Sub tsm_POSUCH_PA_Click(sender As Object, e As EventArgs) Handles tsm_POSUCH_PA.Click
        ' Opens the menu chain level by level, from tsm_PROGRAMME down to tsm_POSUCH1, since each
        ' level can only drop down from an open parent.
        tsm_PROGRAMME.ShowDropDown()
        tsm_KABPO113.ShowDropDown()
        tsm_POSUCH1.ShowDropDown()
    End Sub
#End Region    'Aufruf weiterer Programme

    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' The minimize block applies only when the form is shown modally; otherwise the handler
        ' returns at once.
        If Me.Modal = False Then
            '................................................................................
            ' Bei allen nicht modalen Fenstern nicht minimierbar ...
            '
            Exit Sub
        End If

        If Me.WindowState = FormWindowState.Minimized Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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

            '2.Anfrage (OK)
            ASK()
            ' Setting WindowState raises SizeChanged again, but the state is then Normal, so the
            ' notice is not repeated.
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub

    Private Sub tsm_AUFMIT_MA_BEZ_Click(sender As Object, e As EventArgs) Handles tsm_AUFMIT_MA_BEZ.Click
        ' The three material options act like radio items: clicking the checked one keeps it
        ' checked, and choosing one clears the other two.
        If tsm_AUFMIT_MA_BEZ.Checked = False Then
            tsm_AUFMIT_MA_BEZ.Checked = True
        Else
            tsm_AUFMIT_MA_KOS.Checked = False     'Materialoption Kostenartbezieher
            tsm_AUFMIT_MA_FAK.Checked = False     'Materialoption Kostenartbezieher

            'Reihenfolge ist wichtig
            tsm_AUF.ShowDropDown()
            tsm_AUFMIT_MA.ShowDropDown()
        End If
    End Sub

    Private Sub tsm_AUFMIT_MA_KOS_Click(sender As Object, e As EventArgs) Handles tsm_AUFMIT_MA_KOS.Click
        ' Same exclusive handling as tsm_AUFMIT_MA_BEZ, with the KOS item kept checked.
        If tsm_AUFMIT_MA_KOS.Checked = False Then
            tsm_AUFMIT_MA_KOS.Checked = True
        Else
            tsm_AUFMIT_MA_BEZ.Checked = False     'Materialoption Kostenartbezieher
            tsm_AUFMIT_MA_FAK.Checked = False     'Materialoption Kostenartbezieher

            'Reihenfolge ist wichtig
            tsm_AUF.ShowDropDown()
            tsm_AUFMIT_MA.ShowDropDown()
        End If
    End Sub

    Private Sub tsm_AUFMIT_MA_FAK_Click(sender As Object, e As EventArgs) Handles tsm_AUFMIT_MA_FAK.Click
        ' Same exclusive handling, with the FAK item kept checked.
        If tsm_AUFMIT_MA_FAK.Checked = False Then
            tsm_AUFMIT_MA_FAK.Checked = True
        Else
            tsm_AUFMIT_MA_KOS.Checked = False     'Materialoption Kostenartbezieher
            tsm_AUFMIT_MA_BEZ.Checked = False     'Materialoption Kostenartbezieher

            'Reihenfolge ist wichtig
            tsm_AUF.ShowDropDown()
            tsm_AUFMIT_MA.ShowDropDown()
        End If
    End Sub

End Class
