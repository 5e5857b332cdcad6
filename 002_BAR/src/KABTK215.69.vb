' Event handlers for the KABTK215 form: they switch the text font size, copy the TL of the 'Wie
' vor...' position into the current position, open the KABEX215 form, keep one AUF_MIT menu option
' checked, report splitter distances, jump to the first position matching a KABPOS query and set
' the tree sort mode. Most work is handed to form-level routines and shared fields such as LEPO,
' WieVorPos, PROJEKT_NR, AufSetzenMit and DollarStatus, so the handlers mainly set those fields
' before calling them. Every user message here is built the same way: ASKText is cleared, filled
' key by key with PutItemID, DollarStatus is zeroed and ASK is called. After the TL of a position
' change, its totals are recomputed with KAS210_TL_NR, saved with L_SPEICHERN_OZ and redrawn with
' L_ANZ_OZ.
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The button caption is the only state for the font of LANG and NOTIZ, and it names the size
    ''' the next click applies. For example, the caption "Font 10" sets both boxes to 10 pt and
    ''' changes the caption to "Font 12". The next click applies 12 pt and shows "Font 8". Any
    ''' caption other than the two tested ones falls into the 8 pt branch.
    ''' </summary>
    Private Sub B_FONT_Click(sender As System.Object, e As System.EventArgs) Handles B_FONT.Click
        ' While RTF_AKTIV is set, the fonts and the caption are left untouched.
        If RTF_AKTIV Then Exit Sub
        If B_FONT.Text = "Font 10" Then
            LANG.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Regular)
            NOTIZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 10!, System.Drawing.FontStyle.Regular)
            B_FONT.Text = "Font 12"
        ElseIf B_FONT.Text = "Font 12" Then
            LANG.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Regular)
            NOTIZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Regular)
            B_FONT.Text = "Font 8"
        Else
            LANG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular)
            NOTIZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular)
            B_FONT.Text = "Font 10"
        End If
    End Sub

    ''' <summary>
    ''' L_SPEICHERN_PRUEF runs before focus moves to OZANZ.
    ''' </summary>
    Private Sub tsm_OZANZ_Click(sender As System.Object, e As System.EventArgs) Handles tsm_OZANZ.Click
        L_SPEICHERN_PRUEF()
        OZANZ.Focus()
    End Sub

    ''' <summary>
    ''' Runs L_AUF_MIT directly, without the position check that F4_Click makes first.
    ''' </summary>
    Private Sub tsm_TL_Click(sender As System.Object, e As System.EventArgs) Handles tsm_TL.Click
        L_AUF_MIT()
    End Sub

    ''' <summary>
    ''' Copies the TL of the position held in WieVorPos into the current position LEPO of the same
    ''' project. It refuses when no source is set or when source and target are equal. On success
    ''' the totals of LEPO are recomputed, saved and shown again, in the same sequence as
    ''' L_KABEX215_ANZ.
    ''' </summary>
    Private Sub F1_Click(sender As System.Object, e As System.EventArgs) Handles F1.Click
        ASKText = ""
        '************************************************************************************************************************
        If WieVorPos = "" Then
            ' ASKText is reset before each PutItemID series so that keys from an earlier message
            ' do not carry over. All T0–T5 and B0–B5 keys are written, even the empty ones.
            ASKText = ""
            PutItemID(ASKText, "T0", "Es ist keine 'Wie vor...' Position vorhanden!")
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
            ' Throughout this form, DollarStatus is set to 0 right before each ASK call.
            DollarStatus = 0
            ASK()
            '************************************************************************************************************************
        ElseIf WieVorPos = LEPO Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die 'Wie vor...' Position kann nicht in sich selbst kopiert werden,")
            PutItemID(ASKText, "T1", "oder in der Zielposition sind bereits Teilleistungen vorhanden!")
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
            '************************************************************************************************************************
        Else
            ' Source and target use the same PROJEKT_NR; only the position keys differ, with
            ' WieVorPos as source and LEPO as target.
            Dim p_proj_nr_von, p_oz_von, p_proj_nr_nach, p_oz_nach As String
            p_proj_nr_von = PROJEKT_NR
            p_proj_nr_nach = PROJEKT_NR
            p_oz_von = WieVorPos
            p_oz_nach = LEPO
            ' kopieren_aktiv is raised before the copy and is set back to False in the success
            ' branch below.
            kopieren_aktiv = True
            ' After the call, a DollarStatus of -1 leads to the "no TL in the source position"
            ' message; any other value takes the recompute path.
            KAS210_KOPIERE_TL(p_proj_nr_von, p_oz_von, p_proj_nr_nach, p_oz_nach, "", True, False)
            If DollarStatus = -1 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine TL in der Quellposition vorhanden!")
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
            Else
                kopieren_aktiv = False
                DollarStatus = 0
                '************************************************************************************************************************
                OZAktuell = LEPO
                OZ_GES_H = 0
                OZ_EIN_B = 0
                KAS210_TL_NR(OZAktuell, g_oz_std, g_oz_kos, g_oz_ep_)
                OZ_EIN_B = g_oz_ep_
                OZ_EIN_H = g_oz_std
                ' L_SPEICHERN_OZ runs before L_ANZ_OZ(LEPO), so the values are stored before the
                ' position is shown again.
                L_SPEICHERN_OZ()
                L_ANZ_OZ(LEPO)
            End If
        End If
        '************************************************************************************************************************
    End Sub

    ''' <summary>
    ''' Hands off to F2, so the menu item and the button open KABEX215 through the same path.
    ''' </summary>
    Private Sub tsm_EX215_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EX215.Click
        F2.PerformClick()
    End Sub

    ''' <summary>
    ''' Shows the owned KABEX215 form. It creates the form on first use, or resets an existing one
    ''' to the normal window state. If Show or Activate throws, the reference is dropped and a new
    ''' instance is built. ZK counts retries from 0, and the test ZK &gt; 5 first holds after six
    ''' retries, so at most seven attempts are made before the handler ends without a message.
    ''' </summary>
    Private Sub F2_Click(sender As System.Object, e As System.EventArgs) Handles F2.Click
        ' The wait cursor is reset in Finally, which runs on every attempt, including those left
        ' by GoTo from Catch.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim ZK As Integer = 0
ZK_KABEX215:
        If X_KABEX215 Is Nothing Then
            X_KABEX215 = New KABEX215
            ' AddOwnedForm makes KABEX215 owned by this form, and ShowInTaskbar = False keeps it
            ' off the taskbar.
            AddOwnedForm(X_KABEX215)
            X_KABEX215.ShowInTaskbar = False
        Else
            X_KABEX215.WindowState = System.Windows.Forms.FormWindowState.Normal
        End If
        Try
            X_KABEX215.Show()
            X_KABEX215.Activate()
        Catch ex As Exception
            If ZK > 5 Then
                GoTo ZK_KABEX215_Fertig
            End If
            ZK = ZK + 1
            ' Clearing the reference sends the retry through the Nothing branch, so a new KABEX215
            ' is created.
            X_KABEX215 = Nothing
            GoTo ZK_KABEX215
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
ZK_KABEX215_Fertig:
    End Sub

    ''' <summary>
    ''' Public recompute of the totals of LEPO, with the same steps as the success branch of
    ''' F1_Click: zero OZ_GES_H and OZ_EIN_B, fetch values with KAS210_TL_NR, copy them into
    ''' OZ_EIN_B and OZ_EIN_H, save, then show again.
    ''' </summary>
    Public Sub L_KABEX215_ANZ()
        OZAktuell = LEPO
        OZ_GES_H = 0
        OZ_EIN_B = 0
        KAS210_TL_NR(OZAktuell, g_oz_std, g_oz_kos, g_oz_ep_)
        OZ_EIN_B = g_oz_ep_
        OZ_EIN_H = g_oz_std
        L_SPEICHERN_OZ()
        L_ANZ_OZ(LEPO)
    End Sub

    ''' <summary>
    ''' AufSetzenMit is set to "PO" here and to "TL" in F4_Click; this handler then focuses OZANZ.
    ''' </summary>
    Private Sub F3_Click(sender As System.Object, e As System.EventArgs) Handles F3.Click
        AufSetzenMit = "PO"
        OZANZ.Focus()
    End Sub

    ''' <summary>
    ''' AufSetzenMit becomes "TL" before any check, so it keeps that value even when the handler
    ''' leaves early.
    ''' </summary>
    Private Sub F4_Click(sender As System.Object, e As System.EventArgs) Handles F4.Click
        AufSetzenMit = "TL"
        ' A disabled TLEIN grid produces the "select a position" message, and the handler stops
        ' there.
        If TLEIN.Enabled = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Wählen Sie eine Position aus!")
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
        ' With ErfassungsArt "E", L_AUF_MIT runs instead of the grid being focused; tsm_TL calls
        ' the same routine.
        If ErfassungsArt = "E" Then
            L_AUF_MIT()
            Exit Sub
        End If
        ' Focus lands on the SNR cell of the first grid row, so Rows(0) needs TLEIN to hold at
        ' least one row at this point.
        TLEIN.Focus()
        Dim objCell As Infragistics.Win.UltraWinGrid.UltraGridCell
        objCell = TLEIN.Rows(0).Cells("SNR")
        TLEIN.ActiveCell = objCell
    End Sub

    ''' <summary>
    ''' The twelve AUF_MIT items (ART, SNR, BEZ and KA1 to KA9) act as a radio group, and each of
    ''' the twelve handlers repeats this pattern. If the clicked item is found unchecked, it is
    ''' checked and the handler stops. If it is found checked, it stays checked, every other item is
    ''' cleared, and tsm_AUF and tsm_AUFMIT are reopened. Either way, the clicked item ends up
    ''' checked.
    ''' </summary>
    Private Sub tsm_AUF_MIT_ART_Click(sender As System.Object, e As System.EventArgs) Handles tsm_AUF_MIT_ART.Click
        If tsm_AUF_MIT_ART.Checked = True Then
        Else
            tsm_AUF_MIT_ART.Checked = True
            ' The GoTo skips the clearing, so in this branch the other items keep their check
            ' state.
            GoTo tsm_AUF_MIT_Click_Ende
        End If
        tsm_AUF_MIT_SNR.Checked = False
        tsm_AUF_MIT_BEZ.Checked = False
        tsm_AUF_MIT_KA1.Checked = False
        tsm_AUF_MIT_KA2.Checked = False
        tsm_AUF_MIT_KA3.Checked = False
        tsm_AUF_MIT_KA4.Checked = False
        tsm_AUF_MIT_KA5.Checked = False
        tsm_AUF_MIT_KA6.Checked = False
        tsm_AUF_MIT_KA7.Checked = False
        tsm_AUF_MIT_KA8.Checked = False
        tsm_AUF_MIT_KA9.Checked = False
        ' Reopening the parent menu and the submenu keeps the dropdown on screen after the click.
        tsm_AUF.ShowDropDown()
        tsm_AUFMIT.ShowDropDown()
tsm_AUF_MIT_Click_Ende:
    End Sub

    ''' <summary>
    ''' Same radio-group pattern as tsm_AUF_MIT_ART_Click, with SNR as the item kept checked.
    ''' </summary>
    Private Sub tsm_AUF_MIT_SNR_Click(sender As System.Object, e As System.EventArgs) Handles tsm_AUF_MIT_SNR.Click
        If tsm_AUF_MIT_SNR.Checked = True Then
        Else
            tsm_AUF_MIT_SNR.Checked = True
            GoTo tsm_AUF_MIT_Click_Ende
        End If
        tsm_AUF_MIT_ART.Checked = False
        tsm_AUF_MIT_BEZ.Checked = False
        tsm_AUF_MIT_KA1.Checked = False
        tsm_AUF_MIT_KA2.Checked = False
        tsm_AUF_MIT_KA3.Checked = False
        tsm_AUF_MIT_KA4.Checked = False
        tsm_AUF_MIT_KA5.Checked = False
        tsm_AUF_MIT_KA6.Checked = False
        tsm_AUF_MIT_KA7.Checked = False
        tsm_AUF_MIT_KA8.Checked = False
        tsm_AUF_MIT_KA9.Checked = False
        tsm_AUF.ShowDropDown()
        tsm_AUFMIT.ShowDropDown()
tsm_AUF_MIT_Click_Ende:
    End Sub

    ''' <summary>
    ''' Same pattern, with BEZ as the item kept checked.
    ''' </summary>
    Private Sub tsm_AUF_MIT_BEZ_Click(sender As System.Object, e As System.EventArgs) Handles tsm_AUF_MIT_BEZ.Click
        If tsm_AUF_MIT_BEZ.Checked = True Then
        Else
            tsm_AUF_MIT_BEZ.Checked = True
            GoTo tsm_AUF_MIT_Click_Ende
        End If
        tsm_AUF_MIT_ART.Checked = False
        tsm_AUF_MIT_SNR.Checked = False
        tsm_AUF_MIT_KA1.Checked = False
        tsm_AUF_MIT_KA2.Checked = False
        tsm_AUF_MIT_KA3.Checked = False
        tsm_AUF_MIT_KA4.Checked = False
        tsm_AUF_MIT_KA5.Checked = False
        tsm_AUF_MIT_KA6.Checked = False
        tsm_AUF_MIT_KA7.Checked = False
        tsm_AUF_MIT_KA8.Checked = False
        tsm_AUF_MIT_KA9.Checked = False
        tsm_AUF.ShowDropDown()
        tsm_AUFMIT.ShowDropDown()
tsm_AUF_MIT_Click_Ende:
    End Sub

    ''' <summary>
    ''' Same pattern, with KA1 as the item kept checked; here KA9 is cleared after the dropdowns are
    ''' reopened.
    ''' </summary>
    Private Sub tsm_AUF_MIT_KA1_Click(sender As System.Object, e As System.EventArgs) Handles tsm_AUF_MIT_KA1.Click
        If tsm_AUF_MIT_KA1.Checked = True Then
        Else
            tsm_AUF_MIT_KA1.Checked = True
            GoTo tsm_AUF_MIT_Click_Ende
        End If
        tsm_AUF_MIT_ART.Checked = False
        tsm_AUF_MIT_SNR.Checked = False
        tsm_AUF_MIT_BEZ.Checked = False
        tsm_AUF_MIT_KA2.Checked = False
        tsm_AUF_MIT_KA3.Checked = False
        tsm_AUF_MIT_KA4.Checked = False
        tsm_AUF_MIT_KA5.Checked = False
        tsm_AUF_MIT_KA6.Checked = False
        tsm_AUF_MIT_KA7.Checked = False
        tsm_AUF_MIT_KA8.Checked = False
        tsm_AUF.ShowDropDown()
        tsm_AUFMIT.ShowDropDown()
        tsm_AUF_MIT_KA9.Checked = False
tsm_AUF_MIT_Click_Ende:
    End Sub

    ''' <summary>
    ''' Same pattern, with KA2 as the item kept checked.
    ''' </summary>
    Private Sub tsm_AUF_MIT_KA2_Click(sender As System.Object, e As System.EventArgs) Handles tsm_AUF_MIT_KA2.Click
        If tsm_AUF_MIT_KA2.Checked = True Then
        Else
            tsm_AUF_MIT_KA2.Checked = True
            GoTo tsm_AUF_MIT_Click_Ende
        End If
        tsm_AUF_MIT_ART.Checked = False
        tsm_AUF_MIT_SNR.Checked = False
        tsm_AUF_MIT_BEZ.Checked = False
        tsm_AUF_MIT_KA1.Checked = False
        tsm_AUF_MIT_KA3.Checked = False
        tsm_AUF_MIT_KA4.Checked = False
        tsm_AUF_MIT_KA5.Checked = False
        tsm_AUF_MIT_KA6.Checked = False
        tsm_AUF_MIT_KA7.Checked = False
        tsm_AUF_MIT_KA8.Checked = False
        tsm_AUF_MIT_KA9.Checked = False
        tsm_AUF.ShowDropDown()
        tsm_AUFMIT.ShowDropDown()
tsm_AUF_MIT_Click_Ende:
    End Sub

    ''' <summary>
    ''' Same pattern, with KA3 as the item kept checked.
    ''' </summary>
    Private Sub tsm_AUF_MIT_KA3_Click(sender As System.Object, e As System.EventArgs) Handles tsm_AUF_MIT_KA3.Click
        If tsm_AUF_MIT_KA3.Checked = True Then
        Else
            tsm_AUF_MIT_KA3.Checked = True
            GoTo tsm_AUF_MIT_Click_Ende
        End If
        tsm_AUF_MIT_ART.Checked = False
        tsm_AUF_MIT_SNR.Checked = False
        tsm_AUF_MIT_BEZ.Checked = False
        tsm_AUF_MIT_KA1.Checked = False
        tsm_AUF_MIT_KA2.Checked = False
        tsm_AUF_MIT_KA4.Checked = False
        tsm_AUF_MIT_KA5.Checked = False
        tsm_AUF_MIT_KA6.Checked = False
        tsm_AUF_MIT_KA7.Checked = False
        tsm_AUF_MIT_KA8.Checked = False
        tsm_AUF_MIT_KA9.Checked = False
        tsm_AUF.ShowDropDown()
        tsm_AUFMIT.ShowDropDown()
tsm_AUF_MIT_Click_Ende:
    End Sub

    ''' <summary>
    ''' Same pattern, with KA4 as the item kept checked.
    ''' </summary>
    Private Sub tsm_AUF_MIT_KA4_Click(sender As System.Object, e As System.EventArgs) Handles tsm_AUF_MIT_KA4.Click
        If tsm_AUF_MIT_KA4.Checked = True Then
        Else
            tsm_AUF_MIT_KA4.Checked = True
            GoTo tsm_AUF_MIT_Click_Ende
        End If
        tsm_AUF_MIT_ART.Checked = False
        tsm_AUF_MIT_SNR.Checked = False
        tsm_AUF_MIT_BEZ.Checked = False
        tsm_AUF_MIT_KA1.Checked = False
        tsm_AUF_MIT_KA2.Checked = False
        tsm_AUF_MIT_KA3.Checked = False
        tsm_AUF_MIT_KA5.Checked = False
        tsm_AUF_MIT_KA6.Checked = False
        tsm_AUF_MIT_KA7.Checked = False
        tsm_AUF_MIT_KA8.Checked = False
        tsm_AUF_MIT_KA9.Checked = False
        tsm_AUF.ShowDropDown()
        tsm_AUFMIT.ShowDropDown()
tsm_AUF_MIT_Click_Ende:
    End Sub

    ''' <summary>
    ''' Same pattern, with KA5 as the item kept checked.
    ''' </summary>
    Private Sub tsm_AUF_MIT_KA5_Click(sender As System.Object, e As System.EventArgs) Handles tsm_AUF_MIT_KA5.Click
        If tsm_AUF_MIT_KA5.Checked = True Then
        Else
            tsm_AUF_MIT_KA5.Checked = True
            GoTo tsm_AUF_MIT_Click_Ende
        End If
        tsm_AUF_MIT_ART.Checked = False
        tsm_AUF_MIT_SNR.Checked = False
        tsm_AUF_MIT_BEZ.Checked = False
        tsm_AUF_MIT_KA1.Checked = False
        tsm_AUF_MIT_KA2.Checked = False
        tsm_AUF_MIT_KA3.Checked = False
        tsm_AUF_MIT_KA4.Checked = False
        tsm_AUF_MIT_KA6.Checked = False
        tsm_AUF_MIT_KA7.Checked = False
        tsm_AUF_MIT_KA8.Checked = False
        tsm_AUF_MIT_KA9.Checked = False
        tsm_AUF.ShowDropDown()
        tsm_AUFMIT.ShowDropDown()
tsm_AUF_MIT_Click_Ende:
    End Sub

    ''' <summary>
    ''' Same pattern, with KA6 as the item kept checked.
    ''' </summary>
    Private Sub tsm_AUF_MIT_KA6_Click(sender As System.Object, e As System.EventArgs) Handles tsm_AUF_MIT_KA6.Click
        If tsm_AUF_MIT_KA6.Checked = True Then
        Else
            tsm_AUF_MIT_KA6.Checked = True
            GoTo tsm_AUF_MIT_Click_Ende
        End If
        tsm_AUF_MIT_ART.Checked = False
        tsm_AUF_MIT_SNR.Checked = False
        tsm_AUF_MIT_BEZ.Checked = False
        tsm_AUF_MIT_KA1.Checked = False
        tsm_AUF_MIT_KA2.Checked = False
        tsm_AUF_MIT_KA3.Checked = False
        tsm_AUF_MIT_KA4.Checked = False
        tsm_AUF_MIT_KA5.Checked = False
        tsm_AUF_MIT_KA7.Checked = False
        tsm_AUF_MIT_KA8.Checked = False
        tsm_AUF_MIT_KA9.Checked = False
        tsm_AUF.ShowDropDown()
        tsm_AUFMIT.ShowDropDown()
tsm_AUF_MIT_Click_Ende:
    End Sub

    ''' <summary>
    ''' Same pattern, with KA7 as the item kept checked.
    ''' </summary>
    Private Sub tsm_AUF_MIT_KA7_Click(sender As System.Object, e As System.EventArgs) Handles tsm_AUF_MIT_KA7.Click
        If tsm_AUF_MIT_KA7.Checked = True Then
        Else
            tsm_AUF_MIT_KA7.Checked = True
            GoTo tsm_AUF_MIT_Click_Ende
        End If
        tsm_AUF_MIT_ART.Checked = False
        tsm_AUF_MIT_SNR.Checked = False
        tsm_AUF_MIT_BEZ.Checked = False
        tsm_AUF_MIT_KA1.Checked = False
        tsm_AUF_MIT_KA2.Checked = False
        tsm_AUF_MIT_KA3.Checked = False
        tsm_AUF_MIT_KA4.Checked = False
        tsm_AUF_MIT_KA5.Checked = False
        tsm_AUF_MIT_KA6.Checked = False
        tsm_AUF_MIT_KA8.Checked = False
        tsm_AUF_MIT_KA9.Checked = False
        tsm_AUF.ShowDropDown()
        tsm_AUFMIT.ShowDropDown()
tsm_AUF_MIT_Click_Ende:
    End Sub

    ''' <summary>
    ''' Same pattern, with KA8 as the item kept checked.
    ''' </summary>
    Private Sub tsm_AUF_MIT_KA8_Click(sender As System.Object, e As System.EventArgs) Handles tsm_AUF_MIT_KA8.Click
        If tsm_AUF_MIT_KA8.Checked = True Then
        Else
            tsm_AUF_MIT_KA8.Checked = True
            GoTo tsm_AUF_MIT_Click_Ende
        End If
        tsm_AUF_MIT_ART.Checked = False
        tsm_AUF_MIT_SNR.Checked = False
        tsm_AUF_MIT_BEZ.Checked = False
        tsm_AUF_MIT_KA1.Checked = False
        tsm_AUF_MIT_KA2.Checked = False
        tsm_AUF_MIT_KA3.Checked = False
        tsm_AUF_MIT_KA4.Checked = False
        tsm_AUF_MIT_KA5.Checked = False
        tsm_AUF_MIT_KA6.Checked = False
        tsm_AUF_MIT_KA7.Checked = False
        tsm_AUF_MIT_KA9.Checked = False
        tsm_AUF.ShowDropDown()
        tsm_AUFMIT.ShowDropDown()
tsm_AUF_MIT_Click_Ende:
    End Sub

    ''' <summary>
    ''' Same pattern, with KA9 as the item kept checked.
    ''' </summary>
    Private Sub tsm_AUF_MIT_KA9_Click(sender As System.Object, e As System.EventArgs) Handles tsm_AUF_MIT_KA9.Click
        If tsm_AUF_MIT_KA9.Checked = True Then
        Else
            tsm_AUF_MIT_KA9.Checked = True
            GoTo tsm_AUF_MIT_Click_Ende
        End If
        tsm_AUF_MIT_ART.Checked = False
        tsm_AUF_MIT_SNR.Checked = False
        tsm_AUF_MIT_BEZ.Checked = False
        tsm_AUF_MIT_KA1.Checked = False
        tsm_AUF_MIT_KA2.Checked = False
        tsm_AUF_MIT_KA3.Checked = False
        tsm_AUF_MIT_KA4.Checked = False
        tsm_AUF_MIT_KA5.Checked = False
        tsm_AUF_MIT_KA6.Checked = False
        tsm_AUF_MIT_KA7.Checked = False
        tsm_AUF_MIT_KA8.Checked = False
        tsm_AUF.ShowDropDown()
        tsm_AUFMIT.ShowDropDown()
tsm_AUF_MIT_Click_Ende:
    End Sub

    ''' <summary>
    ''' While StartMerker is set, splitter moves are ignored, so no status text and no repaint
    ''' happen. Otherwise the status bar shows the current SplitterDistance next to the reference
    ''' value written in the text, and the form repaints. The three handlers below do the same for
    ''' their own splitters.
    ''' </summary>
    Private Sub SPLITTER_VER_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles SPLITTER_VER.SplitterMoved
        If StartMerker Then
            Exit Sub
        End If
        iBS_SetStatusText("Splitterdistance [Standardwert = 912 bei 1280 x 1024!] = " & SPLITTER_VER.SplitterDistance)
        Refresh()
    End Sub

    Private Sub SPLITTER_HLI_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles SPLITTER_HLI.SplitterMoved
        If StartMerker Then
            Exit Sub
        End If
        iBS_SetStatusText("Splitterdistance Horizontal Links Gesamt [Standardwert = 420 bei 1280 x 1024!] = " & SPLITTER_HLI.SplitterDistance)
        Refresh()
    End Sub

    Private Sub SPLITTER_VLI_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles SPLITTER_VLI.SplitterMoved
        If StartMerker Then
            Exit Sub
        End If
        iBS_SetStatusText("Splitterdistance Vertikal Links [Standardwert = 475 bei 1280 x 1024!] = " & SPLITTER_VLI.SplitterDistance)
        Refresh()
    End Sub

    Private Sub SPLITTER_HRE_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles SPLITTER_HRE.SplitterMoved
        If StartMerker Then
            Exit Sub
        End If
        iBS_SetStatusText("Splitterdistance Horizontal Rechts [Standardwert = 480 bei 1280 x 1024!] = " & SPLITTER_HRE.SplitterDistance)
        Refresh()
    End Sub

    ''' <summary>
    ''' Searches KABPOS for the first position of this firm and project, in OZ order, that passes
    ''' the filter and whose OZ split gives an index other than "HT", then shows it with L_ANZ_OZ.
    ''' When no position qualifies, a message is shown. OZANZ is shown as well only when the query
    ''' itself returns no rows.
    ''' </summary>
    Private Sub tsm_1O_Click(sender As System.Object, e As System.EventArgs) Handles tsm_1O.Click
        Dim DA_KABPOS As New Odbc.OdbcCommand
        '*************************************************************************************************************************************************
        DA_KABPOS.Parameters.Clear()                        'Parameterliste löschen
        DA_KABPOS.Connection = cnnPGMKAIBS
        ' ODBC binds the ? placeholders by position, so the parameters must be added in the order
        ' FIRMA, PROJEKT, OZ, KZ_STUFE, EP_KAL.
        DA_KABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_KAL = ? ORDER BY OZ"
        DA_KABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        DA_KABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
        ' OZ is compared with > as a character value, so only rows whose OZ sorts after this fixed
        ' key are returned.
        DA_KABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
        MacheCmdParameterBool(DA_KABPOS, "KZ_STUFE", False)
        ' The rows searched for have KZ_STUFE false and EP_KAL equal to 0.
        DA_KABPOS.Parameters.Add("EP_KAL", Odbc.OdbcType.Decimal).Value = 0
        DA_KABPOS.CommandType = CommandType.Text
        '*************************************************************************************************************************************************
        daKABPOS.SelectCommand = DA_KABPOS
        ' dtKABPOS is replaced with a new table on each run, so any earlier contents of this
        ' shared field are dropped.
        dtKABPOS = New DataTable
        daKABPOS.Fill(dtKABPOS)
        If dtKABPOS.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine 'nicht kalkulierten' Positionen gefunden")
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
            OZANZ.Show()
            Exit Sub
        End If
        For i As Integer = 0 To dtKABPOS.Rows.Count - 1
            ' KAS113_LSHIFT splits the OZ of the row into the G_ fields; only G_IND is checked
            ' afterwards.
            KAS113_LSHIFT(iBSStr(dtKABPOS.Rows.Item(i).Item("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            ' Rows with index "HT" are skipped; the first other row is shown, and the handler
            ' returns.
            If G_IND = "HT" Then
                Continue For
            End If
            L_ANZ_OZ(dtKABPOS.Rows.Item(i).Item("OZ"))
            Exit Sub
        Next
        ' Reached only when every returned row had the index "HT".
        ASKText = ""
        PutItemID(ASKText, "T0", "Keine 'nicht kalkulierten' Positionen gefunden")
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
    End Sub

    ''' <summary>
    ''' P_SORT sets the mode read by L_OZ_TREE ("OHNE", "FEST" or "NEGATIV" in these three
    ''' handlers), and P_TREE is cleared before the tree is rebuilt.
    ''' </summary>
    Private Sub tsnOhne_Click(sender As System.Object, e As System.EventArgs) Handles tsnOhne.Click
        P_SORT = "OHNE"
        P_TREE = False
        L_OZ_TREE()
    End Sub

    Private Sub tsmFestpreis_Click(sender As System.Object, e As System.EventArgs) Handles tsmFestpreis.Click
        P_SORT = "FEST"
        P_TREE = False
        L_OZ_TREE()
    End Sub

    Private Sub tsmNegativ_Click(sender As System.Object, e As System.EventArgs) Handles tsmNegativ.Click
        P_SORT = "NEGATIV"
        P_TREE = False
        L_OZ_TREE()
    End Sub

    ''' <summary>
    ''' The toolbar button reuses the tsm_POSUCH menu handler through PerformClick.
    ''' </summary>
    Private Sub tsb_POSUCH_Click(sender As System.Object, e As System.EventArgs) Handles tsb_POSUCH.Click
        tsm_POSUCH.PerformClick()
    End Sub
End Class
