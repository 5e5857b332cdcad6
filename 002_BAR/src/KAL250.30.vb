' Event handlers for the KAL250 form's toolbar, menus and display options. The INFO command reads
' the shared KAVOR settings row for program GLOBAL and user ALLE. From that row it builds
' PROGRAMM_INFO out of the INFO directory, then opens ANZINFO as an owned window. Modal helpers
' (KABA8730, QUICKY) disable this form while they run and re-enable it in a Finally block. Most
' option and colour handlers reopen the tsm_OPTIONEN dropdown, so the menu stays open while
' several settings are toggled. L_OZMASKE turns a colon-separated mask into the G_OZST5…G_OZST1
' and G_OZPOS widths and reports them through the shared ASKText/ASK dialog.
Imports System.Data.Odbc
Imports BAR.BAR_Subs
Imports GL
Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Drawing.Printing


Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "TOOLBAR"

    ''' <summary>
    ''' Resolves the INFO directory from the global KAVOR settings and shows the info window. If the
    ''' lookup throws, Fehlermeldung reports it and the window is not opened.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click

        Dim CmdKAVOR As New Odbc.OdbcCommand
        CmdKAVOR.Parameters.Clear()

        Using CmdKAVOR
            Try

                ' The Using block disposes the command when the query part ends, including on the
                ' early exits.
                CmdKAVOR.Connection = cnnPGMKAIBS
                CmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

                ' Only the row for program GLOBAL and user ALLE is read, so the INFO directory is
                ' one setting shared by all users.
                CmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                CmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

                CmdKAVOR.CommandType = CommandType.Text

                daKAVOR.SelectCommand = CmdKAVOR
                ' The table is cleared before Fill; otherwise rows from an earlier call would
                ' stay, and Rows(0) could come from a stale result.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim DRVOR_Behandlung As String = ""
                ' With no settings row there is no directory to build on. The user gets a
                ' one-button message and nothing is opened.
                If dtKAVOR.Rows.Count = 0 Then
                    ' ASKText is reset and then filled item by item (texts T0–T5, buttons B0–B5,
                    ' BI) before ASK reads it. DollarStatus is zeroed beforehand.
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
                    Call ASK()
                    Exit Sub
                Else
                    ' DRVOR holds several keyed items in one string; only the INFO item is used
                    ' below. Only the first matching row is read.
                    DRVOR_Behandlung = dtKAVOR.Rows(0).Item("DRVOR")
                End If

                ' The trimmed INFO item gets the fixed subfolder for this program appended. If the
                ' item is "D" plus trailing blanks, PROGRAMM_INFO becomes "D\250 Druck Angebot".
                PROGRAMM_INFO = iBSStr(GetItemID(DRVOR_Behandlung, "INFO")).Trim & "\250 Druck Angebot"

            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End Using

        '****************************************************************************
        '********************          INFOS ANZEIGEN            ********************
        '********************  Ausgewählt in den Systemfenstern  ********************
        '****************************************************************************
        Dim ANZINFO_FRM = New ANZINFO()
        ' As an owned form, the info window stays above this form and is closed along with it.
        AddOwnedForm(ANZINFO_FRM)
        ANZINFO_FRM.ShowInTaskbar = True
        ' The info window takes this form's caption, so the user can tell which program it belongs
        ' to.
        ANZINFO_FRM.Text = Me.Text

        Try
            ANZINFO_FRM.Show()
            ANZINFO_FRM.Activate()
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Choosing e-mail also forces PDF output on. Unchecking e-mail leaves the PDF setting as it
    ''' was.
    ''' </summary>
    Private Sub CB_EM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EM.Click
        If CB_EM.Checked = True Then
            CB_PDF.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Opens KABA8730 modally. This form is disabled for the duration and re-enabled in Finally,
    ''' even if the dialog throws.
    ''' </summary>
    Private Sub tsm_KABA8730_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABA8730.Click

        Cursor.Current = Cursors.WaitCursor
        Dim _KABA8730_FRM As New KABA8730
        _KABA8730_FRM.ShowInTaskbar = False
        Try
            Enabled = False
            _KABA8730_FRM.ShowDialog()
            _KABA8730_FRM.Dispose()
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
            ' On an exception the method leaves before the focus step. The Finally block still
            ' runs first and restores Enabled.
            Exit Sub
        Finally
            Enabled = True
        End Try

        ' Focus returns to the POS_VON field only after a normal close.
        POS_VON.Focus()

    End Sub

    ''' <summary>
    ''' The toolbar button reuses the menu item's handler, so both entry points behave the same.
    ''' </summary>
    Private Sub tsb_QUICKY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_QUICKY.Click
        tsm_QUICKY.PerformClick()
    End Sub

    ''' <summary>
    ''' Shows the QUICKY dialog with this form's name and a caption. Afterwards it either waits on
    ''' F8 or moves straight on through F7.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_QUICKY.Click

        Dim QUICKY_FRM As New QUICKY
        QUICKY_FRM.QUICKY_NAM = Me.Name
        QUICKY_FRM.QUICKY_BEZ = "250" & vbCrLf & "D r u c k  A n g e b o t"
        QUICKY_FRM.ShowInTaskbar = False

        Try
            Enabled = False
            QUICKY_FRM.AutoScroll = True
            QUICKY_FRM.ShowInTaskbar = False
            QUICKY_FRM.ShowDialog()
            QUICKY_FRM.Dispose()
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            Enabled = True
        End Try

        ' An empty FolgeProgramm only focuses F8. A non-empty one triggers F7 as if clicked.
        If FolgeProgramm = "" Then
            F8.Focus()
        Else
            F7.PerformClick()
        End If

    End Sub

#End Region

#Region "E-MAIL"

    ''' <summary>
    ''' Hovering the e-mail button shows in the status bar which cover-letter file is currently
    ''' selected.
    ''' </summary>
    Private Sub B_EM_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_EM.MouseEnter
        iBS_SetStatusText("Anschreiben eMail aus:" & PfadnameMail)
    End Sub

    Private Sub B_EM_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_EM.MouseLeave
        iBS_SetStatusText("")
    End Sub

    ''' <summary>
    ''' Lets the user pick the e-mail cover letter, starting from the current PfadnameMail.
    ''' CheckFileExists rejects names that do not exist.
    ''' </summary>
    Private Sub B_EM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_EM.Click

        OFD.Filter = "Alle(*.*)|*.*"
        OFD.FileName = PfadnameMail
        OFD.RestoreDirectory = True
        OFD.CheckFileExists = True
        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The path is stored only on OK. Cancelling keeps the previous PfadnameMail.
            PfadnameMail = OFD.FileName
            ' The path is wrapped in quotes so WordPad receives it as a single argument even when
            ' it contains spaces.
            System.Diagnostics.Process.Start("wordpad.exe", """" & PfadnameMail & """")
        Else
            Exit Sub
        End If

    End Sub

#End Region

#Region "OPTIONEN"

    ''' <summary>
    ''' Each of these option items calls L_OPTIONEN just to reopen the options menu. The item's own
    ''' state is left to the menu item itself.
    ''' </summary>
    Private Sub tsm_EP0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EP0.Click

        L_OPTIONEN()

    End Sub

    Private Sub tsm_LV0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_LV0.Click

        L_OPTIONEN()

    End Sub

    Private Sub tsm_BIE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BIE.Click

        L_OPTIONEN()

    End Sub

    Private Sub tsm_UZEILE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_UZEILE.Click

        L_OPTIONEN()

    End Sub

    Private Sub tsm_DRUNA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_DRUNA.Click

        L_OPTIONEN()

    End Sub

    Private Sub tsm_DA84_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_DA84.Click

        L_OPTIONEN()

    End Sub

    Private Sub tsm_BILI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BILI.Click

        L_OPTIONEN()

    End Sub

    Private Sub tsm_BAUHERR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BAUHERR.Click

        L_OPTIONEN()

    End Sub

    Private Sub tsm_WARNEN_01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WARNEN_01.Click
        L_OPTIONEN()
    End Sub

    Private Sub tsm_WARNEN_02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_WARNEN_02.Click
        L_OPTIONEN()
    End Sub

    ''' <summary>
    ''' Toggles visibility of the page field and its label. The width of H_UZEI1 is 130 either way.
    ''' </summary>
    Private Sub CB_ABSEITE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_ABSEITE.Click

        If CB_ABSEITE.Checked = True Then
            H_SEITE.Show()
            LB_ABSEITE.Show()
            H_UZEI1.Width = 130
        Else
            H_SEITE.Hide()
            LB_ABSEITE.Hide()
            H_UZEI1.Width = 130
        End If
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Reopening the dropdown after a click keeps the options menu visible, so several options can
    ''' be changed in one pass.
    ''' </summary>
    Private Sub L_OPTIONEN()

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_OZANZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_OZANZ.Click

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_BA_AG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BA_AG.Click

        ' The parent menu is opened first; the BA submenu can only drop down from an open parent.
        tsm_OPTIONEN.ShowDropDown()
        tsm_BA.ShowDropDown()

    End Sub

#End Region

#Region "DARSTELLUNG"

    Private Sub tsb_UM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_UM.Click
        tsm_UM.PerformClick()
    End Sub

    ''' <summary>
    ''' Switches the OZ tree between trade (Gewerk) mode and bidder mode, then rebuilds it.
    ''' </summary>
    Private Sub tsm_UM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_UM.Click

        ' The selection text and the tree's data source are cleared before L_OZ_TREE runs, so no
        ' old rows stay bound while the tree is rebuilt.
        tscb_KA.Text = ""
        OZANZ.DataSource = Nothing

        If P_TRE = True Then
            P_TRE = False
        Else
            P_TRE = True
        End If

        ' P_TRE False shows the trade controls with a blue "Gewerk" label. True shows the bidder
        ' field with a black "Absender/Bieter" label.
        If P_TRE = False Then
            BIETER.Visible = False
            DD_GW.Visible = True
            B_GW.Visible = True
            B_MARK.Visible = True
            LB_BIETER.Text = "Gewerk"
            LB_BIETER.ForeColor = Color.Blue
        Else
            BIETER.Visible = True
            DD_GW.Visible = False
            B_GW.Visible = False
            B_MARK.Visible = False
            LB_BIETER.Text = "Absender/Bieter"
            LB_BIETER.ForeColor = Color.Black
        End If

        L_OZ_TREE()

        OZANZ.Focus()

    End Sub

    ''' <summary>
    ''' Each WIF item marks its field: checked uses WIFFarbe, unchecked goes back to FARBE_ANZ_H.
    ''' Both menu levels are reopened, parent first.
    ''' </summary>
    Private Sub tsm_WIF_ART_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_ART.Click

        If tsm_WIF_ART.Checked = True Then
            DD_ART.Appearance.BackColor = WIFFarbe
        Else
            DD_ART.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()

    End Sub

    Private Sub tsm_WIF_PAU_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_PAU.Click

        If tsm_WIF_PAU.Checked = True Then
            PAUSU.Appearance.BackColor = WIFFarbe
        Else
            PAUSU.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()

    End Sub

    Private Sub tsm_WIF_MIL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_MIL.Click

        If tsm_WIF_MIL.Checked = True Then
            CB_LT.BackColor = WIFFarbe
        Else
            CB_LT.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()

    End Sub

    Private Sub tsm_WIF_DAT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_DAT.Click

        If tsm_WIF_DAT.Checked = True Then
            H_DATUM.Appearance.BackColor = WIFFarbe
        Else
            H_DATUM.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()

    End Sub

    Private Sub tsm_WIF_FAK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_FAK.Click

        If tsm_WIF_FAK.Checked = True Then
            H_FAK.Appearance.BackColor = WIFFarbe
        Else
            H_FAK.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()

    End Sub

    Private Sub tsm_WIF_UNZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_UNZ.Click

        If tsm_WIF_UNZ.Checked = True Then
            H_UZEI1.Appearance.BackColor = WIFFarbe
        Else
            H_UZEI1.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()

    End Sub

    Private Sub tsm_WIF_SEI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_SEI.Click

        If tsm_WIF_SEI.Checked = True Then
            H_SEITE.Appearance.BackColor = WIFFarbe
        Else
            H_SEITE.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()

    End Sub

    Private Sub tsm_WIF_MBA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_MBA.Click

        If tsm_WIF_MBA.Checked = True Then
            ' This option covers two controls, the checkbox and the BA_ANZ field, which are always
            ' coloured together.
            CB_BA.BackColor = WIFFarbe
            BA_ANZ.Appearance.BackColor = WIFFarbe
        Else
            CB_BA.BackColor = FARBE_ANZ_H
            BA_ANZ.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()

    End Sub

    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets the window to 850 x 691 at the desktop's top-left corner.
    ''' </summary>
    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click

        x_pos = 0
        y_pos = 0
        Me.Width = 850 : Me.Height = 691
        ' The window state is set to Normal first, so the new bounds apply to a visible restored
        ' window and not a maximized one.
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)

    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when the item is set in code. StartMerker suppresses L_SCHRIST
    ''' while it is True.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then
            Exit Sub
        Else
            L_SCHRIST()
            tsm_OPTIONEN.ShowDropDown()
        End If
    End Sub

#End Region

#Region "ANZEIGE"

    Private Sub tst_Textposition_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tst_Textposition.GotFocus

        ' Hint text for the text-position field. The constant OZ makes the original OZ print.
        iBS_SetStatusText("Bei Textpositionen wird statt der OZ der hier hinterlegte Text gedruckt [Die Konstante 'OZ' druckt die Original-OZ!].")

    End Sub

    Private Sub CB_EM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EM.Enter

        ' L_SCHALTEN runs before the hint and the highlight colour are set.
        L_SCHALTEN()
        iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")

        CB_EM.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_EM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_EM.KeyDown

        Select Case e.KeyValue
            Case Is = 38 ' One Up
            Case Is = 40 ' On Down
            Case Is = 39 ' One Right
            Case Is = 37 ' One Left
            Case Is = 34 ' Page Down
            Case Is = 36 ' Home
            Case Is = 35 ' End
            Case Is = 13 ' Enter
            Case Is = 127 ' Delete
        End Select

    End Sub

    Private Sub CB_EM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EM.Leave

        iBS_SetStatusText("")
        ' The colour on leave is a fixed light grey (ARGB 255,240,240,240), not a stored value, so
        ' it does not track FARBE_AKT_H.
        CB_EM.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

#End Region

#Region "Leisten"
    ''' <summary>
    ''' Parses an OZ mask such as "1:22:333:" into level widths, from level 5 down to level 1, plus
    ''' the position width. Then it tells the user the resulting values.
    ''' </summary>
    Private Sub L_OZMASKE(ByVal _oz As String)

        ' Each colon-separated segment sets one width. Only a segment's trimmed length matters,
        ' not its characters.
        Dim limits() As String = _oz.Split(New Char() {CType(":", Char)})
        Try
            ' An empty segment leaves its global unchanged. A missing segment raises
            ' IndexOutOfRange, which the empty Catch swallows, so that global also keeps its old
            ' value.
            If iBSStr(limits(0)).Trim = "" Then
            Else
                If iBSStr(limits(0)).Trim.Length = 1 Then
                    G_OZST5 = 1
                ElseIf iBSStr(limits(0)).Trim.Length = 2 Then
                    G_OZST5 = 2
                Else
                    ' Level widths are capped at 3: a segment of length 4 or more still gives 3.
                    ' Example: for "1:22:333:" G_OZST5=1, G_OZST4=2 and G_OZST3=3, while G_OZST2
                    ' (empty) and G_OZST1 (missing) stay as they were.
                    G_OZST5 = 3
                End If
            End If
        Catch ex As Exception

        End Try
        Try
            If iBSStr(limits(1)).Trim = "" Then
            Else
                If iBSStr(limits(1)).Trim.Length = 1 Then
                    G_OZST4 = 1
                ElseIf iBSStr(limits(1)).Trim.Length = 2 Then
                    G_OZST4 = 2
                Else
                    G_OZST4 = 3
                End If
            End If
        Catch ex As Exception

        End Try
        Try
            If iBSStr(limits(2)).Trim = "" Then
            Else
                If iBSStr(limits(2)).Trim.Length = 1 Then
                    G_OZST3 = 1
                ElseIf iBSStr(limits(2)).Trim.Length = 2 Then
                    G_OZST3 = 2
                Else
                    G_OZST3 = 3
                End If
            End If
        Catch ex As Exception

        End Try
        Try
            If iBSStr(limits(3)).Trim = "" Then
            Else
                If iBSStr(limits(3)).Trim.Length = 1 Then
                    G_OZST2 = 1
                ElseIf iBSStr(limits(3)).Trim.Length = 2 Then
                    G_OZST2 = 2
                Else
                    G_OZST2 = 3
                End If
            End If
        Catch ex As Exception

        End Try
        Try
            If iBSStr(limits(4)).Trim = "" Then
            Else
                If iBSStr(limits(4)).Trim.Length = 1 Then
                    G_OZST1 = 1
                ElseIf iBSStr(limits(4)).Trim.Length = 2 Then
                    G_OZST1 = 2
                Else
                    G_OZST1 = 3
                End If
            End If
        Catch ex As Exception

        End Try
        Try
            If iBSStr(limits(5)).Trim = "" Then
            Else
                If iBSStr(limits(5)).Trim.Length = 1 Then
                    G_OZPOS = 1
                ElseIf iBSStr(limits(5)).Trim.Length = 2 Then
                    G_OZPOS = 2
                ElseIf iBSStr(limits(5)).Trim.Length = 3 Then
                    G_OZPOS = 3
                ElseIf iBSStr(limits(5)).Trim.Length = 4 Then
                    G_OZPOS = 4
                ElseIf iBSStr(limits(5)).Trim.Length = 5 Then
                    G_OZPOS = 5
                ElseIf iBSStr(limits(5)).Trim.Length = 6 Then
                    G_OZPOS = 6
                ElseIf iBSStr(limits(5)).Trim.Length = 7 Then
                    G_OZPOS = 7
                Else
                    ' The position width equals the segment length from 1 to 7. Anything longer
                    ' gives 8, so an 11-character segment yields G_OZPOS=8.
                    G_OZPOS = 8
                End If
            End If
        Catch ex As Exception

        End Try

        ASKText = ""
        PutItemID(ASKText, "T0", "Die OZ Maske wurde (Temporär nur für die Angebotsschreibung) angepaßt!")
        PutItemID(ASKText, "T1", "")
        ' The message shows all six current values, including any left unchanged by empty or
        ' missing segments.
        PutItemID(ASKText, "T2", "Stufe 5=" & G_OZST5 & " • " & "Stufe 4=" & G_OZST4 & " • " & "Stufe 3=" & G_OZST3 & " • " & "Stufe 2=" & G_OZST2 & " • " & "Stufe 1=" & G_OZST1 & " • " & "Position=" & G_OZPOS)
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

        Call ASK()

    End Sub

    ''' <summary>
    ''' Centers the form on the screen's working area, which excludes the taskbar. Unchecking does
    ''' not move the form.
    ''' </summary>
    Private Sub tsm_CENTER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_CENTER.Click

        If tsm_CENTER.Checked = True Then
            ' The "/" gives a Double that is rounded to an Integer on assignment. With a working
            ' height of 1040 and a form height of 691 this is 174.5, which rounds to 174 (to
            ' even).
            Me.Top = (My.Computer.Screen.WorkingArea.Height - Me.Height) / 2
            Me.Left = (My.Computer.Screen.WorkingArea.Width - Me.Width) / 2
        End If

    End Sub

#End Region

#Region "Mengenherkunft"

    ''' <summary>
    ''' The three quantity-source items work as one radio group. Only when this item ends up checked
    ''' are the other two cleared and the status button updated.
    ''' </summary>
    Private Sub tsm_MH_LV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_MH_LV.Click

        ' A click that leaves the item unchecked checks it again and returns. The current source
        ' cannot be switched off, and the other items stay as they are.
        If tsm_MH_LV.Checked = False Then
            tsm_MH_LV.Checked = True
            Exit Sub
        Else
            tsm_MH_LV.Checked = True

            tsm_MH_VA.Checked = False
            tsm_MH_FA.Checked = False
            tssb_MH.ForeColor = Color.Blue
            ' The status button shows the active source in blue on HeaderFarbe.
            tssb_MH.BackColor = HeaderFarbe
            tssb_MH.Text = "Mengenherkunft: LV"
        End If

    End Sub

    Private Sub tsm_MH_VA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_MH_VA.Click

        If tsm_MH_VA.Checked = False Then
            tsm_MH_VA.Checked = True
            Exit Sub
        Else
            tsm_MH_VA.Checked = True

            tsm_MH_LV.Checked = False
            tsm_MH_FA.Checked = False
            tssb_MH.ForeColor = Color.Blue
            tssb_MH.BackColor = HeaderFarbe
            tssb_MH.Text = "Mengenherkunft: VA"
        End If

    End Sub

    Private Sub tsm_MH_FA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_MH_FA.Click

        If tsm_MH_FA.Checked = False Then
            tsm_MH_FA.Checked = True
            Exit Sub
        Else
            tsm_MH_FA.Checked = True

            tsm_MH_VA.Checked = False
            tsm_MH_LV.Checked = False
            tssb_MH.ForeColor = Color.Blue
            tssb_MH.BackColor = HeaderFarbe
            tssb_MH.Text = "Mengenherkunft: Aufmaß"
        End If

    End Sub

#End Region

#Region "Maus-Abfragen"

#Region "Maus-Abfrage F5"

    ''' <summary>
    ''' Hovering over a function button shows it in bold and the highlight colour, and gives it
    ''' focus. MouseLeave restores FTAbi and FTAf0, but focus stays where it is.
    ''' </summary>
    Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub


#End Region

#Region "Maus-Abfrage F7"

    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

#End Region

#Region "Maus-Abfrage F8"

    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Reloads the trade list through L_HOLE_GW, then reopens the options menu so it stays visible.
    ''' </summary>
    Private Sub tsm_GEWERK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_GEWERK.Click

        L_HOLE_GW()
        tsm_OPTIONEN.ShowDropDown()

    End Sub

End Class
