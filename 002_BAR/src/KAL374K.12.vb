' Runs the startup of the KAL374K form in L_START and leaves it either closed or ready for input.
' If access to variant 374 is blocked, it shows a one-button message and closes the form.
' Otherwise it opens both ODBC connections and applies the screen and colour settings. It then
' runs the loader routines in a fixed order while the form is visible but disabled and a progress
' bar advances. Finally it prepares the KABPRO and KABMEK adapters for later saves and colours the
' display fields. Any failure while preparing an adapter restores the cursor, enables the form and
' stops the rest of the setup.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports VB = Microsoft.VisualBasic
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KAL374K
    Inherits iBSForm

    Sub L_START()

        ' Blocks the program when the text 374 occurs in VerboteneVarianten. The check runs first,
        ' so nothing is opened or loaded in that case.
        If VerboteneVarianten.IndexOf("374") >= 0 Then
            ' ASKText is emptied and then built from keyed items. T0 holds the message and B0 is
            ' the only button with a label. The other text and button keys are set to empty
            ' strings.
            ASKText = ""
            PutItemID(ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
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

            PutItemID(ASKText, "BI", "!")

            ' DollarStatus is reset before ASK is called.
            DollarStatus = 0

            Call ASK()
            ' Closing the form alone does not stop this routine. Exit Sub is needed as well so
            ' that no connection or loader runs afterwards.
            Me.Close()
            Exit Sub ' ------------------------------------------------------------------------------------------------->
        End If

        ' These three calls run before any status text, colours or data loading.
        Call KASOUT.START_INI()

        Call L_SCHRIST()

        Call PALAB(Me)

        ' The wait cursor and Refresh make the form repaint before the blocking work that follows.
        Me.Cursor = Cursors.WaitCursor

        iBS_SetStatusText("")

        Me.Refresh()

        UTOOLTIP.InitialDelay = TT_DELAY
        UTOOLTIP.Enabled = TOOLTIP_EIN

        OZANZ.Hide()
        KAANZ.Hide()
        PAANZ.Hide()

        ' A failure to open either connection only sets DollarStatus to -999, and startup
        ' continues. The fills further down, which use cnnPGMKAIBS, then fall into their own catch
        ' blocks.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        Me.Text = Me_Text
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' This adapts the form to short screens. With SCREEN_VER = 768 the form becomes 818 high.
        ' Panel1 loses its bottom anchor, so it no longer stretches with the form's height.
        If SCREEN_VER < 850 Then
            Panel1.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
            Me.Height = SCREEN_VER + 50
        End If

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        Call iBS_SetStatusText("Lesen der Benutzervorgaben...")
        Me.Refresh()

        Call L_HOLE_VG()

        ' The form is shown but disabled, so the user sees the progress bar but cannot type during
        ' loading. Every exit path after this point sets Enabled back to True.
        Me.Visible = True
        Me.Enabled = False

        ' UPB takes one step after each loader and one more before it is switched off.
        Call L_PB_ANZ("EIN", 4)
        UPB.PerformStep()

        Call iBS_SetStatusText("Lesen der Kostenarten...")
        Me.Refresh()

        ' The loaders run in this order: settings, then KA, then PA, then OZ. Each one is preceded
        ' by a status text and a Refresh, so the current phase is visible while it blocks.
        Call L_HOLE_KA()
        UPB.PerformStep()

        Call iBS_SetStatusText("Lesen der Positionsarten...")
        Me.Refresh()

        Call L_HOLE_PA()
        UPB.PerformStep()

        Call iBS_SetStatusText("Lesen der Positionen...")
        Me.Refresh()

        Call L_HOLE_OZ()
        UPB.PerformStep()

        Call iBS_SetStatusText("Tabellen initialisieren...")
        Me.Refresh()

        Dim daBefehl As New OdbcCommand
        daBefehl.Parameters.Clear()

        ' Filling with the FIRMA = -1 filter gives dtKABPRO the table's column layout. It also
        ' gives daKABPRO the single-table SELECT that OdbcCommandBuilder needs before it can
        ' derive commands.
        Try
            daBefehl.Connection = cnnPGMKAIBS
            daBefehl.CommandText = "SELECT * FROM KABPRO" &
                                     " WHERE FIRMA = -1"
            daBefehl.CommandType = CommandType.Text

            daKABPRO.SelectCommand = daBefehl

            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

        Catch ex As Exception
            ' Each catch reports the error through Fehlermeldung with the current stack trace. It
            ' then switches the progress bar off, restores the default cursor, enables the form
            ' and leaves. The colours, focus and the Fertig status are then never applied.
            Dim STMETH As New System.Diagnostics.StackTrace
            Dim FMELD As New Fehlermeldung(STMETH, ex, False, "")
            Call L_PB_ANZ("AUS", 0)
            Me.Cursor = Cursors.Default
            Me.Enabled = True
            Exit Sub

        Finally

        End Try

        Try
            ' The builder derives the insert, update and delete commands from the SELECT above.
            ' Passing True names the parameters after the columns. Any exception here goes to the
            ' same cleanup as a failed fill.
            cbKABPRO = New OdbcCommandBuilder(daKABPRO)

            daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
            daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
            daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)

        Catch ex As Exception
            Dim STMETH As New System.Diagnostics.StackTrace
            Dim FMELD As New Fehlermeldung(STMETH, ex, False, "")
            Call L_PB_ANZ("AUS", 0)
            Me.Cursor = Cursors.Default
            Me.Enabled = True
            Exit Sub

        End Try

        ' KABMEK is prepared exactly like KABPRO: a fill to get the layout, then the derived
        ' commands, with the same cleanup on failure.
        Dim daBefehl_KABMEK As New OdbcCommand
        daBefehl_KABMEK.Parameters.Clear()

        Try
            daBefehl_KABMEK.Connection = cnnPGMKAIBS
            daBefehl_KABMEK.CommandText = "SELECT * FROM KABMEK" &
                                     " WHERE FIRMA = -1"
            daBefehl_KABMEK.CommandType = CommandType.Text

            daKABMEK.SelectCommand = daBefehl_KABMEK

            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)

        Catch ex As Exception
            Dim STMETH As New System.Diagnostics.StackTrace
            Dim FMELD As New Fehlermeldung(STMETH, ex, False, "")
            Call L_PB_ANZ("AUS", 0)
            Me.Cursor = Cursors.Default
            Me.Enabled = True
            Exit Sub

        Finally

        End Try

        Try
            cbKABMEK = New OdbcCommandBuilder(daKABMEK)

            daKABMEK.InsertCommand = cbKABMEK.GetInsertCommand(True)
            daKABMEK.UpdateCommand = cbKABMEK.GetUpdateCommand(True)
            daKABMEK.DeleteCommand = cbKABMEK.GetDeleteCommand(True)

        Catch ex As Exception
            Dim STMETH As New System.Diagnostics.StackTrace
            Dim FMELD As New Fehlermeldung(STMETH, ex, False, "")
            Call L_PB_ANZ("AUS", 0)
            Me.Cursor = Cursors.Default
            Me.Enabled = True
            Exit Sub

        End Try
        ' The display colours go to forty KA fields, arranged as eight groups of five (KA11 to
        ' KA85). The BPA, APA, NPA and EPA fields, five each, follow below.
        KA11.ForeColor = FARBE_ANZ_V
        KA11.BackColor = FARBE_ANZ_H
        KA12.ForeColor = FARBE_ANZ_V
        KA12.BackColor = FARBE_ANZ_H
        KA13.ForeColor = FARBE_ANZ_V
        KA13.BackColor = FARBE_ANZ_H
        KA14.ForeColor = FARBE_ANZ_V
        KA14.BackColor = FARBE_ANZ_H
        KA15.ForeColor = FARBE_ANZ_V
        KA15.BackColor = FARBE_ANZ_H

        KA21.ForeColor = FARBE_ANZ_V
        KA21.BackColor = FARBE_ANZ_H
        KA22.ForeColor = FARBE_ANZ_V
        KA22.BackColor = FARBE_ANZ_H
        KA23.ForeColor = FARBE_ANZ_V
        KA23.BackColor = FARBE_ANZ_H
        KA24.ForeColor = FARBE_ANZ_V
        KA24.BackColor = FARBE_ANZ_H
        KA25.ForeColor = FARBE_ANZ_V
        KA25.BackColor = FARBE_ANZ_H

        KA31.ForeColor = FARBE_ANZ_V
        KA31.BackColor = FARBE_ANZ_H
        KA32.ForeColor = FARBE_ANZ_V
        KA32.BackColor = FARBE_ANZ_H
        KA33.ForeColor = FARBE_ANZ_V
        KA33.BackColor = FARBE_ANZ_H
        KA34.ForeColor = FARBE_ANZ_V
        KA34.BackColor = FARBE_ANZ_H
        KA35.ForeColor = FARBE_ANZ_V
        KA35.BackColor = FARBE_ANZ_H

        KA41.ForeColor = FARBE_ANZ_V
        KA41.BackColor = FARBE_ANZ_H
        KA42.ForeColor = FARBE_ANZ_V
        KA42.BackColor = FARBE_ANZ_H
        KA43.ForeColor = FARBE_ANZ_V
        KA43.BackColor = FARBE_ANZ_H
        KA44.ForeColor = FARBE_ANZ_V
        KA44.BackColor = FARBE_ANZ_H
        KA45.ForeColor = FARBE_ANZ_V
        KA45.BackColor = FARBE_ANZ_H

        KA51.ForeColor = FARBE_ANZ_V
        KA51.BackColor = FARBE_ANZ_H
        KA52.ForeColor = FARBE_ANZ_V
        KA52.BackColor = FARBE_ANZ_H
        KA53.ForeColor = FARBE_ANZ_V
        KA53.BackColor = FARBE_ANZ_H
        KA54.ForeColor = FARBE_ANZ_V
        KA54.BackColor = FARBE_ANZ_H
        KA55.ForeColor = FARBE_ANZ_V
        KA55.BackColor = FARBE_ANZ_H

        KA61.ForeColor = FARBE_ANZ_V
        KA61.BackColor = FARBE_ANZ_H
        KA62.ForeColor = FARBE_ANZ_V
        KA62.BackColor = FARBE_ANZ_H
        KA63.ForeColor = FARBE_ANZ_V
        KA63.BackColor = FARBE_ANZ_H
        KA64.ForeColor = FARBE_ANZ_V
        KA64.BackColor = FARBE_ANZ_H
        KA65.ForeColor = FARBE_ANZ_V
        KA65.BackColor = FARBE_ANZ_H

        KA71.ForeColor = FARBE_ANZ_V
        KA71.BackColor = FARBE_ANZ_H
        KA72.ForeColor = FARBE_ANZ_V
        KA72.BackColor = FARBE_ANZ_H
        KA73.ForeColor = FARBE_ANZ_V
        KA73.BackColor = FARBE_ANZ_H
        KA74.ForeColor = FARBE_ANZ_V
        KA74.BackColor = FARBE_ANZ_H
        KA75.ForeColor = FARBE_ANZ_V
        KA75.BackColor = FARBE_ANZ_H

        KA81.ForeColor = FARBE_ANZ_V
        KA81.BackColor = FARBE_ANZ_H
        KA82.ForeColor = FARBE_ANZ_V
        KA82.BackColor = FARBE_ANZ_H
        KA83.ForeColor = FARBE_ANZ_V
        KA83.BackColor = FARBE_ANZ_H
        KA84.ForeColor = FARBE_ANZ_V
        KA84.BackColor = FARBE_ANZ_H
        KA85.ForeColor = FARBE_ANZ_V
        KA85.BackColor = FARBE_ANZ_H

        BPA1.ForeColor = FARBE_ANZ_V
        BPA1.BackColor = FARBE_ANZ_H
        BPA2.ForeColor = FARBE_ANZ_V
        BPA2.BackColor = FARBE_ANZ_H
        BPA3.ForeColor = FARBE_ANZ_V
        BPA3.BackColor = FARBE_ANZ_H
        BPA4.ForeColor = FARBE_ANZ_V
        BPA4.BackColor = FARBE_ANZ_H
        BPA5.ForeColor = FARBE_ANZ_V
        BPA5.BackColor = FARBE_ANZ_H

        APA1.ForeColor = FARBE_ANZ_V
        APA1.BackColor = FARBE_ANZ_H
        APA2.ForeColor = FARBE_ANZ_V
        APA2.BackColor = FARBE_ANZ_H
        APA3.ForeColor = FARBE_ANZ_V
        APA3.BackColor = FARBE_ANZ_H
        APA4.ForeColor = FARBE_ANZ_V
        APA4.BackColor = FARBE_ANZ_H
        APA5.ForeColor = FARBE_ANZ_V
        APA5.BackColor = FARBE_ANZ_H

        NPA1.ForeColor = FARBE_ANZ_V
        NPA1.BackColor = FARBE_ANZ_H
        NPA2.ForeColor = FARBE_ANZ_V
        NPA2.BackColor = FARBE_ANZ_H
        NPA3.ForeColor = FARBE_ANZ_V
        NPA3.BackColor = FARBE_ANZ_H
        NPA4.ForeColor = FARBE_ANZ_V
        NPA4.BackColor = FARBE_ANZ_H
        NPA5.ForeColor = FARBE_ANZ_V
        NPA5.BackColor = FARBE_ANZ_H

        EPA1.ForeColor = FARBE_ANZ_V
        EPA1.BackColor = FARBE_ANZ_H
        EPA2.ForeColor = FARBE_ANZ_V
        EPA2.BackColor = FARBE_ANZ_H

        EPA3.ForeColor = FARBE_ANZ_V
        EPA3.BackColor = FARBE_ANZ_H

        EPA4.ForeColor = FARBE_ANZ_V
        EPA4.BackColor = FARBE_ANZ_H

        EPA5.ForeColor = FARBE_ANZ_V
        EPA5.BackColor = FARBE_ANZ_H

        ' The final step is followed by a two-second pause on the UI thread. This keeps the
        ' finished bar visible, and the form stays disabled and unresponsive during the pause.
        UPB.PerformStep()
        System.Threading.Thread.Sleep(2000)
        Call L_PB_ANZ("AUS", 0)

        Call iBS_SetStatusText("Fertig")
        Me.Refresh()

        Me.Cursor = Cursors.Default
        Me.Enabled = True

        ' LB_Soll and LB_Ist are given underlined fonts.
        LB_Soll.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Underline)
        LB_Ist.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Underline)

        ' Focus is set only after Enabled is True at 343, because a disabled control cannot take
        ' focus.
        KA11.Focus()

    End Sub

End Class
