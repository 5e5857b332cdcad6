' Event handlers for a form's mode buttons, its helper menus and the DA11 import panel. Four
' buttons each switch the form into one input mode: they check their own menu item, highlight
' themselves, reset the other buttons and focus the matching field. The KZ button also cycles the
' KZ value. Menu items open a modal QUICKY dialog, open a non-modal ANZINFO window whose folder
' comes from the KAVOR table, or restore the default window layout. The DA11 import item replaces
' OZANZ with the GB_DA11 panel and proposes the next free address from KABMED. The panel's fields
' share Enter/Leave highlighting, an Up/Down/Enter focus chain, and F16 mapped to F7.
Imports GL
Imports Infragistics.Win

Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Selects the KZ mode. B_KZ, B_KOM_9, B_FAKTOR and B_TERM each keep only one mode marked by
    ''' setting every flag by hand, so adding a new mode means editing all four handlers. Note that
    ''' the tsm_BLATT menu item pairs with the B_OZ button.
    ''' </summary>
    Private Sub B_KZ_Click(sender As System.Object, e As System.EventArgs) Handles B_KZ.Click

        tsm_KZ.Checked = True
        B_KZ.Appearance.FontData.Bold = DefaultableBoolean.True
        B_KZ.Appearance.ForeColor = Color.BlueViolet

        tsm_TERM.Checked = False
        B_TERM.Appearance.FontData.Bold = DefaultableBoolean.False
        B_TERM.Appearance.ForeColor = Color.Black

        tsm_BLATT.Checked = False
        B_OZ.Appearance.FontData.Bold = DefaultableBoolean.False
        B_OZ.Appearance.ForeColor = Color.Black

        tsm_KOM_9.Checked = False
        B_KOM_9.Appearance.FontData.Bold = DefaultableBoolean.False
        B_KOM_9.Appearance.ForeColor = Color.Black

        tsm_FAKTOR.Checked = False
        B_FAKTOR.Appearance.FontData.Bold = DefaultableBoolean.False
        B_FAKTOR.Appearance.ForeColor = Color.Black

        ' tsm_OZ_TERM has no button of its own, so it is only unchecked here.
        tsm_OZ_TERM.Checked = False

        ' Each click steps KZ through the cycle "" → "*" → "H" → "Z" → "". Any other value, such
        ' as a typed "X", also falls through to "". So a field holding "H" shows "Z" after one
        ' click and is empty after two.
        If KZ.Value = "" Then
            KZ.Value = "*"
        Else
            If KZ.Value = "*" Then
                KZ.Value = "H"
            Else
                If KZ.Value = "H" Then
                    KZ.Value = "Z"
                Else
                    KZ.Value = ""
                End If
            End If
        End If
        KZ.Focus()
    End Sub

    ''' <summary>
    ''' Selects the KOM_9 mode with the same exclusive highlighting as B_KZ_Click, but leaves the
    ''' field's value unchanged.
    ''' </summary>
    Private Sub B_KOM_9_Click(sender As System.Object, e As System.EventArgs) Handles B_KOM_9.Click

        tsm_KOM_9.Checked = True
        B_KOM_9.Appearance.FontData.Bold = DefaultableBoolean.True
        B_KOM_9.Appearance.ForeColor = Color.BlueViolet

        tsm_TERM.Checked = False
        B_TERM.Appearance.FontData.Bold = DefaultableBoolean.False
        B_TERM.Appearance.ForeColor = Color.Black

        tsm_BLATT.Checked = False
        B_OZ.Appearance.FontData.Bold = DefaultableBoolean.False
        B_OZ.Appearance.ForeColor = Color.Black

        tsm_KZ.Checked = False
        B_KZ.Appearance.FontData.Bold = DefaultableBoolean.False
        B_KZ.Appearance.ForeColor = Color.Black

        tsm_FAKTOR.Checked = False
        B_FAKTOR.Appearance.FontData.Bold = DefaultableBoolean.False
        B_FAKTOR.Appearance.ForeColor = Color.Black

        tsm_OZ_TERM.Checked = False

        KOM_9.Focus()

    End Sub

    ''' <summary>
    ''' Selects the FAKTOR mode. It uses the same pattern as the other mode buttons and leaves the
    ''' value untouched.
    ''' </summary>
    Private Sub B_FAKTOR_Click(sender As System.Object, e As System.EventArgs) Handles B_FAKTOR.Click

        tsm_FAKTOR.Checked = True
        B_FAKTOR.Appearance.FontData.Bold = DefaultableBoolean.True
        B_FAKTOR.Appearance.ForeColor = Color.BlueViolet

        tsm_TERM.Checked = False
        B_TERM.Appearance.FontData.Bold = DefaultableBoolean.False
        B_TERM.Appearance.ForeColor = Color.Black

        tsm_BLATT.Checked = False
        B_OZ.Appearance.FontData.Bold = DefaultableBoolean.False
        B_OZ.Appearance.ForeColor = Color.Black

        tsm_KZ.Checked = False
        B_KZ.Appearance.FontData.Bold = DefaultableBoolean.False
        B_KZ.Appearance.ForeColor = Color.Black

        tsm_KOM_9.Checked = False
        B_KOM_9.Appearance.FontData.Bold = DefaultableBoolean.False
        B_KOM_9.Appearance.ForeColor = Color.Black

        tsm_OZ_TERM.Checked = False

        FAKTOR.Focus()

    End Sub

    ''' <summary>
    ''' Selects the TERM mode. It uses the same pattern as the other mode buttons and leaves the
    ''' value untouched.
    ''' </summary>
    Private Sub B_TERM_Click(sender As System.Object, e As System.EventArgs) Handles B_TERM.Click

        tsm_TERM.Checked = True
        B_TERM.Appearance.FontData.Bold = DefaultableBoolean.True
        B_TERM.Appearance.ForeColor = Color.BlueViolet

        tsm_FAKTOR.Checked = False
        B_FAKTOR.Appearance.FontData.Bold = DefaultableBoolean.False
        B_FAKTOR.Appearance.ForeColor = Color.Black

        tsm_BLATT.Checked = False
        B_OZ.Appearance.FontData.Bold = DefaultableBoolean.False
        B_OZ.Appearance.ForeColor = Color.Black

        tsm_KZ.Checked = False
        B_KZ.Appearance.FontData.Bold = DefaultableBoolean.False
        B_KZ.Appearance.ForeColor = Color.Black

        tsm_KOM_9.Checked = False
        B_KOM_9.Appearance.FontData.Bold = DefaultableBoolean.False
        B_KOM_9.Appearance.ForeColor = Color.Black

        tsm_OZ_TERM.Checked = False

        TERM.Focus()

    End Sub


    ''' <summary>
    ''' Shows the QUICKY dialog modally, passing this form's name and a two-line caption.
    ''' Afterwards, if FolgeProgramm is not empty, it triggers F7.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click
        Dim QUICKY As BAR.QUICKY
        QUICKY = New BAR.QUICKY
        QUICKY.QUICKY_NAM = Me.Name
        QUICKY.QUICKY_BEZ = "310" & vbCrLf & "M e n g e n e r m i t t l u n g"
        QUICKY.ShowInTaskbar = False
        Try
            ' The form is disabled while the dialog is open. The Finally block re-enables it on
            ' both the normal and the error path.
            Me.Enabled = False
            QUICKY.AutoScroll = True
            QUICKY.ShowInTaskbar = False
            QUICKY.ShowDialog()
            QUICKY.Dispose()
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            ' On an error the method leaves here, so the FolgeProgramm check and F7 are skipped.
            ' Finally still runs first.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' Only a non-empty FolgeProgramm after the dialog closes leads on to F7. An empty value
        ' ends the handler with no further action.
        If FolgeProgramm = "" Then
            Exit Sub
        End If
        F7.PerformClick()
    End Sub

    ''' <summary>
    ''' Delegates entirely to KAS111_FASTVIEWER_CLIENT.
    ''' </summary>
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub

    ''' <summary>
    ''' Finds the global info folder and opens ANZINFO non-modally. The folder is looked up in the
    ''' KAVOR row with PROGRAMM "GLOBAL" and BENUTZER "ALLE". Only the first returned row is used,
    ''' even if more than one matches.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim command As Odbc.OdbcCommand
        command = New Odbc.OdbcCommand
        command.Parameters.Clear()
        Try 'Hier die Info-Dateien suchen Pfad raussuchen
            command.Connection = cnnPGMKAIBS
            command.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            command.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            command.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            command.CommandType = System.Data.CommandType.Text
            daKAVOR.SelectCommand = command
            ' dtKAVOR is cleared before Fill so that rows from an earlier lookup do not stay in
            ' the table.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim DRVOR As String = ""
            If dtKAVOR.Rows.Count = 0 Then
                ' If no settings row exists, a message is built in ASKText and shown through ASK.
                ' It has text only in T0, a single button B0 "OK", and BI set to "F". DollarStatus
                ' is reset to 0 before the call.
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
                ' DRVOR holds several items. The "INFO" item is pulled out with GetItemID, and
                ' PROGRAMM_INFO becomes that folder plus a backslash plus this form's name, e.g. a
                ' folder "P:\INFO" gives "P:\INFO\KABME310".
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            '####################################################################################################################################
            PROGRAMM_INFO = GL.iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\" & Me.Name
            '####################################################################################################################################
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Errors in the lookup above are shown as a message, and no info window is
            ' opened.
            If Not command Is Nothing Then
                command.Dispose()
            End If
        End Try
        ' PROGRAMM_INFO is already set when this point is reached. ANZINFO is owned by this form,
        ' shown in the taskbar and given this form's caption.
        Dim ANZINFO As BAR.ANZINFO
        ANZINFO = New BAR.ANZINFO
        Me.AddOwnedForm(ANZINFO)
        ANZINFO.ShowInTaskbar = True
        ANZINFO.Text = Me.Text
        Try
            ANZINFO.Show()
            ANZINFO.Activate()
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' The toolbar button simply clicks the menu item, so both entry points share the StartMerker
    ''' guard below.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As System.Object, e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Restores the default layout. The form is resized to 1280×1024 at 0,0, fixed splitter
    ''' distances are applied, and the window is then maximized before L_SETZE_VG runs.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As System.Object, e As System.EventArgs) Handles tsm_NORM.Click

        ' While StartMerker is True, the layout is left unchanged.
        If StartMerker = True Then
            Exit Sub
        End If

        X_POS = 0
        Y_POS = 0

        Me.Width = 1280
        Me.Height = 1024
        ' The splitters are set in sequence. An exception on one of them, for example a distance
        ' outside the panel's allowed range at the current size, skips the remaining assignments.
        ' The exception is ignored, so the window sizing and L_SETZE_VG still run.
        Try
            SPLITTER_VER.SplitterDistance = 400  'vertikale Größe der Transferelisten
            SPLITTER_HL2.SplitterDistance = 600  'horizontale Größe BV-Anzeige    - horizontale Größe Detailliste Kopf
            SPLITTER_HL3.SplitterDistance = 80  'horizontale Größe BV-Anzeige    - horizontale Größe Detailliste unten
            SPLITTER_VRE.SplitterDistance = 850  'vertikale Größe der Transferelisten
            SPLITTER_HMI.SplitterDistance = 600  'horizontale Größe BV-Anzeige    - horizontale Größe Detailliste Kopf
            SPLITTER_HRE.SplitterDistance = 400

            SPLITTER_HL4.SplitterDistance = 200

        Catch ex As Exception
            'Fehler!
        End Try

        ' SetDesktopBounds runs after maximizing and passes the 1280×1024 size set above as the
        ' bounds.
        Me.WindowState = FormWindowState.Maximized
        Me.SetDesktopBounds(X_POS, Y_POS,
                 Me.Width, Me.Height)

        L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' Forwards to the tsm_KAL350 menu item.
    ''' </summary>
    Private Sub tsm_SOLLIST_Click(sender As System.Object, e As System.EventArgs) Handles tsm_SOLLIST.Click
        tsm_KAL350.PerformClick()
    End Sub

    Private Sub tsm_TT_Click(sender As System.Object, e As System.EventArgs) Handles tsm_TT.Click
        ' Opens the options drop-down without changing anything else.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_POPRO_Click(sender As System.Object, e As System.EventArgs) Handles tsm_POPRO.Click
        ' Unlike tsm_TT_Click, this calls L_SETZE_VG before opening the options drop-down.
        L_SETZE_VG()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Opens the DA11 import panel. It replaces OZANZ with GB_DA11 filling the form, copies the
    ''' current BLATT into DA11_BNR, and then proposes a start address in DA11_ADR.
    ''' </summary>
    Private Sub tsm_IMPORT_DA11_Click(sender As Object, e As EventArgs) Handles tsm_IMPORT_DA11.Click
        OZANZ.Hide()
        GB_DA11.Location = New Point(0, 0)
        GB_DA11.Dock = DockStyle.Fill
        GB_DA11.Show()
        DA11_BNR.Value = BLATT.Value

        DA11_EIN.Focus()

        Dim cmmd As Odbc.OdbcCommand
        cmmd = New Odbc.OdbcCommand
        cmmd.Parameters.Clear()
        Try
            cmmd.Connection = cnnPGMKAIBS
            ' Sorting ADRESSE descending puts the highest address of this firm and project in row
            ' 0. This is the only row read below. The sort is by the column's stored order, not by
            ' a parsed number.
            cmmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? ORDER BY ADRESSE DESC"
            cmmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmmd.CommandType = System.Data.CommandType.Text
            daKABMED.SelectCommand = cmmd
            ' A new DataTable is created on every call, so no rows from an earlier import stay in
            ' dtKABMED.
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            If dtKABMED.Rows.Count = 0 Then
                ' A project with no addresses yet starts at "0001A0".
                DA11_ADR.Value = "0001A0"
                Exit Sub
            End If
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmmd Is Nothing Then
                cmmd.Dispose()
            End If
        End Try
        Dim DA11_ADR_ZIFF As Integer
        Dim DA11_ADR_BUCH As String
        ' The proposed address is taken from the top address. The code expects at least five
        ' characters: four digits followed by a letter. The sixth character is not read and is
        ' always replaced by "0".
        DA11_ADR.Value = GL.iBSStr(dtKABMED.Rows(0).Item("ADRESSE")).Trim
        DA11_ADR_ZIFF = GL.iBSInt(DA11_ADR.Value.substring(0, 4))
        DA11_ADR_BUCH = CStr(DA11_ADR.Value.substring(4, 1))

        ' Advances the letter by one, from A through Y. Any other character, including "Z",
        ' instead raises the four-digit number by one and restarts at "A". For example, "0012C0"
        ' becomes "0012D0", "0099Y0" becomes "0099Z0", and "0099Z0" becomes "0100A0".
        If DA11_ADR_BUCH = "A" Then
            DA11_ADR_BUCH = "B"
        Else
            If DA11_ADR_BUCH = "B" Then
                DA11_ADR_BUCH = "C"
            Else
                If DA11_ADR_BUCH = "C" Then
                    DA11_ADR_BUCH = "D"
                Else
                    If DA11_ADR_BUCH = "D" Then
                        DA11_ADR_BUCH = "E"
                    Else
                        If DA11_ADR_BUCH = "E" Then
                            DA11_ADR_BUCH = "F"
                        Else
                            If DA11_ADR_BUCH = "F" Then
                                DA11_ADR_BUCH = "G"
                            Else
                                If DA11_ADR_BUCH = "G" Then
                                    DA11_ADR_BUCH = "H"
                                Else
                                    If DA11_ADR_BUCH = "H" Then
                                        DA11_ADR_BUCH = "I"
                                    Else
                                        If DA11_ADR_BUCH = "I" Then
                                            DA11_ADR_BUCH = "J"
                                        Else
                                            If DA11_ADR_BUCH = "J" Then
                                                DA11_ADR_BUCH = "K"
                                            Else
                                                If DA11_ADR_BUCH = "K" Then
                                                    DA11_ADR_BUCH = "L"
                                                Else
                                                    If DA11_ADR_BUCH = "L" Then
                                                        DA11_ADR_BUCH = "M"
                                                    Else
                                                        If DA11_ADR_BUCH = "M" Then
                                                            DA11_ADR_BUCH = "N"
                                                        Else
                                                            If DA11_ADR_BUCH = "N" Then
                                                                DA11_ADR_BUCH = "O"
                                                            Else
                                                                If DA11_ADR_BUCH = "O" Then
                                                                    DA11_ADR_BUCH = "P"
                                                                Else
                                                                    If DA11_ADR_BUCH = "P" Then
                                                                        DA11_ADR_BUCH = "Q"
                                                                    Else
                                                                        If DA11_ADR_BUCH = "Q" Then
                                                                            DA11_ADR_BUCH = "R"
                                                                        Else
                                                                            If DA11_ADR_BUCH = "R" Then
                                                                                DA11_ADR_BUCH = "S"
                                                                            Else
                                                                                If DA11_ADR_BUCH = "S" Then
                                                                                    DA11_ADR_BUCH = "T"
                                                                                Else
                                                                                    If DA11_ADR_BUCH = "T" Then
                                                                                        DA11_ADR_BUCH = "U"
                                                                                    Else
                                                                                        If DA11_ADR_BUCH = "U" Then
                                                                                            DA11_ADR_BUCH = "V"
                                                                                        Else
                                                                                            If DA11_ADR_BUCH = "V" Then
                                                                                                DA11_ADR_BUCH = "W"
                                                                                            Else
                                                                                                If DA11_ADR_BUCH = "W" Then
                                                                                                    DA11_ADR_BUCH = "X"
                                                                                                Else
                                                                                                    If DA11_ADR_BUCH = "X" Then
                                                                                                        DA11_ADR_BUCH = "Y"
                                                                                                    Else
                                                                                                        If DA11_ADR_BUCH = "Y" Then
                                                                                                            DA11_ADR_BUCH = "Z"
                                                                                                        Else
                                                                                                            DA11_ADR_ZIFF = DA11_ADR_ZIFF + 1
                                                                                                            DA11_ADR_BUCH = "A"
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' The number is zero-padded to four digits before the letter and a trailing "0" are
        ' appended, so 13 and "A" give "0013A0".
        DA11_ADR.Value = DA11_ADR_ZIFF.ToString("0000") & DA11_ADR_BUCH & "0"

    End Sub

    ''' <summary>
    ''' Clears the proposed start address when the box is ticked. Per the status text of DA11_ADR,
    ''' an empty address means the input file's own addresses are kept. Unticking does not restore
    ''' the proposal.
    ''' </summary>
    Private Sub CB_ADR_UEB_Click(sender As System.Object, e As System.EventArgs) Handles CB_ADR_UEB.Click
        If CB_ADR_UEB.Checked = True Then
            DA11_ADR.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Lets the user browse for the DA11 input file, starting from the current name. Cancelling the
    ''' dialog keeps the old value.
    ''' </summary>
    Private Sub DA11_B_EIN_Click(sender As Object, e As EventArgs) Handles DA11_B_EIN.Click
        OFD.Filter = "Alle Dateien(*.*)|*.*"
        OFD.FileName = DA11_EIN.Value
        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            DA11_EIN.Value = OFD.FileName
        End If

    End Sub


    Private Sub DA11_EIN_Enter(sender As Object, e As EventArgs) Handles DA11_EIN.Enter
        ' Entering a DA11 field switches it to the active colours and shows a hint in the status
        ' bar. Refresh repaints at once so the change is visible immediately.
        DA11_EIN.Appearance.ForeColor = FARBE_AKT_V
        DA11_EIN.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Dateiname der DA11 Datei")
        Me.Refresh()
    End Sub

    Private Sub DA11_EIN_KeyDown(sender As Object, e As KeyEventArgs) Handles DA11_EIN.KeyDown
        ' Up keeps focus here, since this is the first field. Down and Enter move to DA11_BNR, F16
        ' triggers F7, and the other listed keys are deliberately left without action.
        Select Case e.KeyValue
            Case Keys.Up
                DA11_EIN.Focus()
            Case Keys.Down
                DA11_BNR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                DA11_BNR.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub DA11_EIN_Leave(sender As Object, e As EventArgs) Handles DA11_EIN.Leave
        ' Leaving restores the display colours and clears the status text set on Enter.
        DA11_EIN.Appearance.ForeColor = FARBE_ANZ_V
        DA11_EIN.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub DA11_BNR_Enter(sender As Object, e As EventArgs) Handles DA11_BNR.Enter
        DA11_BNR.Appearance.ForeColor = FARBE_AKT_V
        DA11_BNR.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("In dieses Aufmaßblatt werden die Ansätze übertragen")
        Me.Refresh()
    End Sub

    Private Sub DA11_BNR_KeyDown(sender As Object, e As KeyEventArgs) Handles DA11_BNR.KeyDown
        ' This is the middle of the chain: Up goes back to DA11_EIN, Down and Enter go on to
        ' DA11_ADR, and F16 triggers F7.
        Select Case e.KeyValue
            Case Keys.Up
                DA11_EIN.Focus()
            Case Keys.Down
                DA11_ADR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                DA11_ADR.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub DA11_BNR_Leave(sender As Object, e As EventArgs) Handles DA11_BNR.Leave
        DA11_BNR.Appearance.ForeColor = FARBE_ANZ_V
        DA11_BNR.Appearance.BackColor = FARBE_ANZ_H

        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The status hint explains the two modes of DA11_ADR: left empty, the input file's addresses
    ''' are kept; otherwise a start address in the form 1234A0 is used.
    ''' </summary>
    Private Sub DA11_ADR_Enter(sender As Object, e As EventArgs) Handles DA11_ADR.Enter
        DA11_ADR.Appearance.ForeColor = FARBE_AKT_V
        DA11_ADR.Appearance.BackColor = FARBE_AKT_H

        Me.iBS_SetStatusText("Keine Eingabe: Es werden die Originaladressen der Eingabedatei übernommen, ansonsten eine Startadresse im Format z.B. 1234A0.")
        Me.Refresh()
    End Sub

    Private Sub DA11_ADR_KeyDown(sender As Object, e As KeyEventArgs) Handles DA11_ADR.KeyDown
        ' Up returns to DA11_BNR, Down and Enter continue to DA11_KTR, and F16 triggers F7 like
        ' the other panel fields.
        Select Case e.KeyValue
            Case Keys.Up
                DA11_BNR.Focus()
            Case Keys.Down
                DA11_KTR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                DA11_KTR.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

End Class
