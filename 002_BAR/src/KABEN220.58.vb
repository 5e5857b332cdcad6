' Handles the function keys and option-menu clicks of a form that edits positions shown in several
' Infragistics grids. F8 is a multi-purpose key: the first matching case wins, checked in this
' order: a visible panel, the field last edited (AKT_FELD), a pending grid export, and finally the
' entry rows in TLEIN/EKEIN. F10, F11 and F12 read the active OZANZ row into the shared OZAktuell
' before acting on it, and F11 passes that position's texts to a modal KABKR215 dialog. Two
' recursive functions find and activate a row by its OZ value in the hierarchical MAANZ and GEANZ
' grids.
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Events"
    Private Sub F8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F8.Click
        ' The buttons are re-enabled before any branch runs, so they end up enabled whichever path
        ' F8 takes below.
        OZANZ.Enabled = True
        F1.Enabled = True
        F5.Enabled = True
        F6.Enabled = True
        F10.Enabled = True
        F11.Enabled = True
        F12.Enabled = True
        ' The EKSAM panel takes priority over every other F8 case.
        If EKSAM_Panel.Visible = True Then
            L_EKSAM_OK()
            Exit Sub
        End If
        If EK215.Visible Then
            ' Only row 0 of TLEIN is checked. The save is refused only when BEZ is empty and EP_
            ' is zero; either value alone is enough to continue.
            If iBSStr(TLEIN.Rows(0).Cells("BEZ").Value) = "" And iBSDec(TLEIN.Rows(0).Cells("EP_").Value) = 0 Then
                ' The dialog text is built key by key: T0 carries the message, T1–T5 stay empty,
                ' B0 is the only button label and BI is "I" here. DollarStatus is reset to 0
                ' before ASK is called.
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben nichts zum Speichern eingegeben!")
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
                EKEIN.Focus()
                Exit Sub
            Else
                L_SPEICHERN_215()
                ' With tsm_F8 checked, the OZANZ grid is taken out of edit mode after
                ' L_SPEICHERN_215 runs.
                If tsm_F8.Checked = True Then
                    OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                End If
                Exit Sub
            End If
        End If
        ' While tsb_TLNR is shown, F8 runs L_ERZEUGE_TL instead of any save.
        If tsb_TLNR.Visible Then
            L_ERZEUGE_TL()
            Exit Sub
        End If
        ' AKT_FELD names the field last edited. Each branch turns F8 GreenYellow while updating
        ' and restores F8_FARBE_H afterwards. It also clears AKT_FELD, so the next F8 falls
        ' through to the save path. EP_ZIEL, EP_ZIEL2, VA_MENGE and LANG all go through L_UP_OZ;
        ' only KURZ uses L_UP_OZ_KT.
        If AKT_FELD = "NOTIZ" Then
            F8.BackColor = Color.GreenYellow
            L_UP_NO()
            F8.BackColor = F8_FARBE_H
            AKT_FELD = ""
            Exit Sub
        ElseIf AKT_FELD = "EP_ZIEL" Or AKT_FELD = "EP_ZIEL2" Then
            F8.BackColor = Color.GreenYellow
            L_UP_OZ()
            F8.BackColor = F8_FARBE_H
            AKT_FELD = ""
            Exit Sub
        ElseIf AKT_FELD = "VA_MENGE" Then
            F8.BackColor = Color.GreenYellow
            L_UP_OZ()
            F8.BackColor = F8_FARBE_H
            AKT_FELD = ""
            Exit Sub
        ElseIf AKT_FELD = "KURZ" Then
            F8.BackColor = Color.GreenYellow
            L_UP_OZ_KT()
            F8.BackColor = F8_FARBE_H
            AKT_FELD = ""
            ' H_KURZ takes KURZ's value after the update, so it holds the value last written.
            H_KURZ.Value = KURZ.Value
            Exit Sub
        ElseIf AKT_FELD = "LANG" Then
            F8.BackColor = Color.GreenYellow
            L_UP_OZ()
            F8.BackColor = F8_FARBE_H
            AKT_FELD = ""
            Exit Sub
        End If
        Dim MyFILE As String = ""

        ' DranzMerker marks a pending export of the DRANZ grid. DRANZ is docked to fill the form
        ' for the export and hidden again at the end.
        If DranzMerker Then
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            DRANZ.Dock = DockStyle.Fill
            ''Export to Excel
            iBS_SetStatusText("Starten von Excel aktiv...[-->" & MyFILE & "]")
            Me.Refresh()

            ' The path is TMPDIR and BENUTZER joined directly with ".xls", with no separator
            ' inserted, giving one file per user that is overwritten on each export.
            MyFILE = TMPDIR & BENUTZER & ".xls"
            Try
                ' A delete failure, such as the file being open, shows the message with BI "F".
                ' The export is still attempted afterwards.
                If System.IO.File.Exists(MyFILE) Then
                    System.IO.File.Delete(MyFILE)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & MyFILE & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
            End Try


            Try

                iBS_SetStatusText("Starten von Excel aktiv...[-->" & MyFILE & "]")
                Me.Refresh()

                ' Export errors and errors starting excel.exe are swallowed, so the status text is
                ' cleared and the flag reset either way.
                UltraGridExcelExporter.Export(DRANZ, MyFILE)

                System.Diagnostics.Process.Start("excel.exe", MyFILE)

            Catch ex As Exception
            End Try
            iBS_SetStatusText("")
            Me.Refresh()

            Cursor.Current = System.Windows.Forms.Cursors.Arrow
            ' Resetting the flag makes the next F8 take the normal save path again.
            DranzMerker = False
            DRANZ.Hide()
            Exit Sub
        End If
        ' WieVorPos keeps the position that was current before saving.
        WieVorPos = OZAktuell

        ' The colour change is painted with Refresh and held for 100 ms so it becomes visible
        ' before the save blocks the UI.
        F8.BackColor = F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        ' Here BEZ is trimmed, and EKEIN's KA_ also counts. The warning appears only if all three
        ' of BEZ, EP_ and KA_ are empty or zero.
        If iBSStr(TLEIN.Rows(0).Cells("BEZ").Value).Trim = "" And iBSDec(TLEIN.Rows(0).Cells("EP_").Value) = 0 And iBSStr(EKEIN.Rows(0).Cells("KA_").Value) = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben nichts zum Speichern eingegeben!")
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
            EKEIN.Focus()
            Exit Sub
        Else
            L_SPEICHERN_TL()
        End If
        F8.BackColor = F8_FARBE_H
        F7.Text = "F7: Ende"
        ' When FolgeTL is set, the value it names is loaded right after saving.
        If FolgeTL <> "" Then
            L_HOLE_TL(FolgeTL)
        End If
        ' With tsm_EK215 checked, the form switches from EKEIN to the EK215 view after saving.
        If tsm_EK215.Checked = True Then
            EK215.Visible = True
            EKEIN.Visible = False
        End If
        ' With tsm_EPVONA checked, NOTIZ is restored from NotizOrg once and NotizOrg is then
        ' cleared. A second save therefore empties NOTIZ.
        If tsm_EPVONA.Checked = True Then
            If NotizOrg = "" Then
                NOTIZ.Value = ""
            Else
                NOTIZ.Value = NotizOrg
                NotizOrg = ""
            End If
        End If
    End Sub
    Private Sub F10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F10.Click
        L_F10_CLICK()
    End Sub
    Private Sub L_F10_CLICK()
        ' F10 does nothing while StartMerker is set.
        If StartMerker = True Then Exit Sub
        ' Without an active OZANZ row, ActiveRow is Nothing and the exception ends the method
        ' before any state changes.
        Try
            OZAktuell = CStr(OZANZ.ActiveRow.Cells("OZ").Value)
        Catch ex As Exception
            Exit Sub
        End Try
        L_SCHALTEN("EIN")
        L_EKINI()
        ' Whatever TLAktuell holds after KAS210_TL_HNR is written into NR_ of the single TLEIN
        ' row.
        KAS210_TL_HNR(OZAktuell, TLAktuell)
        TLEIN.Rows(0).Cells("NR_").Value = TLAktuell

        L_AUFMIT_TL()

    End Sub

    Private Sub F11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F11.Click
        ' The dialog is created up front, so every exit path below disposes it.
        Dim FrmObj As New KABKR215
        Try
            ' If no row is active, the exception is swallowed and OZAktuell keeps its previous
            ' value. The check below then only catches the case where it is still Nothing.
            OZAktuell = CStr(OZANZ.ActiveRow.Cells("OZ").Value)
        Catch ex As Exception
        End Try
        If OZAktuell = Nothing Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Position eingestellt!")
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
            FrmObj.Dispose()
            Exit Sub
        Else
            ' PROJEKT_REF falls back to PROJEKT_NR when empty.
            If PROJEKT_REF = "" Then PROJEKT_REF = PROJEKT_NR
            Try
                FrmObj.ref_anz = PROJEKT_REF
            Catch ex As Exception
                FrmObj.ref_anz = PROJEKT_NR
            End Try
            ' The fields come from row 0 of dtKABPO1. If reading fails, for example on an empty
            ' table, L_ANZ_OZ is called and the same reads are repeated below. A second failure
            ' shows "Keine Position eingestellt!" and aborts.
            Try
                ' Line breaks in TEXT become spaces, so the short text is passed as a single line.
                FrmObj.ref_ktx = iBSStr(dtKABPO1.Rows(0)("TEXT")).Trim.Replace(vbCrLf, " ")


                Dim einZUGFeRDLtx As String = iBSStr(dtKABPO1.Rows(0)("LANG")).Trim
                ' An empty LANG column falls back to the text shown in RTF_TEXT.
                If einZUGFeRDLtx = "" Then
                    einZUGFeRDLtx = RTF_TEXT.Text
                End If
                FrmObj.ref_ltx = einZUGFeRDLtx


                FrmObj.ref_lvm = iBSDec(dtKABPO1.Rows(0)("LV_MENGE"))
                FrmObj.ref_dim = iBSStr(dtKABPO1.Rows(0)("DIM")).Trim
            Catch ex As Exception
                L_ANZ_OZ()
            End Try
            Try
                FrmObj.ref_ktx = iBSStr(dtKABPO1.Rows(0)("TEXT")).Trim.Replace(vbCrLf, " ")

                Dim einZUGFeRDLtx As String = iBSStr(dtKABPO1.Rows(0)("LANG")).Trim
                If einZUGFeRDLtx = "" Then
                    einZUGFeRDLtx = RTF_TEXT.Text
                End If
                FrmObj.ref_ltx = einZUGFeRDLtx

                FrmObj.ref_lvm = iBSDec(dtKABPO1.Rows(0)("LV_MENGE"))
                FrmObj.ref_dim = iBSStr(dtKABPO1.Rows(0)("DIM")).Trim
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Position eingestellt!")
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
                FrmObj.Dispose()
                Exit Sub
            End Try
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            FrmObj.ShowInTaskbar = False
            Try
                Try
                    ' The form stays disabled while the modal dialog is open. Finally re-enables
                    ' it and disposes the dialog even if ShowDialog throws.
                    Me.Enabled = False
                    FrmObj.ShowDialog()
                Catch ex As Exception
                    Dim fm As New Fehlermeldung(New StackTrace, ex)
                End Try
            Finally
                Me.Enabled = True
                FrmObj.Dispose()
            End Try
        End If
    End Sub
    Private Sub F12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F12.Click
        L_LOE_TL()
    End Sub
    Private Sub tsm_KABPO113_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_KABPO113.Click
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' POSUCH_OZ hands the current position to KABPO113 before it opens.
        POSUCH_OZ = OZAktuell
        Dim FrmKP113 As New KABPO113
        FrmKP113.ShowInTaskbar = False
        Try
            Me.Enabled = False
            FrmKP113.ShowDialog()
            FrmKP113.Dispose()
        Catch ex As Exception
            ' On an exception, Exit Sub skips L_OZ_TREE, but Finally still re-enables the form.
            Dim fm As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' The OZ tree is rebuilt after the dialog closes so it reflects any changes made there.
        L_OZ_TREE()
    End Sub
    Private Sub tsm_UETL_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Calls L_ANZ_TL; no Handles clause is attached.
        L_ANZ_TL()
    End Sub
    Private Sub tsm_UEEKT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_UEEKT.Click
        L_ANZ_TL()
        ' Reopening the options dropdown keeps the menu open, so several options can be toggled in
        ' a row.
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_SYN_RAF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_SYN_RAF.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_SYN_RAL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_SYN_RAL.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_STATL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_STATL.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_ZEBRA_Click(ByVal sender As Object, ByVal e As EventArgs)
        L_ANZ_TL()
    End Sub
    Private Sub tsm_EPVONA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_EPVONA.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_KEIHT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_KEIHT.Click
        ' The tree is rebuilt at once so the toggled option takes effect before the menu reopens.
        L_OZ_TREE()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_UEBHT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_UEBHT.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_KABPOV_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_KABPOV.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
#End Region

    ''' <summary>
    ''' _isi takes the first positive value checking mast5 down to mast1. For example, with mast1=2,
    ''' mast2=4 and mast3–5 zero, _isi is 4. An _snr of length 4 is then looked up among the
    ''' top-level MAANZ rows; any other length is searched recursively below udr. That top-level
    ''' path returns the Function default, False.
    ''' </summary>
    Private Function L_MA_GRID(ByRef udr As UltraGridRow, ByRef _snr As String) As Boolean
        Dim _isi As Integer = 0
        If mast5 > 0 Then _isi = mast5 Else If mast4 > 0 Then _isi = mast4 Else If mast3 > 0 Then _isi = mast3 Else If mast2 > 0 Then _isi = mast2 Else If mast1 > 0 Then _isi = mast1
        If _snr.Length = _isi Then
            For Each udHR As UltraGridRow In MAANZ.Rows
                If udHR.Cells("OZ").Value = _snr Then
                    udHR.Activated = True
                    MAANZ.ActiveRow.Expanded = True
                    Exit For
                End If
            Next
        Else
            ' Depth-first search: each child row is compared, then searched recursively. The first
            ' match is activated and selected, and True unwinds the recursion, expanding the
            ' active row at each level.
            If udr.HasChild Then

                For Each ucbd As UltraGridChildBand In udr.ChildBands
                    ' Loop through each row in the child band
                    For Each ubuc As UltraGridRow In ucbd.Rows
                        If iBSStr(ubuc.Cells("OZ").Value) = _snr Then
                            ubuc.Activated = True
                            ubuc.Selected = True
                            MAANZ.ActiveRow.Expanded = True
                            Return True
                        End If
                        If L_MA_GRID(ubuc, _snr) Then
                            MAANZ.ActiveRow.Expanded = True
                            Return True
                        End If
                    Next
                Next
            Else
                ' A row without children is only compared with itself. A match is activated, but
                ' the function still returns False.
                If iBSStr(udr.Cells("OZ").Value) = _snr Then
                    udr.Activated = True
                    udr.Selected = True
                    MAANZ.ActiveRow.Expanded = True
                End If
            End If
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same search as L_MA_GRID, using the gest1–gest5 lengths and the GEANZ grid. For example,
    ''' with gest1=3 and gest2=6, an _snr of "001002" is matched among the top-level rows.
    ''' </summary>
    Private Function L_GE_GRID(ByRef udr As UltraGridRow, ByRef _snr As String) As Boolean
        Dim _isi As Integer = 0
        If gest5 > 0 Then _isi = gest5 Else If gest4 > 0 Then _isi = gest4 Else If gest3 > 0 Then _isi = gest3 Else If gest2 > 0 Then _isi = gest2 Else If gest1 > 0 Then _isi = gest1
        If _snr.Length = _isi Then
            For Each udHR As UltraGridRow In GEANZ.Rows
                If udHR.Cells("OZ").Value = _snr Then
                    udHR.Activated = True
                    GEANZ.ActiveRow.Expanded = True
                    Exit For
                End If
            Next
        Else
            If udr.HasChild Then

                For Each ucbd As UltraGridChildBand In udr.ChildBands
                    ' Loop through each row in the child band
                    For Each ubuc As UltraGridRow In ucbd.Rows
                        If iBSStr(ubuc.Cells("OZ").Value) = _snr Then
                            ubuc.Activated = True
                            ubuc.Selected = True
                            GEANZ.ActiveRow.Expanded = True
                            Return True
                        End If
                        If L_GE_GRID(ubuc, _snr) Then
                            GEANZ.ActiveRow.Expanded = True
                            Return True
                        End If
                    Next
                Next
            Else
                If iBSStr(udr.Cells("OZ").Value) = _snr Then
                    udr.Activated = True
                    udr.Selected = True
                    GEANZ.ActiveRow.Expanded = True
                End If
            End If
            Return False
        End If
    End Function
End Class
