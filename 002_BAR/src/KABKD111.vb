' Edits the calculation data of one project row in KABPRO. L_START opens two ODBC connections,
' restores the per-user window settings, fills the VAT key grid and prepares the adapters, and
' then L_ANZ reads the row into the editors. The grid has to be filled before L_ANZ runs, because
' L_ANZ activates the grid row that matches the stored VAT key. F8 runs L_SPEICHERN, which copies
' the editors back into the row, updates the database and closes the form. StartMerker stays set
' from start-up until the first Paint, and several handlers return early while it is set.
Imports iBSWindowsControls2.iBSControls
Imports CYLARIA.ENTW.iBS
Imports Microsoft
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Partial Friend Class KABKD111
#Region "globale Variablen"
    ''' <summary>
    ''' PROJEKT_ANZ is read once, when the form instance is constructed and the field initializers
    ''' run, so a later change to it does not appear in the title.
    ''' </summary>
    Private Me_Text As String = "Kalkulationsdaten [03.03.2021][" & PROJEKT_ANZ & "]"
    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben
    ''' <summary>
    ''' cnnPGMDBIBS is used for the company parameters and VAT tables (FISTAMM, GLSL_UST), and
    ''' cnnPGMKAIBS for the project, settings and user tables. L_START opens both and FormClosed
    ''' closes both.
    ''' </summary>
    Private cnnPGMDBIBS As New Odbc.OdbcConnection
    Private cnnPGMKAIBS As New Odbc.OdbcConnection
    Private transPGM As Odbc.OdbcTransaction
    Private daGLSL_UST As New Odbc.OdbcDataAdapter
    Private dtGLSL_UST As New DataTable
    Private daFISTAMM As New Odbc.OdbcDataAdapter
    Private dtFISTAMM As New DataTable
    Private daKAVOR As New Odbc.OdbcDataAdapter
    Private dtKAVOR As New DataTable
    Private daKASFIT As New Odbc.OdbcDataAdapter
    Private dtKASFIT As New DataTable
    ''' <summary>
    ''' dtKABPRO holds the edited project row. L_ANZ replaces it with a fresh table, and L_SPEICHERN
    ''' writes through Rows(0), so saving depends on L_ANZ having found a row.
    ''' </summary>
    Private daKABPRO As New Odbc.OdbcDataAdapter
    Private dtKABPRO As New DataTable
    ''' <summary>
    ''' L_START creates these builders against the schema-only select. The insert, update and delete
    ''' commands they generate are stored on the adapters, so the commands stay in place after L_ANZ
    ''' swaps the select command.
    ''' </summary>
    Private cbKABPRO As New Odbc.OdbcCommandBuilder
    Private daKABPRN As New Odbc.OdbcDataAdapter
    Private dtKABPRN As New DataTable
    Private cbKABPRN As New Odbc.OdbcCommandBuilder
    Private daKABPRZ As New Odbc.OdbcDataAdapter
    Private dtKABPRZ As New DataTable
    Private cbKABPRZ As New Odbc.OdbcCommandBuilder
    Private letztesFeld As Boolean = False
    Private P_TRE As Boolean = True
    ''' <summary>
    ''' True from construction through L_START and L_HOLE_VG, and cleared by the first Paint. While
    ''' it is True, MWANZ_KeyDown, tsm_NORM_Click and tsm_SCHRIST_CheckedChanged return at once, so
    ''' menu states set during the restore do not trigger the font, reset or save logic.
    ''' </summary>
    Private StartMerker As Boolean = True
    Private ebene As Integer = 1
    Private nicht_da_pr As Boolean = True
    Private AKT_FELD As String = ""
    Private P_SORT As String = ""
    Private loe_projekt As String = ""
    Private nichts_machen As Boolean = False
    Private HITS As Integer = 0
    Private hits_ba As Integer = 0
    Private ADNR As Integer = 0
    ''' <summary>
    ''' The window position read from the saved settings. L_HOLE_VG uses it to place the window and
    ''' to check it against the screen sizes, and tsm_NORM_Click resets both values to 0.
    ''' </summary>
    Private X_POS As Integer = 100
    Private Y_POS As Integer = 100
    Private rsplitter As Integer = 0

    ''' <summary>
    ''' Load order: L_START does the whole setup, including reading the project. After that the
    ''' control texts are translated and the VAT key editor gets the focus.
    ''' </summary>
    Private Sub KABKD111_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        L_START()
        Call GL.iBSTranslate.iBSTranslateControl(Me)
        USTNR.Focus()
    End Sub

#End Region 'globale Variablen

    ''' <summary>
    ''' Copies the editor values into row 0 of dtKABPRO and writes the row back with the update
    ''' command built in L_START. Any exception in the outer block is reported through
    ''' Fehlermeldung, including the missing row when L_ANZ found nothing. The form closes in either
    ''' case, because Me.Close comes after the Try block.
    ''' </summary>
    Sub L_SPEICHERN()

        Try

            dtKABPRO.Rows(0)("KALKULATOR") = KALKULATOR.Value
            ' A date-time equal to CDate of a time-only midnight string, whose date part is 1
            ' January of year 1, counts as "no date" and is stored as DBNull. If reading the
            ' control throws, the column keeps its old value.
            Try
                If SUBMISSION.DateTime = CDate("12:00:00 AM") = True Then
                    dtKABPRO.Rows(0)("SUBMISSION") = DBNull.Value
                Else
                    dtKABPRO.Rows(0)("SUBMISSION") = SUBMISSION.DateTime
                End If
            Catch ex As Exception
            End Try
            dtKABPRO.Rows(0)("REFERENZ") = REFERENZ.Value
            ' CInt turns an empty editor value into 0, so a cleared VAT key is stored as 0 rather
            ' than as DBNull.
            dtKABPRO.Rows(0)("USTNR") = CInt(USTNR.Value)
            dtKABPRO.Rows(0)("KD_TEXT") = KD_TEXT.Value
            ' The flag column gets "T" or "F", the same letter L_ANZ tests when it sets the check
            ' box.
            If CB_EPIWO.Checked = True Then
                dtKABPRO.Rows(0)("EPIWO") = "T"
            Else
                dtKABPRO.Rows(0)("EPIWO") = "F"
            End If

            Try
                dtKABPRO.Rows(0)("UHRZEIT") = UHRZEIT.Value
            Catch ex As Exception
            End Try
            ' If the decimal-places editor cannot supply a value, the column falls back to 2. This
            ' matches the value L_ANZ shows for a stored 0 or an unreadable value.
            Try
                dtKABPRO.Rows(0)("NK_EP") = NK_EP.Value
            Catch ex As Exception
                dtKABPRO.Rows(0)("NK_EP") = 2
            End Try
            ' Update sends the row through the update command from the command builder. The
            ' builder was created with column-named parameters, and only rows whose state changed
            ' produce a statement.
            daKABPRO.Update(dtKABPRO)

        Catch exc As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, exc, False)
        Finally
        End Try
        Me.Close()

    End Sub

    ''' <summary>
    ''' Loads the project row chosen by PR_FIRMA and PROJEKT_AKT and shows its columns in the
    ''' editors in display colors. When no row comes back, a RowNotInTableException is thrown on
    ''' purpose, so the same Catch handles both an empty result and a database error. That Catch
    ''' shows a not-found message and returns with the editors left unfilled.
    ''' </summary>
    Private Sub L_ANZ()

        Dim cmd As New Odbc.OdbcCommand

        cmd.Parameters.Clear()
        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            cmd.CommandType = CommandType.Text
            ' Replacing only the select command keeps the insert, update and delete commands built
            ' in L_START, so L_SPEICHERN can still update the row read here.
            daKABPRO.SelectCommand = cmd
            dtKABPRO = New DataTable

            daKABPRO.Fill(dtKABPRO)
            If dtKABPRO.Rows.Count = 0 Then Throw New RowNotInTableException()

        Catch exc As Exception
            ASKText = ""
            ' ASKText is built as keyed items: T0 to T5 are the text lines and B0 to B5 the button
            ' captions, plus BI. Only the first line and an OK button are filled, and DollarStatus
            ' is reset to 0 before ASK shows the dialog.
            PutItemID(ASKText, "T0", "Projekt '" & PROJEKT_AKT & "' nicht gefunden!")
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
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        SUBMISSION.Appearance.ForeColor = FARBE_ANZ_V
        SUBMISSION.Appearance.BackColor = FARBE_ANZ_H
        ' If iBSDate fails on a null or unreadable value, the date editor is cleared and the load
        ' continues.
        Try
            SUBMISSION.DateTime = iBSDate(dtKABPRO.Rows(0)("SUBMISSION"))
        Catch ex As Exception
            SUBMISSION.Value = Nothing
        End Try

        UHRZEIT.ForeColor = FARBE_ANZ_V
        UHRZEIT.BackColor = FARBE_ANZ_H
        Try
            UHRZEIT.Value = iBSDate(dtKABPRO.Rows(0)("UHRZEIT"))
        Catch ex As Exception
            UHRZEIT.Value = Nothing
        End Try


        KALKULATOR.Appearance.ForeColor = FARBE_ANZ_V
        KALKULATOR.Appearance.BackColor = FARBE_ANZ_H
        KALKULATOR.Value = iBSStr(dtKABPRO.Rows(0)("KALKULATOR")).Trim

        REFERENZ.Appearance.ForeColor = FARBE_ANZ_V
        REFERENZ.Appearance.BackColor = FARBE_ANZ_H
        REFERENZ.Value = iBSStr(dtKABPRO.Rows(0)("REFERENZ")).Trim

        USTNR.Appearance.ForeColor = FARBE_ANZ_V
        USTNR.Appearance.BackColor = FARBE_ANZ_H
        ' The grid was filled in L_HOLE_MW. The loop activates the row whose SL_UST text equals
        ' the key text, so key 3 matches a cell showing 3. Activating the row raises
        ' AfterRowActivate, which writes the same key back into USTNR.
        USTNR.Value = iBSInt(dtKABPRO.Rows(0)("USTNR"))
        If USTNR.Value = Nothing Then
        Else
            For Each row As UltraGridRow In MWANZ.Rows
                If row.Cells("SL_UST").Value.ToString = USTNR.Value.ToString Then
                    row.Activated = True
                    Exit For
                End If
            Next
        End If

        ' The box is checked for the trimmed letter "T" and unchecked for any other value,
        ' including null.
        If iBSStr(dtKABPRO.Rows(0)("EPIWO")).Trim = "T" Then
            CB_EPIWO.Checked = True
        Else
            CB_EPIWO.Checked = False
        End If

        KD_TEXT.Appearance.ForeColor = FARBE_ANZ_V
        KD_TEXT.Appearance.BackColor = FARBE_ANZ_H
        KD_TEXT.Value = iBSStr(dtKABPRO.Rows(0)("KD_TEXT")).Trim

        NK_EP.ForeColor = FARBE_ANZ_V
        NK_EP.BackColor = FARBE_ANZ_H
        Try
            ' A stored 0, or a value that cannot be read, is shown as 2 decimal places.
            NK_EP.Value = iBSInt(dtKABPRO.Rows(0)("NK_EP"))
            If NK_EP.Value = 0 Then NK_EP.Value = 2
        Catch ex As Exception
            NK_EP.Value = 2
        End Try


        ' The focus moves to the date editor here; after L_START returns, the Load handler moves
        ' it to the VAT key editor.
        SUBMISSION.Focus()

    End Sub

    ''' <summary>
    ''' On Enter, each editor switches to the active colors FARBE_AKT_V/H and sets a status-bar
    ''' hint. On Leave, it returns to the display colors FARBE_ANZ_V/H and clears the hint. Refresh
    ''' repaints at once so the change shows without waiting for the message loop.
    ''' </summary>
    Private Sub USTNR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles USTNR.Enter

        USTNR.Appearance.ForeColor = FARBE_AKT_V
        USTNR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Schlüssel Umsatzsteuer")
        Refresh()

    End Sub

    ''' <summary>
    ''' Up, Down and Enter move along the field chain USTNR, SUBMISSION, REFERENZ, KALKULATOR,
    ''' CB_EPIWO, KD_TEXT and on to the F8 save button. The other listed keys do nothing, and F16
    ''' clicks the close button F7. Up from this first field keeps the focus where it is.
    ''' </summary>
    Private Sub USTNR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles USTNR.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                USTNR.Focus()
            Case Keys.Down
                SUBMISSION.Focus()
            Case Keys.Right
            Case Keys.Left

            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                SUBMISSION.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    ''' <summary>
    ''' Checks the typed VAT key against the grid when the editor loses focus. An empty value is
    ''' accepted as it is, and if comparing the value throws, the value is set to 0 and accepted.
    ''' Otherwise the matching row is activated. When no row matches, a message is shown, the value
    ''' is cleared and the focus is put back on the editor.
    ''' </summary>
    Private Sub USTNR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles USTNR.Leave

        USTNR.Appearance.ForeColor = FARBE_ANZ_V
        USTNR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

        Try
            If USTNR.Value = Nothing Then
                Exit Sub
            End If
        Catch e1 As Exception
            USTNR.Value = 0
            Exit Sub
        End Try

        ' The match is done on text, and activating the matched row also writes the key back
        ' through AfterRowActivate.
        For Each row As UltraGridRow In MWANZ.Rows
            If row.Cells("SL_UST").Value.ToString = USTNR.Value.ToString Then
                row.Activated = True
                Exit Sub
            End If
        Next

        ASKText = ""
        PutItemID(ASKText, "T0", "Der eingegebene Umsatzsteuerschlüssel ist nicht vorhanden")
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
        USTNR.Value = Nothing
        USTNR.Focus()
    End Sub

    Private Sub SUBMISSION_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUBMISSION.Enter

        SUBMISSION.Appearance.ForeColor = FARBE_AKT_V
        SUBMISSION.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Refresh()

    End Sub

    ''' <summary>
    ''' Down and Enter skip the time editor and go straight to REFERENZ. The time editor is reached
    ''' with Up from REFERENZ or with the mouse.
    ''' </summary>
    Private Sub SUBMISSION_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SUBMISSION.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                USTNR.Focus()
            Case Keys.Down
                REFERENZ.Focus()
            Case Keys.Right
            Case Keys.Left

            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                REFERENZ.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub SUBMISSION_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUBMISSION.Leave

        SUBMISSION.Appearance.ForeColor = FARBE_ANZ_V
        SUBMISSION.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

    End Sub

    ''' <summary>
    ''' Records itself in AKT_FELD and colors the editor directly instead of through Appearance as
    ''' the other editors do. Leave resets the same two properties.
    ''' </summary>
    Private Sub UHRZEIT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles UHRZEIT.Enter

        AKT_FELD = "UHRZEIT"
        iBS_SetStatusText("Submission: Uhrzeit: Geben Sie die Uhrzeit bitte über die Tastatur ein.")
        Refresh()
        UHRZEIT.ForeColor = FARBE_AKT_V
        UHRZEIT.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Only Enter, which moves to REFERENZ, and F16, which closes the form, act here. The arrow and
    ''' paging keys are left to the editor itself.
    ''' </summary>
    Private Sub UHRZEIT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UHRZEIT.KeyDown

        Select Case e.KeyValue
            Case Keys.Up

            Case Keys.Down

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                REFERENZ.Focus()
            Case Keys.F16
                'Satz löschen
                F7.PerformClick()
            Case Keys.End

        End Select

    End Sub

    Private Sub UHRZEIT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles UHRZEIT.Leave

        UHRZEIT.ForeColor = FARBE_ANZ_V
        UHRZEIT.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

    End Sub
    ''' <summary>
    ''' REFERENZ holds the reference project text. Its Up key leads back to the time editor, which
    ''' is the only keyboard path into that editor.
    ''' </summary>
    Private Sub REFERENZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles REFERENZ.Enter

        REFERENZ.Appearance.ForeColor = FARBE_AKT_V
        REFERENZ.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Referenzprojekt")
        Refresh()

    End Sub

    Private Sub REFERENZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles REFERENZ.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                UHRZEIT.Focus()
            Case Keys.Down
                KALKULATOR.Focus()
            Case Keys.Right
            Case Keys.Left

            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KALKULATOR.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub


    Private Sub REFERENZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles REFERENZ.Leave

        REFERENZ.Appearance.ForeColor = FARBE_ANZ_V
        REFERENZ.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

    End Sub

    Private Sub KALKULATOR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KALKULATOR.Enter

        KALKULATOR.Appearance.ForeColor = FARBE_AKT_V
        KALKULATOR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Refresh()

    End Sub

    Private Sub KALKULATOR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KALKULATOR.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                REFERENZ.Focus()
            Case Keys.Down
                CB_EPIWO.Focus()
            Case Keys.Right
            Case Keys.Left

            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_EPIWO.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub KALKULATOR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KALKULATOR.Leave

        KALKULATOR.Appearance.ForeColor = FARBE_ANZ_V
        KALKULATOR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

    End Sub

    ''' <summary>
    ''' The check box changes only its background color, and Leave restores it to a fixed opaque
    ''' color built from ARGB components instead of a display color.
    ''' </summary>
    Private Sub CB_EPIWO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EPIWO.Enter
        AKT_FELD = "EPIWO"
        iBS_SetStatusText("Aktiviert: Bei der Angebotsschreibung wird der EP in Worten gedruckt.")
        Refresh()
        CB_EPIWO.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_EPIWO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_EPIWO.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                KALKULATOR.Focus()
            Case Keys.Down
                KD_TEXT.Focus()
            Case Keys.Right
            Case Keys.Left

            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                KD_TEXT.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub CB_EPIWO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EPIWO.Leave

        iBS_SetStatusText("")
        Refresh()

        CB_EPIWO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub KD_TEXT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KD_TEXT.Enter

        KD_TEXT.Appearance.ForeColor = FARBE_AKT_V
        KD_TEXT.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Beliebiger Kommentar (Länge = 100 Zeichen.")
        Refresh()

    End Sub

    ''' <summary>
    ''' Down and Enter move the focus from the comment field to the F8 save button, which is the end
    ''' of the field chain.
    ''' </summary>
    Private Sub KD_TEXT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KD_TEXT.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                CB_EPIWO.Focus()
            Case Keys.Down
                F8.Focus()
            Case Keys.Right
            Case Keys.Left

            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                F8.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub KD_TEXT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KD_TEXT.Leave

        KD_TEXT.Appearance.ForeColor = FARBE_ANZ_V
        KD_TEXT.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

    End Sub

    ''' <summary>
    ''' Fills the VAT key grid from GLSL_UST. It first reads the FISTAMM parameter row (IDENT PARA,
    ''' SO_NR FIGLOBAL, BENUTZER *) for US_FIRMA, whose DATEN string is a keyed item list. If GLOBAL
    ''' is T and SL_UST is G, the query uses company 0 and the group named by SL_UST_GRP; otherwise
    ''' it uses company US_FIRMA and group "GLOBAL". For example, US_FIRMA 5 with GLOBAL=T, SL_UST=G
    ''' and SL_UST_GRP=N selects FIRMA 0 and GRP N.
    ''' </summary>
    Sub L_HOLE_MW()
        Dim cmd As New Odbc.OdbcCommand
        Dim cmd1 As New Odbc.OdbcCommand
        Dim fnd As Boolean
        Dim su_gr As String
        Dim tempDATEN As String
        Dim fi As Integer
        Dim gr_fi As String
        ' The grid is unbound first, so a failed load below leaves it empty instead of showing the
        ' previous rows.
        MWANZ.DataSource = Nothing

        fnd = False
        su_gr = ""
        fi = US_FIRMA
        gr_fi = "GLOBAL"

        'Prüfen ob mann mit oder ohne Gruppensteuersätze arbeitet
        Try
            ' The empty Catch swallows any error here, and the VAT query then runs with the
            ' defaults or with whatever values were set before the error.
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = fi
            cmd.Parameters.Add("IDENT", Odbc.OdbcType.Char).Value = "PARA"
            cmd.Parameters.Add("SO_NR", Odbc.OdbcType.Char).Value = "FIGLOBAL"
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "*"
            cmd.CommandType = CommandType.Text
            daFISTAMM.SelectCommand = cmd
            dtFISTAMM = New DataTable
            daFISTAMM.Fill(dtFISTAMM)
            ' When no parameter row exists, the defaults remain: company US_FIRMA with group
            ' GLOBAL.
            If dtFISTAMM.Rows.Count > 0 Then
                tempDATEN = dtFISTAMM.Rows(0)("DATEN")
                ' gr_us_wi aus GL PARA lesen
                If iBSStr(GetItemID(tempDATEN, "GLOBAL")).Trim = "T" Then
                    fnd = True
                Else
                    fnd = False
                End If

                'Ob mit Gruppensteuersätzen gearbeitet wird
                su_gr = iBSStr(GetItemID(tempDATEN, "SL_UST")).Trim
                If fnd And su_gr = "G" Then
                    gr_fi = iBSStr(GetItemID(tempDATEN, "SL_UST_GRP")).Trim
                    fi = 0
                End If
            End If

        Catch
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        Try
            cmd1.Parameters.Clear()
            cmd1.Connection = cnnPGMDBIBS
            cmd1.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? ORDER BY SL_UST"
            cmd1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = fi
            cmd1.Parameters.Add("GRP", Odbc.OdbcType.Char).Value = gr_fi
            cmd1.CommandType = CommandType.Text
            daGLSL_UST.SelectCommand = cmd1
            dtGLSL_UST = New DataTable

            daGLSL_UST.Fill(dtGLSL_UST)

            ' An empty VAT table is reported with the company number that was actually queried.
            ' The grid stays hidden, and the method returns before binding.
            If dtGLSL_UST.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Umsatzsteuerdaten in der [US]-Firma: '" & fi & "'gefunden!")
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
                MWANZ.Hide()
                Exit Sub
            End If

        Catch exc As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, exc, False)
            Exit Sub
        Finally
            If Not cmd1 Is Nothing Then
                cmd1.Dispose()
            End If
        End Try

        Try
            ' Binding raises InitializeLayout, where the visible columns and their captions are
            ' set up.
            MWANZ.DataSource = dtGLSL_UST
        Catch exc As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, exc, False)
            Exit Sub
        End Try
        MWANZ.Show()

    End Sub

    ''' <summary>
    ''' Maps the navigation keys to grid actions and marks them handled, so the grid's own handling
    ''' does not run as well. Nothing happens before the first Paint has cleared StartMerker, and
    ''' Enter is listed but not handled.
    ''' </summary>
    Private Sub MWANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MWANZ.KeyDown

        If StartMerker Then
            Exit Sub
        End If

        Select Case e.KeyValue

            Case Keys.Up
                'nach oben
                MWANZ.PerformAction(UltraWinGrid.UltraGridAction.PrevRow, False, False)
                e.Handled = True
            Case Keys.Down
                'nach unten
                MWANZ.PerformAction(UltraWinGrid.UltraGridAction.NextRow, False, False)
                e.Handled = True
            Case Keys.Right
                'nächste Spalte
                MWANZ.PerformAction(UltraWinGrid.UltraGridAction.NextCell, False, False)
                e.Handled = True
            Case Keys.Left
                'vorherige Spalte
                MWANZ.PerformAction(UltraWinGrid.UltraGridAction.PrevCell, False, False)
                e.Handled = True
            Case Keys.PageDown
                'Scrollen einer Seite nach unten
                MWANZ.PerformAction(UltraWinGrid.UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case Keys.PageUp
                'Scrollen einer Seite nach oben
                MWANZ.PerformAction(UltraWinGrid.UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            Case Keys.Home
                'Scrollen bis ganz links 
                MWANZ.PerformAction(UltraWinGrid.UltraGridAction.FirstCellInRow, False, False)
                e.Handled = True
            Case Keys.End
                'Scrollen bis ganz rechts 
                MWANZ.PerformAction(UltraWinGrid.UltraGridAction.LastCellInRow, False, False)
                e.Handled = True
            Case Keys.Enter
        End Select

    End Sub


    ''' <summary>
    ''' Activating a grid row copies its SL_UST value into the VAT key editor, which L_SPEICHERN
    ''' later stores. The row can be activated by mouse, by keys, or by code in L_ANZ and
    ''' USTNR_Leave.
    ''' </summary>
    Private Sub MWANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MWANZ.AfterRowActivate

        If MWANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If

        USTNR.Value = iBSInt(MWANZ.ActiveRow.Cells("SL_UST").Value)

    End Sub

    ''' <summary>
    ''' Uses zebra colors through iBSuGrid_InitFarben when ZEBRA_EIN is set, and solid cell borders
    ''' otherwise. All columns go into one group with hidden headers and become read-only. Only
    ''' SL_UST, BEZ and SATZ stay visible, with the captions Nr, Bezeichnung and %, and every other
    ''' column is hidden and removed from the column chooser.
    ''' </summary>
    Private Sub MWANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles MWANZ.InitializeLayout

        If ZEBRA_EIN Then
            Call BAR_Subs.iBSuGrid_InitFarben(MWANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        Else
            MWANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            MWANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            MWANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Dim zl As Integer
        Try
            zl = 0

            ' Band 0 is the bound table. LevelCount 1 lays each record out as a single row of
            ' cells.
            With e.Layout.Bands(0)
                e.Layout.Bands(0).LevelCount = 1

                e.Layout.Bands(0).Groups.Clear()
                e.Layout.Bands(0).GroupHeadersVisible = False

                e.Layout.Bands(0).Groups.Add("T1")


                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                e.Layout.Override.RowSelectors = DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable

                MWANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                MWANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                MWANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                MWANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Column keys are compared in lower case, so the table's column names match
                ' regardless of their case.
                Dim s As Infragistics.Win.UltraWinGrid.ColumnEnumerator = .Columns.GetEnumerator()
                While (s.MoveNext())
                    Dim col As UltraWinGrid.UltraGridColumn = s.Current
                    col.CellActivation = UltraWinGrid.Activation.NoEdit
                    col.Group = .Groups("T1")
                    Select Case col.Key.ToLower
                        Case "sl_ust"
                            col.Header.Caption = "Nr"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN Then
                            Else
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[False]
                            col.Level = 0
                        Case "bez"
                            col.Header.Caption = "Bezeichnung"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN Then
                            Else
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[False]
                            col.Level = 0
                        Case "satz"
                            col.Header.Caption = "%"
                            col.Width = 50
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.CellAppearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            If ZEBRA_EIN Then
                            Else
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[False]
                            col.Level = 0
                        Case Else
                            col.Hidden = True
                            col.ExcludeFromColumnChooser = UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                End While

                ' These fixed positions assume the columns SL_UST, BEZ and SATZ exist. If one is
                ' missing, the indexer throws, the error is reported, and the method returns
                ' before the saved layout is loaded and the grid translated.
                zl = 0
                e.Layout.Bands(0).Columns("SL_UST").Header.VisiblePosition = zl
                zl += 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = zl
                zl += 1
                e.Layout.Bands(0).Columns("SATZ").Header.VisiblePosition = zl
                zl += 1
            End With
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        End Try


        ' In zebra mode the active row gets its own colors, because the per-column colors above
        ' are set only in plain mode.
        If ZEBRA_EIN Then
            Try
                For Each band As Infragistics.Win.UltraWinGrid.UltraGridBand In MWANZ.DisplayLayout.Bands
                    With band.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim Fehler As New GL.Fehlermeldung(st, ex, False)
                Exit Sub
            End Try

        End If
        ' When layout management is on, a saved layout is applied last and overrides the settings
        ' above. It is identified by the company, program, user and the name "STANDARD" set in
        ' L_HOLE_VG.
        If MWANZ.iBSLayoutVerwalten Then MWANZ.iBSLayoutLaden()
        Call GL.iBSTranslate.iBSTranslateGrid(MWANZ)

    End Sub

    ''' <summary>
    ''' Runs the start-up in a fixed order: settings, fonts, connections, window settings
    ''' (L_HOLE_VG), VAT grid (L_HOLE_MW), adapter preparation, tooltips, and finally the project
    ''' row (L_ANZ). A connection failure only sets DollarStatus to -999. The later steps still run
    ''' and report their own errors.
    ''' </summary>
    Private Sub L_START()

        KASOUT.START_INI()
        L_SCHRIST()
        PALAB(Me)
        StartMerker = True
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch exc As Exception
            DollarStatus = -999
        End Try

        ' The grid stays hidden until L_HOLE_MW binds it, and an empty VAT table keeps it hidden.
        MWANZ.Hide()
        Text = Me_Text
        AutoScroll = True
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        Call L_HOLE_VG()
        Call L_HOLE_MW()

        Dim cmd As New Odbc.OdbcCommand

        cmd.Parameters.Clear()
        Try


            '1. Select-Kommando erzeugen
            cmd.Connection = cnnPGMKAIBS
            ' The filter FIRMA = -1 is used so that the fill loads the column schema, which the
            ' command builder needs to generate its commands. The select for the real row is set
            ' later in L_ANZ.
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = -1"
            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd
            dtKABPRO = New DataTable

            daKABPRO.Fill(dtKABPRO)


        Catch exc As Exception
            Dim st As New StackTrace(True)
            ' This is the one call here that passes True to Fehlermeldung. Exit Sub skips the
            ' KABPRN setup, the tooltip setup and L_ANZ.
            Dim Fehler As New GL.Fehlermeldung(st, exc, True)
            Exit Sub
        Finally
        End Try


        Try
            'KABPRO
            cbKABPRO = New Odbc.OdbcCommandBuilder(daKABPRO)
            ' GetInsertCommand(True) and the other two calls name their parameters after the
            ' columns. The commands are assigned explicitly, so they stay on the adapter when the
            ' select command changes.
            daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
            daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
            daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)

        Catch exc As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, exc, False)
            Exit Sub
        Finally
        End Try


        ' KABPRN is prepared with the same schema-only select and builder pattern. A failure here
        ' also skips the tooltip setup and L_ANZ.
        Dim cmd2 As New Odbc.OdbcCommand

        cmd2.Parameters.Clear()
        Try


            '1. Select-Kommando erzeugen
            cmd2.Connection = cnnPGMKAIBS
            cmd2.CommandText = "SELECT * FROM KABPRN WHERE FIRMA = -1"
            cmd2.CommandType = CommandType.Text
            daKABPRN.SelectCommand = cmd2
            dtKABPRN = New DataTable

            daKABPRN.Fill(dtKABPRN)


        Catch exc As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, exc, False)
            Exit Sub
        Finally
        End Try

        Try
            'KABPRN
            cbKABPRN = New Odbc.OdbcCommandBuilder(daKABPRN)
            daKABPRN.InsertCommand = cbKABPRN.GetInsertCommand(True)
            daKABPRN.UpdateCommand = cbKABPRN.GetUpdateCommand(True)
            daKABPRN.DeleteCommand = cbKABPRN.GetDeleteCommand(True)


        Catch exc As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, exc, False)
            Exit Sub
        Finally
        End Try

        ' Tooltips end up enabled only when the global TOOLTIP_EIN is on and the menu item
        ' restored by L_HOLE_VG is checked. With TOOLTIP_EIN off, the menu item is unchecked too,
        ' so the off state is what gets saved on close.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If
        ' L_ANZ runs last, when the grid and the KABPRO adapter are ready.
        Call L_ANZ()
    End Sub


    ''' <summary>
    ''' Sets the font of the form's direct child controls. SCHRIST "Bold" forces bold whatever the
    ''' menu says. Otherwise a checked font menu item gives bold, and an unchecked one gives regular
    ''' only when SCHRIST is "Regular"; any other SCHRIST value leaves the fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each ctl1 As Control In Me.Controls
                ctl1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            Exit Sub
        End If
        If tsm_SCHRIST.Checked = True Then
            For Each ctl1 As Control In Me.Controls
                ctl1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        Else
            If SCHRIST = "Regular" Then
                For Each ctl1 As Control In Me.Controls
                    ctl1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' F7 and Escape focus and click the close button, and F8 the save button. Returning True stops
    ''' further processing of the key. Ctrl+F, Return and End are listed without any action and pass
    ''' on to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            'is call when Ctrl-F is pressed

            Case Keys.Control + Keys.F

                'is called when F7  is pressed

            Case Keys.F7, Keys.Escape
                F7.Focus()
                F7.PerformClick()
                Return True

                'is called when F8  is pressed
            Case Keys.F8
                F8.Focus()
                F8.PerformClick()
                Return True

            Case Keys.Return
            Case Keys.End
        End Select
        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Verarbeitet einen Tastatureingabe-Nachricht und generiert ein 
    ''' entsprechendes KeyDown- oder KeyPress-Ereignis 
    ''' für diese Eingabe und wird von Windows Forms aufrufend, wenn 
    ''' ein Key-Kombination erkannt wird
    ''' </summary>
    ''' <param name="msg">Die zu verarbeitende Nachricht</param>
    ''' <param name="keyData">Ein Wert, der einen Key-Code darstellt</param>
    ''' <returns><c>true</c> wenn die Zeichencode-Kombination verarbeitet wurde, sonst <c>False</c></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' An Enter whose message LParam holds one specific value is turned into a Tab, which moves
        ' the focus to the next control. Every other key, including a plain Enter, goes to the
        ' base class.
        Select Case keyData
            ' Übermittelte die Nachricht auf den Editor
            Case System.Windows.Forms.Keys.Enter
                If CInt(msg.LParam) = 20080415 Then
                    System.Windows.Forms.SendKeys.Send("{TAB}")
                    Return True
                End If
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Function InitPGM() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Copies an integer column into a combo. A value whose text is empty, such as DBNull, clears
    ''' the combo.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' An empty column and a stored 0 both give 0; any other value is shown as a Double.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr(ue_FeldName)) = 0 Then
                ue_UNE.Value = 0
            Else
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            End If
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Unlike the Double version, an empty column or a 0 clears the editor to Nothing, so the field
    ''' shows blank.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr(ue_FeldName)) = 0 Then
                ue_UNE.Value = Nothing
            Else
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Follows the same rule as the Integer version: empty or 0 clears the editor, and any other
    ''' value is converted with CLng.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr(ue_FeldName)) = 0 Then
                ue_UNE.Value = Nothing
            Else
                ue_UNE.Value = CLng(ue_dr(ue_FeldName))
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Writes the combo value as an Integer. An empty combo writes DBNull when ue_DBNull is True,
    ''' and the fallback ue_Wert otherwise.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' A zero is treated like an empty editor. With a value of 0 and ue_DBNull False, the column
    ''' gets ue_Wert; for example, 0 with fallback 1.5 stores 1.5.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        If Not ue_UNE.Value Is Nothing AndAlso Not ue_UNE.Value.ToString = "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' An editor value of 7 stores 7. A value of 0 or an empty editor stores DBNull or ue_Wert,
    ''' depending on ue_DBNull.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If Not ue_UNE.Value Is Nothing AndAlso Not ue_UNE.Value.ToString = "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' Follows the same rule with a Long test and a Long value: non-zero values are stored, and
    ''' zero or empty gives DBNull or ue_Wert.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        If Not ue_UNE.Value Is Nothing AndAlso Not ue_UNE.Value.ToString = "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' Restores this user's window settings from the KAVOR row keyed by form name and user,
    ''' creating the row with defaults when none exists. DRVOR is a keyed item string. The method
    ''' then reads the user's current project from KAUSER into PROJEKT_NR and colors the F7 and F8
    ''' buttons. An error in the KAVOR part exits silently and skips both the KAUSER read and the
    ''' button colors.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' These values identify the saved grid layout, which MWANZ_InitializeLayout loads when
        ' layout management is on.
        MWANZ.iBSFirma = AppVar.FIRMA
        MWANZ.iBSProgramm = Me.Name
        MWANZ.iBSBenutzer = AppVar.BENUTZER
        MWANZ.iBSLayoutName = "STANDARD"
        MWANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        MWANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            ' Clear empties the table before filling, so rows left by an earlier fill, such as the
            ' global row read in tsm_INFO_Click, do not remain.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
            Dim tempDRVOR As String = ""
            Dim bildschirme() As Screen
            Dim passt As Boolean
            Dim hoehe, breite As Integer
            Dim geraete As String
            Dim splitter As Integer
            Dim neueZeile As DataRow
            ' The row count tested here is the one returned by this second Fill of the same query.
            ' A new user gets tooltips on, splitter 250, position 0,0, size 900 by 500 and not
            ' maximized, and the new row is inserted at once.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                neueZeile = dtKAVOR.NewRow
                PutItemID(tempDRVOR, "tsm_TT", "T")
                PutItemID(tempDRVOR, "SPLITTER_VER", "250")
                PutItemID(tempDRVOR, "X_POS", "0")
                PutItemID(tempDRVOR, "Y_POS", "0")
                PutItemID(tempDRVOR, "ME_X", "900")
                PutItemID(tempDRVOR, "ME_Y", "500")
                PutItemID(tempDRVOR, "MERKER_MAX", "F")
                neueZeile("DRVOR") = tempDRVOR
                neueZeile("PROGRAMM") = Me.Name
                neueZeile("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(neueZeile)
                daKAVOR.Update(dtKAVOR)
            Else
                tempDRVOR = dtKAVOR.Rows(0)("DRVOR")
            End If
            Dim meX, meY As Integer
            ' When the window is maximized, X_POS and Y_POS keep their initial 100, and the screen
            ' check below uses those values.
            If iBSStr(GetItemID(tempDRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                meX = 1200
                meY = 560
                Try
                    meX = iBSInt(GetItemID(tempDRVOR, "ME_X"))
                    meY = iBSInt(GetItemID(tempDRVOR, "ME_Y"))
                    ' The size is raised to at least 1200 by 560. A stored 900 by 500 becomes 1200
                    ' by 560, while 1400 by 700 is kept.
                    If meX < 1200 Then meX = 1200
                    If meY < 560 Then meY = 560
                Catch ex As Exception
                    meX = 1200
                    meY = 560
                End Try
                X_POS = iBSInt(GetItemID(tempDRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(tempDRVOR, "Y_POS"))
                ' An X_POS of 0 centers the form on the screen instead of applying the stored
                ' bounds.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, meX, meY)
                End If
            End If

            ' Checks the stored position against each screen in turn. If X_POS exceeds the width,
            ' or Y_POS the height, of any screen, the window is reset; for example, X_POS 2000
            ' with a 1920-pixel-wide screen triggers the reset. StartMerker is cleared around the
            ' click because tsm_NORM_Click returns at once while it is set.
            bildschirme = Screen.AllScreens
            passt = True
            geraete = ""
            For Each bildschirm As Screen In bildschirme
                geraete &= bildschirm.DeviceName
                breite = bildschirm.Bounds.Width
                hoehe = bildschirm.Bounds.Height
                If X_POS > breite Then
                    passt = False
                    Exit For
                End If
                If Y_POS > hoehe Then
                    passt = False
                    Exit For
                End If
            Next
            If Not passt Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' Setting Checked raises CheckedChanged, but that handler returns while StartMerker is
            ' set, so L_SCHRIST is called directly here. A missing font entry means unchecked, and
            ' a missing tooltip entry means checked.
            If iBSStr(GetItemID(tempDRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(tempDRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(tempDRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(tempDRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            splitter = 0
            Try
                splitter = iBSInt(GetItemID(tempDRVOR, "SPLITTER_VER"))
                ' A missing or 0 splitter value becomes 360. An invalid distance throws, which
                ' sets 360, and the load goes on with the KAUSER read and the button colors.
                If splitter = 0 Then splitter = 360
                SPLITTER_VER.SplitterDistance = splitter
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 360
            End Try
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

        Catch exc As Exception
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        Dim cmd1 As New Odbc.OdbcCommand
        Try
            cmd1.Connection = cnnPGMKAIBS
            cmd1.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
            cmd1.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd1.CommandType = CommandType.Text
            daKAUSER.SelectCommand = cmd1
            daKAUSER.Fill(dtKAUSER)
            ' PROJEKT_NR comes from the first KAUSER row for the user. If there is no row, the
            ' index throws, the error is reported, and the button colors below are not set.
            PROJEKT_NR = iBSStr(dtKAUSER.Rows(0)("PROJEKT")).Trim
            Dim cbKAUSER As New Odbc.OdbcCommandBuilder(daKAUSER)
            daKAUSER.InsertCommand = cbKAUSER.GetInsertCommand(True)
            daKAUSER.UpdateCommand = cbKAUSER.GetUpdateCommand(True)
            daKAUSER.DeleteCommand = cbKAUSER.GetDeleteCommand(True)
        Catch exc As Exception
            Dim st As New StackTrace()
            Dim Fehler As New GL.Fehlermeldung(st, exc, False)
            Exit Sub
        Finally
            If Not cmd1 Is Nothing Then
                cmd1.Dispose()
            End If
        End Try

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

    End Sub

    ''' <summary>
    ''' Writes the window state back into this user's KAVOR row: the maximized flag, location, size,
    ''' font and tooltip options and splitter distance go into DRVOR with PutItemID, and the row is
    ''' updated. A missing row or a database error ends in the message "Fehler beim Schreiben der
    ''' Vorgaben".
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            ' The select command is set again here because tsm_INFO_Click points daKAVOR at the
            ' global settings row.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
            Dim tempDRVOR As String = ""
            tempDRVOR = dtKAVOR.Rows(0)("DRVOR")
            Dim zeile As DataRow = dtKAVOR.Rows(0)
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(tempDRVOR, "MERKER_MAX", "T")
            Else
                PutItemID(tempDRVOR, "MERKER_MAX", "F")
            End If
            ' Location and size are stored even when the window is maximized. L_HOLE_VG does not
            ' read them then, because the MERKER_MAX branch takes over.
            PutItemID(tempDRVOR, "X_POS", CStr(Me.Location.X))
            PutItemID(tempDRVOR, "Y_POS", CStr(Me.Location.Y))
            PutItemID(tempDRVOR, "ME_X", CStr(Me.Width))
            PutItemID(tempDRVOR, "ME_Y", CStr(Me.Height))
            If tsm_SCHRIST.Checked Then
                PutItemID(tempDRVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(tempDRVOR, "tsm_SCHRIST", "F")
            End If
            If tsm_TT.Checked Then
                PutItemID(tempDRVOR, "tsm_TT", "T")
            Else
                PutItemID(tempDRVOR, "tsm_TT", "F")
            End If
            Dim splitter As Integer = 0
            splitter = SPLITTER_VER.SplitterDistance
            PutItemID(tempDRVOR, "SPLITTER_VER", CStr(splitter))
            zeile("DRVOR") = tempDRVOR
            zeile("PROGRAMM") = Me.Name
            zeile("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)
        Catch exc As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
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
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Flashes the close button, saves the window settings, then disposes the form and closes both
    ''' connections. The settings are saved before the connections close because L_SETZE_VG reads
    ''' and writes through cnnPGMKAIBS. Closing through L_SPEICHERN also ends up here.
    ''' </summary>
    Private Sub KABKD111_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        L_SETZE_VG()
        MyBase.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub KABKD111_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABKD111_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout

    End Sub
    ''' <summary>
    ''' The first Paint ends the start-up phase. It clears StartMerker, so the guarded handlers
    ''' become active, and moves the focus to the VAT key editor. Later paints return at once.
    ''' </summary>
    Private Sub KABKD111_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If StartMerker = False Then Exit Sub
        StartMerker = False
        USTNR.Focus()
    End Sub


    Sub New()


        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private Sub cnm218_Rechner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cnm218_Rechner.Click

        ' Starts the program by name as a separate process, and the form does not wait for it.
        Process.Start("calc.exe")

    End Sub

    Private Sub cnm218_Editor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cnm218_Editor.Click

        Process.Start("notepad.exe")

    End Sub

    ''' <summary>
    ''' Shows F7Farbe for 100 ms as click feedback, then closes without saving the project row.
    ''' FormClosed still stores the window settings.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Me.Close()

    End Sub

    ''' <summary>
    ''' Gives the same 100 ms color feedback, then L_SPEICHERN saves the row and closes the form.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.Click

        F8.BackColor = F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        L_SPEICHERN()
        F8.BackColor = F8_FARBE_H

    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()

    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()

    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)

    End Sub

    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        ' The toolbar button forwards to the menu command, so both share its start-up guard and
        ' its save.
        tsm_NORM.PerformClick()

    End Sub

    ''' <summary>
    ''' Resets the window to position 0,0, size 1200 by 560, splitter 250 and normal state, and
    ''' saves the settings at once. It is ignored during start-up unless StartMerker is cleared
    ''' first, as L_HOLE_VG does for an off-screen position.
    ''' </summary>
    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        If StartMerker Then Exit Sub
        X_POS = 0
        Y_POS = 0
        Me.Width = 1200
        Me.Height = 560
        SPLITTER_VER.SplitterDistance = 250
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()

    End Sub

    Private Sub B_Excel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Applies the tooltip option directly to the tooltip component, then reopens the options menu
    ''' so it is shown again after the click.
    ''' </summary>
    Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click

        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()

    End Sub
    ''' <summary>
    ''' Builds PROGRAMM_INFO from the INFO item of the global KAVOR row (program GLOBAL, user ALLE)
    ''' and opens the info form as an owned window. A missing row shows a message and returns. Other
    ''' database errors are swallowed by the empty Catch, and the info form then opens with the
    ''' previous PROGRAMM_INFO.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        Dim cmd2 As New Odbc.OdbcCommand
        cmd2.Parameters.Clear()
        Try
            cmd2.Connection = cnnPGMKAIBS
            cmd2.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd2.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmd2.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmd2.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd2
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)
            Dim tempDRVOR As String = ""
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
                Exit Sub
            Else
                tempDRVOR = dtKAVOR.Rows(0)("DRVOR")
            End If
            ' For example, an INFO item of C:\Info gives C:\Info\Kalkulationsdaten.
            PROGRAMM_INFO = iBSStr(GetItemID(tempDRVOR, "INFO")).Trim & "\" & "Kalkulationsdaten"
        Catch
        Finally
            If Not cmd2 Is Nothing Then
                cmd2.Dispose()
            End If

        End Try

        Dim ANZI As New ANZINFO

        Me.AddOwnedForm(ANZI)
        ANZI.ShowInTaskbar = True
        ANZI.Text = "Kalkulationsdaten"
        Try
            ANZI.Show()
            ANZI.Activate()

        Catch exc As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, exc, False)
            Exit Sub
        Finally
        End Try

    End Sub


    Private Sub tsb_EDITOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EDITOR.Click
        EDITOR()

    End Sub
    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        ' FASTVIEWER
        KAS111.KAS111_FASTVIEWER_CLIENT()

    End Sub
    ''' <summary>
    ''' Ignored during start-up. Afterwards it reapplies the fonts and reopens the options menu;
    ''' unchecking gives regular fonts only when SCHRIST is "Regular".
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Hovering highlights the button, makes its font bold and gives it the focus, so a following
    ''' Enter or Space acts on it.
    ''' </summary>
    Private Sub F7_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
    ''' <summary>
    ''' Leaving restores the normal text color and the FTAf0 font. The focus stays on the button.
    ''' </summary>
    Private Sub F7_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub


End Class
