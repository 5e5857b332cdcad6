' Resets, checks and loads the cost and position data of one project for the KAL374K form. Each
' query is filtered by the shared PR_FIRMA and PROJEKT_NR and runs on the connection cnnPGMKAIBS.
' Results land in form-level adapter and table pairs (daKABKOA/dtKABKOA, daKABPOA/dtKABPOA,
' daKABPOS/dtKABPOS), so later code reads whatever the last call filled. User messages are built
' by writing the slots T0 to T5, B0 to B5 and BI into ASKText with PutItemID and then calling ASK.
' The remaining routines prepare the UPB progress bar and the OZ range input fields.
Imports System.Data.Odbc

Imports GL


Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Sets every cost and hour column of all KABKOA rows of the current project to zero and writes
    ''' the rows back in one adapter update. The status bar shows a notice while this runs and is
    ''' cleared only after a successful update.
    ''' </summary>
    Sub L_KA_UP()
        Me.iBS_SetStatusText("Nullsetzen der Kostenarten aktiv...")
        ' Refresh repaints the form so the status text is visible before the database work blocks
        ' the thread.
        Refresh()
        Dim cmdKABKOA As OdbcCommand = New OdbcCommand
        Try
            cmdKABKOA.Parameters.Clear()
            cmdKABKOA.Connection = cnnPGMKAIBS
            cmdKABKOA.CommandText = "SELECT * FROM KABKOA " _
             & "WHERE FIRMA = ? AND PROJEKT = ? " _
             & "ORDER BY NUMMER"
            cmdKABKOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABKOA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABKOA.CommandType = CommandType.Text
            ' The SELECT stays on daKABKOA because the command builder below derives the update
            ' statement used by daKABKOA.Update from it.
            daKABKOA.SelectCommand = cmdKABKOA
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
            ' Without this builder the adapter has no update command for writing the zeroed rows,
            ' so it must exist before the Update call further down.
            Dim Builder As New OdbcCommandBuilder(daKABKOA)
            ' With no rows there is nothing to reset, so the user is told and the routine leaves
            ' before the zeroing loop and the update.
            If dtKABKOA.Rows.Count = 0 Then
                ' ASKText is emptied first so that no slot from an earlier message survives. Each
                ' PutItemID call then fills one named slot, here a single text line in T0 and a
                ' single OK button in B0, with the other slots blank.
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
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
                ' The Finally further down belongs to a later Try and is not reached on this path,
                ' so the command is disposed here before leaving.
                cmdKABKOA.Dispose()
                Exit Sub
            End If
        Catch ex As Exception
            ' The error is reported through Fehlermeldung, and unlike the update below, the
            ' routine carries on afterwards.
            Dim _st As New StackTrace(True)
            Dim F As New Fehlermeldung(_st, ex, False)
        End Try
        ' Sixteen columns are cleared per row: ten KOS_ amounts and six hour fields (STUNDEN,
        ' STUNDEN_F and the four STD_ columns).
        For K As Integer = 0 To dtKABKOA.Rows.Count - 1
            dtKABKOA.Rows(K)("KOS_D") = 0
            dtKABKOA.Rows(K)("KOS_I") = 0
            dtKABKOA.Rows(K)("KOS_U") = 0
            dtKABKOA.Rows(K)("KOS_F") = 0
            dtKABKOA.Rows(K)("KOS_V") = 0
            dtKABKOA.Rows(K)("KOS_NEP") = 0
            dtKABKOA.Rows(K)("KOS_VA") = 0
            dtKABKOA.Rows(K)("KOS_FA") = 0
            dtKABKOA.Rows(K)("KOS_GS") = 0
            dtKABKOA.Rows(K)("KOS_IST") = 0
            dtKABKOA.Rows(K)("STUNDEN") = 0
            dtKABKOA.Rows(K)("STUNDEN_F") = 0
            dtKABKOA.Rows(K)("STD_VA") = 0
            dtKABKOA.Rows(K)("STD_FA") = 0
            dtKABKOA.Rows(K)("STD_GS") = 0
            dtKABKOA.Rows(K)("STD_IST") = 0
        Next
        Try
            ' All changed rows go to the database in this single call. If it throws, the error is
            ' reported and the routine leaves with the status text still set.
            daKABKOA.Update(dtKABKOA)
        Catch ex As Exception
            Dim _st As New StackTrace(True)
            Dim F As New Fehlermeldung(_st, ex, False)
            Exit Sub
        Finally
            If Not cmdKABKOA Is Nothing Then cmdKABKOA.Dispose()
        End Try

        Me.iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Looks up a position kind of the current project by number _npa or short code _kpa and checks
    ''' that it fits the kind asked for in _art. "A" needs the NEP flag, "N" needs NACHTRAG and "E"
    ''' needs ENTFAELLT, while any other _art passes once a row is found. DollarStatus stays 0 on
    ''' success and is -1 after every refusal or read error. Example: _npa 12, _kpa "AB", _art "N"
    ''' against a row whose NACHTRAG is false shows the Nachtrag message and leaves DollarStatus at
    ''' -1.
    ''' </summary>
    Sub L_LESE_PA(ByVal _npa As Integer,
                    ByVal _kpa As String, ByVal _art As String)

        '************************************************************************************
        '*ROUTINE PRÜFT DEN SATZ DER KABPOA. WENN ICH NICHT IN DER KABPOA DARIN ENTHALTEN IST
        '*ERFOLGT EIN FEHLERLAUF.
        '************************************************************************************
        DollarStatus = 0
        Dim cmdPOA As OdbcCommand = New OdbcCommand

        Try
            cmdPOA.Connection = cnnPGMKAIBS
            ' The OR lets either the number or the short code match. If both match different rows,
            ' only the first returned row is checked below.
            cmdPOA.CommandText = "SELECT * FROM KABPOA " _
             & "WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"

            cmdPOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdPOA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdPOA.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = _npa
            cmdPOA.Parameters.Add("KURZ", Odbc.OdbcType.Char).Value = _kpa
            cmdPOA.CommandType = CommandType.Text
            daKABPOA.SelectCommand = cmdPOA
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)

            If dtKABPOA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die eingegebene Positionsart ist nicht vorhanden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Eingabenummer: " & _npa)
                PutItemID(ASKText, "T3", "Eingabekürzel: " & _kpa)
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                ' DollarStatus is set to 0 before ASK and to -1 only afterwards, so the caller
                ' sees -1 whatever the dialog leaves in it.
                DollarStatus = -1
                Exit Sub
            End If


        Catch ex As Exception
            Dim _st As New StackTrace(True)
            Dim F As New Fehlermeldung(_st, ex, False)
            DollarStatus = -1
            Exit Sub
        Finally
            ' The command is disposed here, before the flag checks, which only read the already
            ' filled dtKABPOA.
            If Not cmdPOA Is Nothing Then cmdPOA.Dispose()
        End Try

        ' iBSBool turns the column value into a Boolean before the test. This check only applies
        ' when _art is "A".
        If iBSBool(dtKABPOA.Rows(0).Item("NEP")) = False And _art = "A" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die eingegebene Positionsart ist keine Alternativpositionsart!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Eingabenummer: " & _npa)
            PutItemID(ASKText, "T3", "Eingabekürzel: " & _kpa)
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            Exit Sub
        End If

        If iBSBool(dtKABPOA.Rows(0).Item("NACHTRAG")) = False And _art = "N" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die eingegebene Positionsart ist keine Nachtragspositionsart!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Eingabenummer: " & _npa)
            PutItemID(ASKText, "T3", "Eingabekürzel: " & _kpa)
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            Exit Sub
        End If

        ' Here the E case is refused when ENTFAELLT is false. For A the test is the same: NEP false
        ' refuses it.
        If iBSBool(dtKABPOA.Rows(0).Item("ENTFAELLT")) = False And _art = "E" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die eingegebene Positionsart ist keine Positionsart 'Entfällt'!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Eingabenummer: " & _npa)
            PutItemID(ASKText, "T3", "Eingabekürzel: " & _kpa)
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            Exit Sub
        Else

        End If

    End Sub
    ''' <summary>
    ''' Shows or hides the UPB progress bar. ART "AUS" hides it; any other value resets it to 0,
    ''' matches its width to F8 and sets a Maximum scaled down from the count V_MAX.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
        Else
            UPB.Value = 0
            UPB.Width = F8.Width
            UPB.Show()

            ' Counts under 50 keep their value as Maximum. Larger counts are divided by a bucket
            ' size that grows with the count, reduced by one and rounded half away from zero.
            ' Examples: 75 gives 7.5 - 1 = 6.5, rounded to 7; 250 gives 250 / 50 - 1 = 4; 1500
            ' gives 1500 / 200 - 1 = 6.5, rounded to 7; 8000 gives 8000 / 1000 - 1 = 7.
            If V_MAX < 50 Then

            ElseIf V_MAX < 100 Then
                V_MAX = Math.Round((V_MAX / 10) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 500 Then
                V_MAX = Math.Round((V_MAX / 50) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 1000 Then
                V_MAX = Math.Round((V_MAX / 100) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 2000 Then
                V_MAX = Math.Round((V_MAX / 200) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 3000 Then
                V_MAX = Math.Round((V_MAX / 300) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 4000 Then
                V_MAX = Math.Round((V_MAX / 400) - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 5000 Then
                V_MAX = Math.Round((V_MAX / 500) - 1, 0, MidpointRounding.AwayFromZero)
            Else
                V_MAX = Math.Round((V_MAX / 1000) - 1, 0, MidpointRounding.AwayFromZero)
            End If
            UPB.Maximum = V_MAX
            ' UPB_WiN picks the themed default look. Otherwise theme drawing is made transparent
            ' so that the colours UPB_FARBE_V and UPB_FARBE_H show.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            ' Each step advances the bar by one towards the scaled Maximum.
            UPB.Step = 1
        End If
    End Sub

    ''' <summary>
    ''' Builds the OZ tree through L_OZ_TREE and gives the fourteen VON and BIS fields (ST5 to ST1,
    ''' POS, IND) the display colours FARBE_ANZ_V and FARBE_ANZ_H. It then disables the levels the
    ''' OZ does not use.
    ''' </summary>
    Private Sub L_HOLE_OZ()
        '******************************************************************************
        'EINGABEFELDER DEFINIEREN
        '******************************************************************************
        L_OZ_TREE()
        ST5_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST5_VON.Appearance.BackColor = FARBE_ANZ_H
        ST4_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST4_VON.Appearance.BackColor = FARBE_ANZ_H
        ST3_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST3_VON.Appearance.BackColor = FARBE_ANZ_H
        ST2_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST2_VON.Appearance.BackColor = FARBE_ANZ_H
        ST1_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST1_VON.Appearance.BackColor = FARBE_ANZ_H
        POS_VON.Appearance.ForeColor = FARBE_ANZ_V
        POS_VON.Appearance.BackColor = FARBE_ANZ_H
        IND_VON.Appearance.ForeColor = FARBE_ANZ_V
        IND_VON.Appearance.BackColor = FARBE_ANZ_H
        '************************************************************
        ST5_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST5_BIS.Appearance.BackColor = FARBE_ANZ_H
        ST4_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST4_BIS.Appearance.BackColor = FARBE_ANZ_H
        ST3_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST3_BIS.Appearance.BackColor = FARBE_ANZ_H
        ST2_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST2_BIS.Appearance.BackColor = FARBE_ANZ_H
        ST1_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST1_BIS.Appearance.BackColor = FARBE_ANZ_H
        POS_BIS.Appearance.ForeColor = FARBE_ANZ_V
        POS_BIS.Appearance.BackColor = FARBE_ANZ_H
        IND_BIS.Appearance.ForeColor = FARBE_ANZ_V
        IND_BIS.Appearance.BackColor = FARBE_ANZ_H

        ' The levels are tested from ST5 downwards, and the first one whose G_OZST value is above
        ' 0 gets the focus, while every higher level has both its VON and BIS field disabled.
        ' Example: G_OZST5 and G_OZST4 are 0 and G_OZST3 is 3, so ST5 and ST4 are disabled and
        ' ST3_VON gets the focus. This routine only disables fields; it enables none.
        If G_OZST5 > 0 Then
            ST5_VON.Focus()
        ElseIf G_OZST4 > 0 Then
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Focus()
        ElseIf G_OZST3 > 0 Then
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Enabled = False
            ST4_BIS.Enabled = False
            ST3_VON.Focus()
        ElseIf G_OZST2 > 0 Then
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Enabled = False
            ST4_BIS.Enabled = False
            ST3_VON.Enabled = False
            ST3_BIS.Enabled = False
            ST2_VON.Focus()
        ElseIf G_OZST1 > 0 Then
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Enabled = False
            ST4_BIS.Enabled = False
            ST3_VON.Enabled = False
            ST3_BIS.Enabled = False
            ST2_VON.Enabled = False
            ST2_BIS.Enabled = False
            ST1_VON.Focus()
        Else
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Enabled = False
            ST4_BIS.Enabled = False
            ST3_VON.Enabled = False
            ST3_BIS.Enabled = False
            ST2_VON.Enabled = False
            ST2_BIS.Enabled = False
            ST1_VON.Enabled = False
            ST1_BIS.Enabled = False
            POS_VON.Focus()
        End If


    End Sub
    ''' <summary>
    ''' Loads the KABPOS rows of the current project into dtKABPOS, ordered by OZ. The OZANZ control
    ''' is hidden and the wait cursor is shown while the query runs.
    ''' </summary>
    Private Sub L_OZ_LESEN()
        OZANZ.Hide()
        Cursor.Current = Cursors.WaitCursor
        Dim cmdKABPOS As OdbcCommand = New OdbcCommand
        cmdKABPOS.Parameters.Clear()
        Try
            cmdKABPOS.Connection = cnnPGMKAIBS
            cmdKABPOS.CommandText = "SELECT * FROM KABPOS " _
             & "WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? " _
             & "ORDER BY OZ"
            cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' OZ is compared as character text, so only rows whose OZ sorts after this fixed
            ' literal are loaded.
            cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
            cmdKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdKABPOS
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
        Catch e As Exception
            Dim _st As New StackTrace(True)
            Dim F As New Fehlermeldung(_st, e, False)
            Exit Sub
        Finally
            ' The command is disposed on both the normal and the error path, while the loaded rows
            ' stay in dtKABPOS.
            If Not cmdKABPOS Is Nothing Then cmdKABPOS.Dispose()
        End Try
    End Sub

End Class
