' Event handlers for the KAL113 form. They keep groups of output checkboxes and menu items
' mutually exclusive, toggle the OZANZ view, move and size the window, style the F5, F7 and F8
' labels on hover, and offer to save the text of DRUVOR_KOM as a comment in a print template file.
' Confirmation dialogs are built in the shared ASKText by PutItemID calls: T0 to T5 are text lines
' and B0 to B5 are button captions. DollarStatus is reset to 0, ASK is called, and DollarStatus is
' read afterwards. Form-wide state used here includes P_TRE, x_pos, y_pos, StartMerker and
' BAUAKTE.
Imports Microsoft.VisualBasic
Imports Infragistics.Win
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports GL.UFModule
Imports GL.iBSVariable
Imports GL.GLModule
Imports GL.DateUtils


Partial Public Class KAL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' When focus leaves the comment box, it resets its colours, status text, position and width
    ''' and shows DD_DV again. It then asks whether the typed comment should be written into the
    ''' template selected in DD_DV.
    ''' </summary>
    Private Sub DRUVOR_KOM_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DRUVOR_KOM.Leave
        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        DRUVOR_KOM.Location = New Point(338, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = 315
        DD_DV.Show()
        LB_Druckvorlagen.Text = "Druckvorlagen"
        Dim DVS() As String
        ' The template name is the text before the first "-->". For example, "ABC-->Text" gives
        ' "ABC" and the file DRUCKVORLAGEN\ABC.LST. A value without the separator is used whole.
        DVS = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

        ' ASKText starts empty, so the prompt holds only the items set below.
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der eingegebene Kommentar")
        PutItemID(ASKText, "T1", "'" & DRUVOR_KOM.Text & "'")
        PutItemID(ASKText, "T2", "in der Druckvorlage")
        PutItemID(ASKText, "T3", "'" & DVS(0) & "'")
        PutItemID(ASKText, "T4", "übernommen werden?")
        PutItemID(ASKText, "T5", "")

        ' Only B0 and B1 get captions, so the dialog offers two choices; B2 to B5 are set blank.
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")

        ' DollarStatus is cleared before ASK so a value left by an earlier dialog cannot be read
        ' as this answer.
        DollarStatus = 0
        ASK()
        ' Any result other than 1 falls into the empty branch and nothing is written.
        If DollarStatus <> 1 Then
        Else
            Dim LLK As New LLKommentar
            Dim Fehler As String = ""
            LLK.SchreibeKommentar(DRUCKVORLAGEN & "\" & DVS(0) & ".LST", AppVar.LL_LicensingInfo, DRUVOR_KOM.Text, Fehler)
        End If
    End Sub
    ''' <summary>
    ''' Asks the same question as the Leave handler, but after writing it also clears the comment
    ''' box and calls L_HOLE_DV.
    ''' </summary>
    Private Sub B_KOMMENTAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim DVS() As String
        DVS = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der eingegebene Kommentar")
        PutItemID(ASKText, "T1", "'" & DRUVOR_KOM.Text & "'")
        PutItemID(ASKText, "T2", "in der Druckvorlage")
        PutItemID(ASKText, "T3", "'" & DVS(0) & "'")
        PutItemID(ASKText, "T4", "übernommen werden?")
        PutItemID(ASKText, "T5", "")

        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")

        DollarStatus = 0
        ASK()
        If DollarStatus <> 1 Then
        Else
            Dim LLK As New LLKommentar
            Dim Fehler As String = ""
            LLK.SchreibeKommentar(DRUCKVORLAGEN & "\" & DVS(0) & ".LST", AppVar.LL_LicensingInfo, DRUVOR_KOM.Text, Fehler)
            ' The box is emptied only after a confirmed write; on any other answer its text stays.
            DRUVOR_KOM.Text = ""
            L_HOLE_DV()
        End If
    End Sub
    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        L_ENDE()
    End Sub
    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub
    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub
    ''' <summary>
    ''' The output checkboxes act as a one-of-five group. A click that leaves a box unchecked
    ''' re-checks it and returns, so the current choice cannot be deselected. A click that checks it
    ''' clears the other four.
    ''' </summary>
    Private Sub CB_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_PDF.Click
        If CB_PDF.Checked = False Then
            CB_PDF.Checked = True
            Exit Sub
        End If
        CB_DRD.Checked = False
        CB_DRW.Checked = False
        CB_VOR.Checked = False
        CB_EXL.Checked = False
        ' CB_BA is switched only when BAUAKTE is non-empty; otherwise its enabled state is left as
        ' it was.
        If BAUAKTE <> "" Then
            If CB_PDF.Checked = True Then
                CB_BA.Enabled = True
            Else
                CB_BA.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Choosing CB_VOR disables CB_BA only when BAUAKTE is set, unlike CB_DRD, CB_DRW and CB_EXL,
    ''' which disable it unconditionally.
    ''' </summary>
    Private Sub CB_VOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_VOR.Click
        If CB_VOR.Checked = False Then
            CB_VOR.Checked = True
            Exit Sub
        End If
        CB_PDF.Checked = False
        CB_DRD.Checked = False
        CB_DRW.Checked = False
        CB_EXL.Checked = False
        If BAUAKTE <> "" Then
            CB_BA.Enabled = False
        End If
    End Sub
    Private Sub CB_DRD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_DRD.Click
        If CB_DRD.Checked = False Then
            CB_DRD.Checked = True
            Exit Sub
        End If
        CB_DRW.Checked = False
        CB_PDF.Checked = False
        CB_VOR.Checked = False
        CB_EXL.Checked = False
        CB_BA.Enabled = False
    End Sub
    Private Sub CB_DRW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_DRW.Click
        If CB_DRW.Checked = False Then
            CB_DRW.Checked = True
            Exit Sub
        End If
        CB_DRD.Checked = False
        CB_PDF.Checked = False
        CB_VOR.Checked = False
        CB_EXL.Checked = False
        CB_BA.Enabled = False
    End Sub
    Private Sub CB_EXL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_EXL.Click
        If CB_EXL.Checked = False Then
            CB_EXL.Checked = True
            Exit Sub
        End If
        CB_PDF.Checked = False
        CB_VOR.Checked = False
        CB_DRD.Checked = False
        CB_DRW.Checked = False
        CB_BA.Enabled = False
    End Sub
    ''' <summary>
    ''' CB-style exclusivity for three menu items. Checking one unchecks the other two, and clicking
    ''' the checked one keeps it checked. The parent drop-down is reopened before the sub-menu so
    ''' the menu stays open after the click.
    ''' </summary>
    Private Sub tsm_HSTU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_HSTU.Click
        If tsm_HSTU.Checked = True Then
            tsm_JSTU.Checked = False
            tsm_KSTU.Checked = False
        Else
            tsm_HSTU.Checked = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_NEUE_SEITE.ShowDropDown()
    End Sub
    Private Sub tsm_JSTU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_JSTU.Click
        If tsm_JSTU.Checked = True Then
            tsm_HSTU.Checked = False
            tsm_KSTU.Checked = False
        Else
            tsm_JSTU.Checked = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_NEUE_SEITE.ShowDropDown()
    End Sub
    Private Sub tsm_KSTU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KSTU.Click
        If tsm_KSTU.Checked = True Then
            tsm_HSTU.Checked = False
            tsm_JSTU.Checked = False
        Else
            tsm_KSTU.Checked = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_NEUE_SEITE.ShowDropDown()

    End Sub
    ''' <summary>
    ''' CB_KAL and CB_FAK form a pair in which exactly one stays checked.
    ''' </summary>
    Private Sub CB_KAL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_KAL.Click
        If CB_KAL.Checked = False Then
            CB_KAL.Checked = True
            Exit Sub
        End If
        CB_FAK.Checked = False
    End Sub
    Private Sub CB_FAK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_FAK.Click
        If CB_FAK.Checked = False Then
            CB_FAK.Checked = True
            Exit Sub
        End If
        CB_KAL.Checked = False
    End Sub
    ''' <summary>
    ''' Reads the row with PROGRAMM "GLOBAL" and BENUTZER "ALLE" from KAVOR. It takes the "INFO"
    ''' item from its DRVOR field and stores that path plus "\" plus Me_Text in PROGRAMM_INFO, then
    ''' opens ANZINFO.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim DRVOR As String = ""
        Dim daKAVOR As System.Data.Odbc.OdbcDataAdapter
        Dim dtKAVOR As DataTable
        Dim cmdDB_KAVOR As Odbc.OdbcCommand
        cmdDB_KAVOR = New Odbc.OdbcCommand
        cmdDB_KAVOR.Parameters.Clear()
        Try
            cmdDB_KAVOR.Connection = cnnPGMKAIBS
            cmdDB_KAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDB_KAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmdDB_KAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmdDB_KAVOR.CommandType = System.Data.CommandType.Text
            daKAVOR = New System.Data.Odbc.OdbcDataAdapter
            daKAVOR.SelectCommand = cmdDB_KAVOR
            dtKAVOR = New DataTable
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            DRVOR = ""
            ' With no settings row, a one-button message is shown and the info form is not opened.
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
            End If
            ' Only the first matching row is used; DRVOR holds items read by GetItemID.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            PROGRAMM_INFO = GetItemID(DRVOR, "INFO").Trim & "\" & Me_Text
        Catch ex As Exception
        Finally
            If Not cmdDB_KAVOR Is Nothing Then cmdDB_KAVOR.Dispose()
        End Try
        Dim ANZINFO As ANZINFO
        ANZINFO = New ANZINFO
        ' As an owned form, ANZINFO stays above this form and is closed along with it.
        Me.AddOwnedForm(ANZINFO)
        ANZINFO.ShowInTaskbar = True
        ANZINFO.Text = Me.Text
        Try
            ANZINFO.Show()
            ANZINFO.Activate()
        Catch ex As Exception
            Dim stackTrace As New System.Diagnostics.StackTrace
            Dim Fehler As New Fehlermeldung(stackTrace, ex)
            Exit Sub
        Finally
        End Try
    End Sub
    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
    ''' <summary>
    ''' The toolbar button forwards to the menu item with PerformClick, so both share one code path.
    ''' </summary>
    Private Sub tsb_UM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_UM.Click
        tsm_UM.PerformClick()
    End Sub
    ''' <summary>
    ''' Flips P_TRE and calls L_OZ_TREE with the new value. The grid's DataSource is detached first,
    ''' and focus returns to the grid afterwards.
    ''' </summary>
    Private Sub tsm_UM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_UM.Click
        OZANZ.DataSource = Nothing
        If P_TRE = True Then
            P_TRE = False
        Else
            P_TRE = True
        End If
        L_OZ_TREE()
        OZANZ.Focus()
    End Sub
    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        x_pos = 0
        y_pos = 0
        ' Setting Normal first makes the bounds apply to a restored window, not a maximized one.
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, 1010, 562)
    End Sub
    ''' <summary>
    ''' While StartMerker is true the handler returns at once, so changes to the checkmark during
    ''' that phase do not resize the form. Otherwise the form goes to 0,0 at 1010 by 562 before
    ''' L_SCHRIST runs.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then Exit Sub
        Me.Width = 1010
        Me.Height = 562
        Me.SetDesktopBounds(0, 0, Me.Width, Me.Height)

        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Checking CB_UM forces CB_EP and CB_KAL on and CB_FAK off. Unchecking it changes nothing
    ''' else.
    ''' </summary>
    Private Sub CB_UM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_UM.CheckedChanged
        If CB_UM.Checked = True Then
            CB_EP.Checked = True
            CB_KAL.Checked = True
            CB_FAK.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Centring is animated by stepping x and then y one pixel at a time with a 2 ms pause each.
    ''' For example, a 1920 pixel wide working area and a 1010 pixel form give x from 0 to 455, at
    ''' least about 0.9 seconds of pauses. If the form is larger than the working area, the bound is
    ''' negative and the loop does not run.
    ''' </summary>
    Private Sub tsm_CENTER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_CENTER.Click
        If tsm_CENTER.Checked = True Then
            x_pos = 0
            y_pos = 0

            For x_pos = 0 To (My.Computer.Screen.WorkingArea.Width - Me.Width) / 2
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
                System.Threading.Thread.Sleep(2)
            Next
            For y_pos = 0 To (My.Computer.Screen.WorkingArea.Height - Me.Height) / 2
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
                System.Threading.Thread.Sleep(2)
            Next
            ' Top and Left are set directly afterwards, so the final position is the computed
            ' centre whatever the loops reached.
            Me.Top = (My.Computer.Screen.WorkingArea.Height - Me.Height) / 2
            Me.Left = (My.Computer.Screen.WorkingArea.Width - Me.Width) / 2
        End If
    End Sub
    ''' <summary>
    ''' On hover the label gets the FTAbs colour, a new bold 8-point font in the FTAfx family, and
    ''' the input focus. MouseLeave restores FTAbi and FTAf0, and F7 and F8 repeat this pattern.
    ''' </summary>
    Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New System.Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub
End Class
