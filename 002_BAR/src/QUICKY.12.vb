' Handles the menu, toolbar and function-key events of the QUICKY form and animates its title.
' Confirmations and error notices follow one pattern: keyed text and button entries are written
' into BAR_Global.ASKText with PutItemID, BAR_Global.DollarStatus is reset to 0, ASK is called and
' the status may be read afterwards. The grid buttons move the three panels PFANZ, PMANZ and PVANZ
' between the panels of SPLITTER_HOR and SPLITTER_VER, tracking the layout in GridShift and
' PMANZ_PVANZ. Hover handlers on the F-key controls share one cached bold font, and L_ANI reveals
' a caption one character at a time.
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Public Class QUICKY

    Inherits iBSForm

#Region "Data"

#End Region

#Region "Menü"

    Private Sub tsm_LOE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_LOE.Click
    
        ' ASKText is emptied first so no entry from an earlier dialog remains; every slot T0–T5
        ' and B0–B5 is written, empty ones included.
        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Alle Programmfavoriten entfernen?")
        PutItemID(BAR_Global.ASKText, "T1", "")
        PutItemID(BAR_Global.ASKText, "T2", "")
        PutItemID(BAR_Global.ASKText, "T3", "")
        PutItemID(BAR_Global.ASKText, "T4", "")
        PutItemID(BAR_Global.ASKText, "T5", "")

        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
        PutItemID(BAR_Global.ASKText, "B2", "")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")
        PutItemID(BAR_Global.ASKText, "BI", "?")


        BAR_Global.DollarStatus = 0
        ASK()
        ' Only a status of 0 or 1 after ASK goes on to remove favourites; anything above 1 leaves
        ' ProFav untouched.
        If BAR_Global.DollarStatus > 1 Then

        Else
            ' PRN and PRB are blanked in every row before L_SETZE_PF runs, and only then are
            ' columns and rows cleared, so L_HOLE_PF starts from an empty ProFav.
            For ii As Integer = 0 To ProFav.Rows.Count - 1
                ProFav.Rows(ii)("PRN") = ""
                ProFav.Rows(ii)("PRB") = ""
            Next
            L_SETZE_PF()

            ProFav.Columns.Clear()
            ProFav.Clear()
            L_HOLE_PF()
        End If

    End Sub

    Private Sub tsb_EXPAND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EXPAND.Click
        ' Toggles SplitterDistance between 1000 and 10; the checked state records which of the two
        ' is current.
        If tsb_EXPAND.CheckState = CheckState.Unchecked Then
            SOUND(BAR_Global.TonProgrammFavorit, 0)
            SPLITTER_HOR.SplitterDistance = 1000
            tsb_EXPAND.CheckState = CheckState.Checked
            ' Each Sleep blocks the UI thread for 100 ms and each Refresh repaints at once, so
            ' back_16 is briefly visible before the final arrow; a click takes about 200 ms.
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.up_16
            Me.Refresh()
        Else
            SOUND(BAR_Global.TonProgrammFavorit, 0)
            SPLITTER_HOR.SplitterDistance = 10
            tsb_EXPAND.CheckState = CheckState.Unchecked
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.down_16
            Me.Refresh()
        End If
    End Sub

    Private Sub tsm_FastMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FastMaster.Click
        KAS111.KAS111_FASTVIEWER_MASTER()
    End Sub

    Private Sub tsm_Explorer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_Explorer.Click
        Dim myProcess As New System.Diagnostics.Process
        Try
            ' The fixed path is started without arguments; Dispose frees only this Process object,
            ' not the program it started.
            myProcess.StartInfo.FileName = "C:\windows\Explorer.exe"
            myProcess.Start()
            myProcess.Dispose()
        Catch ex As Exception
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Aufrufen des Windows Explorers!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "Aufrufparameter: '" & "C:\windows\Explorer.exe" & "'")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")

            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "W")

            BAR_Global.DollarStatus = 0
            ASK()
        End Try

    End Sub

    Private Sub tsm_IExplorer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_IExplorer.Click
        ' Same pattern as the Explorer handler, with the Internet Explorer path used both to start
        ' and in the error text.
        Dim myProcess As New System.Diagnostics.Process
        Try
            myProcess.StartInfo.FileName = "C:\Program Files\Internet Explorer\iexplore.exe"
            myProcess.Start()
            myProcess.Dispose()
        Catch ex As Exception
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Aufrufen des InternetExplorers!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "Aufrufparameter: '" & "C:\Program Files\Internet Explorer\iexplore.exe" & "'")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")

            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "W")

            BAR_Global.DollarStatus = 0
            ASK()
        End Try

    End Sub

    Private Sub tsm_ASYNC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ASYNC.Click
        tsm_OPTIONEN.ShowDropDown()
    
    End Sub

#End Region

#Region "firmen_felder"

#End Region

#Region "Steuerlogik"

#Region "Grids"

    ''' <summary>
    ''' Advances one step through a six-state cycle, each If ending the handler. Controls.Add moves
    ''' a control out of its previous parent, so each step re-places all three grids; listed as
    ''' SPLITTER_HOR.Panel1/Panel2/SPLITTER_VER.Panel1: 0→1 F/M/V, 1→2 V/F/M, 2→3 M/V/F vertical,
    ''' 3→4 F/M/V, 4→5 V/F/M, otherwise M/V/F horizontal and back to 0.
    ''' </summary>
    Private Sub tsb_GSHIFT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_GSHIFT.Click
    
        If GridShift = 0 Then
            SPLITTER_HOR.Panel1.Controls.Add(PFANZ)
            SPLITTER_HOR.Panel2.Controls.Add(PMANZ)
            SPLITTER_VER.Panel1.Controls.Add(PVANZ)
            GridShift = 1
            tsb_TAUSCH.Enabled = False
            Exit Sub
        End If

        If GridShift = 1 Then
            SPLITTER_HOR.Panel1.Controls.Add(PVANZ)
            SPLITTER_HOR.Panel2.Controls.Add(PFANZ)
            SPLITTER_VER.Panel1.Controls.Add(PMANZ)
            GridShift = 2
            tsb_TAUSCH.Enabled = False
            Exit Sub
        End If

        If GridShift = 2 Then
            SPLITTER_HOR.Orientation = Orientation.Vertical
            SPLITTER_HOR.Panel1.Controls.Add(PMANZ)
            SPLITTER_HOR.Panel2.Controls.Add(PVANZ)
            SPLITTER_VER.Panel1.Controls.Add(PFANZ)
            GridShift = 3
            ' tsb_TAUSCH is enabled only on reaching states 3 and 0, where PMANZ and PVANZ occupy
            ' the two SPLITTER_HOR panels that tsb_TAUSCH_Click swaps.
            tsb_TAUSCH.Enabled = True
            Exit Sub
        End If

        If GridShift = 3 Then
            SPLITTER_HOR.Panel1.Controls.Add(PFANZ)
            SPLITTER_HOR.Panel2.Controls.Add(PMANZ)
            SPLITTER_VER.Panel1.Controls.Add(PVANZ)
            GridShift = 4
            tsb_TAUSCH.Enabled = False
            Exit Sub
        End If

        If GridShift = 4 Then
            SPLITTER_HOR.Panel1.Controls.Add(PVANZ)
            SPLITTER_HOR.Panel2.Controls.Add(PFANZ)
            SPLITTER_VER.Panel1.Controls.Add(PMANZ)
            GridShift = 5
            tsb_TAUSCH.Enabled = False
            Exit Sub
        End If

        ' Reached for GridShift 5 and for any value outside 0–4, restarting the cycle.
        SPLITTER_HOR.Orientation = Orientation.Horizontal
        SPLITTER_HOR.Panel1.Controls.Add(PMANZ)
        SPLITTER_HOR.Panel2.Controls.Add(PVANZ)
        SPLITTER_VER.Panel1.Controls.Add(PFANZ)
        GridShift = 0
        tsb_TAUSCH.Enabled = True

    End Sub

    Private Sub tsb_TAUSCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_TAUSCH.Click
     
        ' PMANZ_PVANZ records which grid was last put in Panel1: 1 for PVANZ, 0 for PMANZ.
        If PMANZ_PVANZ = 0 Then
            SPLITTER_HOR.Panel1.Controls.Add(PVANZ)
            SPLITTER_HOR.Panel2.Controls.Add(PMANZ)
            PMANZ_PVANZ = 1
        Else
            SPLITTER_HOR.Panel1.Controls.Add(PMANZ)
            SPLITTER_HOR.Panel2.Controls.Add(PVANZ)
            PMANZ_PVANZ = 0
        End If
    
    End Sub

    Private Sub tsm_PFANZx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_PFANZx.Click
     
        PFANZ.Focus()
    
    End Sub

    Private Sub tsm_PMANZx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_PMANZx.Click
     
        PMANZ.Focus()
    
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
     
        ' While StartMerker is True, checked-state changes skip L_SCHRIST and leave the options
        ' dropdown closed.
        If StartMerker Then
            Exit Sub
        End If
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
            
    End Sub

#End Region

#Region "Window"

    Private Sub tsm_BIS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BIS.Click
        Cursor.Current = Cursors.WaitCursor
        ' A new BIS990 is created on every click, so repeated clicks open separate windows.
        Dim FORM8 As New BIS990
        FORM8.ShowInTaskbar = True
        Try
            FORM8.Show()
            FORM8.Activate()
        Catch ex As Exception
            ' Failures in Show or Activate go to Fehlermeldung together with a stack trace taken
            ' here.
            Dim x As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
        End Try
    End Sub

#End Region

#Region "Std_Funk"

#Region "F-Tasten 3,4,5,7,8 <-> 9"

    ''' <summary>
    ''' Created on first hover and then reused by every F-key control, so hovering allocates no
    ''' further Font.
    ''' </summary>
    Private FTAfHover As Font

    Private Function L_FTA_HOVER() As Font
        If FTAfHover Is Nothing Then FTAfHover = New Font(BAR_Global.FTAfx, 8, FontStyle.Bold)
        Return FTAfHover
    End Function

    ''' <summary>
    ''' Hover style is colour FTAbs, the shared bold font and input focus; each MouseLeave handler
    ''' restores FTAbi and FTAf0. The same pair repeats for F4, F5, F7, F8 and F9.
    ''' </summary>
    Private Sub F3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F3.MouseEnter
        F3.ForeColor = BAR_Global.FTAbs
        F3.Font = L_FTA_HOVER()
        F3.Focus()
    End Sub

    Private Sub F3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F3.MouseLeave
        F3.ForeColor = BAR_Global.FTAbi
        F3.Font = BAR_Global.FTAf0
    End Sub

    Private Sub F4_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F4.MouseEnter
        F4.ForeColor = BAR_Global.FTAbs
        F4.Font = L_FTA_HOVER()
        F4.Focus()
    End Sub

    Private Sub F4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F4.MouseLeave
        F4.ForeColor = BAR_Global.FTAbi
        F4.Font = BAR_Global.FTAf0
    End Sub

    Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = BAR_Global.FTAbs
        F5.Font = L_FTA_HOVER()
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = BAR_Global.FTAbi
        F5.Font = BAR_Global.FTAf0
    End Sub

    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = BAR_Global.FTAbs
        F7.Font = L_FTA_HOVER()
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = BAR_Global.FTAbi
        F7.Font = BAR_Global.FTAf0
    End Sub

    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = BAR_Global.FTAbs
        F8.Font = L_FTA_HOVER()
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = BAR_Global.FTAbi
        F8.Font = BAR_Global.FTAf0
    End Sub

    Private Sub F9_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F9.MouseEnter
        F9.ForeColor = BAR_Global.FTAbs
        F9.Font = L_FTA_HOVER()
        F9.Focus()
    End Sub

    Private Sub F9_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F9.MouseLeave
        F9.ForeColor = BAR_Global.FTAbi
        F9.Font = BAR_Global.FTAf0
    End Sub



#End Region
    'Anima
    Private Sub L_ANI(ByVal _text As String)

        ' An empty caption returns before the title is touched.
        If _text.Length = 0 Then Exit Sub

        Dim Zeichen1 As String = ""
        Dim len As Integer = _text.Length

        Me.Text = ""

        Try
            ' DayOfWeek.ToString gives the English enum name in any culture, so these comparisons
            ' hold everywhere; Tuesday, Thursday and Saturday use ■, every other day █.
            If Date.Today.DayOfWeek.ToString = "Monday" Then
                Zeichen1 = "█"
            ElseIf Date.Today.DayOfWeek.ToString = "Tuesday" Then
                Zeichen1 = "■"
            ElseIf Date.Today.DayOfWeek.ToString = "Wednesday" Then
                Zeichen1 = "█"
            ElseIf Date.Today.DayOfWeek.ToString = "Thursday" Then
                Zeichen1 = "■"
            ElseIf Date.Today.DayOfWeek.ToString = "Friday" Then
                Zeichen1 = "█"
            ElseIf Date.Today.DayOfWeek.ToString = "Saturday" Then
                Zeichen1 = "■"
            Else
                Zeichen1 = "█"
            End If

        Catch ex As Exception
            ' Any failure falls back to █.
            Zeichen1 = "█"
        End Try

        ' The title must be empty here so that its length equals i at the start of each pass.
        Me.Text = ""

        ' Each pass shows Zeichen1 at position i and then replaces it with the real character: for
        ' "ABC" the title runs "█", "A", "A█", "AB", "AB█", "ABC".
        For i = 0 To len - 1
            Me.Text = Me.Text + Zeichen1
            Me.Refresh()
            ' Sleep(0) only yields the rest of the time slice, so the placeholder stays visible
            ' for roughly one repaint.
            Threading.Thread.Sleep(0)
            ' The title is i + 1 characters long here, so Substring(0, Length − 1) keeps the first
            ' i characters of _text and drops the placeholder.
            Me.Text = _text.Substring(0, Me.Text.Length - 1)
            Me.Text = Me.Text + _text.Substring(i, 1)
            Me.Refresh()
        Next

    End Sub

#End Region

#End Region

End Class
