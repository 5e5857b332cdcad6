' Drives a form that shows one of four lists (TLANZ, MAANZ, GEANZ, LOANZ), each paired with a
' check box (CB_TL, CB_MA, CB_GE, CB_LO), and opens several dialogs from its menu. The next and
' previous menu items, and the keys on the check boxes, keep the boxes and lists in step, so that
' at most one list is visible. Modal dialogs are opened with the form disabled and re-enabled in a
' Finally block, and some are followed by L_ANZ_OZ. The long-text editor swaps RTF through the
' shared VerbindungsOffizier and DollarStatus. Logging keeps lines in dtPROTO, which is created
' when logging is switched on and written to a text file when it is switched off.
Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Variablen zum markieren der Listen

    'Protokollierung


    Private Sub tsm_STAMM_NAE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_STAMM_NAE.Click
        ' Steps forward in the order TL, MA, GE, LO. The Else branch covers both LO checked and no
        ' box checked, so after LO it wraps round to TL.
        If CB_TL.Checked = True Then
                'auf MA gehen
            CB_TL.Checked = False
            CB_MA.Checked = True
            ' All rows of the newly shown list are expanded, children included, each time the view
            ' is switched.
            MAANZ.Rows.ExpandAll(True)
            CB_GE.Checked = False
            CB_LO.Checked = False
            TLANZ.Hide()
            MAANZ.Show()
            GEANZ.Hide()
            LOANZ.Hide()
        ElseIf CB_MA.Checked = True Then
            'auf GE gehen
            CB_TL.Checked = False
            CB_MA.Checked = False
            CB_GE.Checked = True
            GEANZ.Rows.ExpandAll(True)
            CB_LO.Checked = False
            TLANZ.Hide()
            MAANZ.Hide()
            GEANZ.Show()
            LOANZ.Hide()
        ElseIf CB_GE.Checked = True Then
            'auf LO gehen
            CB_TL.Checked = False
            CB_MA.Checked = False
            CB_GE.Checked = False
            CB_LO.Checked = True
            LOANZ.Rows.ExpandAll(True)
            TLANZ.Hide()
            MAANZ.Hide()
            GEANZ.Hide()
            LOANZ.Show()
        Else
            'auf TL gehen
            CB_TL.Checked = True
            TLANZ.Rows.ExpandAll(True)
            CB_MA.Checked = False
            CB_GE.Checked = False
            CB_LO.Checked = False
            TLANZ.Show()
            MAANZ.Hide()
            GEANZ.Hide()
            LOANZ.Hide()
        End If

        ' Whichever branch ran, focus goes to the SNR cell of TLEIN's first row. Rows(0) needs
        ' TLEIN to hold at least one row.
        TLEIN.Rows(0).Cells("SNR").Activated = True

    End Sub

    Private Sub tsm_STAMM_VOR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_STAMM_VOR.Click
        ' Steps backward in the order LO, GE, MA, TL. The Else branch covers TL checked or no box
        ' checked and goes to LO, so TL wraps round to LO.
        If CB_LO.Checked = True Then
                                'auf GE gehen
            CB_TL.Checked = False
            CB_MA.Checked = False
            CB_GE.Checked = True
            GEANZ.Rows.ExpandAll(True)
            CB_LO.Checked = False
            TLANZ.Hide()
            MAANZ.Hide()
            GEANZ.Show()
            LOANZ.Hide()
        ElseIf CB_GE.Checked = True Then
            'auf MA gehen
            CB_TL.Checked = False
            CB_MA.Checked = True
            MAANZ.Rows.ExpandAll(True)
            CB_GE.Checked = False
            CB_LO.Checked = False
            TLANZ.Hide()
            MAANZ.Show()
            GEANZ.Hide()
            LOANZ.Hide()
        ElseIf CB_MA.Checked = True Then
            'auf TL gehen
            CB_TL.Checked = True
            TLANZ.Rows.ExpandAll(True)
            CB_MA.Checked = False
            CB_GE.Checked = False
            CB_LO.Checked = False
            TLANZ.Show()
            MAANZ.Hide()
            GEANZ.Hide()
            LOANZ.Hide()
        Else
            'Auf Lo gehen
            CB_TL.Checked = False
            CB_MA.Checked = False
            CB_GE.Checked = False
            CB_LO.Checked = True
            LOANZ.Rows.ExpandAll(True)
            TLANZ.Hide()
            MAANZ.Hide()
            GEANZ.Hide()
            LOANZ.Show()
        End If
        ' Like the forward handler, this ends by activating the SNR cell of TLEIN's first row.
        TLEIN.Rows(0).Cells("SNR").Activated = True

    End Sub


    Private Sub tsm_KABKK213_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KABKK213.Click
        ' PROJEKT_AKT is set from this form's PROJEKT_NR before the dialog is constructed.
        PROJEKT_AKT = PROJEKT_NR
        Dim descr As New KABKK213
        descr.ShowInTaskbar = False
        Try
            ' The owner stays disabled while the modal dialog is open. Finally re-enables it even
            ' when ShowDialog throws, and in that case Dispose is skipped.
            Me.Enabled = False
            descr.ShowDialog()
            descr.Dispose()
        Catch ex As Exception
            ' The error report gets the exception together with a fresh StackTrace, and the object
            ' is not used any further.
            Dim TR As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
    End Sub

    Private Sub tsm_KABTK215_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KABTK215.Click
        ' This is the same pattern as the KABKK213 handler: set PROJEKT_AKT, disable the form,
        ' show the dialog modally, and re-enable in Finally.
        PROJEKT_AKT = PROJEKT_NR
        Dim descr As New KABTK215
        descr.ShowInTaskbar = False
        Try
            Me.Enabled = False
            descr.ShowDialog()
            descr.Dispose()
        Catch ex As Exception
            Dim TR As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
    End Sub

    Private Sub RTF_TEXT_DoubleClick(sender As Object, e As EventArgs) Handles RTF_TEXT.DoubleClick
        ' A double-click on the rich text box goes through the same path as the menu item,
        ' including the RTF mode check.
        tsm_LANG.PerformClick()
    End Sub

    Private Sub tsm_LANG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_LANG.Click

        ' When RTF mode is off, a message is built into ASKText under keys T0 to T5 and B0 to B5
        ' plus BI. Only T0, B0 and BI get values. DollarStatus is cleared before ASK is called.
        If RTF_AKTIV = False Then
            ASKText = ""
            GL.UFModule.PutItemID(ASKText, "T0", "Der Langtext kann nur im 'RTF Modus' bearbeitet werden!")
            GL.UFModule.PutItemID(ASKText, "T1", "")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")
            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")
            GL.UFModule.PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        Else
            Try
                ' The cached X_LT113 reference is dropped if its Owner is empty or cannot be read.
                ' For example, if X_LT113 is already Nothing, reading Owner throws and the Catch
                ' sets it to Nothing.
                If GL.GLModule.iBSStr(X_LT113.Owner).Trim = Nothing Then X_LT113 = Nothing
            Catch ex As Exception
                X_LT113 = Nothing
            End Try
            Cursor.Current = Cursors.WaitCursor
            ' The shared AKT_FELD is set to "LANG" before KABLT113 is created.
            AKT_FELD = "LANG"
            Dim LT As New KABLT113
            LT.ShowInTaskbar = False
            ' The RTF reaches the dialog through the shared VerbindungsOffizier and returns the
            ' same way. It is copied back, and F8 clicked, only when the dialog was confirmed
            ' (its F8 sets DollarStatus 123).
            VerbindungsOffizier = RTF_TEXT.Rtf

            Try
                Me.Enabled = False
                LT.ShowDialog()
                LT.Dispose()
            Catch ex As Exception
                Dim TR As New GL.Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
            If DollarStatus = 123 Then
                RTF_TEXT.Rtf = VerbindungsOffizier
                F8.PerformClick()
            End If
            ' The shared buffer is cleared whether or not the dialog was confirmed. It is not
            ' reached when ShowDialog throws, because the Catch exits the method first.
            VerbindungsOffizier = ""
        End If
    End Sub

    Private Sub tsm_KABVA220_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KABVA220.Click
        ' After KABVA220 closes normally, L_ANZ_OZ runs. It is skipped when the dialog throws.
        Dim VA As New KABVA220
        VA.ShowInTaskbar = False
        Try
            Me.Enabled = False
            VA.ShowDialog()
            VA.Dispose()
        Catch ex As Exception
            Dim TR As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        L_ANZ_OZ()
    End Sub


    Private Sub tsm_ANZ_LT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ANZ_LT.Click
        ' The Options drop-down is reopened so the menu stays open after the click. The list
        ' window is only loaded and filled when the item ends up checked, and errors from
        ' KABAL220_ANZ are ignored.
        tsm_OPTIONEN.ShowDropDown()
        If tsm_ANZ_LT.Checked = True Then
            L_KABAL220()
            Try
                X_KABAL220.KABAL220_ANZ()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shows the non-modal KABAL220 window, reusing the existing instance when there is one. If
    ''' Show or Activate throws, the instance is discarded and a new one is built. ST counts
    ''' failures: failures at ST 0 to 5 retry, and a failure with ST at 6 leaves the loop, so there
    ''' are at most seven attempts.
    ''' </summary>
    Private Sub L_KABAL220()
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim ST% = 0
        Do
            If X_KABAL220 Is Nothing Then
                X_KABAL220 = New KABAL220
                ' Registering the window as owned ties it to this form, so it stays above it and
                ' is minimized and closed along with it.
                Me.AddOwnedForm(X_KABAL220)
                X_KABAL220.ShowInTaskbar = False
            Else
                ' An existing instance is put back to normal size in case it was minimized or
                ' maximized.
                X_KABAL220.WindowState = FormWindowState.Normal
            End If
            Try
                X_KABAL220.Show()
                X_KABAL220.Activate()
            Catch ex As Exception
                If ST% > 5 Then Exit Do
                ST% = ST% + 1
                X_KABAL220 = Nothing
                ' Continue Do still runs the Finally block, so the cursor is reset on every pass,
                ' including retries.
                Continue Do
            Finally
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End Try
            ' A successful Show and Activate leaves the loop after one pass.
            Exit Do
        Loop

    End Sub

    Private Sub tsm_KABOP220_Click(sender As Object, e As EventArgs) Handles tsm_KABOP220.Click
        ' This is the same modal pattern as KABVA220: L_ANZ_OZ runs only when the dialog closed
        ' without an exception.
        Dim OP As New KABOP220
        OP.ShowInTaskbar = False
        Try
            Me.Enabled = False
            OP.ShowDialog()
            OP.Dispose()
        Catch ex As Exception
            Dim TR As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        L_ANZ_OZ()
    End Sub

    Private Sub tsm_PROTO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_PROTO.Click

        ' The logging state is read from the menu item's caption, which each branch swaps. The
        ' caption string must match exactly, or every click takes the Else branch.
        If Me.tsm_PROTO.Text = "Protokollierung aktivieren" Then

            'Die PROTOKOLL-Datei löschen!!
            Me.tsm_PROTO.Text = "Protokollierung deaktivieren"
            Me.tsm_PROTO.Checked = True
            Try
                ' The log file is TMPDIR\220_<user>.txt. An existing file is deleted when logging
                ' starts, and any error while deleting is ignored.
                Dim datei$ = TMPDIR & "\220_" & AppVar.BENUTZER & ".txt"
                If System.IO.File.Exists(datei$) = True Then
                    System.IO.File.Delete(datei$)
                End If
            Catch ex As Exception
            End Try

            ' A new single-column table replaces any earlier log, so each activation starts empty.
            ' This method only creates the table and reads its rows.
            Me.dtPROTO = New DataTable("PROTO")
            Me.dtPROTO.Columns.Add("TEXT", GetType(System.String))

        Else
            Me.tsm_PROTO.Text = "Protokollierung aktivieren"
            Me.tsm_PROTO.Checked = False
            Dim filename$
            filename$ = TMPDIR & "\220_" & AppVar.BENUTZER & ".txt"
            ' CreateText overwrites the file. The branch relies on dtPROTO having been created by
            ' the activating branch, and on dtKABPRO having at least one row for KUBEZ1.
            Dim prostream As System.IO.StreamWriter = System.IO.File.CreateText(filename$)
            prostream.Write("Protokollierung: " & CType(Date.Now, String) & " von: " & AppVar.BENUTZERNAME & vbNewLine)
            ' The header has a timestamp and user name, then a line with the project number and
            ' KUBEZ1, then a blank line. After that, each TEXT row is written on its own line.
            prostream.Write("Projekt: " & GL.GLModule.iBSStr(PROJEKT_NR).Trim & " - " & GL.GLModule.iBSStr(Me.dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & vbNewLine & vbNewLine)
            For Each zeile As DataRow In Me.dtPROTO.Rows
                prostream.Write(zeile.Item("TEXT") & vbNewLine)
            Next
            prostream.Close()

            ' The finished file is opened in Notepad in a separate process.
            Process.Start("notepad.exe", filename$)

        End If
        ' The Functions drop-down is reopened after either branch.
        Me.tsm_FUNKTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Public wrapper that only calls L_ANZ_OZ.
    ''' </summary>
    Public Sub L_KABAL220_AKT()

        L_ANZ_OZ()

    End Sub

    Private Sub CB_TL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_TL.Enter
        iBS_SetStatusText("Aktiviert: Kopieren aus Stammteilleistungen.")
        ' A focused check box gets FARBE_AKT_H and a status text. The Leave handler clears the
        ' text and restores a fixed opaque ARGB(255, 240, 240, 240) colour.
        Me.CB_TL.BackColor = FARBE_AKT_H

    End Sub
    Private Sub CB_TL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_TL.KeyDown

        ' Up, Down and Enter move focus along the chain TL, MA, GE, LO. CB_TL is first, so Up
        ' keeps focus on it. Every other key except Space does nothing.
        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Up
                Me.CB_TL.Focus()
                Exit Sub

            Case System.Windows.Forms.Keys.Down
                Me.CB_MA.Focus()
                Exit Sub

            Case System.Windows.Forms.Keys.Right
                Exit Sub

            Case System.Windows.Forms.Keys.Left
                Exit Sub

            Case System.Windows.Forms.Keys.PageDown
                Exit Sub

            Case System.Windows.Forms.Keys.Home
                Exit Sub

            Case System.Windows.Forms.Keys.End
                Exit Sub

            Case System.Windows.Forms.Keys.Enter
                Me.CB_MA.Focus()
                Exit Sub

            Case System.Windows.Forms.Keys.F16
                Exit Sub

            Case System.Windows.Forms.Keys.Space
                ' Space does nothing if CB_TL is already checked. Otherwise it sets stamm_anz to
                ' "T", unchecks the other three boxes and hides their lists. This handler does not
                ' check CB_TL itself, and unlike the menu items it does not expand rows.
                If Me.CB_TL.Checked = True Then
                Else
                    Me.stamm_anz = "T"
                    Me.CB_MA.Checked = False
                    Me.CB_LO.Checked = False
                    Me.CB_GE.Checked = False
                    Me.GEANZ.Hide()
                    Me.LOANZ.Hide()
                    Me.MAANZ.Hide()
                    ' If tlzae is 0 or less, TLANZ stays hidden as well, so no list is visible.
                    If Me.tlzae > 0 Then Me.TLANZ.Show()
                End If
                Exit Sub

            Case System.Windows.Forms.Keys.PageUp
                Exit Sub

            Case Else
                Exit Sub
        End Select

    End Sub
    Private Sub CB_TL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_TL.Leave
        iBS_SetStatusText("")
        Me.CB_TL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))

    End Sub

    Private Sub CB_MA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_MA.Enter
        iBS_SetStatusText("Aktiviert: Kopieren aus Stammmaterial.")
        Me.CB_MA.BackColor = FARBE_AKT_H

    End Sub
    Private Sub CB_MA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_MA.KeyDown

        ' Up goes to CB_TL, and Down or Enter goes to CB_GE.
        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Up
                Me.CB_TL.Focus()
                Exit Sub

            Case System.Windows.Forms.Keys.Down
                Me.CB_GE.Focus()
                Exit Sub

            Case System.Windows.Forms.Keys.Right
                Exit Sub

            Case System.Windows.Forms.Keys.Left
                Exit Sub

            Case System.Windows.Forms.Keys.PageDown
                Exit Sub

            Case System.Windows.Forms.Keys.Home
                Exit Sub

            Case System.Windows.Forms.Keys.End
                Exit Sub

            Case System.Windows.Forms.Keys.Enter
                Me.CB_GE.Focus()
                Exit Sub

            Case System.Windows.Forms.Keys.F16
                Exit Sub

            Case System.Windows.Forms.Keys.Space
                ' Space sets stamm_anz to "M", clears the other boxes and hides the other lists.
                ' MAANZ is shown only when mazae is above 0.
                If Me.CB_MA.Checked = True Then
                Else
                    Me.stamm_anz = "M"
                    Me.CB_GE.Checked = False
                    Me.CB_LO.Checked = False
                    Me.CB_TL.Checked = False
                    Me.TLANZ.Hide()
                    Me.LOANZ.Hide()
                    Me.GEANZ.Hide()
                    If Me.mazae > 0 Then Me.MAANZ.Show()
                End If
                Exit Sub

            Case System.Windows.Forms.Keys.PageUp
                Exit Sub

            Case Else
                Exit Sub
        End Select

    End Sub
    Private Sub CB_MA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_MA.Leave
        iBS_SetStatusText("")
        Me.CB_MA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))

    End Sub

    Private Sub CB_GE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_GE.Enter
        iBS_SetStatusText("Aktiviert: Kopieren aus Stammgeräten.")
        Me.CB_GE.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_GE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_GE.KeyDown

        ' Up goes to CB_MA, and Down or Enter goes to CB_LO.
        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Up
                Me.CB_MA.Focus()
                Exit Sub

            Case System.Windows.Forms.Keys.Down
                Me.CB_LO.Focus()
                Exit Sub

            Case System.Windows.Forms.Keys.Right
                Exit Sub

            Case System.Windows.Forms.Keys.Left
                Exit Sub

            Case System.Windows.Forms.Keys.PageDown
                Exit Sub

            Case System.Windows.Forms.Keys.Home
                Exit Sub

            Case System.Windows.Forms.Keys.End
                Exit Sub

            Case System.Windows.Forms.Keys.Enter
                Me.CB_LO.Focus()
                Exit Sub

            Case System.Windows.Forms.Keys.F16
                Exit Sub

            Case System.Windows.Forms.Keys.Space
                ' Space sets stamm_anz to "G" and clears the others. GEANZ is shown only when
                ' gezae is above 0.
                If Me.CB_GE.Checked = True Then
                Else
                    Me.stamm_anz = "G"
                    Me.CB_MA.Checked = False
                    Me.CB_LO.Checked = False
                    Me.CB_TL.Checked = False
                    Me.TLANZ.Hide()
                    Me.LOANZ.Hide()
                    Me.MAANZ.Hide()
                    If Me.gezae > 0 Then Me.GEANZ.Show()
                End If
                Exit Sub

            Case System.Windows.Forms.Keys.PageUp
                Exit Sub

            Case Else
                Exit Sub
        End Select
    End Sub
    Private Sub CB_GE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_GE.Leave
        iBS_SetStatusText("")
        Me.CB_GE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub CB_LO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_LO.Enter
        iBS_SetStatusText("Aktiviert: Kopieren aus Stammlohn.")
        Me.CB_LO.BackColor = FARBE_AKT_H

    End Sub
    Private Sub CB_LO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_LO.KeyDown


        ' CB_LO is last in the chain: Up goes to CB_GE, while Down and Enter keep focus on CB_LO.
        Select Case e.KeyValue

            Case System.Windows.Forms.Keys.Up
                Me.CB_GE.Focus()
                Exit Sub

            Case System.Windows.Forms.Keys.Down
                Me.CB_LO.Focus()
                Exit Sub

            Case System.Windows.Forms.Keys.Right
                Exit Sub

            Case System.Windows.Forms.Keys.Left
                Exit Sub

            Case System.Windows.Forms.Keys.PageDown
                Exit Sub

            Case System.Windows.Forms.Keys.Home
                Exit Sub

            Case System.Windows.Forms.Keys.End
                Exit Sub

            Case System.Windows.Forms.Keys.Enter
                Me.CB_LO.Focus()
                Exit Sub

            Case System.Windows.Forms.Keys.F16
                Exit Sub

            Case System.Windows.Forms.Keys.Space
                ' Space sets stamm_anz to "L" and clears the others. LOANZ is shown only when
                ' lozae is above 0.
                If Me.CB_LO.Checked = True Then
                Else
                    Me.stamm_anz = "L"
                    Me.CB_GE.Checked = False
                    Me.CB_MA.Checked = False
                    Me.CB_TL.Checked = False
                    Me.TLANZ.Hide()
                    Me.MAANZ.Hide()
                    Me.GEANZ.Hide()
                    If Me.lozae > 0 Then Me.LOANZ.Show()
                End If
                Exit Sub

            Case System.Windows.Forms.Keys.PageUp
                Exit Sub

            Case Else
                Exit Sub
        End Select
    End Sub
    Private Sub CB_LO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_LO.Leave
        iBS_SetStatusText("")
        Me.CB_LO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))

    End Sub

    Private Sub tscb_STAMM_TextChanged(sender As Object, e As EventArgs) Handles tscb_STAMM.TextChanged
        Try
            ' The first character of the combo text decides AufsetzenMit_STA, and the match is
            ' case-sensitive. Text starting with "G" gives "G", while text starting with "g" gives
            ' "". Empty text makes Substring throw, and the Catch sets "".
            If tscb_STAMM.Text.Substring(0, 1) = "M" Then
                AufsetzenMit_STA = "M"
            ElseIf tscb_STAMM.Text.Substring(0, 1) = "G" Then
                AufsetzenMit_STA = "G"
            ElseIf tscb_STAMM.Text.Substring(0, 1) = "L" Then
                AufsetzenMit_STA = "L"
            Else
                AufsetzenMit_STA = ""
            End If
        Catch ex As Exception
            AufsetzenMit_STA = ""
        End Try
    End Sub


End Class
