' Drives the upper-bound ("BIS") entry fields of a position range on a form, plus several menu
' options and two database routines. Entering a field highlights it and caps its length at the
' width from G_OZST1, G_OZST2, G_OZST3 or G_OZPOS. Leaving a field zero-pads the text to that
' width, or copies the matching "VON" field when it is empty. Arrow and Return keys move focus
' along ST3, ST2, ST1, POS and on to BNR, and a zero width skips a level. The data routines find
' the next free address on a sheet in KABMED and register the current user in KAVOR under program
' "310START", after warning about another user on the same project.
Imports GL

Imports iBSWindowsControls2
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports iBSGLModule.GlobaleVariableIBS
Imports iBSGLModule.GlobalsModuleiBS


Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Public Methods"


#End Region
#Region "Private Methods"


#End Region
#Region "Events"


    ''' <summary>
    ''' Restores the display colours, then pads a non-empty value with leading zeros up to G_OZST3.
    ''' For example, width 3 turns "7" into "007". An empty value takes the lower bound from
    ''' GB_FAK_ST3_VON, so the range covers one value. That copied value is not padded here, because
    ''' the padding step runs first.
    ''' </summary>
    Private Sub GB_FAK_ST3_BIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GB_FAK_ST3_BIS.Leave
        Me.iBS_SetStatusText("")
        GB_FAK_ST3_BIS.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_ST3_BIS.Appearance.BackColor = FARBE_ANZ_H
        If GB_FAK_ST3_BIS.Value <> "" Then
            ' The loop ends because each pass adds one character. If G_OZST3 is 0 or less, it
            ' never runs.
            Do While GB_FAK_ST3_BIS.TextLength < G_OZST3
                GB_FAK_ST3_BIS.Value = 0 & GB_FAK_ST3_BIS.Value
            Loop
        End If
        If GB_FAK_ST3_BIS.Value = "" Then
            GB_FAK_ST3_BIS.Value = GB_FAK_ST3_VON.Value
        End If
    End Sub

    ''' <summary>
    ''' A width of 0 means this level is not used, so focus moves straight on to ST1. If ST1's width
    ''' is also 0, its own Enter handler passes focus on to POS.
    ''' </summary>
    Private Sub GB_FAK_ST2_BIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GB_FAK_ST2_BIS.Enter
        If G_OZST2 = 0 Then
            GB_FAK_ST1_BIS.Focus()
            Exit Sub
        End If
        Me.iBS_SetStatusText("Positionsnummer")
        GB_FAK_ST2_BIS.Appearance.ForeColor = FARBE_AKT_V
        GB_FAK_ST2_BIS.Appearance.BackColor = FARBE_AKT_H
        ' Capping the length at the width keeps typed text from exceeding the length that the
        ' Leave padding produces.
        GB_FAK_ST2_BIS.MaxLength = G_OZST2
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up goes back to ST3, while Down and Return go on to ST1. The empty cases do nothing extra,
    ''' so those keys keep the control's default behaviour. F16 works like clicking F7.
    ''' </summary>
    Private Sub GB_FAK_ST2_BIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GB_FAK_ST2_BIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                GB_FAK_ST3_BIS.Focus()
            Case Keys.Down
                GB_FAK_ST1_BIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Return
                GB_FAK_ST1_BIS.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Same as the ST3 handler, using G_OZST2 as the width and GB_FAK_ST2_VON as the fallback.
    ''' </summary>
    Private Sub GB_FAK_ST2_BIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GB_FAK_ST2_BIS.Leave
        Me.iBS_SetStatusText("")
        GB_FAK_ST2_BIS.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_ST2_BIS.Appearance.BackColor = FARBE_ANZ_H
        If GB_FAK_ST2_BIS.Value <> "" Then
            Do While GB_FAK_ST2_BIS.TextLength < G_OZST2
                GB_FAK_ST2_BIS.Value = 0 & GB_FAK_ST2_BIS.Value
            Loop
        End If
        If GB_FAK_ST2_BIS.Value = "" Then
            GB_FAK_ST2_BIS.Value = GB_FAK_ST2_VON.Value
        End If
    End Sub

    ''' <summary>
    ''' Same as the ST2 Enter handler, one level down: a zero G_OZST1 hands focus to GB_FAK_POS_BIS.
    ''' Unlike ST2, it does not refresh the form.
    ''' </summary>
    Private Sub GB_FAK_ST1_BIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GB_FAK_ST1_BIS.Enter
        If G_OZST1 = 0 Then
            GB_FAK_POS_BIS.Focus()
            Exit Sub
        End If
        Me.iBS_SetStatusText("Positionsnummer")
        GB_FAK_ST1_BIS.Appearance.ForeColor = FARBE_AKT_V
        GB_FAK_ST1_BIS.Appearance.BackColor = FARBE_AKT_H
        GB_FAK_ST1_BIS.MaxLength = G_OZST1
    End Sub

    Private Sub GB_FAK_ST1_BIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GB_FAK_ST1_BIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                GB_FAK_ST2_BIS.Focus()
            Case Keys.Down
                GB_FAK_POS_BIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Return
                GB_FAK_POS_BIS.Focus()
            Case Keys.F16
                F7.PerformClick()

        End Select
    End Sub

    ''' <summary>
    ''' Pads to G_OZST1 and falls back to GB_FAK_ST1_VON when empty.
    ''' </summary>
    Private Sub GB_FAK_ST1_BIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GB_FAK_ST1_BIS.Leave
        Me.iBS_SetStatusText("")
        GB_FAK_ST1_BIS.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_ST1_BIS.Appearance.BackColor = FARBE_ANZ_H
        If GB_FAK_ST1_BIS.Value <> "" Then
            Do While GB_FAK_ST1_BIS.TextLength < G_OZST1
                GB_FAK_ST1_BIS.Value = 0 & GB_FAK_ST1_BIS.Value
            Loop
        End If
        If GB_FAK_ST1_BIS.Value = "" Then
            GB_FAK_ST1_BIS.Value = GB_FAK_ST1_VON.Value
        End If

    End Sub

    ''' <summary>
    ''' The position field has no zero-width skip, so the focus chain always ends here when it moves
    ''' down.
    ''' </summary>
    Private Sub GB_FAK_POS_BIS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GB_FAK_POS_BIS.Enter
        Me.iBS_SetStatusText("Positionsnummer")
        GB_FAK_POS_BIS.Appearance.ForeColor = FARBE_AKT_V
        GB_FAK_POS_BIS.Appearance.BackColor = FARBE_AKT_H
        GB_FAK_POS_BIS.MaxLength = G_OZPOS
    End Sub

    ''' <summary>
    ''' Here Down and Return part ways: Down jumps to GB_FAK_ST5_BIS, while Return continues to
    ''' GB_FAK_BNR.
    ''' </summary>
    Private Sub GB_FAK_POS_BIS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GB_FAK_POS_BIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                GB_FAK_ST1_BIS.Focus()
            Case Keys.Down
                GB_FAK_ST5_BIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Return
                GB_FAK_BNR.Focus()
            Case Keys.F16
                F7.PerformClick()

        End Select
    End Sub

    ''' <summary>
    ''' Pads to G_OZPOS and falls back to GB_FAK_POS_VON when empty.
    ''' </summary>
    Private Sub GB_FAK_POS_BIS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GB_FAK_POS_BIS.Leave
        Me.iBS_SetStatusText("")
        GB_FAK_POS_BIS.Appearance.ForeColor = FARBE_ANZ_V
        GB_FAK_POS_BIS.Appearance.BackColor = FARBE_ANZ_H
        If GB_FAK_POS_BIS.Value <> "" Then
            Do While GB_FAK_POS_BIS.TextLength < G_OZPOS
                GB_FAK_POS_BIS.Value = 0 & GB_FAK_POS_BIS.Value
            Loop
        End If
        If GB_FAK_POS_BIS.Value = "" Then
            GB_FAK_POS_BIS.Value = GB_FAK_POS_VON.Value
        End If

    End Sub


    ''' <summary>
    ''' Flips CB_FOWI, so each click reverses the checkbox.
    ''' </summary>
    Private Sub tsm_FOWI_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_FOWI.Click
        If CB_FOWI.Checked Then
            CB_FOWI.Checked = False
            Exit Sub
        End If
        CB_FOWI.Checked = True
    End Sub

    ''' <summary>
    ''' The five F91 items act as one choice group, each giving TERM a height of 25 times the item
    ''' number. Item 1 leaves TERM single-line at 25 and puts DD_KTR back at its base position
    ''' DD_KTR_Y.
    ''' </summary>
    Private Sub tsm_F91_1_Click(sender As Object, e As EventArgs) Handles tsm_F91_1.Click
        TERM.Height = 25
        TERM.Multiline = False
        DD_KTR.Location = New System.Drawing.Point(DD_KTR.Location.X, DD_KTR_Y)
        ' Makes sure the clicked item ends up checked, whatever state the click left it in.
        If tsm_F91_1.Checked = False Then
            tsm_F91_1.Checked = True
        End If
        tsm_F91_2.Checked = False
        tsm_F91_3.Checked = False
        tsm_F91_4.Checked = False
        tsm_F91_5.Checked = False
        ' Reopens both menu levels so the menu stays open after the choice.
        tsm_OPTIONEN.ShowDropDown()
        tsm_F91.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Resetting TERM to 25 first means the multiplier always starts from the base height. Without
    ''' it, repeated clicks would compound the height. Here TERM becomes 50 tall and multiline, and
    ''' DD_KTR moves down by the same 25 that TERM grew.
    ''' </summary>
    Private Sub tsm_F91_2_Click(sender As Object, e As EventArgs) Handles tsm_F91_2.Click
        TERM.Height = 25
        TERM.Multiline = False
        If tsm_F91_2.Checked = False Then
            tsm_F91_2.Checked = True
        End If
        TERM.Height = TERM.Height * 2
        TERM.Multiline = True
        tsm_F91_1.Checked = False
        tsm_F91_3.Checked = False
        tsm_F91_4.Checked = False
        tsm_F91_5.Checked = False
        DD_KTR.Location = New System.Drawing.Point(DD_KTR.Location.X, DD_KTR_Y + 25)
        tsm_OPTIONEN.ShowDropDown()
        tsm_F91.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Three lines: TERM becomes 75, and DD_KTR is moved down by 50, that is 25 for each line
    ''' beyond the first.
    ''' </summary>
    Private Sub tsm_F91_3_Click(sender As Object, e As EventArgs) Handles tsm_F91_3.Click
        TERM.Height = 25
        TERM.Multiline = False
        If tsm_F91_3.Checked = False Then
            tsm_F91_3.Checked = True
        End If
        TERM.Height = TERM.Height * 3
        TERM.Multiline = True
        tsm_F91_1.Checked = False
        tsm_F91_2.Checked = False
        tsm_F91_4.Checked = False
        tsm_F91_5.Checked = False
        DD_KTR.Location = New System.Drawing.Point(DD_KTR.Location.X, DD_KTR_Y + 50)
        tsm_OPTIONEN.ShowDropDown()
        tsm_F91.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Four lines: TERM becomes 100, and DD_KTR is moved down by 75.
    ''' </summary>
    Private Sub tsm_F91_4_Click(sender As Object, e As EventArgs) Handles tsm_F91_4.Click
        TERM.Height = 25
        TERM.Multiline = False
        If tsm_F91_4.Checked = False Then
            tsm_F91_4.Checked = True
        End If
        TERM.Height = TERM.Height * 4
        TERM.Multiline = True
        tsm_F91_1.Checked = False
        tsm_F91_2.Checked = False
        tsm_F91_3.Checked = False
        tsm_F91_5.Checked = False
        DD_KTR.Location = New System.Drawing.Point(DD_KTR.Location.X, DD_KTR_Y + 75)
        tsm_OPTIONEN.ShowDropDown()
        tsm_F91.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Five lines: TERM becomes 125, and DD_KTR is moved down by 100.
    ''' </summary>
    Private Sub tsm_F91_5_Click(sender As Object, e As EventArgs) Handles tsm_F91_5.Click
        TERM.Height = 25
        TERM.Multiline = False
        If tsm_F91_5.Checked = False Then
            tsm_F91_5.Checked = True
        End If
        TERM.Height = TERM.Height * 5
        TERM.Multiline = True
        tsm_F91_1.Checked = False
        tsm_F91_2.Checked = False
        tsm_F91_3.Checked = False
        tsm_F91_4.Checked = False
        DD_KTR.Location = New System.Drawing.Point(DD_KTR.Location.X, DD_KTR_Y + 100)
        tsm_OPTIONEN.ShowDropDown()
        tsm_F91.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Finds the highest address already stored for sheet BLATT in the current firm and project.
    ''' The text range "nnnnA0" to "nnnnZ9" is compared as characters, and descending order puts the
    ''' highest match in row 0.
    ''' </summary>
    Private Sub L_ADR_BGLA()


        Dim MyCommand As New Odbc.OdbcCommand
        MyCommand.Parameters.Clear()

        Try

            MyCommand.Connection = cnnPGMKAIBS
            MyCommand.CommandText = _
                "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE >= ? AND ADRESSE <= ? ORDER BY ADRESSE DESC"
            MyCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            MyCommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' Both placeholders are called "ADRESSE", but ODBC binds "?" by position, so the lower
            ' bound must be added before the upper bound. Example: BLATT = 12 gives the range
            ' "0012A0" to "0012Z9".
            MyCommand.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = iBSInt(BLATT.Value).ToString("0000") & "A0"
            MyCommand.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = iBSInt(BLATT.Value).ToString("0000") & "Z9"
            MyCommand.CommandType = CommandType.Text

            daKABMED.SelectCommand = MyCommand

            ' A new table replaces dtKABMED on each call, so rows from an earlier sheet are not
            ' left in it.
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

            ' With no address yet on this sheet, the first one is "nnnnA0", written both to the
            ' ADRESSE field and to AdressePlus1. Otherwise the highest stored address goes to
            ' AdressePlus1 and L_ADR_PLUS takes over from there.
            If dtKABMED.Rows.Count = 0 Then
                ADRESSE.Value = iBSInt(BLATT.Value).ToString("0000") & "A0"
                AdressePlus1 = ADRESSE.Value
            Else
                AdressePlus1 = iBSStr(dtKABMED.Rows(0)("ADRESSE")).Trim
                L_ADR_PLUS()
            End If

        Catch ex As Exception
            ' The exception and a stack trace with file information are passed to
            ' GL.Fehlermeldung. When that happens, ADRESSE and AdressePlus1 keep their earlier
            ' values.
            Dim st As New StackTrace(True)
            Dim f As GL.Fehlermeldung
            f = New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If MyCommand IsNot Nothing Then
                MyCommand.Dispose()
            End If
        End Try

    End Sub


    ''' <summary>
    ''' The prompt, and unchecking the FIX item, happen only if this item is already checked when
    ''' the handler runs. If it is unchecked, it is only checked, and nothing else happens.
    ''' </summary>
    Private Sub tsm_GRID_VAR_Click(sender As Object, e As EventArgs) Handles tsm_GRID_VAR.Click
        'Kann erst nach erneutem Aufruf wirksam werden...
        '1 - Bestätigungsfrage:
        If tsm_GRID_VAR.Checked = False Then
            tsm_GRID_VAR.Checked = True
            Exit Sub
        End If

        tsm_GRID_VAR.Checked = True
        tsm_GRID_FIX.Checked = False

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
        ' DollarStatus is reset before ASK so that an old answer cannot be read back. A value of 1
        ' means button B0 ("Jetzt Beenden"), which closes the program through F7. Any other answer
        ' redraws the display with L_ME_ANZ.
        DollarStatus = 0
        ASK()
        If DollarStatus = 1 Then
            F7.PerformClick()
        Else
            L_ME_ANZ()
        End If

    End Sub

    ''' <summary>
    ''' Mirror of the VAR handler with the roles of the two items swapped.
    ''' </summary>
    Private Sub tsm_GRID_FIX_Click(sender As Object, e As EventArgs) Handles tsm_GRID_FIX.Click
        'Kann erst nach erneutem Aufruf wirksam werden...
        '1 - Bestätigungsfrage:
        If tsm_GRID_FIX.Checked = False Then
            tsm_GRID_FIX.Checked = True
            Exit Sub
        End If

        tsm_GRID_FIX.Checked = True
        tsm_GRID_VAR.Checked = False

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
        ASK()
        If DollarStatus = 1 Then
            F7.PerformClick()
        Else
            L_ME_ANZ()
        End If

    End Sub


    ''' <summary>
    ''' KAVOR keeps one row per user for program "310START", and its DRVOR text holds the project
    ''' under item ID "PROJEKT_NR". The first pass looks for another user on the same project. Only
    ''' the first such user is reported, because of Exit For. Answer 2 (button B1) deletes that
    ''' user's entry through L_ABMELDEN. Errors in this pass are ignored, and registration still
    ''' runs.
    ''' </summary>
    Private Sub L_ANMELDEN()

        DollarStatus = 0
        Dim DrVor As String = ""
        Dim MyCommand As New Odbc.OdbcCommand
        MyCommand.Parameters.Clear()
        Try
            MyCommand.Connection = cnnPGMKAIBS
            MyCommand.CommandText = _
                "SELECT * FROM KAVOR WHERE PROGRAMM = ? ORDER BY BENUTZER"
            MyCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "310START"
            MyCommand.CommandType = CommandType.Text
            daKAVOR.SelectCommand = MyCommand
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)
            If daKAVOR.Fill(dtKAVOR) > 0 Then
                For r As Integer = 0 To dtKAVOR.Rows.Count - 1
                    DrVor = dtKAVOR.Rows(r)("DRVOR")
                    If PROJEKT_NR = iBSStr(GetItemID(DrVor, "PROJEKT_NR")).Trim And _
                        BENUTZER <> iBSStr(dtKAVOR.Rows(r)("BENUTZER")).Trim Then

                        ASKText = ""
                        PutItemID(ASKText, "T0", "In diesem Programm (=Mengenermittlung) arbeitet der Anwender:")
                        PutItemID(ASKText, "T1", "'" & iBSStr(dtKAVOR.Rows(r)("BENUTZER")).Trim & "'")
                        PutItemID(ASKText, "T2", "ebenfalls in diesem Projekt [" & PROJEKT_NR & "]!")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "Benutzer '" & iBSStr(dtKAVOR.Rows(r)("BENUTZER")).Trim & "' abmelden.")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "!")
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 2 Then
                            L_ABMELDEN(iBSStr(dtKAVOR.Rows(r)("BENUTZER")).Trim)
                        End If
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
        Finally
        End Try

        'Dann sich selbst am PROGRAMM anmelden.
        Dim xcmd As OdbcCommandBuilder = Nothing
        ' The second pass reuses the same command object. It adds a row for the current user only
        ' when no row exists yet for this user and program, so calling this again creates no
        ' duplicate.
        MyCommand.Parameters.Clear()
        Try
            MyCommand.Connection = cnnPGMKAIBS
            MyCommand.CommandText = _
                "SELECT * FROM KAVOR WHERE PROGRAMM = ? AND BENUTZER = ?"
            MyCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "310START"
            MyCommand.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = BENUTZER
            MyCommand.CommandType = CommandType.Text
            daKAVOR.SelectCommand = MyCommand
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives the insert, update and delete commands from the SELECT *
            ' above. Passing True makes the generated parameters use column names.
            xcmd = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = xcmd.GetInsertCommand(True)
            daKAVOR.UpdateCommand = xcmd.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = xcmd.GetDeleteCommand(True)
            Dim newRow As System.Data.DataRow
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                newRow = dtKAVOR.NewRow()
                DrVor = ""
                ' DRVOR stores only the project number, in the item-ID format that the first pass
                ' reads back with GetItemID.
                PutItemID(DrVor, "PROJEKT_NR", PROJEKT_NR)
                newRow("DRVOR") = DrVor
                newRow("PROGRAMM") = "310START"
                newRow("BENUTZER") = BENUTZER
                dtKAVOR.Rows.Add(newRow)
                daKAVOR.Update(dtKAVOR)
            End If
        Catch ex As Exception
        Finally
            If xcmd IsNot Nothing Then
                xcmd.Dispose()
            End If
            If MyCommand IsNot Nothing Then
                MyCommand.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the given user's "310START" entry. ExecuteNonQuery needs cnnPGMKAIBS to be open, and
    ''' any error, including a closed connection, is silently ignored.
    ''' </summary>
    Private Sub L_ABMELDEN(ByVal _user As String)

        Dim MyCommand As New Odbc.OdbcCommand
        Try
            MyCommand.Connection = cnnPGMKAIBS
            MyCommand.Parameters.Clear()
            MyCommand.CommandText = _
                "DELETE FROM KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
            MyCommand.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = _user
            MyCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "310START"
            MyCommand.CommandType = CommandType.Text
            MyCommand.ExecuteNonQuery()

        Catch ex As Exception

        Finally
            If MyCommand IsNot Nothing Then
                MyCommand.Dispose()
            End If
        End Try
    End Sub


    Public Sub L_POSUCH_ANZ()

        ' An empty search value leaves the display unchanged.
        If POSUCH_OZ = "" Then Exit Sub

        LEPO = POSUCH_OZ

        ' Walks the OZANZ grid rows and stops at the first row for which L_HOLE_OZ returns True.
        ' LEPO is set to the search value before the loop.
        For Each r As UltraGridRow In OZANZ.Rows
            If L_HOLE_OZ(r) Then
                Exit For
            End If
        Next
        ' OZAktuell is set, and L_ANZ_OZ runs, even when no row matched.
        OZAktuell = POSUCH_OZ
        L_ANZ_OZ()

    End Sub

    ''' <summary>
    ''' Only opens the nested PROGRAMME, KABPO113 and POSUCH menus, so the POSUCH submenu stays
    ''' visible; it starts no search itself.
    ''' </summary>
    Private Sub tsm_POSUCH_PA_Click(sender As Object, e As EventArgs) Handles tsm_POSUCH_PA.Click

        tsm_PROGRAMME.ShowDropDown()
        tsm_KABPO113.ShowDropDown()
        tsm_POSUCH.ShowDropDown()

    End Sub

#End Region
End Class
