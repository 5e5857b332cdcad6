' Event handlers for the KABDT111 form link its input fields, option menus, check groups and the
' DTANZ grid. Arrow and Enter keys move focus along the chain CB_EPZ, CB_EPF, META_ST, META_KT,
' while Enter/Leave handlers swap field colours and the status-bar hint. Several groups of check
' controls are kept mutually exclusive by their own handlers, and many menu handlers reopen their
' drop-downs so the menu stays visible after a click. Modal helpers (KABPE111, QUICKY, the
' GL.GLADRESSEN address picker) run with this form disabled and feed back through L_HOLE_PE,
' Bieternummer/H_BIETER or the F7/F8 buttons, and StartMerker makes some handlers do nothing while
' it is set.
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Key value 127 clicks F7 here and in the two other KeyDown handlers; the other listed keys
    ''' are accepted but do nothing, as are keys not listed at all.
    ''' </summary>
    Private Sub CB_EPF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EPF.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' PFEIL-HOCH
                Me.CB_EPZ.Focus()
            Case Keys.Down ' PFEIL-RUNTER
                Me.META_ST.Focus()
            Case Keys.Right ' PFEIL-RECHTS
            Case Keys.Left ' PFEIL-LINKS
            Case Keys.PageDown ' Page down
            Case Keys.Home ' Pos1
            ' Enter moves on like arrow-down, so the field order stays CB_EPZ, CB_EPF, META_ST,
            ' META_KT.
            Case Keys.Enter ' Enter
                Me.META_ST.Focus()
            Case 127
                Me.F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Clears the hint and repaints at once, then gives the combo an opaque light grey background
    ''' (alpha 255, red, green and blue 240).
    ''' </summary>
    Private Sub CB_EPF_Leave(sender As Object, e As EventArgs) Handles CB_EPF.Leave

        Me.iBS_SetStatusText("")
        Me.Refresh()
        Me.CB_EPF.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    ''' <summary>
    ''' Entering a field switches it to the FARBE_AKT_* colours and shows a hint; the matching Leave
    ''' handler restores FARBE_ANZ_* and clears the hint, so each Enter/Leave pair must be changed
    ''' together.
    ''' </summary>
    Private Sub META_ST_Enter(sender As Object, e As EventArgs) Handles META_ST.Enter
        Me.META_ST.Appearance.ForeColor = FARBE_AKT_V
        Me.META_ST.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Diese Stufennummer wird 'vor' die eigentlichen Ordnungszahl gesetzt!")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Arrow-up goes back to CB_EPF; arrow-down and Enter move on to META_KT.
    ''' </summary>
    Private Sub META_ST_KeyDown(sender As Object, e As KeyEventArgs) Handles META_ST.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' PFEIL-HOCH
                Me.CB_EPF.Focus()
            Case Keys.Down ' PFEIL-RUNTER
                Me.META_KT.Focus()
            Case Keys.Right ' PFEIL-RECHTS
            Case Keys.Left ' PFEIL-LINKS
            Case Keys.PageDown ' Page down
            Case Keys.Home ' Pos1
            Case Keys.Enter ' Enter
                Me.META_KT.Focus()
            Case 127
                Me.F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub META_ST_Leave(sender As Object, e As EventArgs) Handles META_ST.Leave

        ' Strips every underscore from the entered step number before leaving; skipped when the
        ' field holds no value.
        If Me.META_ST.Value <> Nothing Then
            Me.META_ST.Value = Me.META_ST.Value.replace("_", "")
        End If
        Me.META_ST.Appearance.ForeColor = FARBE_ANZ_V
        Me.META_ST.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub META_KT_Enter(sender As Object, e As EventArgs) Handles META_KT.Enter
        Me.META_KT.Appearance.ForeColor = FARBE_AKT_V
        Me.META_KT.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Bezeichnung der Metastufe")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' META_KT ends the chain: arrow-down and Enter leave focus where it is, and only arrow-up goes
    ''' back to META_ST.
    ''' </summary>
    Private Sub META_KT_KeyDown(sender As Object, e As KeyEventArgs) Handles META_KT.KeyDown

        Select Case e.KeyValue

            Case Keys.Up ' PFEIL-HOCH
                Me.META_ST.Focus()
            Case Keys.Down ' PFEIL-RUNTER
            Case Keys.Right ' PFEIL-RECHTS
            Case Keys.Left ' PFEIL-LINKS
            Case Keys.PageDown ' Page down
            Case Keys.Home ' Pos1
            Case Keys.Enter ' Enter
            Case 127
                Me.F7.PerformClick()
            Case Keys.End
        End Select


    End Sub

    Private Sub META_KT_Leave(sender As Object, e As EventArgs) Handles META_KT.Leave
        Me.META_KT.Appearance.ForeColor = FARBE_ANZ_V
        Me.META_KT.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Shows KABPE111 modally with this form disabled; Finally re-enables the form on every path,
    ''' and L_HOLE_PE runs afterwards even if showing the dialog threw.
    ''' </summary>
    Private Sub tsm_PAEL_Click(sender As Object, e As EventArgs) Handles tsm_PAEL.Click


        Dim myProg As KABPE111 = New KABPE111

        myProg.ShowInTaskbar = False   ' In Taskliste anzeigen / nicht anzeigen

        Try
            Me.Enabled = False
            myProg.ShowDialog()
            myProg.Dispose()

        Catch Ex As Exception
            Dim myStacktrace As New StackTrace()
            Dim myFehlermeldung As New GL.Fehlermeldung(myStacktrace, Ex, False)

        Finally

            Me.Enabled = True

        End Try

        '** HOLE_PE

        L_HOLE_PE()

    End Sub

    ''' <summary>
    ''' Tooltips are enabled exactly when the menu item is checked; the Options menu is reopened
    ''' afterwards so the user can keep adjusting options.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click

        If Me.tsm_TT.Checked = True Then
            Me.UTOOLTIP.Enabled = True
        Else
            Me.UTOOLTIP.Enabled = False
        End If

        Me.tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Works on the Checked value it finds: found unchecked, the box is checked again; found
    ''' checked, the other three CB_84 boxes are cleared. With a box that toggles itself before
    ''' Click, clicking the selected box cannot clear it, and clicking TL while EPZ is selected
    ''' leaves TL as the only one checked.
    ''' </summary>
    Private Sub CB_84_EPZ_Click(sender As Object, e As EventArgs) Handles CB_84_EPZ.Click

        If Me.CB_84_EPZ.Checked = False Then
            Me.CB_84_EPZ.Checked = True

        Else
            Me.CB_84_EPF.Checked = False
            Me.CB_84_TL.Checked = False
            Me.CB_84_GOZ.Checked = False
        End If


    End Sub

    Private Sub CB_84_EPF_Click(sender As Object, e As EventArgs) Handles CB_84_EPF.Click

        If Me.CB_84_EPF.Checked = False Then
            Me.CB_84_EPF.Checked = True

        Else
            Me.CB_84_EPZ.Checked = False
            Me.CB_84_TL.Checked = False
            Me.CB_84_GOZ.Checked = False
        End If

    End Sub

    Private Sub CB_84_TL_Click(sender As Object, e As EventArgs) Handles CB_84_TL.Click

        If Me.CB_84_TL.Checked = False Then
            Me.CB_84_TL.Checked = True

        Else
            Me.CB_84_EPZ.Checked = False
            Me.CB_84_EPF.Checked = False
            Me.CB_84_GOZ.Checked = False
        End If

    End Sub

    Private Sub CB_84_GOZ_Click(sender As Object, e As EventArgs) Handles CB_84_GOZ.Click

        If Me.CB_84_GOZ.Checked = False Then
            Me.CB_84_GOZ.Checked = True

        Else
            Me.CB_84_EPZ.Checked = False
            Me.CB_84_TL.Checked = False
            Me.CB_84_EPF.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Same rule for the group CB_RTF_09 to CB_RTF_12.
    ''' </summary>
    Private Sub CB_RTF_09_Click(sender As Object, e As EventArgs) Handles CB_RTF_09.Click

        If Me.CB_RTF_09.Checked = False Then
            Me.CB_RTF_09.Checked = True

        Else
            Me.CB_RTF_10.Checked = False
            Me.CB_RTF_11.Checked = False
            Me.CB_RTF_12.Checked = False
        End If
    End Sub

    Private Sub CB_RTF_10_Click(sender As Object, e As EventArgs) Handles CB_RTF_10.Click

        If Me.CB_RTF_10.Checked = False Then
            Me.CB_RTF_10.Checked = True

        Else
            Me.CB_RTF_09.Checked = False
            Me.CB_RTF_11.Checked = False
            Me.CB_RTF_12.Checked = False
        End If
    End Sub

    Private Sub CB_RTF_11_Click(sender As Object, e As EventArgs) Handles CB_RTF_11.Click

        If Me.CB_RTF_11.Checked = False Then
            Me.CB_RTF_11.Checked = True

        Else
            Me.CB_RTF_09.Checked = False
            Me.CB_RTF_10.Checked = False
            Me.CB_RTF_12.Checked = False
        End If
    End Sub

    Private Sub CB_RTF_12_Click(sender As Object, e As EventArgs) Handles CB_RTF_12.Click

        If Me.CB_RTF_12.Checked = False Then
            Me.CB_RTF_12.Checked = True

        Else
            Me.CB_RTF_09.Checked = False
            Me.CB_RTF_10.Checked = False
            Me.CB_RTF_11.Checked = False
        End If
    End Sub


    ''' <summary>
    ''' Encoding items follow the same rule over six choices; after clearing the others, the Options
    ''' menu and then its GAEB90 submenu are reopened, parent first, so the open path is restored
    ''' from the top.
    ''' </summary>
    Private Sub tsm_CP437_Click(sender As Object, e As EventArgs) Handles tsm_CP437.Click
        If Me.tsm_CP437.Checked = False Then
            Me.tsm_CP437.Checked = True

        Else
            Me.tsm_CP858.Checked = False
            Me.tsm_CP1252.Checked = False
            Me.tsm_UTF7.Checked = False
            Me.tsm_UTF8.Checked = False
            Me.tsm_UTF32.Checked = False
            Me.tsm_OPTIONEN.ShowDropDown()
            Me.tsm_GAEB90.ShowDropDown()
        End If
    End Sub

    Private Sub tsm_CP858_Click(sender As Object, e As EventArgs) Handles tsm_CP858.Click
        If Me.tsm_CP858.Checked = False Then
            Me.tsm_CP858.Checked = True

        Else
            Me.tsm_CP437.Checked = False
            Me.tsm_CP1252.Checked = False
            Me.tsm_UTF7.Checked = False
            Me.tsm_UTF8.Checked = False
            Me.tsm_UTF32.Checked = False
            Me.tsm_OPTIONEN.ShowDropDown()
            Me.tsm_GAEB90.ShowDropDown()
        End If
    End Sub

    Private Sub tsm_CP1252_Click(sender As Object, e As EventArgs) Handles tsm_CP1252.Click
        If Me.tsm_CP1252.Checked = False Then
            Me.tsm_CP1252.Checked = True

        Else
            Me.tsm_CP437.Checked = False
            Me.tsm_CP858.Checked = False
            Me.tsm_UTF7.Checked = False
            Me.tsm_UTF8.Checked = False
            Me.tsm_UTF32.Checked = False
            Me.tsm_OPTIONEN.ShowDropDown()
            Me.tsm_GAEB90.ShowDropDown()
        End If
    End Sub

    Private Sub tsm_UTF7_Click(sender As Object, e As EventArgs) Handles tsm_UTF7.Click
        If Me.tsm_UTF7.Checked = False Then
            Me.tsm_UTF7.Checked = True

        Else
            Me.tsm_CP437.Checked = False
            Me.tsm_CP858.Checked = False
            Me.tsm_CP1252.Checked = False
            Me.tsm_UTF8.Checked = False
            Me.tsm_UTF32.Checked = False
            Me.tsm_OPTIONEN.ShowDropDown()
            Me.tsm_GAEB90.ShowDropDown()
        End If
    End Sub

    Private Sub tsm_UTF8_Click(sender As Object, e As EventArgs) Handles tsm_UTF8.Click
        If Me.tsm_UTF8.Checked = False Then
            Me.tsm_UTF8.Checked = True

        Else
            Me.tsm_CP437.Checked = False
            Me.tsm_CP858.Checked = False
            Me.tsm_CP1252.Checked = False
            Me.tsm_UTF7.Checked = False
            Me.tsm_UTF32.Checked = False
            Me.tsm_OPTIONEN.ShowDropDown()
            Me.tsm_GAEB90.ShowDropDown()
        End If
    End Sub

    Private Sub tsm_UTF32_Click(sender As Object, e As EventArgs) Handles tsm_UTF32.Click
        If Me.tsm_UTF32.Checked = False Then
            Me.tsm_UTF32.Checked = True

        Else
            Me.tsm_CP437.Checked = False
            Me.tsm_CP858.Checked = False
            Me.tsm_CP1252.Checked = False
            Me.tsm_UTF7.Checked = False
            Me.tsm_UTF8.Checked = False
            Me.tsm_OPTIONEN.ShowDropDown()
            Me.tsm_GAEB90.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Reopens the path Options, GAEB90, HT90 from the top after an HT90 item is clicked; the
    ''' item's own check state is left as the click set it.
    ''' </summary>
    Private Sub tsm_HT90_01_Click(sender As Object, e As EventArgs) Handles tsm_HT90_01.Click

        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_GAEB90.ShowDropDown()
        Me.tsm_HT90.ShowDropDown()


    End Sub

    Private Sub tsm_HT90_02_Click(sender As Object, e As EventArgs) Handles tsm_HT90_02.Click

        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_GAEB90.ShowDropDown()
        Me.tsm_HT90.ShowDropDown()

    End Sub

    Private Sub tsm_HT90_03_Click(sender As Object, e As EventArgs) Handles tsm_HT90_03.Click

        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_GAEB90.ShowDropDown()
        Me.tsm_HT90.ShowDropDown()

    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click

        KAS111.KAS111_FASTVIEWER_CLIENT()

    End Sub

    Private Sub tsm_SA_Click(sender As Object, e As EventArgs) Handles tsm_SA.Click

        Me.tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_HT_Click(sender As Object, e As EventArgs) Handles tsm_HT.Click

        Me.tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Picks an address with the GL.GLADRESSEN dialog, preset to the current Bieternummer, for a
    ''' single pick with return. On OK, the first column of the returned row is used as IDENT and
    ''' looked up again in GLADRES. Only when that query finds a row are H_BIETER (trimmed NAME1)
    ''' and Bieternummer updated; with no row or any error, both keep their old values.
    ''' </summary>
    Private Sub B_BIETER_Click(sender As Object, e As EventArgs) Handles B_BIETER.Click

        ' Does nothing at all while StartMerker is set.
        If (StartMerker) Then Return                             ' OHNE ABBRUCH 

        Cursor.Current = Cursors.WaitCursor

        Dim myGLADRESSEN As GL.GLADRESSEN = Nothing

        Try

            myGLADRESSEN = New GL.GLADRESSEN
            myGLADRESSEN.EinMitRueckgabe = True
            myGLADRESSEN.EinRueckIDENT = Bieternummer
            myGLADRESSEN.EinReiter = ""                            ' ERSTMAL Name
            myGLADRESSEN.EinMehrfachRueckgabe = False

            If (myGLADRESSEN.ShowDialog() = Windows.Forms.DialogResult.OK) Then

                Dim myGLCmd As New Odbc.OdbcCommand

                Try

                    myGLCmd.Parameters.Clear()
                    myGLCmd.Connection = cnnPGMDBIBS
                    ' ODBC uses positional ? markers, so the single parameter binds to IDENT by
                    ' position; its value is ItemArray(0) converted with iBSInt.
                    myGLCmd.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                    myGLCmd.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = iBSInt(myGLADRESSEN.RueckdrGLADRES.ItemArray(0))
                    myGLCmd.CommandType = CommandType.Text
                    daGLADRES.SelectCommand = myGLCmd

                    ' dtGLADRES is replaced by a fresh table on each pick, so rows from an earlier
                    ' lookup never remain in it.
                    dtGLADRES = New DataTable
                    daGLADRES.Fill(dtGLADRES)

                    If (dtGLADRES.Rows.Count = 0) Then
                        MessageBox.Show("Adresse nicht vorhanden.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Returning here still runs both Finally blocks, disposing the command and
                        ' closing the picker.
                        Return
                    End If


                Catch Ex As Exception
                    Dim myStacktrace As New StackTrace()
                    Dim myFehlermeldung As New GL.Fehlermeldung(myStacktrace, Ex, False)
                    Return
                Finally
                    If Not myGLCmd Is Nothing Then myGLCmd.Dispose()
                End Try

                ' Reached only after the lookup returned at least one row; if several rows
                ' matched, the first is used.
                Me.H_BIETER.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
                Me.Bieternummer = iBSInt(myGLADRESSEN.RueckdrGLADRES.ItemArray(0))

            End If

        Catch Ex As Exception
            Dim myStacktrace As New StackTrace()
            Dim myFehlermeldung As New GL.Fehlermeldung(myStacktrace, Ex, False)
            Return
        Finally
            ' Runs on every exit from the outer Try, including the early Returns, so the picker is
            ' closed and disposed on each path.
            If myGLADRESSEN IsNot Nothing Then
                myGLADRESSEN.Close()
                myGLADRESSEN.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The toolbar button delegates to the menu item, so both run one code path.
    ''' </summary>
    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click

        Me.tsm_QUICKY.PerformClick()
        Return


    End Sub

    ''' <summary>
    ''' Shows QUICKY modally with this form's name and a two-line caption ("720", a line break, then
    ''' the spaced title). Afterwards focus goes to F8 when FolgeProgramm is empty; otherwise F7 is
    ''' clicked. If showing the dialog throws, the handler returns after re-enabling the form, and
    ''' neither step happens.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click

        Dim myQUICKY As QUICKY = New QUICKY

        myQUICKY.QUICKY_NAM = Me.Name
        myQUICKY.QUICKY_BEZ = "720" & vbCrLf & "D a t e n i m p o r t  G A E B"

        myQUICKY.ShowInTaskbar = False   ' In Taskliste anzeigen / nicht anzeigen

        Try

            Me.Enabled = False

            myQUICKY.AutoScroll = True
            myQUICKY.ShowInTaskbar = False
            myQUICKY.ShowDialog()
            myQUICKY.Dispose()

        Catch Ex As Exception

            Dim myStackTrace As New StackTrace()
            Dim myFehlermeldung As New GL.Fehlermeldung(myStackTrace, Ex, False)
            Return

        Finally

            Me.Enabled = True

        End Try

        If FolgeProgramm = "" Then
            Me.F8.Focus()
        Else
            Me.F7.PerformClick()
        End If


    End Sub

    ''' <summary>
    ''' The caption is flipped first and then read back to choose the value. "Alle Demarkieren"
    ''' becomes "Alle Markieren" and every row's MA is set False; any other caption becomes "Alle
    ''' Demarkieren" and every MA is set True.
    ''' </summary>
    Private Sub B_MARK_Click(sender As Object, e As EventArgs) Handles B_MARK.Click

        If Me.B_MARK.Text = "Alle Demarkieren" Then
            Me.B_MARK.Text = "Alle Markieren"
        Else
            Me.B_MARK.Text = "Alle Demarkieren"
        End If

        ' Inside this loop the variable GL hides the imported GL namespace.
        For Each GL As UltraGridRow In DTANZ.Rows

            If Me.B_MARK.Text = "Alle Markieren" Then
                GL.Cells("MA").Value = False
            Else
                GL.Cells("MA").Value = True
            End If

        Next GL

    End Sub

    ''' <summary>
    ''' Checking one CB_META box clears the other four and clicks B_META. Clearing raises
    ''' CheckedChanged on those boxes, but with Checked False they do nothing, so there is no
    ''' recursion and B_META is clicked once. Unchecking a box leaves none checked and clicks
    ''' nothing.
    ''' </summary>
    Private Sub CB_META_1_CheckedChanged(sender As Object, e As EventArgs) Handles CB_META_1.CheckedChanged

        If Me.CB_META_1.Checked Then

            Me.CB_META_2.Checked = False
            Me.CB_META_3.Checked = False
            Me.CB_META_4.Checked = False
            Me.CB_META_5.Checked = False

            Me.B_META.PerformClick()

        End If

    End Sub

    Private Sub CB_META_2_CheckedChanged(sender As Object, e As EventArgs) Handles CB_META_2.CheckedChanged

        If Me.CB_META_2.Checked Then

            Me.CB_META_1.Checked = False
            Me.CB_META_3.Checked = False
            Me.CB_META_4.Checked = False
            Me.CB_META_5.Checked = False

            Me.B_META.PerformClick()

        End If

    End Sub

    Private Sub CB_META_3_CheckedChanged(sender As Object, e As EventArgs) Handles CB_META_3.CheckedChanged

        If Me.CB_META_3.Checked Then

            Me.CB_META_1.Checked = False
            Me.CB_META_2.Checked = False
            Me.CB_META_4.Checked = False
            Me.CB_META_5.Checked = False

            Me.B_META.PerformClick()

        End If
    End Sub

    Private Sub CB_META_4_CheckedChanged(sender As Object, e As EventArgs) Handles CB_META_4.CheckedChanged

        If Me.CB_META_4.Checked Then

            Me.CB_META_1.Checked = False
            Me.CB_META_2.Checked = False
            Me.CB_META_3.Checked = False
            Me.CB_META_5.Checked = False

            Me.B_META.PerformClick()

        End If
    End Sub

    Private Sub CB_META_5_CheckedChanged(sender As Object, e As EventArgs) Handles CB_META_5.CheckedChanged

        If Me.CB_META_5.Checked Then

            Me.CB_META_1.Checked = False
            Me.CB_META_2.Checked = False
            Me.CB_META_3.Checked = False
            Me.CB_META_4.Checked = False

            Me.B_META.PerformClick()

        End If

    End Sub

    ''' <summary>
    ''' Applies only while the form is shown modally: a minimise is answered with an OK-only message
    ''' through ASK, and the window is then set back to Normal.
    ''' </summary>
    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

        If (Not Me.Modal) Then Return

        If Me.WindowState = FormWindowState.Minimized Then

            ' ASKText starts empty and is filled with keyed entries through PutItemID: text lines
            ' T0 to T5, button captions B0 to B5, and BI. Only T0, B0 and BI are non-empty here,
            ' and DollarStatus is set to 0 before ASK is called.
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
            ASK()
            Me.WindowState = FormWindowState.Normal
        End If

    End Sub

    ''' <summary>
    ''' Copies the active cell's value down one row in the same column, for columns S1 to S5 only,
    ''' then commits the row and reactivates the cell. Example: active cell S3 in row index 4 writes
    ''' its value to Rows(5).Cells("S3").
    ''' </summary>
    Private Sub F3_Click(sender As Object, e As EventArgs) Handles F3.Click

        ' Kopieren einer Zelle

        Dim intRowIndex As Integer = 0
        Dim strQuelle As String = ""
        Dim strZiel As String = ""


        ' Throws when the grid has no active row or cell; the warning is shown and nothing is
        ' copied.
        Try

            intRowIndex = DTANZ.ActiveRow.Index
            strQuelle = DTANZ.ActiveCell.Value

        Catch ex As Exception

            ASKText = ""
            PutItemID(ASKText, "T0", "Momentan ist keine Zelle aktiviert!")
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
            Return

        End Try

        Try

            ' The key check only filters. Any column other than S1 to S5 leaves strZiel empty, so
            ' nothing is written, though the commit and exit-edit steps below still run.
            Select Case DTANZ.ActiveCell.Column.Key.ToString

                Case "S5"
                    strZiel = "S5"

                Case "S4"
                    strZiel = "S4"

                Case "S3"
                    strZiel = "S3"

                Case "S2"
                    strZiel = "S2"

                Case "S1"
                    strZiel = "S1"

            End Select

        Catch ex As Exception

        End Try

        ' If the write throws, the handler returns without committing or reactivating a cell.
        Try

            Select Case strZiel

                Case "S5"
                    DTANZ.Rows(intRowIndex + 1).Cells("S5").Value = strQuelle

                Case "S4"
                    DTANZ.Rows(intRowIndex + 1).Cells("S4").Value = strQuelle

                Case "S3"
                    DTANZ.Rows(intRowIndex + 1).Cells("S3").Value = strQuelle

                Case "S2"
                    DTANZ.Rows(intRowIndex + 1).Cells("S2").Value = strQuelle

                Case "S1"
                    DTANZ.Rows(intRowIndex + 1).Cells("S1").Value = strQuelle


            End Select

        Catch ex As Exception
            Return
        End Try

        ' Commits pending changes, then reactivates the copied column's cell in the active row and
        ' leaves edit mode.
        DTANZ.PerformAction(UltraGridAction.CommitRow, True, True)

        Select Case strZiel

            ' Zelle aktivieren

            Case "S5"
                DTANZ.ActiveRow.Cells("S5").Activated = True
            Case "S4"
                DTANZ.ActiveRow.Cells("S4").Activated = True
            Case "S3"
                DTANZ.ActiveRow.Cells("S3").Activated = True
            Case "S2"
                DTANZ.ActiveRow.Cells("S2").Activated = True
            Case "S1"
                DTANZ.ActiveRow.Cells("S1").Activated = True

        End Select


        DTANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)

    End Sub

    ''' <summary>
    ''' While StartMerker is set, a check change does not run L_SCHRIST. Otherwise L_SCHRIST runs
    ''' before the Options menu is reopened.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker Then Return
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
End Class
