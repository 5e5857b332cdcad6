' Handles toolbar and menu events of the KABPO113 form. It colors the tscb_POLI box by its text,
' trims a fixed number of characters from the start or end of lines in NOTIZ, highlights the F
' controls while the mouse is over them, and opens the KASTX009 and PRSUCH dialogs. Each prompt
' here follows one pattern: ASKText is filled via PutItemID, DollarStatus is cleared, ASK is
' called, and DollarStatus may be read back. StartMerker is shared state: tsm_PRNEU_Click sets it
' while reloading a project, and tscb_POLI_TextChanged skips its work while it is set. The hover
' handlers share one lazily built bold font, which each MouseLeave releases.
Imports GL

Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Maps the chosen text to a background color, for example 'Rot' gives Red. It then tells the
    ''' user that the setting needs a restart or a toggle of the LV display.
    ''' </summary>
    Private Sub tscb_POLI_TextChanged(sender As Object, e As EventArgs) Handles tscb_POLI.TextChanged

        ' StartMerker is True while tsm_PRNEU_Click reloads a project, so text set during loading
        ' neither recolors the box nor shows the notice.
        If StartMerker Then Exit Sub

        If tscb_POLI.Text = "Gelb" Then
            tscb_POLI.BackColor = Color.Yellow
        ElseIf tscb_POLI.Text = "Grün" Then
            tscb_POLI.BackColor = Color.LightGreen
        ElseIf tscb_POLI.Text = "Rot" Then
            tscb_POLI.BackColor = Color.Red
        ElseIf tscb_POLI.Text = "Blau" Then
            tscb_POLI.BackColor = Color.LightBlue
        ElseIf tscb_POLI.Text = "Dunkelrot" Then
            tscb_POLI.BackColor = Color.Firebrick
        ElseIf tscb_POLI.Text = "Beige" Then
            tscb_POLI.BackColor = Color.PeachPuff
        Else
            ' Fallback for any text not matched above, including an empty box.
            tscb_POLI.BackColor = Color.LightGray
        End If

        ' ASKText is rebuilt from empty for every prompt. T0 to T5 carry text lines, B0 to B5
        ' button captions and BI a marker value, and each is set explicitly even when blank.
        ASKText = ""
        PutItemID(ASKText, "T0", "Diese Änderung wird erst beim erneuten Starten dieses Programmes aktiv!")
        PutItemID(ASKText, "T1", "Alternativ kann die Änderung auch durch Umschalten der 'LV Anzeige' erreicht werden.")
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

        DollarStatus = 0

        ASK()

    End Sub

    ''' <summary>
    ''' Forwards the toolbar button to the menu item, so both run the Click handling of tsm_PRSUCH.
    ''' </summary>
    Private Sub tsb_PRSUCH_Click(sender As Object, e As EventArgs) Handles tsb_PRSUCH.Click

        tsm_PRSUCH.PerformClick()

    End Sub

    ''' <summary>
    ''' Removes the first N characters of lines in NOTIZ after a confirmation prompt, with N taken
    ''' from tstb_NOTIZ_NORM_LI. It works in two passes over one line array: first it cuts each
    ''' line, then it replaces characters and rebuilds NOTIZ line by line.
    ''' </summary>
    Private Sub tsm_NOTIZ_NORM_LI_Click(sender As Object, e As EventArgs) Handles tsm_NOTIZ_NORM_LI.Click

        ' A count of 0 from iBSInt is treated as no input. The drop-down is reopened afterwards so
        ' the user can type a value right away.
        If iBSInt(tstb_NOTIZ_NORM_LI.Text) = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben für das Trimmen keinen Wert eingegeben!")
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
            DollarStatus = 0
            ASK()
            tsm_NOTIZ_NORM_LI.ShowDropDown()
            Exit Sub
        ElseIf NOTIZ.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "In den Notizen stehen keine Werte!")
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
            DollarStatus = 0
            ASK()
            tsm_NOTIZ_NORM_LI.ShowDropDown()
            Exit Sub
        End If

        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen jetzt in den Notizen die ersten '" & iBSInt(tstb_NOTIZ_NORM_LI.Text) & "' Stellen entfernt werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "!")
        ' Cleared before ASK so the value tested next comes from this prompt and not from an
        ' earlier one.
        DollarStatus = 0
        ASK()
        ' Trimming goes ahead only when DollarStatus is 0 or 1 after the prompt; any higher value
        ' returns with NOTIZ untouched.
        If DollarStatus > 1 Then Exit Sub

        Dim InxMerker As Integer
        Dim IZ As Integer, i As Integer, posi As Integer, arr() As String

        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Trimmen der Notizen aktiv...")
        Refresh()

        InxMerker = 0
        IZ = 0
        ' Courier New is fixed-width, so every removed character takes the same width and trimmed
        ' columns stay aligned on screen.
        NOTIZ.Font = New Font("Courier New", 9.0!, Drawing.FontStyle.Regular)
        posi = 0

        ' Splits the notes at line breaks into arr, which both passes below index.
        arr = NOTIZ.Value.split(vbNewLine)
        ' The upper bound only caps the loop at 10001 lines. The loop normally ends through the
        ' Catch, when i passes the last index of arr and the access throws.
        For i = 0 To 10000

            Try

                ' Every 100 lines the status text and the form are refreshed, so a long note shows
                ' progress.
                IZ = i Mod 100
                If IZ = 0 And i > 0 Then
                    iBS_SetStatusText("Trimmen (1) der Notizen (" & i & ") aktiv...")
                    Refresh()
                End If

                posi = arr(i).Length
                ' With a count of 3, 'ABCDEFG' (length 7) becomes Substring(3, 4) = 'DEFG'. A line
                ' shorter than the count makes Substring throw, which ends this pass there and
                ' leaves that line and all later ones uncut.
                arr(i) = arr(i).Substring(iBSInt(tstb_NOTIZ_NORM_LI), posi - iBSInt(tstb_NOTIZ_NORM_LI))

            Catch ex As Exception
                Exit For
            End Try

        Next

        ' Cleared so the next loop can recognise the first line by an empty NOTIZ.Value and
        ' rebuild the text from arr.
        NOTIZ.Value = ""
        For i = 0 To 10000

            Try
                IZ = i Mod 100
                If IZ = 0 And i > 0 Then
                    iBS_SetStatusText("Trimmen (2) der Notizen (" & i & ") aktiv...")
                    Refresh()
                End If

                ' Replaces single characters with ß, ä, ö, Ü and ü as written. The two-character
                ' sequence for Ü must be replaced before the lone ChrW(&H81) becomes ü; in the
                ' other order the pair would turn into 'š' plus 'ü' and never match.
                arr(i) = arr(i).Replace("á", "ß")
                arr(i) = arr(i).Replace("„", "ä")
                arr(i) = arr(i).Replace(CStr(ChrW(&H201D)), "ö")
                arr(i) = arr(i).Replace("š" & ChrW(&H81), "Ü")
                arr(i) = arr(i).Replace(CStr(ChrW(&H81)), "ü")

                ' The first line is appended as it is; every later line loses one leading space if
                ' it has one.
                If NOTIZ.Value = "" Then
                    NOTIZ.Value = arr(i) + vbNewLine
                Else

                    posi = arr(i).Length

                    ' An empty later line makes Substring(0, 1) throw. The rebuild therefore stops
                    ' at the first empty line after the first line, and the lines after it are not
                    ' written back.
                    If arr(i).Substring(0, 1) = " " Then
                        NOTIZ.Value = NOTIZ.Value & arr(i).Substring(1, posi - 1) & vbNewLine
                    Else
                        NOTIZ.Value = NOTIZ.Value & arr(i).Substring(0, posi) & vbNewLine
                    End If

                End If

            Catch ex As Exception
                Exit For
            End Try

            ' Holds the number of lines written so far. When three lines are written,
            ' the status shows 3.
            InxMerker = i + 1

        Next

        ' InxMerker only advances when a line was appended without an exception, so the reported
        ' count can be lower than the number of lines in arr.
        iBS_SetStatusText("Es wurden '" & InxMerker & "' Zeilen bearbeitet.")
        Refresh()

    End Sub

    ''' <summary>
    ''' Follows the same flow as tsm_NOTIZ_NORM_LI_Click but removes the last N characters, with N
    ''' taken from tstb_NOTIZ_NORM_RE. When rebuilding, it strips all leading whitespace from the
    ''' later lines.
    ''' </summary>
    Private Sub tsm_NOTIZ_NORM_RE_Click(sender As Object, e As EventArgs) Handles tsm_NOTIZ_NORM_RE.Click

        If iBSInt(tstb_NOTIZ_NORM_RE.Text) = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben für das Trimmen keinen Wert eingegeben!")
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
            DollarStatus = 0
            ASK()
            tsm_NOTIZ_NORM_RE.ShowDropDown()
            Exit Sub
        ElseIf NOTIZ.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "In den Notizen stehen keine Werte!")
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
            DollarStatus = 0
            ASK()
            tsm_NOTIZ_NORM_RE.ShowDropDown()
            Exit Sub
        End If

        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen jetzt in den Notizen die letzten '" & iBSInt(tstb_NOTIZ_NORM_RE.Text) & "' Stellen entfernt werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        ASK()
        ' Same rule as the left trim: a DollarStatus above 1 cancels before anything changes.
        If DollarStatus > 1 Then Exit Sub

        Dim InxMerker As Integer
        Dim IZ As Integer, i As Integer, posi As Integer, arr() As String

        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Trimmen der Notizen aktiv...")
        Refresh()

        InxMerker = 0
        IZ = 0
        NOTIZ.Font = New Font("Courier New", 9.0!, Drawing.FontStyle.Regular)
        posi = 0

        arr = NOTIZ.Value.split(vbNewLine)
        For i = 0 To 10000

            Try

                IZ = i Mod 100
                If IZ = 0 And i > 0 Then
                    iBS_SetStatusText("Trimmen (1) der Notizen (" & i & ") aktiv...")
                    Refresh()
                End If

                posi = arr(i).Length
                ' With a count of 3, 'ABCDEFG' becomes Substring(0, 4) = 'ABCD'. A line shorter
                ' than the count gives a negative length, so Substring throws and the pass stops
                ' at that line.
                arr(i) = arr(i).Substring(0, posi - iBSInt(tstb_NOTIZ_NORM_RE))

            Catch ex As Exception
                Exit For
            End Try

        Next

        NOTIZ.Value = ""
        For i = 0 To 10000

            Try
                IZ = i Mod 100
                If IZ = 0 And i > 0 Then
                    iBS_SetStatusText("Trimmen (2) der Notizen (" & i & ") aktiv...")
                    Refresh()
                End If

                arr(i) = arr(i).Replace("á", "ß")
                arr(i) = arr(i).Replace("„", "ä")
                arr(i) = arr(i).Replace(CStr(ChrW(&H201D)), "ö")
                arr(i) = arr(i).Replace("š" & ChrW(&H81), "Ü")
                arr(i) = arr(i).Replace(CStr(ChrW(&H81)), "ü")

                If NOTIZ.Value = "" Then
                    NOTIZ.Value = arr(i) + vbNewLine
                Else
                    ' TrimStart removes all leading whitespace, unlike the left trim, which drops
                    ' at most one space. An empty line passes here without an exception, so this
                    ' rebuild does not stop at empty lines.
                    NOTIZ.Value = NOTIZ.Value & arr(i).TrimStart & vbNewLine
                End If

            Catch ex As Exception
                Exit For
            End Try

            ' Holds the number of lines written so far. When three lines are written,
            ' the status shows 3.
            InxMerker = i + 1

        Next

        iBS_SetStatusText("Es wurden '" & InxMerker & "' Zeilen bearbeitet.")
        Refresh()

    End Sub

    ''' <summary>
    ''' Bold font shared by all F-control hover handlers. FettFont creates it on demand, and each
    ''' MouseLeave disposes it.
    ''' </summary>
    Private mFettFont As Font

    ''' <summary>
    ''' Returns the cached bold font and builds it from FTAfx at 8 pt only when none exists.
    ''' Repeated MouseEnter events therefore reuse one instance until a MouseLeave releases it.
    ''' </summary>
    Private Function FettFont() As Font
        If mFettFont Is Nothing Then mFettFont = New Font(FTAfx, 8.0!, Drawing.FontStyle.Bold)
        Return mFettFont
    End Function

    ''' <summary>
    ''' Highlights F1 with FTAbs and the bold font and gives it focus; every F MouseEnter handler
    ''' below follows this pattern.
    ''' </summary>
    Private Sub F1_MouseEnter(sender As Object, e As EventArgs) Handles F1.MouseEnter

        F1.ForeColor = FTAbs
        F1.Font = FettFont()
        F1.Focus()

    End Sub

    ''' <summary>
    ''' Restores FTAbi and FTAf0. The control's font is switched back before mFettFont is disposed,
    ''' so the control never keeps a disposed font. Clearing the field makes the next MouseEnter
    ''' build a fresh font.
    ''' </summary>
    Private Sub F1_MouseLeave(sender As Object, e As EventArgs) Handles F1.MouseLeave

        F1.ForeColor = FTAbi
        F1.Font = FTAf0
        If mFettFont IsNot Nothing Then mFettFont.Dispose() : mFettFont = Nothing

    End Sub

    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter

        F2.ForeColor = FTAbs
        F2.Font = FettFont()
        F2.Focus()

    End Sub

    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave

        F2.ForeColor = FTAbi
        F2.Font = FTAf0
        If mFettFont IsNot Nothing Then mFettFont.Dispose() : mFettFont = Nothing

    End Sub

    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter

        F3.ForeColor = FTAbs
        F3.Font = FettFont()
        F3.Focus()

    End Sub

    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave

        F3.ForeColor = FTAbi
        F3.Font = FTAf0
        If mFettFont IsNot Nothing Then mFettFont.Dispose() : mFettFont = Nothing

    End Sub

    Private Sub F4_MouseEnter(sender As Object, e As EventArgs) Handles F4.MouseEnter

        F4.ForeColor = FTAbs
        F4.Font = FettFont()
        F4.Focus()

    End Sub

    Private Sub F4_MouseLeave(sender As Object, e As EventArgs) Handles F4.MouseLeave

        F4.ForeColor = FTAbi
        F4.Font = FTAf0
        If mFettFont IsNot Nothing Then mFettFont.Dispose() : mFettFont = Nothing

    End Sub

    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter

        F5.ForeColor = FTAbs
        F5.Font = FettFont()
        F5.Focus()

    End Sub

    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave

        F5.ForeColor = FTAbi
        F5.Font = FTAf0
        If mFettFont IsNot Nothing Then mFettFont.Dispose() : mFettFont = Nothing

    End Sub

    Private Sub F6_MouseEnter(sender As Object, e As EventArgs) Handles F6.MouseEnter

        F6.ForeColor = FTAbs
        F6.Font = FettFont()
        F6.Focus()

    End Sub

    Private Sub F6_MouseLeave(sender As Object, e As EventArgs) Handles F6.MouseLeave

        F6.ForeColor = FTAbi
        F6.Font = FTAf0
        If mFettFont IsNot Nothing Then mFettFont.Dispose() : mFettFont = Nothing

    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter

        F7.ForeColor = FTAbs
        F7.Font = FettFont()
        F7.Focus()

    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave

        F7.ForeColor = FTAbi
        F7.Font = FTAf0
        If mFettFont IsNot Nothing Then mFettFont.Dispose() : mFettFont = Nothing

    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter

        F8.ForeColor = FTAbs
        F8.Font = FettFont()
        F8.Focus()

    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave

        F8.ForeColor = FTAbi
        F8.Font = FTAf0
        If mFettFont IsNot Nothing Then mFettFont.Dispose() : mFettFont = Nothing

    End Sub

    Private Sub F11_MouseEnter(sender As Object, e As EventArgs) Handles F11.MouseEnter

        F11.ForeColor = FTAbs
        F11.Font = FettFont()
        F11.Focus()

    End Sub

    Private Sub F11_MouseLeave(sender As Object, e As EventArgs) Handles F11.MouseLeave

        F11.ForeColor = FTAbi
        F11.Font = FTAf0
        If mFettFont IsNot Nothing Then mFettFont.Dispose() : mFettFont = Nothing

    End Sub

    Private Sub F12_MouseEnter(sender As Object, e As EventArgs) Handles F12.MouseEnter

        F12.ForeColor = FTAbs
        F12.Font = FettFont()
        F12.Focus()

    End Sub

    Private Sub F12_MouseLeave(sender As Object, e As EventArgs) Handles F12.MouseLeave

        F12.ForeColor = FTAbi
        F12.Font = FTAf0
        If mFettFont IsNot Nothing Then mFettFont.Dispose() : mFettFont = Nothing

    End Sub

    ''' <summary>
    ''' Opens KASTX009 modally with this form disabled. Finally re-enables the form on both the
    ''' normal path and the error path.
    ''' </summary>
    Private Sub tsm_KASTX009_Click(sender As Object, e As EventArgs) Handles tsm_KASTX009.Click

        Cursor.Current = Cursors.WaitCursor

        Dim ff As New KASTX009
        ff.ShowInTaskbar = False

        Try

            Enabled = False

            ff.ShowDialog()
            ff.Dispose()

        Catch ex As Exception
            ' The exception and the current stack trace go to Fehlermeldung. Exit Sub inside Catch
            ' still runs the Finally block first.
            Dim f As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick a project in PRSUCH. When a different project is chosen, it switches
    ''' PROJEKT_NR to that project and reloads the form's data through the L_ routines.
    ''' </summary>
    Private Sub tsm_PRNEU_Click(sender As Object, e As EventArgs) Handles tsm_PRNEU.Click

        Dim ff As New PRSUCH
        ff.ShowInTaskbar = False

        ' Preset before the dialog. The reload below runs only if the dialog returns a project
        ' other than PROJEKT_NR; closed without a choice, PROZUF_NR keeps "????".
        PROZUF_NR = "????"

        Try

            Enabled = False

            ff.ShowDialog()
            ff.Dispose()

        Catch ex As Exception
            Dim f As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try

        ' No reload takes place when the dialog returned the current project or left the preset
        ' '????'.
        If PROZUF_NR = PROJEKT_NR Or PROZUF_NR = "????" Then Exit Sub

        ' StartMerker stays set for the whole reload so tscb_POLI_TextChanged stays silent while
        ' controls are refilled, and it is reset after L_SCHALTEN.
        StartMerker = True

        PROJEKT_NR = PROZUF_NR

        L_HOLE_PR()
        L_HOLE_BA()
        L_HOLE_GR()
        L_HOLE_GW()
        L_TEST_PA()
        L_HOLE_PA()
        L_HOLE_TX()
        L_TAB()

        ' An empty PROJEKT_REF defaults to the project number itself before L_OZ_TREE runs.
        If PROJEKT_REF = "" Then PROJEKT_REF = PROJEKT_NR
        L_OZ_TREE()

        ebene = 1
        L_SCHALTEN()

        StartMerker = False

    End Sub

End Class
