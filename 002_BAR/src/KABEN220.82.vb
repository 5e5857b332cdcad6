' Handles cell activation in the TLEIN grid, whose single row 0 holds one item's fields. Each
' activation first repaints all eight cells in base colours, calls L_DEAKT_EKEIN and forces the
' "T" display state, with CB_TL checked and TLANZ the panel shown. It then branches on the active
' column key. Text columns get the active colours and a status-bar hint, and RAF and RAL also call
' L_ANZ_POV and trim their formula text. STD and EP_ never stay active: focus moves on to EK215 or
' EKEIN.
Imports Infragistics.Win

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>   Tleingabegrid after cell activate. Einträge im 1.Tabelllenblattsatz! </summary>
    '''
    ''' <param name="sender">   Source of the event. </param>
    ''' <param name="e">        Event information. </param>
    '''---------------------------------------------------------------------------------------------------
    Private Sub TLEIN_AfterCellActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TLEIN.AfterCellActivate

        ' Runs before any colour or panel change, so L_F10_CLICK acts on the row before this
        ' handler touches it; it is triggered whenever NR_ reads as 0 through GL.GLModule.iBSInt.
        If GL.GLModule.iBSInt(TLEIN.Rows(0).Cells("NR_").Value) = 0 Then L_F10_CLICK()

        ' The base colours are reset on every activation so the cell highlighted last time loses
        ' its highlight. NR_, STD and EP_ use the FARBE_WIF pair and the rest the FARBE_ANZ pair.
        ' The Select Case below then recolours only the active cell.
        TLEIN.Rows(0).Cells("NR_").Appearance.ForeColor = BAR_Global.FARBE_WIF_V
        TLEIN.Rows(0).Cells("NR_").Appearance.BackColor = BAR_Global.FARBE_WIF_H

        TLEIN.Rows(0).Cells("SNR").Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        TLEIN.Rows(0).Cells("SNR").Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        TLEIN.Rows(0).Cells("BEZ").Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        TLEIN.Rows(0).Cells("BEZ").Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        TLEIN.Rows(0).Cells("ME_").Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        TLEIN.Rows(0).Cells("ME_").Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        TLEIN.Rows(0).Cells("RAF").Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        TLEIN.Rows(0).Cells("RAF").Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        TLEIN.Rows(0).Cells("RAL").Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        TLEIN.Rows(0).Cells("RAL").Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        TLEIN.Rows(0).Cells("STD").Appearance.ForeColor = BAR_Global.FARBE_WIF_V
        TLEIN.Rows(0).Cells("STD").Appearance.BackColor = BAR_Global.FARBE_WIF_H

        TLEIN.Rows(0).Cells("EP_").Appearance.ForeColor = BAR_Global.FARBE_WIF_V
        TLEIN.Rows(0).Cells("EP_").Appearance.BackColor = BAR_Global.FARBE_WIF_H

        L_DEAKT_EKEIN()

        ' All four checkboxes are enabled and KAANZ hidden before the display mode is chosen.
        CB_TL.Enabled = True : CB_MA.Enabled = True : CB_GE.Enabled = True : CB_LO.Enabled = True : KAANZ.Hide()

        ' CB_TL is checked here just before the If chain, so in the tsm_STATL branch the chain
        ' reaches TLANZ.Show() after all six panels were hidden.
        Me.stamm_anz = "T" : CB_TL.Checked = True : CB_MA.Checked = False : CB_GE.Checked = False : CB_LO.Checked = False
        If tsm_STATL.Checked = True Then
            GEANZ.Hide() : LOANZ.Hide() : MAANZ.Hide() : SUANZ.Hide() : PVANZ.Hide() : TLANZ.Hide()
            If CB_TL.Checked = True Then
                TLANZ.Show()
            ElseIf CB_MA.Checked = True Then
                MAANZ.Show()
            ElseIf CB_GE.Checked = True Then
                GEANZ.Show()
            ElseIf CB_LO.Checked = True Then
                LOANZ.Show()
            End If
        Else
            ' Without tsm_STATL the same "T" state is set in one step and TLANZ is shown directly.
            Me.stamm_anz = "T" : CB_TL.Enabled = True : CB_TL.Checked = True : CB_MA.Checked = False : CB_LO.Checked = False : CB_GE.Checked = False : GEANZ.Hide() : LOANZ.Hide() : MAANZ.Hide() : SUANZ.Hide() : PVANZ.Hide() : TLANZ.Show() : KAANZ.Hide()
        End If

        ' ActiveCell is the cell whose activation raised this event.
        Select Case TLEIN.ActiveCell.Column.Key

            Case "NR_"
                TLEIN.ActiveCell.Appearance.ForeColor = BAR_Global.FARBE_WIF_V
                TLEIN.ActiveCell.Appearance.BackColor = BAR_Global.FARBE_WIF_H
                ' The two False arguments pass no Shift or Ctrl state to the grid action.
                TLEIN.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                iBS_SetStatusText("Nummer der Teilleistung [1,2,...,999] eingeben, dann mit 'Enter' anzeigen.")

            Case "SNR"
                TLEIN.ActiveCell.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
                TLEIN.ActiveCell.Appearance.BackColor = BAR_Global.FARBE_AKT_H
                TLEIN.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                iBS_SetStatusText("Stammteilleistungsnummer: Enter=Übernahme+Prüfung der 'kompletten' eingegebenen Stammnummer • ↓: Auf die Stammteilleistungen mit der eingegebenen Nummer positionieren, dann mit Pfeiltasten weitersuchen und mit 'Enter' übernehmen.")

            Case "BEZ"
                TLEIN.ActiveCell.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
                TLEIN.ActiveCell.Appearance.BackColor = BAR_Global.FARBE_AKT_H
                TLEIN.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                iBS_SetStatusText("Bezeichnung der Teilleistung [Strg+E-->1.Freier EKT•BildAb-->EKT Eingabe].")

            Case "ME_"
                TLEIN.ActiveCell.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
                TLEIN.ActiveCell.Appearance.BackColor = BAR_Global.FARBE_AKT_H
                TLEIN.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                iBS_SetStatusText("Mengeneinheit z.B. Cbm...[Strg+E-->1.Freier EKT•BildAb-->EKT Eingabe]")
                ' With tsm_ME checked, an empty ME_ cell is filled from H_ME.Text when it is
                ' entered. An existing value is never overwritten.
                If Me.tsm_ME.Checked And TLEIN.Rows(0).Cells("ME_").Value = "" Then TLEIN.Rows(0).Cells("ME_").Value = Me.H_ME.Text

            Case "RAF"
                TLEIN.ActiveCell.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
                TLEIN.ActiveCell.Appearance.BackColor = BAR_Global.FARBE_AKT_H
                TLEIN.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                iBS_SetStatusText("Rechenansatz für den Faktor [das erste Leerzeichen beendet den eigentlichen Rechenvorgang, z.B. 1+2 Kommentar!] [Strg+E-->1.Freier EKT•BildAb-->EKT Eingabe].")

                ' L_ANZ_POV runs before the empty check, so it is called even when RAF is blank.
                L_ANZ_POV()

                If GL.GLModule.iBSStr(TLEIN.Rows(0).Cells("RAF").Value).Trim = "" Then Exit Sub

                ' The text is split at spaces: token 0 is the calculation and token 1 the comment.
                ' For example, "1+2=3 Kommentar" gives {"1+2=3","Kommentar"}. Token 0 contains
                ' "=", so the cell becomes "1+2 Kommentar". Only the first word after the space is
                ' carried over: "1+2 a b" becomes "1+2 a".
                Dim rstring As String() = GL.GLModule.iBSStr(TLEIN.Rows(0).Cells("RAF").Value).Trim.Split(Chr(32))
                If rstring(0).IndexOf("=") >= 0 Then
                    ' Splitting the whole text at "=" makes istring(0) everything before the first
                    ' "=", which drops a shown result such as "=3".
                    Dim istring As String() = GL.GLModule.iBSStr(TLEIN.Rows(0).Cells("RAF").Value).Trim.Split(Chr(61))
                    Try
                        ' If there is no space, rstring(1) raises an index exception. The Catch
                        ' then stores the calculation alone, so "1+2=3" becomes "1+2".
                        If rstring(1) <> "" Then TLEIN.ActiveRow.Cells("RAF").Value = istring(0) & " " & rstring(1)
                    Catch ex As Exception
                        TLEIN.ActiveRow.Cells("RAF").Value = istring(0)
                    End Try
                Else
                    Try
                        ' Without "=" the text is rebuilt from its first two tokens. If there is
                        ' no second token, the Catch keeps only token 0.
                        If rstring(1) <> "" Then TLEIN.ActiveRow.Cells("RAF").Value = rstring(0) & " " & rstring(1)
                    Catch ex As Exception
                        TLEIN.ActiveRow.Cells("RAF").Value = rstring(0)
                    End Try
                End If

            Case "RAL"
                TLEIN.ActiveCell.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
                TLEIN.ActiveCell.Appearance.BackColor = BAR_Global.FARBE_AKT_H
                TLEIN.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)

                iBS_SetStatusText("Rechenansatz für die Leistung [das erste Leerzeichen beendet den eigentlichen Rechenvorgang, z.B. 1+2 Kommentar!] [Strg+E-->1.Freier EKT•BildAb-->EKT Eingabe].")

                ' RAL follows exactly the same steps as RAF: L_ANZ_POV runs, blank text exits, and
                ' the "=result" part is stripped while the first comment word is kept.
                L_ANZ_POV()

                If GL.GLModule.iBSStr(TLEIN.Rows(0).Cells("RAL").Value).Trim = "" Then Exit Sub

                Dim rstring As String() = GL.GLModule.iBSStr(TLEIN.Rows(0).Cells("RAL").Value).Trim.Split(Chr(32))

                ' For example, "4*5=20 Wand" becomes "4*5 Wand" and "4*5=20" becomes "4*5".
                If rstring(0).IndexOf("=") >= 0 Then
                    Dim istring As String() = GL.GLModule.iBSStr(TLEIN.Rows(0).Cells("RAL").Value).Trim.Split(Chr(61))
                    Try
                        If rstring(1) <> "" Then TLEIN.ActiveRow.Cells("RAL").Value = istring(0) & " " & rstring(1)
                    Catch ex As Exception
                        TLEIN.ActiveRow.Cells("RAL").Value = istring(0)
                    End Try
                Else
                    Try
                        If rstring(1) <> "" Then TLEIN.ActiveRow.Cells("RAL").Value = rstring(0) & " " & rstring(1)
                    Catch ex As Exception
                        TLEIN.ActiveRow.Cells("RAL").Value = rstring(0)
                    End Try
                End If

            Case "STD"
                TLEIN.ActiveCell.Appearance.ForeColor = BAR_Global.FARBE_WIF_V
                TLEIN.ActiveCell.Appearance.BackColor = BAR_Global.FARBE_WIF_H
                ' Deactivating the cell makes STD a pass-through column: focus jumps to EK215's
                ' KA1 cell when EK215 is visible, otherwise into EKEIN.
                TLEIN.ActiveCell.Activated = False

                If EK215.Visible Then
                    Me.EK215.Focus() : EK215.Rows(0).Cells("KA1").Activated = True : EK215.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                Else
                    Me.EKEIN.Focus()
                    ' Any exception while positioning in EKEIN, for example when it has no row 0,
                    ' is swallowed. Focus then stays on EKEIN without an active cell.
                    Try
                        ' AufsetzenMit_EKT picks the EKEIN start column: "BEZ" goes to BEZ, "KA"
                        ' to KA_, and any other value to ART.
                        If AufsetzenMit_EKT = "BEZ" Then
                            EKEIN.Rows(0).Cells("BEZ").Activated = True
                        ElseIf AufsetzenMit_EKT = "KA" Then
                            EKEIN.Rows(0).Cells("KA_").Activated = True
                        Else
                            EKEIN.Rows(0).Cells("ART").Activated = True
                        End If

                        EKEIN.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    Catch ex2 As Exception
                    End Try

                End If


            ' EP_ is handled exactly like STD: it is deactivated and focus goes to EK215 or EKEIN.
            Case "EP_"
                TLEIN.ActiveCell.Appearance.ForeColor = BAR_Global.FARBE_WIF_V
                TLEIN.ActiveCell.Appearance.BackColor = BAR_Global.FARBE_WIF_H
                TLEIN.ActiveCell.Activated = False

                ' A visible EK215 takes precedence over EKEIN, as in the STD case.
                If EK215.Visible Then
                    Me.EK215.Focus() : EK215.Rows(0).Cells("KA1").Activated = True : EK215.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                Else
                    Me.EKEIN.Focus()
                    Try
                        ' The same AufsetzenMit_EKT mapping is used as for STD, so the two
                        ' branches must be changed together.
                        If AufsetzenMit_EKT = "BEZ" Then
                            EKEIN.Rows(0).Cells("BEZ").Activated = True
                        ElseIf AufsetzenMit_EKT = "KA" Then
                            EKEIN.Rows(0).Cells("KA_").Activated = True
                        Else
                            EKEIN.Rows(0).Cells("ART").Activated = True
                        End If
                        EKEIN.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    Catch ex2 As Exception
                    End Try


                End If

        End Select

    End Sub

End Class
