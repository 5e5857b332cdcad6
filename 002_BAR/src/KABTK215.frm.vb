' Wires this form's menu items, toolbar buttons, checkboxes and grid to helper routines, and keeps
' several child windows (KABLT215, KABLM215, KABLG215, KABLL215, KABAL220) in X_ fields. Each
' child is created on first use as an owned form hidden from the taskbar, and is restored and
' reactivated on later clicks. The public L_KABL*215_LM methods take a number, load it with the
' matching L_HOLE_ routine and then always call L_AUF_MIT. The four checkboxes CB_TL, CB_GE, CB_MA
' and CB_LO behave as one exclusive group through their space-key handlers, each setting stamm_anz
' and showing only its own grid. Message boxes are built the same way each time: clear ASKText,
' fill the T0–T5, B0–B5 and BI slots with PutItemID, set DollarStatus to 0, then call ASK.
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Shows KABPS115 modally with this form disabled. Finally re-enables it even when ShowDialog
    ''' throws; that exception is swallowed, and Dispose is then skipped.
    ''' </summary>
    Private Sub tsm_KABPS115_Click(sender As Object, e As EventArgs) Handles tsm_KABPS115.Click
        Cursor.Current = Cursors.WaitCursor
        Dim dasPosView As KABPS115 = New KABPS115
        dasPosView.ShowInTaskbar = False
        Try
            Me.Enabled = False
            dasPosView.ShowDialog()
            dasPosView.Dispose()
        Catch ex As Exception

        Finally
            Me.Enabled = True
        End Try
    End Sub


    Public Sub L_POSUCH_ANZ()
        ' Displays the position stored in POSUCH_OZ through the same L_ANZ_OZ path that OZ_UEB and
        ' L_KABAL220_AKT use.
        L_ANZ_OZ(POSUCH_OZ)
    End Sub

    ''' <summary>
    ''' Opens the menu chain from the top level down; each ShowDropDown needs its parent already
    ''' open for the nested item to appear.
    ''' </summary>
    Private Sub tsm_POSUCH_PA_Click(sender As Object, e As EventArgs) Handles tsm_POSUCH_PA.Click
        tsm_PROGRAMME.ShowDropDown()
        tsm_KABPO113.ShowDropDown()
        tsm_POSUCH1.ShowDropDown()
    End Sub

    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Only a modal instance refuses to be minimized; a non-modal window minimizes normally.
        If Me.Modal = False Then Exit Sub

        If Me.WindowState = FormWindowState.Minimized Then
            ' ASKText is cleared first so PutItemID starts from an empty set. Unused text and
            ' button slots are set explicitly to empty strings, leaving only T0 and the single OK
            ' button.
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

            ' DollarStatus is set to 0 before every ASK call in this class.
            DollarStatus = 0
            ASK()

            ' Restoring after ASK returns undoes the minimize the user just attempted.
            Me.WindowState = FormWindowState.Normal
        End If

    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is True, check changes do nothing, so setting the item in code with
        ' the flag raised does not run L_SCHRIST.
        If StartMerker = True Then Exit Sub

        L_SCHRIST()

        ' Reopens the options menu so it stays visible after the item is toggled.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Friend Sub OZ_UEB(ue_OZ As String)
        ' LEPO keeps the last value passed in, and that stored value is what gets displayed.
        LEPO = ue_OZ

        L_ANZ_OZ(LEPO)
    End Sub


    Private Sub OZ_BEZ_Leave(sender As Object, e As EventArgs) Handles OZ_BEZ.Leave
        ' Runs L_UP_OZ every time focus leaves OZ_BEZ, whether or not the text changed.
        L_UP_OZ()
    End Sub


    Private Sub tsb_UM_MouseEnter(sender As Object, e As EventArgs) Handles tsb_UM.MouseEnter
        ' One Try wraps all four calls. An exception from an earlier window therefore skips the F2
        ' click on every later one.
        Try
            If X_KABLT215 IsNot Nothing Then X_KABLT215.F2.PerformClick()
            If X_KABLM215 IsNot Nothing Then X_KABLM215.F2.PerformClick()
            If X_KABLG215 IsNot Nothing Then X_KABLG215.F2.PerformClick()
            If X_KABLL215 IsNot Nothing Then X_KABLL215.F2.PerformClick()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsb_UM_Click(sender As Object, e As EventArgs) Handles tsb_UM.Click
        ' The 100 ms Sleep blocks the UI thread after the sound starts.
        SOUND("Button_Click_Off", 0)
        Threading.Thread.Sleep(100)

        ' Checked moves the splitter to 9999 and shows the four window buttons with their
        ' separators. Unchecked sets it to 1500, hides them and clicks F7 on each existing window.
        If tsb_UM.Checked = True Then
            SPLITTER_VER.SplitterDistance = 9999

            tsb_LT.Visible = True
            tsb_LM.Visible = True
            tsb_LG.Visible = True
            tsb_LL.Visible = True

            tss_LT.Visible = True
            tss_LM.Visible = True
            tss_LG.Visible = True
            tss_LL.Visible = True
        Else
            SPLITTER_VER.SplitterDistance = 1500

            tsb_LT.Visible = False
            tsb_LM.Visible = False
            tsb_LG.Visible = False
            tsb_LL.Visible = False

            tss_LT.Visible = False
            tss_LM.Visible = False
            tss_LG.Visible = False
            tss_LL.Visible = False

            If X_KABLM215 IsNot Nothing Then
                ' Unlike the MouseEnter handler, each window has its own Try here, so one failure
                ' does not stop the others.
                Try
                    X_KABLM215.F7.PerformClick()

                Catch ex As Exception

                End Try

            End If
            If X_KABLT215 IsNot Nothing Then
                Try
                    X_KABLT215.F7.PerformClick()

                Catch ex As Exception

                End Try
            End If

            If X_KABLG215 IsNot Nothing Then
                Try
                    X_KABLG215.F7.PerformClick()

                Catch ex As Exception

                End Try
            End If

            If X_KABLL215 IsNot Nothing Then
                Try
                    X_KABLL215.F7.PerformClick()

                Catch ex As Exception

                End Try
            End If

        End If
    End Sub

    Private Sub tsb_LM_Click(sender As Object, e As EventArgs) Handles tsb_LM.Click
        ' A kept instance is reused; setting it to Normal first brings it back if it was
        ' minimized.
        Cursor.Current = Cursors.WaitCursor
        Dim z As Integer = 0

Again:
        If X_KABLM215 Is Nothing Then
            X_KABLM215 = New KABLM215
            AddOwnedForm(X_KABLM215)
            X_KABLM215.ShowInTaskbar = False

        Else
            X_KABLM215.WindowState = FormWindowState.Normal
        End If
        ' If Show or Activate throws on the kept instance, the field is cleared and the code jumps
        ' back to build a new one. Trace: catches at z = 0…5 each retry, and the seventh failure
        ' (z = 6) exits, so there are at most seven attempts. Finally runs on each GoTo, so
        ' retries continue with the default cursor.
        Try
            X_KABLM215.Show()
            X_KABLM215.Activate()
        Catch ex As Exception
            If z > 5 Then Exit Sub
            z = z + 1
            X_KABLM215 = Nothing
            GoTo Again
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub tsb_LT_Click(sender As Object, e As EventArgs) Handles tsb_LT.Click
        ' Same create-or-restore pattern with up to seven attempts as tsb_LM_Click, for
        ' X_KABLT215.
        Cursor.Current = Cursors.WaitCursor
        Dim z As Integer = 0

Again:
        If X_KABLT215 Is Nothing Then
            X_KABLT215 = New KABLT215
            AddOwnedForm(X_KABLT215)
            X_KABLT215.ShowInTaskbar = False

        Else
            X_KABLT215.WindowState = FormWindowState.Normal
        End If
        Try
            X_KABLT215.Show()
            X_KABLT215.Activate()
        Catch ex As Exception
            If z > 5 Then Exit Sub
            z = z + 1
            X_KABLT215 = Nothing
            GoTo Again
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub tsb_LG_Click(sender As Object, e As EventArgs) Handles tsb_LG.Click
        ' Same create-or-restore pattern with up to seven attempts as tsb_LM_Click, for
        ' X_KABLG215.
        Cursor.Current = Cursors.WaitCursor
        Dim z As Integer = 0

Again:
        If X_KABLG215 Is Nothing Then
            X_KABLG215 = New KABLG215
            AddOwnedForm(X_KABLG215)
            X_KABLG215.ShowInTaskbar = False

        Else
            X_KABLG215.WindowState = FormWindowState.Normal
        End If
        Try
            X_KABLG215.Show()
            X_KABLG215.Activate()
        Catch ex As Exception
            If z > 5 Then Exit Sub
            z = z + 1
            X_KABLG215 = Nothing
            GoTo Again
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub tsb_LL_Click(sender As Object, e As EventArgs) Handles tsb_LL.Click
        ' Same create-or-restore pattern with up to seven attempts as tsb_LM_Click, for
        ' X_KABLL215.
        Cursor.Current = Cursors.WaitCursor
        Dim z As Integer = 0

Again:
        If X_KABLL215 Is Nothing Then
            X_KABLL215 = New KABLL215
            AddOwnedForm(X_KABLL215)
            X_KABLL215.ShowInTaskbar = False

        Else
            X_KABLL215.WindowState = FormWindowState.Normal
        End If
        Try
            X_KABLL215.Show()
            X_KABLL215.Activate()
        Catch ex As Exception
            If z > 5 Then Exit Sub
            z = z + 1
            X_KABLL215 = Nothing
            GoTo Again
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Public Sub L_KABLM215_LM(_mnr As String)

        ' The number is loaded first; L_AUF_MIT then runs on the loaded data.
        L_HOLE_MA(_mnr)

        L_AUF_MIT()

    End Sub

    Public Sub L_KABLT215_LM(_tnr As String)

        ' Same load-then-L_AUF_MIT order, here through L_HOLE_TL.
        L_HOLE_TL(_tnr)

        L_AUF_MIT()

    End Sub

    Public Sub L_KABLG215_LM(_tnr As String)

        ' This variant loads through L_HOLE_GE before L_AUF_MIT.
        L_HOLE_GE(_tnr)

        L_AUF_MIT()

    End Sub
    Public Sub L_KABLL215_LM(_lnr As String)

        ' Same order again, loading through L_HOLE_LO.
        L_HOLE_LO(_lnr)

        L_AUF_MIT()

    End Sub

    Private Sub tsm_ANZ_LT_Click(sender As Object, e As EventArgs) Handles tsm_ANZ_LT.Click

        ' The options menu is reopened whether the item ends up checked or not. The window is only
        ' opened and refreshed when it is checked.
        tsm_OPTIONEN.ShowDropDown()

        If tsm_ANZ_LT.Checked = True Then

            L_KABAL220()

            ' Any exception from KABAL220_ANZ, including one on an unusable X_KABAL220, is
            ' swallowed.
            Try
                X_KABAL220.KABAL220_ANZ()
            Catch ex As Exception

            End Try

        End If

    End Sub
    Private Sub L_KABAL220()
        ' Same create-or-restore pattern with up to seven attempts as tsb_LM_Click, for
        ' X_KABAL220.
        Cursor.Current = Cursors.WaitCursor
        Dim z As Integer = 0

Again:
        If X_KABAL220 Is Nothing Then
            X_KABAL220 = New KABAL220
            AddOwnedForm(X_KABAL220)
            X_KABAL220.ShowInTaskbar = False

        Else
            X_KABAL220.WindowState = FormWindowState.Normal
        End If
        Try
            X_KABAL220.Show()
            X_KABAL220.Activate()
        Catch ex As Exception
            If z > 5 Then Exit Sub
            z = z + 1
            X_KABAL220 = Nothing
            GoTo Again
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    Private Sub tscb_POLI_TextChanged(sender As Object, e As EventArgs) Handles tscb_POLI.TextChanged
        If StartMerker = True Then Exit Sub
        ' Matching is exact and case-sensitive. "gelb" or an empty text falls through to
        ' LightGray, and so does any unlisted name.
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
            tscb_POLI.BackColor = Color.LightGray
        End If

        ' The notice is shown on every text change once StartMerker is False, including the change
        ' to an unlisted name.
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
    Public Sub L_KABAL220_AKT()

        ' Redisplays whatever position OZAktuell currently holds.
        L_ANZ_OZ(OZAktuell)

    End Sub

    Private Sub CB_TL_Enter(sender As Object, e As EventArgs) Handles CB_TL.Enter
        ' Entering highlights the box with FARBE_AKT_H. The matching Leave handler clears the
        ' status text and restores ARGB (255, 240, 240, 240).
        Me.iBS_SetStatusText("Aktiviert: Kopieren aus Stammteilleistungen.")

        CB_TL.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_TL_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_TL.KeyDown
        ' Up (38) stays on CB_TL as the first box of the chain; Down (40) and Enter (13) move to
        ' CB_GE. Keys with empty cases do nothing, like unlisted keys.
        Select Case e.KeyValue
            Case 38
                CB_TL.Focus()
            Case 40
                CB_GE.Focus()

            Case 39 ''rechts
            Case 37 ''links
            Case 34 ''bild unten
            Case 36 ''pos1
            Case 35 ''ende
            Case 13 ''entertaste
                CB_GE.Focus()
            Case 127 ''entfernen
            ' At KeyDown the space press has not yet toggled the box, so Checked False means it is
            ' about to become checked. An already checked box is left alone here.
            Case 32 ''Leertaste
                If CB_TL.Checked = True Then

                Else
                    ' stamm_anz records the selected source as "T". The other three boxes are
                    ' unchecked and every other grid is hidden, including RLANZ, POANZ and REANZ.
                    stamm_anz = "T"

                    CB_MA.Checked = False
                    CB_LO.Checked = False
                    CB_GE.Checked = False

                    GEANZ.Hide()
                    LOANZ.Hide()
                    MAANZ.Hide()
                    RLANZ.Hide()
                    POANZ.Hide()
                    REANZ.Hide()

                    ' With tlzae at 0 no grid is shown at all.
                    If tlzae > 0 Then TLANZ.Show()

                End If

            Case 33 ''bild oben
        End Select
    End Sub

    Private Sub CB_TL_Leave(sender As Object, e As EventArgs) Handles CB_TL.Leave
        Me.iBS_SetStatusText("")

        CB_TL.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_GE_Enter(sender As Object, e As EventArgs) Handles CB_GE.Enter
        Me.iBS_SetStatusText("Aktiviert: Kopieren aus Stammgeräten.")

        CB_GE.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_GE_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_GE.KeyDown
        ' Middle of the chain: Up goes to CB_TL, while Down and Enter go to CB_MA.
        Select Case e.KeyValue
            Case 38
                CB_TL.Focus()
            Case 40
                CB_MA.Focus()

            Case 39 ''rechts
            Case 37 ''links
            Case 34 ''bild unten
            Case 36 ''pos1
            Case 35 ''ende
            Case 13 ''entertaste
                CB_MA.Focus()
            Case 127 ''entfernen
            Case 32 ''Leertaste
                If CB_GE.Checked = True Then

                Else
                    ' Same exclusive selection as CB_TL with letter "G". GEANZ appears only when
                    ' gezae > 0.
                    stamm_anz = "G"

                    CB_MA.Checked = False
                    CB_LO.Checked = False
                    CB_TL.Checked = False

                    TLANZ.Hide()
                    LOANZ.Hide()
                    MAANZ.Hide()
                    RLANZ.Hide()
                    POANZ.Hide()
                    REANZ.Hide()

                    If gezae > 0 Then GEANZ.Show()

                End If

            Case 33 ''bild oben
        End Select
    End Sub

    Private Sub CB_GE_Leave(sender As Object, e As EventArgs) Handles CB_GE.Leave
        Me.iBS_SetStatusText("")

        CB_GE.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_MA_Enter(sender As Object, e As EventArgs) Handles CB_MA.Enter
        Me.iBS_SetStatusText("Aktiviert: Kopieren aus Stammmaterial.")

        CB_MA.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_MA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_MA.KeyDown
        ' Up goes to CB_GE, while Down and Enter go to CB_LO.
        Select Case e.KeyValue
            Case 38
                CB_GE.Focus()
            Case 40
                CB_LO.Focus()

            Case 39 ''rechts
            Case 37 ''links
            Case 34 ''bild unten
            Case 36 ''pos1
            Case 35 ''ende
            Case 13 ''entertaste
                CB_LO.Focus()
            Case 127 ''entfernen
            Case 32 ''Leertaste
                If CB_MA.Checked = True Then

                Else
                    ' Exclusive selection with letter "M". MAANZ is shown only when mazae > 0.
                    stamm_anz = "M"

                    CB_GE.Checked = False
                    CB_LO.Checked = False
                    CB_TL.Checked = False

                    TLANZ.Hide()
                    LOANZ.Hide()
                    GEANZ.Hide()
                    RLANZ.Hide()
                    POANZ.Hide()
                    REANZ.Hide()

                    If mazae > 0 Then MAANZ.Show()

                End If

            Case 33 ''bild oben
        End Select
    End Sub

    Private Sub CB_MA_Leave(sender As Object, e As EventArgs) Handles CB_MA.Leave
        Me.iBS_SetStatusText("")

        CB_MA.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_LO_Enter(sender As Object, e As EventArgs) Handles CB_LO.Enter
        Me.iBS_SetStatusText("Aktiviert: Kopieren aus Stammlohn.")

        CB_LO.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_LO_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_LO.KeyDown
        ' CB_LO ends the chain, so Down and Enter keep focus on it.
        Select Case e.KeyValue
            Case 38
                CB_MA.Focus()
            Case 40
                CB_LO.Focus()

            Case 39 ''rechts
            Case 37 ''links
            Case 34 ''bild unten
            Case 36 ''pos1
            Case 35 ''ende
            Case 13 ''entertaste
                CB_LO.Focus()
            Case 127 ''entfernen
            Case 32 ''Leertaste
                If CB_LO.Checked = True Then

                Else
                    ' Exclusive selection with letter "L". LOANZ is shown only when lozae > 0.
                    stamm_anz = "L"

                    CB_GE.Checked = False
                    CB_MA.Checked = False
                    CB_TL.Checked = False

                    TLANZ.Hide()
                    MAANZ.Hide()
                    GEANZ.Hide()
                    RLANZ.Hide()
                    POANZ.Hide()
                    REANZ.Hide()

                    If lozae > 0 Then LOANZ.Show()

                End If

            Case 33 ''bild oben

        End Select
    End Sub

    Private Sub CB_LO_Leave(sender As Object, e As EventArgs) Handles CB_LO.Leave
        Me.iBS_SetStatusText("")

        CB_LO.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub tsm_MAZU_Click(sender As Object, e As EventArgs) Handles tsm_MAZU.Click

        ' The handler only keeps the options menu open.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Function L_MA_GRID(ByRef udr As UltraGridRow, ByRef _snr As String) As Boolean

        ' UmsAli takes the first positive value checking mast5 down to mast1. Example: mast5 = 0,
        ' mast4 = 0, mast3 = 6 gives 6. If all are 0, UmsAli stays 0.
        Dim UmsAli As Integer = 0

        If mast5 > 0 Then
            UmsAli = mast5
        ElseIf mast4 > 0 Then
            UmsAli = mast4
        ElseIf mast3 > 0 Then
            UmsAli = mast3
        ElseIf mast2 > 0 Then
            UmsAli = mast2
        ElseIf mast1 > 0 Then
            UmsAli = mast1
        End If

        ' A number of exactly UmsAli characters is searched only among the top-level rows of
        ' MAANZ. The first match is activated and expanded, and the function returns False in this
        ' branch.
        If _snr.Length = UmsAli Then

            For Each udr2 As UltraGridRow In MAANZ.Rows
                If udr2.Cells("OZ").Value = _snr Then

                    udr2.Activated = True
                    MAANZ.ActiveRow.Expanded = True

                    Exit For
                End If
            Next udr2
        Else

            ' Otherwise the search descends depth-first through every child band of udr. A direct
            ' match activates and selects the row and returns True. A match found deeper by the
            ' recursive call also returns True, and each level on the way back expands the active
            ' row.
            If udr.HasChild = True Then
                For Each ubd As UltraGridChildBand In udr.ChildBands

                    For Each udr2 As UltraGridRow In ubd.Rows
                        If iBSStr(udr2.Cells("OZ").Value) = _snr Then

                            udr2.Activated = True
                            udr2.Selected = True
                            MAANZ.ActiveRow.Expanded = True

                            L_MA_GRID = True
                            ' Jumping to trugge skips the False assignment below, so the True
                            ' result survives.
                            GoTo trugge
                        Else
                            If L_MA_GRID(udr2, _snr) = True Then
                                MAANZ.ActiveRow.Expanded = True
                                L_MA_GRID = True
                                GoTo trugge
                            End If
                        End If
                    Next udr2
                Next ubd

            Else
                ' A childless row that matches is activated and selected, but the function still
                ' returns False for it.
                If iBSStr(udr.Cells("OZ").Value) = _snr Then
                    udr.Activated = True
                    udr.Selected = True
                    MAANZ.ActiveRow.Expanded = True

                End If
            End If

            L_MA_GRID = False
        End If
trugge:
    End Function

    Private Sub tsm_KAL255_1OZ_Click(sender As Object, e As EventArgs) Handles tsm_KAL255_1OZ.Click
        ' Opens the print menu and then its KAL255 submenu so the clicked item's branch stays
        ' visible.
        tsm_DRUCKEN.ShowDropDown()
        tsm_KAL255.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Cache for the bold hover font that the F1, F2 and F3 enter handlers share.
    ''' </summary>
    Private FTAfxFett As Font

    Private Function L_FTAfxFett() As Font
        If FTAfxFett Is Nothing Then FTAfxFett = New Font(FTAfx, 8, FontStyle.Bold)
        Return FTAfxFett
    End Function

    Private Sub F1_MouseEnter(sender As Object, e As EventArgs) Handles F1.MouseEnter
        ' Hovering switches to FTAbs and moves focus to F1; Leave switches back to FTAbi.
        F1.ForeColor = FTAbs
        ' One bold 8-point font is built on first hover and reused. Leave restores FTAf0.
        F1.Font = L_FTAfxFett()

        F1.Focus()
    End Sub

    Private Sub F1_MouseLeave(sender As Object, e As EventArgs) Handles F1.MouseLeave
        F1.ForeColor = FTAbi
        F1.Font = FTAf0
    End Sub

    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter
        ' Same hover highlight and focus move as F1, reusing the same cached font.
        F2.ForeColor = FTAbs
        F2.Font = L_FTAfxFett()

        F2.Focus()
    End Sub

    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub

    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter
        ' Same highlight and focus move for F3.
        F3.ForeColor = FTAbs
        F3.Font = L_FTAfxFett()

        F3.Focus()
    End Sub

End Class
