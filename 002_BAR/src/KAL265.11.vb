' Handles keyboard navigation, focus highlighting and status-bar hints for the input fields and
' check boxes of KAL265, plus window sizing and one running total. Each field's Enter handler
' paints it with BAR_Global's active colours and writes a hint to the status bar. Its Leave
' handler restores the display colours, or the grey check-box background, and clears the hint.
' KeyDown handlers move focus along a fixed chain on Up, Down and Enter, and some steps branch on
' CB_2017, CB_PDF and BAR_Global.BAUAKTE. The sizing handlers also read CB_2017 to pick the window
' width, and leaving H_LO recalculates H_SUM.
Imports combit.ListLabel27
Imports VB = Microsoft.VisualBasic

Partial Class KAL265
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Down and Enter lead from CB_2017 into the H_GEW, H_BWA, H_LWA chain only while the box is
    ''' checked; unchecked, that chain is skipped and focus goes straight to CB_ZUM. Up returns to
    ''' CB_2008. No KeyDown handler in this class sets e.Handled, so after a focus move the key is
    ''' still passed on to the control's own processing.
    ''' </summary>
    Private Sub CB_2017_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_2017.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                CB_2008.Focus()
            Case Keys.Down
                If CB_2017.Checked = True Then
                    H_GEW.Focus()
                Else
                    CB_ZUM.Focus()
                End If
            ' Right, Left, PageDown, Home and End are listed with empty bodies, so they cause no
            ' focus change, just like any key that is not listed at all.
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                If CB_2017.Checked = True Then
                    H_GEW.Focus()
                Else
                    CB_ZUM.Focus()
                End If
            Case Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' Check boxes are highlighted through BackColor directly rather than through Appearance.
    ''' Leaving restores an opaque light grey (ARGB 255, 240, 240, 240) instead of a BAR_Global
    ''' colour.
    ''' </summary>
    Private Sub CB_2017_Leave(sender As Object, e As EventArgs) Handles CB_2017.Leave
        Me.iBS_SetStatusText("")
        ' Refresh repaints the form at once, so the cleared hint and the colour change are visible
        ' before further input is handled.
        Call Me.Refresh()
        CB_2017.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' The numeric fields share one pattern: on Enter the Appearance colours switch to FARBE_AKT_V
    ''' for text and FARBE_AKT_H for background. The matching Leave handler switches back to
    ''' FARBE_ANZ_V and FARBE_ANZ_H, so only the focused field stands out.
    ''' </summary>
    Private Sub H_GEW_Enter(sender As Object, e As EventArgs) Handles H_GEW.Enter
        H_GEW.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_GEW.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Gewinn in %")
        Call Me.Refresh()
    End Sub

    ''' <summary>
    ''' H_GEW, H_BWA and H_LWA form a chain in which Down and Enter move forward and Up moves back
    ''' one step. Up from H_GEW returns to CB_2017, the box whose checked state leads into this
    ''' chain.
    ''' </summary>
    Private Sub H_GEW_KeyDown(sender As Object, e As KeyEventArgs) Handles H_GEW.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                CB_2017.Focus()
            Case Keys.Down
                H_BWA.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                H_BWA.Focus()
            Case Keys.End

        End Select

    End Sub

    Private Sub H_GEW_Leave(sender As Object, e As EventArgs) Handles H_GEW.Leave

        H_GEW.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_GEW.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Call Me.Refresh()

    End Sub

    Private Sub H_BWA_Enter(sender As Object, e As EventArgs) Handles H_BWA.Enter
        H_BWA.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_BWA.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Betriebsbezogenes Wagnis in %")
        Call Me.Refresh()
    End Sub

    Private Sub H_BWA_KeyDown(sender As Object, e As KeyEventArgs) Handles H_BWA.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                H_GEW.Focus()
            Case Keys.Down
                H_LWA.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                H_LWA.Focus()
            Case Keys.End

        End Select

    End Sub

    Private Sub H_BWA_Leave(sender As Object, e As EventArgs) Handles H_BWA.Leave

        H_BWA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_BWA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Call Me.Refresh()

    End Sub

    Private Sub H_LWA_Enter(sender As Object, e As EventArgs) Handles H_LWA.Enter
        H_LWA.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_LWA.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Leistungsbezogenes Wagnis in %")
        Call Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down and Enter from H_LWA end the chain at CB_ZUM, the same target CB_2017 uses when
    ''' unchecked, so both routes meet there.
    ''' </summary>
    Private Sub H_LWA_KeyDown(sender As Object, e As KeyEventArgs) Handles H_LWA.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                H_BWA.Focus()
            Case Keys.Down
                CB_ZUM.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                CB_ZUM.Focus()
            Case Keys.End

        End Select

    End Sub

    Private Sub H_LWA_Leave(sender As Object, e As EventArgs) Handles H_LWA.Leave

        H_LWA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_LWA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Call Me.Refresh()

    End Sub

    Private Sub CB_ZUM_Enter(sender As Object, e As EventArgs) Handles CB_ZUM.Enter

        Me.iBS_SetStatusText("Aktiviert: Die Zuschläge werden so umgerechnet, dass die Addition der Zuschläge den Gesamtzuschlag ergibt [EFB 1a Konform]")
        Call Me.Refresh()
        CB_ZUM.BackColor = BAR_Global.FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up from CB_ZUM goes to CB_2008 whether or not CB_2017 is checked, so it passes over CB_2017
    ''' and the H_GEW chain.
    ''' </summary>
    Private Sub CB_ZUM_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_ZUM.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                CB_2008.Focus()
            Case Keys.Down
                H_SK.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                H_SK.Focus()
            Case Keys.End

        End Select

    End Sub

    Private Sub CB_ZUM_Leave(sender As Object, e As EventArgs) Handles CB_ZUM.Leave
        Me.iBS_SetStatusText("")
        Call Me.Refresh()
        CB_ZUM.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub H_SK_Enter(sender As Object, e As EventArgs) Handles H_SK.Enter
        H_SK.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_SK.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Prozentanteil der Soziallasten.")
        Call Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up from H_SK jumps to DD_KA, not back to CB_ZUM where Down came from. Down and Enter
    ''' continue to H_LN.
    ''' </summary>
    Private Sub H_SK_KeyDown(sender As Object, e As KeyEventArgs) Handles H_SK.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                DD_KA.Focus()
            Case Keys.Down
                H_LN.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                H_LN.Focus()
            Case Keys.End

        End Select

    End Sub

    Private Sub H_SK_Leave(sender As Object, e As EventArgs) Handles H_SK.Leave
        H_SK.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_SK.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Call Me.Refresh()
    End Sub

    Private Sub H_LN_Enter(sender As Object, e As EventArgs) Handles H_LN.Enter
        H_LN.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_LN.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Prozentanteil der Lohnnebenkosten.")
        Call Me.Refresh()
    End Sub

    ''' <summary>
    ''' H_LN moves Down or Enter to CB_ML and Up back to H_SK.
    ''' </summary>
    Private Sub H_LN_KeyDown(sender As Object, e As KeyEventArgs) Handles H_LN.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                H_SK.Focus()
            Case Keys.Down
                CB_ML.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                CB_ML.Focus()
            Case Keys.End

        End Select

    End Sub

    Private Sub H_LN_Leave(sender As Object, e As EventArgs) Handles H_LN.Leave

        H_LN.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_LN.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Call Me.Refresh()

    End Sub

    Private Sub CB_ML_Enter(sender As Object, e As EventArgs) Handles CB_ML.Enter

        Me.iBS_SetStatusText("Aktiviert: Wenn der Mittellohn des EFB 1a Blattes eine Rundungsdifferenz gegenüber dem kalk. Mittellohn aufweist, den kalk. Mittellohn verwenden.")
        Call Me.Refresh()
        CB_ML.BackColor = BAR_Global.FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' CB_ML and CB_KOF continue the chain, each moving Up one step back and Down or Enter one step
    ''' forward.
    ''' </summary>
    Private Sub CB_ML_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_ML.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                H_LN.Focus()
            Case Keys.Down
                CB_KOF.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                CB_KOF.Focus()
            Case Keys.End

        End Select

    End Sub

    Private Sub CB_ML_Leave(sender As Object, e As EventArgs) Handles CB_ML.Leave
        Me.iBS_SetStatusText("")
        Call Me.Refresh()
        CB_ML.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_KOF_Enter(sender As Object, e As EventArgs) Handles CB_KOF.Enter

        Me.iBS_SetStatusText("Aktiviert: Der evtl. vorhandene Korrekturfaktor wird in die Mittellohnberechnung übernommen.")
        Call Me.Refresh()
        CB_KOF.BackColor = BAR_Global.FARBE_AKT_H

    End Sub

    Private Sub CB_KOF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_KOF.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                CB_ML.Focus()
            Case Keys.Down
                CB_SCHUETTELN.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                CB_SCHUETTELN.Focus()
            Case Keys.End

        End Select

    End Sub

    Private Sub CB_KOF_Leave(sender As Object, e As EventArgs) Handles CB_KOF.Leave
        Me.iBS_SetStatusText("")
        Call Me.Refresh()
        CB_KOF.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_SCHUETTELN_Enter(sender As Object, e As EventArgs) Handles CB_SCHUETTELN.Enter

        Me.iBS_SetStatusText("Aktiviert: Die EP's der Positionen werden mit den ermittelten Faktoren bewertet.")
        Call Me.Refresh()
        CB_SCHUETTELN.BackColor = BAR_Global.FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' From CB_SCHUETTELN, Down and Enter move to DD_KA, which ends the run CB_ZUM, H_SK, H_LN,
    ''' CB_ML, CB_KOF, CB_SCHUETTELN.
    ''' </summary>
    Private Sub CB_SCHUETTELN_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_SCHUETTELN.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                CB_KOF.Focus()
            Case Keys.Down
                DD_KA.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                DD_KA.Focus()
            Case Keys.End

        End Select

    End Sub

    Private Sub CB_SCHUETTELN_Leave(sender As Object, e As EventArgs) Handles CB_SCHUETTELN.Leave
        Me.iBS_SetStatusText("")
        Call Me.Refresh()
        CB_SCHUETTELN.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub DD_KA_Enter(sender As Object, e As EventArgs) Handles DD_KA.Enter
        DD_KA.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        DD_KA.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Eventuelle Differenzen zwischen Angebotsumme und Kostenartensumme werden auf diese Kostenart umgelegt.")
        Call Me.Refresh()
    End Sub

    ''' <summary>
    ''' In DD_KA only Enter changes focus, to H_VNR. Up and Down run no code here, which leaves them
    ''' to the drop-down control's own handling.
    ''' </summary>
    Private Sub DD_KA_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_KA.KeyDown

        Select Case e.KeyValue
            Case Keys.Up

            Case Keys.Down

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                H_VNR.Focus()
            Case Keys.End

        End Select

    End Sub

    Private Sub DD_KA_Leave(sender As Object, e As EventArgs) Handles DD_KA.Leave
        DD_KA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_KA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Call Me.Refresh()
    End Sub

    Private Sub H_VNR_Enter(sender As Object, e As EventArgs) Handles H_VNR.Enter
        H_VNR.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_VNR.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Vergabenummer für dieses Projekt.")
        Call Me.Refresh()
    End Sub

    ''' <summary>
    ''' H_VNR, H_DATUM and H_TX form a forward chain for the award number, print date and
    ''' explanation text, which leads into the CB_PDF output option.
    ''' </summary>
    Private Sub H_VNR_KeyDown(sender As Object, e As KeyEventArgs) Handles H_VNR.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                DD_KA.Focus()
            Case Keys.Down
                H_DATUM.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                H_DATUM.Focus()
            Case Keys.End

        End Select

    End Sub

    Private Sub H_VNR_Leave(sender As Object, e As EventArgs) Handles H_VNR.Leave

        H_VNR.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_VNR.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Call Me.Refresh()

    End Sub

    Private Sub H_DATUM_Enter(sender As Object, e As EventArgs) Handles H_DATUM.Enter
        H_DATUM.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_DATUM.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Druckdatum.")
        Call Me.Refresh()
    End Sub

    Private Sub H_DATUM_KeyDown(sender As Object, e As KeyEventArgs) Handles H_DATUM.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                H_VNR.Focus()
            Case Keys.Down
                H_TX.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                H_TX.Focus()
            Case Keys.End

        End Select

    End Sub

    Private Sub H_DATUM_Leave(sender As Object, e As EventArgs) Handles H_DATUM.Leave

        H_DATUM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_DATUM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Call Me.Refresh()

    End Sub

    Private Sub H_TX_Enter(sender As Object, e As EventArgs) Handles H_TX.Enter
        H_TX.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_TX.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Erläuterung.")
        Call Me.Refresh()
    End Sub

    Private Sub H_TX_KeyDown(sender As Object, e As KeyEventArgs) Handles H_TX.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                H_DATUM.Focus()
            Case Keys.Down
                CB_PDF.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                CB_PDF.Focus()
            Case Keys.End

        End Select

    End Sub

    Private Sub H_TX_Leave(sender As Object, e As EventArgs) Handles H_TX.Leave

        H_TX.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_TX.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Call Me.Refresh()

    End Sub

    ''' <summary>
    ''' From CB_PDF onward, the output check boxes do not call Refresh in their Enter or Leave
    ''' handlers. The hint and colour therefore appear with the form's next normal repaint.
    ''' </summary>
    Private Sub CB_PDF_Enter(sender As Object, e As EventArgs) Handles CB_PDF.Enter

        Me.iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = BAR_Global.FARBE_AKT_H

    End Sub

    Private Sub CB_PDF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_PDF.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                H_TX.Focus()

            Case Keys.Down
                CB_DRD.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            ' Keys.Enter already has the value 13, so the extra 13 in this Case matches the same
            ' key. Code 127 has an empty body and does nothing.
            Case Keys.Enter, 13
                CB_DRD.Focus()

            Case 127

        End Select

    End Sub

    ''' <summary>
    ''' Leaving restores the same grey as the other check boxes and clears the hint, without a
    ''' Refresh.
    ''' </summary>
    Private Sub CB_PDF_Leave(sender As Object, e As EventArgs) Handles CB_PDF.Leave

        Me.iBS_SetStatusText("")
        CB_PDF.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_DRD_Enter(sender As Object, e As EventArgs) Handles CB_DRD.Enter

        Me.iBS_SetStatusText("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.")
        CB_DRD.BackColor = BAR_Global.FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' CB_DRD moves Down or Enter to CB_VOR and Up to CB_PDF.
    ''' </summary>
    Private Sub CB_DRD_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRD.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                CB_PDF.Focus()

            Case Keys.Down
                CB_VOR.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter, 13
                CB_VOR.Focus()

            Case 127

        End Select

    End Sub

    Private Sub CB_DRD_Leave(sender As Object, e As EventArgs) Handles CB_DRD.Leave

        Me.iBS_SetStatusText("")
        CB_DRD.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_DRW_Enter(sender As Object, e As EventArgs) Handles CB_DRW.Enter

        Me.iBS_SetStatusText("Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben.")
        CB_DRW.BackColor = BAR_Global.FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' CB_DRW moves Up to CB_DRD and Down or Enter to CB_VOR, the same forward target as CB_DRD.
    ''' </summary>
    Private Sub CB_DRW_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRW.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                CB_DRD.Focus()

            Case Keys.Down
                CB_VOR.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter, 13
                CB_VOR.Focus()

            Case 127

        End Select

    End Sub

    Private Sub CB_DRW_Leave(sender As Object, e As EventArgs) Handles CB_DRW.Leave

        Me.iBS_SetStatusText("")
        CB_DRW.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_VOR_Enter(sender As Object, e As EventArgs) Handles CB_VOR.Enter

        Me.iBS_SetStatusText("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.")
        CB_VOR.BackColor = BAR_Global.FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up from CB_VOR goes to CB_DRD, and Down or Enter go to CB_EXL.
    ''' </summary>
    Private Sub CB_VOR_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_VOR.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                CB_DRD.Focus()

            Case Keys.Down
                CB_EXL.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter, 13
                CB_EXL.Focus()

            Case 127

        End Select

    End Sub

    Private Sub CB_VOR_Leave(sender As Object, e As EventArgs) Handles CB_VOR.Leave

        Me.iBS_SetStatusText("")
        CB_VOR.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_EXL_Enter(sender As Object, e As EventArgs) Handles CB_EXL.Enter

        Me.iBS_SetStatusText("Aktiviert: Die Ausgabe erfolgt in Excel.")
        CB_EXL.BackColor = BAR_Global.FARBE_AKT_H

    End Sub

    Private Sub CB_EXL_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EXL.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                CB_VOR.Focus()

            Case Keys.Down
                ' CB_BA is reached only when BAR_Global.BAUAKTE is not empty and CB_PDF is
                ' checked; otherwise focus jumps to F8. For example, an empty BAUAKTE gives F8
                ' even with CB_PDF checked, and a set BAUAKTE with CB_PDF unchecked also gives F8.
                If BAR_Global.BAUAKTE = "" Or CB_PDF.Checked = False Then
                    F8.Focus()
                Else
                    CB_BA.Focus()
                End If
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter, 13
                ' Enter repeats the Down rule, so both keys land on the same control for the same
                ' settings.
                If BAR_Global.BAUAKTE = "" Or CB_PDF.Checked = False Then
                    F8.Focus()
                Else
                    CB_BA.Focus()
                End If


            Case 127

        End Select

    End Sub

    Private Sub CB_EXL_Leave(sender As Object, e As EventArgs) Handles CB_EXL.Leave

        Me.iBS_SetStatusText("")
        CB_EXL.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_BA_Enter(sender As Object, e As EventArgs) Handles CB_BA.Enter

        ' The hint includes the value BAR_Global.BAUAKTE holds at the moment the box gains focus.
        Me.iBS_SetStatusText("Aktiviert: Die PDF Datei wird in der Bauakte: " & BAR_Global.BAUAKTE & "gespeichert.")
        CB_BA.BackColor = BAR_Global.FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up from CB_BA goes to CB_VOR rather than CB_EXL. Down or Enter end at F8, the same target
    ''' CB_EXL uses when CB_BA is not offered.
    ''' </summary>
    Private Sub CB_BA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BA.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                CB_VOR.Focus()

            Case Keys.Down
                F8.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter, 13
                F8.Focus()

            Case 127

        End Select

    End Sub

    Private Sub CB_BA_Leave(sender As Object, e As EventArgs) Handles CB_BA.Leave

        Me.iBS_SetStatusText("")
        CB_BA.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click

        ' Passes the click to the KAS111 routine; no field of this form is read or changed here.
        Call KAS111.KAS111_FASTVIEWER_CLIENT()

    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        ' PerformClick runs tsm_NORM_Click, so the toolbar button and the menu item share one
        ' sizing path.
        Call tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        ' x_pos and y_pos are form-level fields. Resetting them places the window at the desktop's
        ' top-left corner and leaves both at zero for any other code that reads them.
        x_pos = 0
        y_pos = 0
        ' Restoring the Normal state first makes the new bounds take visible effect when the form
        ' was maximized or minimized.
        Me.WindowState = FormWindowState.Normal

        ' The width depends on CB_2017: checked gives 1400 by 562 pixels, unchecked gives 1010 by
        ' 562.
        If CB_2017.Checked = True Then
            Me.SetDesktopBounds(x_pos, y_pos, 1400, 562)
        Else
            Me.SetDesktopBounds(x_pos, y_pos, 1010, 562)
        End If

    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        ' While StartMerker is True the handler returns at once, so check-state changes then leave
        ' the window size and layout untouched.
        If StartMerker = True Then Exit Sub

        ' Width and Height are set first and then passed to SetDesktopBounds, which also moves the
        ' form to 0,0. The result matches the unchecked-CB_2017 size that tsm_NORM_Click uses.
        Me.Width = 1010
        Me.Height = 562
        Call Me.SetDesktopBounds(0, 0, Me.Width, Me.Height)

        Call L_SCHRIST()
        ' After L_SCHRIST has run, the options drop-down is shown again.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub H_LO_Enter(sender As Object, e As EventArgs) Handles H_LO.Enter
        H_LO.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_LO.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Prozentanteil am Lohn")
        Call Me.Refresh()
    End Sub

    ''' <summary>
    ''' H_LO starts a second chain, in which Down and Enter move to H_MA and then on to H_GE.
    ''' </summary>
    Private Sub H_LO_KeyDown(sender As Object, e As KeyEventArgs) Handles H_LO.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                H_LO.Focus()
            Case Keys.Down
                H_MA.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                H_MA.Focus()
            Case Keys.End

        End Select

    End Sub

    Private Sub H_LO_Leave(sender As Object, e As EventArgs) Handles H_LO.Leave
        H_LO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_LO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Call Me.Refresh()

        ' H_SUM is the plain sum of the five fields H_LO, H_MA, H_GE, H_SO and H_NU. For example,
        ' 40, 30, 10, 5 and 15 give 100. In this file the sum is recomputed only when H_LO loses
        ' focus.
        H_SUM.Value = (H_LO.Value) + (H_MA.Value) + (H_GE.Value) + (H_SO.Value) + (H_NU.Value)

    End Sub

    Private Sub H_MA_Enter(sender As Object, e As EventArgs) Handles H_MA.Enter
        H_MA.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_MA.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Prozentanteil am Material")
        Call Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up from H_MA returns to H_LO. Down and Enter move on to H_GE.
    ''' </summary>
    Private Sub H_MA_KeyDown(sender As Object, e As KeyEventArgs) Handles H_MA.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                H_LO.Focus()
            Case Keys.Down
                H_GE.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                H_GE.Focus()
            Case Keys.End

        End Select

    End Sub

End Class
