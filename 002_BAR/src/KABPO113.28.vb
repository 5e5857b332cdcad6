' Event handlers for a position-management form. They connect function keys, toolbar buttons and
' menu items to dialogs, to grid navigation and to routines of the same class. Most handlers
' follow one of two patterns. Either they disable the form, show a modal dialog and re-enable the
' form in Finally, or they set the filter mode P_SORT, clear P_TREE and rebuild the tree with
' L_OZ_TREE. The navigation handlers F5, F6 and F12 work out a position number (OZ) and pass it to
' L_ANZ_OZ. Values move between handlers and dialogs through shared fields such as ASKText,
' DollarStatus, VerbindungsOffizier, POSUCH_OZ and FolgeProgramm.
Imports Infragistics.Win.UltraWinGrid
Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opens KAL113 modally while this form is disabled. The Finally block re-enables the form even
    ''' when the dialog throws, and the exception is passed to GL.Fehlermeldung together with the
    ''' current stack trace.
    ''' </summary>
    Private Sub F11_Click(sender As Object, e As EventArgs) Handles F11.Click

        Dim KAL113 As New BAR.KAL113

        KAL113.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KAL113.ShowDialog()
            KAL113.Dispose()
        Catch ex As Exception
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False)
        Finally
            Me.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Sets LLDesignerAufrufen before raising the F11 click, so F11_Click runs with the right
    ''' button giving True and the left button giving False. Other mouse buttons set nothing.
    ''' </summary>
    Private Sub F11_MouseDown(sender As Object, e As MouseEventArgs) Handles F11.MouseDown
        Select Case e.Button
            Case MouseButtons.Right
                LLDesignerAufrufen = True
                Call F11.PerformClick()

            Case MouseButtons.Left
                LLDesignerAufrufen = False
                Call F11.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Moves to the position that follows LEPO. The tree is refreshed first, then the database
    ''' returns every KABPOS row of this company and project whose OZ is greater than LEPO, and the
    ''' first of those rows is shown.
    ''' </summary>
    Private Sub F12_Click(sender As Object, e As EventArgs) Handles F12.Click

        Dim KABPOS As String
        Dim cmd As Odbc.OdbcCommand
        Dim OZ As Object


        KABPOS = LEPO
        Call L_LOE_OZ()

        ' When tsm_DYNDS is checked and G_OZST1 is above zero, L_OZANZ_DE is called in place of
        ' the full rebuild by L_OZ_TREE.
        If tsm_DYNDS.Checked = True And G_OZST1 > 0 Then   'Merker INDIGO
            L_OZANZ_DE()
        Else
            Call L_OZ_TREE()
        End If

        cmd = New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, not by name. The three parameters
            ' therefore have to be added in the order FIRMA, PROJEKT, OZ to match the WHERE
            ' clause.
            cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"

            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' OZ is bound as Char, so "greater than" and ORDER BY compare the values as text. For
            ' example, "10" sorts before "9" unless the numbers are padded to equal length.
            cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = KABPOS

            cmd.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmd
            ' A new table is made on every call, so rows from an earlier lookup cannot stay at
            ' index 0.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' No later position exists. A one-button message is shown and the method leaves.
            ' Finally still disposes cmd, but the focus move to H_POS is skipped.
            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine weitere Position vorhanden!")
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
                Exit Sub
            End If
            ' Because of the ascending ORDER BY, row 0 holds the smallest OZ above LEPO, which is
            ' the immediate next position.
            OZ = iBSStr(dtKABPOS.Rows(0).Item("OZ"))
            L_ANZ_OZ(OZ)

        Catch ex As Exception
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False)
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
        ' Reached both after a successful lookup and after a caught exception.
        H_POS.Focus()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

    Private Sub tsb_DRUCKEN_Click(sender As Object, e As EventArgs) Handles tsb_DRUCKEN.Click
        ' Printing reuses the F11 path. LLDesignerAufrufen keeps whatever value the last
        ' F11_MouseDown left in it.
        Call F11.PerformClick()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        Call HardCopy(Me)
    End Sub

    Private Sub tsb_Umschalten_Click(sender As Object, e As EventArgs) Handles tsb_Umschalten.Click
        L_ANZ_UM()

    End Sub

    Private Sub tsb_LOESCHEN_Click(sender As Object, e As EventArgs) Handles tsb_LOESCHEN.Click
        ' This button runs the F12 handler, which moves to the next position.
        Call F12.PerformClick()
    End Sub

    ''' <summary>
    ''' The filter menu items tsm_ALLE, tsm_WVL, tsm_LVM and the text search share this pattern: set
    ''' P_SORT, clear P_TREE, then rebuild the tree.
    ''' </summary>
    Private Sub tsm_FEST_Click(sender As Object, e As EventArgs) Handles tsm_FEST.Click
        P_SORT = "FEST"
        P_TREE = False
        Call L_OZ_TREE()
    End Sub

    Private Sub tsm_SUCH_Click(sender As Object, e As EventArgs) Handles tsm_SUCH.Click
        ' tsm_SUCH, tsm_POSUCH and tsb_POSUCH chain their clicks, so all three open the same
        ' search dialog.
        Call tsm_POSUCH.PerformClick()

    End Sub

    Private Sub tsm_POSUCH_Click(sender As Object, e As EventArgs) Handles tsm_POSUCH.Click
        Call tsb_POSUCH.PerformClick()
    End Sub

    ''' <summary>
    ''' Hands dtKABPOA to the search dialog. After the dialog closes, the handler rebuilds the tree
    ''' and shows the position the dialog left in POSUCH_OZ. It then enables only the level fields
    ''' that the current number uses.
    ''' </summary>
    Private Sub tsb_POSUCH_Click(sender As Object, e As EventArgs) Handles tsb_POSUCH.Click

        Dim POSUCH As New POSUCH

        POSUCH.dtKABPOA = dtKABPOA
        POSUCH.ShowInTaskbar = False
        Try
            Me.Enabled = False
            POSUCH.ShowDialog()
            POSUCH.Dispose()
        Catch ex As Exception
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False)
            ' On an exception the method leaves after Finally has re-enabled the form. The tree is
            ' not rebuilt and the level fields are left as they were.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        Call L_OZ_TREE()

        ' An empty POSUCH_OZ after the dialog means nothing was picked, and the current display
        ' stays.
        If POSUCH_OZ = "" Then
            'Keine Position gefunden
        Else
            L_ANZ_OZ(POSUCH_OZ)
        End If

        ' All fields are enabled first, then the unused levels are disabled from the deepest level
        ' down. For example, with G_OZST5 = 0, G_OZST4 = 0 and G_OZST3 > 0, only H_ST5 and H_ST4
        ' end up disabled.
        H_ST5.Enabled = True
        H_ST4.Enabled = True
        H_ST3.Enabled = True
        H_ST2.Enabled = True
        H_ST1.Enabled = True
        H_POS.Enabled = True
        H_IND.Enabled = True
        OZANZ.Enabled = True

        ' A G_OZST5 above zero means all five levels are in use, so nothing is disabled.
        If G_OZST5 > 0 Then : Exit Sub

        ElseIf G_OZST4 > 0 Then
            H_ST5.Enabled = False
        ElseIf G_OZST3 > 0 Then
            H_ST5.Enabled = False
            H_ST4.Enabled = False
        ElseIf G_OZST2 > 0 Then
            H_ST5.Enabled = False
            H_ST4.Enabled = False
            H_ST3.Enabled = False
        ElseIf G_OZST1 > 0 Then
            H_ST5.Enabled = False
            H_ST4.Enabled = False
            H_ST3.Enabled = False
            H_ST2.Enabled = False
        Else
            H_ST5.Enabled = False
            H_ST4.Enabled = False
            H_ST3.Enabled = False
            H_ST2.Enabled = False
            H_ST1.Enabled = False
        End If


    End Sub

    Private Sub tsm_ALLE_Click(sender As Object, e As EventArgs) Handles tsm_ALLE.Click
        P_SORT = ""
        P_TREE = False
        Call L_OZ_TREE()
    End Sub

    Private Sub tsm_WVL_Click(sender As Object, e As EventArgs) Handles tsm_WVL.Click
        P_SORT = "WVL"
        P_TREE = False
        Call L_OZ_TREE()
    End Sub

    Private Sub tsm_LVM_Click(sender As Object, e As EventArgs) Handles tsm_LVM.Click
        P_SORT = "LVMENGE"
        P_TREE = False
        Call L_OZ_TREE()
    End Sub

    ''' <summary>
    ''' The search runs when the text box loses focus, so it repeats each time focus leaves the box.
    ''' An empty box only brings up the message.
    ''' </summary>
    Private Sub tsm_TEXT_LostFocus(sender As Object, e As EventArgs) Handles tsm_TEXT.LostFocus
        If tsm_TEXT.Text = "" Then          'Falls kein Text eigegeben
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keinen Suchtext eingegeben!")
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
            Exit Sub
        End If

        P_SORT = "TEXTSUCHE"
        P_TREE = False
        Call L_OZ_TREE()
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        Call tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        ' While StartMerker is True the layout reset does nothing.
        If StartMerker = True Then Exit Sub

        X_POS = 0
        Y_POS = 0
        Me.Width = 1280
        Me.Height = 1024
        ' Any SplitterDistance outside the range allowed by the current panel sizes throws.
        ' Assignments made before the failing one remain, and SPLITTER_HL2 then falls back to 60.
        Try
            SPLITTER_VER.SplitterDistance = 360 ' verengen/erweitern linke Spalte relativ klein wegen cockpit
            SPLITTER_HLI.SplitterDistance = 560
            SPLITTER_HL2.SplitterDistance = 160
            SPLITTER_VRE.SplitterDistance = 600
        Catch ex As Exception
            SPLITTER_HL2.SplitterDistance = 60
        End Try

        Me.WindowState = FormWindowState.Maximized

        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        L_SETZE_VG()

    End Sub

    ''' <summary>
    ''' After the project search dialog closes, three calls run in this order: L_HOLE_VG, L_RO_TREE,
    ''' L_ZEIGE_RLV. If the dialog throws, all three are skipped.
    ''' </summary>
    Private Sub tsm_PRSUCH_Click(sender As Object, e As EventArgs) Handles tsm_PRSUCH.Click
        Dim PRSUCH As New BAR.PRSUCH

        PRSUCH.ShowInTaskbar = False
        Try
            Me.Enabled = False
            PRSUCH.ShowDialog()
            PRSUCH.Dispose()
        Catch ex As Exception
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        Call L_HOLE_VG()
        Call L_RO_TREE()
        L_ZEIGE_RLV()
    End Sub

    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click
        Call tsm_QUICKY.PerformClick()
    End Sub

    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click
        Dim QUICKY As New QUICKY
        QUICKY.QUICKY_NAM = Me.Name
        ' The caption passed to the dialog is the program number "113" on one line and a spaced
        ' title on the next.
        QUICKY.QUICKY_BEZ = "113" & vbCrLf & "P o s i t i o n s v e r w a l t u n g"
        QUICKY.ShowInTaskbar = False
        Try
            Me.Enabled = False
            QUICKY.AutoScroll = True
            QUICKY.ShowInTaskbar = False
            QUICKY.ShowDialog()
            QUICKY.Dispose()
        Catch ex As Exception
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' FolgeProgramm is read after the dialog closes. A non-empty value triggers F7; otherwise
        ' the cursor returns to H_POS.
        If FolgeProgramm = "" Then
            H_POS.Focus()
        Else
            F7.PerformClick()
        End If
    End Sub

    Private Sub F1_Click(sender As Object, e As EventArgs) Handles F1.Click
        ' Switches to ebene 2 through L_SCHALTEN when the form is still at ebene 1. The text
        ' handling below runs in either case.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        If RTF_AKTIV Then
            ' With tsm_KABLT113 checked, the rich-text content goes to the KABLT113 dialog through
            ' VerbindungsOffizier. Otherwise the text field is enabled and focused for direct
            ' editing.
            If tsm_KABLT113.Checked = True Then
                Cursor.Current = Cursors.WaitCursor

                Dim KABLT113 As New BAR.KABLT113
                KABLT113.ShowInTaskbar = False

                VerbindungsOffizier = RTF_TEXT.Content

                Try
                    Me.Enabled = False
                    KABLT113.ShowDialog()
                    KABLT113.Dispose()
                Catch ex As Exception
                    Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False)
                    Exit Sub
                Finally
                    Me.Enabled = True
                End Try
                ' Only when the dialog leaves DollarStatus at 123 is the returned text written
                ' back into RTF_TEXT and F8 triggered.
                If DollarStatus = 123 Then
                    RTF_TEXT.Content = VerbindungsOffizier
                    F8.PerformClick()
                End If
                ' Clearing the shared field keeps the text from carrying over into the next use of
                ' VerbindungsOffizier.
                VerbindungsOffizier = ""
            Else
                RTF_TEXT.Enabled = True
                RTF_TEXT.Focus()
            End If
        Else
            ' Without an active rich-text field, F1 only moves focus to H_LANG.
            H_LANG.Focus()
        End If
    End Sub

    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
        ' When tsm_EXAUS is checked, it and tsm_NAKT are cleared, the tree is rebuilt, and
        ' navigation is forced to the "Aus" state with the grid focused.
        If tsm_EXAUS.Checked = True Then
            tsm_EXAUS.Checked = False
            tsm_NAKT.Checked = False
            L_OZ_TREE()
            F2.Text = "F2: Navigieren Aus"
            OZANZ.Focus()
        Else
            ' The button caption itself holds the toggle state. It is compared with the exact
            ' string, so changing the caption text changes the behaviour. The "Aus" caption
            ' focuses the grid OZANZ; the "Ein" caption focuses H_POS.
            If F2.Text = "F2: Navigieren Ein" Then
                F2.Text = "F2: Navigieren Aus"
                OZANZ.Focus()
            Else
                F2.Text = "F2: Navigieren Ein"
                H_POS.Focus()
            End If
        End If
    End Sub

    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        Dim OZ As String

        ' Leaving edit mode first lets the grid change its active row. PrevRow then moves one row
        ' up.
        OZANZ.PerformAction(UltraGridAction.ExitEditMode)
        OZANZ.PerformAction(UltraGridAction.PrevRow)

        Try
            ' With no active row, for example on an empty grid, ActiveRow is Nothing. The
            ' resulting exception goes to the warning message below.
            OZAktuell = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)
            ' Splits OZAktuell into the G_OZST and G_ST level values, G_POS, G_IND and G_DROZ. The
            ' code reads G_POS right after this call.
            Call KAS113_LSHIFT_REF(OZAktuell, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            ' An empty G_POS after the split leads to the expand-or-exit-edit step on the active
            ' row.
            If G_POS = "" Then
                If OZANZ.ActiveRow.Expanded = True Then
                    OZANZ.PerformAction(UltraGridAction.ExpandRow)
                Else
                    OZANZ.PerformAction(UltraGridAction.ExitEditMode)
                End If
            End If
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Aufrufen der vorigen Position!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            Exit Sub
        End Try

        ' The OZ read from the grid is kept in a local variable and written back after L_ANZ_OZ.
        ' OZAktuell therefore ends with the row's value, whatever L_ANZ_OZ leaves in it.
        OZ = OZAktuell
        L_ANZ_OZ(OZ)
        OZAktuell = OZ

    End Sub

    ''' <summary>
    ''' Same steps as F5, but NextRow moves to the following row.
    ''' </summary>
    Private Sub F6_Click(sender As Object, e As EventArgs) Handles F6.Click
        Dim OZ As String

        OZANZ.PerformAction(UltraGridAction.ExitEditMode)
        OZANZ.PerformAction(UltraGridAction.NextRow)

        Try
            OZAktuell = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)
            Call KAS113_LSHIFT_REF(OZAktuell, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            If G_POS = "" Then
                If OZANZ.ActiveRow.Expanded = True Then
                    OZANZ.PerformAction(UltraGridAction.ExpandRow)
                Else
                    OZANZ.PerformAction(UltraGridAction.ExitEditMode)
                End If
            End If
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Aufrufen der nächsten Position!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            Exit Sub
        End Try

        OZ = OZAktuell

        L_ANZ_OZ(OZ)
        OZAktuell = OZ

    End Sub

    ''' <summary>
    ''' Sets up the DD_PA drop-down without column headers and with hot-track colours. It shows only
    ''' four columns and hides every other one, then fixes their display order. Any failure, such as
    ''' a missing column key, is reported, and the settings made before the failure remain.
    ''' </summary>
    Private Sub DD_PA_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DD_PA.InitializeLayout
        Dim Band0 As UltraGridBand
        Dim col As UltraGridColumn

        Try
            Band0 = e.Layout.Bands(0)

            Me.DD_PA.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.DD_PA.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Band0.ColHeadersVisible = False

            For Each col In Band0.Columns
                col.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                col.Header.Appearance.BackColor = HeaderFarbe
                col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' The key is lowercased before matching, so the columns are recognised whatever
                ' the case of their keys.
                Select Case col.Key.ToLower
                    Case "nummer"
                        col.Header.Caption = "Format"
                        col.Width = 30
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H
                    Case "bezeichnung"
                        col.Header.Caption = "Beschreibung"
                        col.Width = 150
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H
                    Case "kurz"
                        col.Header.Caption = "KURZ"
                        col.Width = 40
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H
                    Case "nep"
                        col.Header.Caption = "NEP"
                        col.Width = 20
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        col.Hidden = True
                End Select
            Next

            ' The counter starts at -1 and is increased before each assignment. This gives
            ' positions 0 to 3: BEZEICHNUNG, NUMMER, KURZ, NEP.
            Dim pos As Integer = -1
            pos = pos + 1
            e.Layout.Bands(0).Columns.Item("BEZEICHNUNG").Header.VisiblePosition = pos
            pos = pos + 1
            e.Layout.Bands(0).Columns.Item("NUMMER").Header.VisiblePosition = pos
            pos = pos + 1
            e.Layout.Bands(0).Columns.Item("KURZ").Header.VisiblePosition = pos
            pos = pos + 1
            e.Layout.Bands(0).Columns.Item("NEP").Header.VisiblePosition = pos

        Catch ex As Exception
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub

End Class
