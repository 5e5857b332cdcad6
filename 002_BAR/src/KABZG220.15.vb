' Filters the KAANZ grid and drives the menu actions of the KABZG220 form. Rows can only be
' deleted, not hidden. So L_HKA_ANZ and L_KA0_ANZ each reload the grid through L_HOLE_KA when
' their own checkbox is cleared, then reapply the filter of the other checkbox, and both filters
' stay in effect whichever one is toggled. The menu handlers reset the window to a fixed layout
' and keep one of tsm_08 to tsm_12 checked. They reopen the options dropdown after a click and
' start an export through L_EXCEL, first asking about BAUAKTE_PROJEKT when it is set.
Imports GL.GLModule
Imports GL.UFModule
Imports VB = Microsoft.VisualBasic

Partial Friend Class KABZG220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' When CB_HKA is checked, every row with an HKA entry is removed. When it is cleared, the
    ''' removed rows come back only through a full reload, after which the zero-amount filter of
    ''' CB_KA0 is applied again.
    ''' </summary>
    Private Sub L_HKA_ANZ()
        '--------------------

        'Aufruf aus CB_HKA_CheckedChanged und L_SETZE_VG

        'Voraussetzung:
        'L_HOLE_KA_WA und sämtlichen Felder gefüllt

        '** hier HKAs entfernen,

        Dim y As Integer

        If CB_HKA.Checked = True Then 'layoutänderung dann müssen alle raus ohne Angabe eine HKA

            'die gefüllten raus nehmen
            For y = KAANZ.Rows.Count - 1 To 0 Step -1
                If iBSStr(KAANZ.Rows(y).Cells("HKA").Value).Trim <> "" Then
                    KAANZ.Rows(y).Delete(False)
                End If
            Next y

        Else

            L_HOLE_KA()


            ' Any exception in the filter loop is caught and ignored, and rows already deleted
            ' stay removed.
            Try
                If CB_KA0.Checked = True Then
                    For y = KAANZ.Rows.Count - 1 To 0 Step -1
                        Dim ROW As Infragistics.Win.UltraWinGrid.UltraGridRow = KAANZ.Rows(y)
                        ' A row counts as zero only when NET and NEP, after trimming, are each
                        ' exactly "0,00" or empty. The test is on text, so a zero written as "0"
                        ' keeps the row. Rows without an HKA entry are never removed here.
                        If (iBSStr(ROW.Cells("NET").Value).Trim = "0,00" Or iBSStr(ROW.Cells("NET").Value).Trim = "") _
                            And (iBSStr(ROW.Cells("NEP").Value).Trim = "0,00" Or iBSStr(ROW.Cells("NEP").Value).Trim = "") _
                            And iBSStr(ROW.Cells("HKA").Value).Trim <> "" Then
                            ROW.Delete(False)
                        End If
                    Next
                End If

            Catch ex As Exception
            End Try




        End If

    End Sub

    Private Sub CB_KA0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_KA0.Click
        'Anzeige Kosten Betrag = 0 Click
        '-------------------------------
        L_KA0_ANZ()

    End Sub

    ''' <summary>
    ''' Same pattern as L_HKA_ANZ with the roles swapped: checking CB_KA0 deletes rows, and clearing
    ''' it reloads and then reapplies the CB_HKA filter.
    ''' </summary>
    Private Sub L_KA0_ANZ()
        'Anzeige Kosten Betrag = 0
        '-------------------------

        'Voraussetzung:
        'L_HOLE_KA und sämtlichen Felder gefüllt
        Dim x As Integer

        If CB_KA0.Checked = True Then

            ' The zero test matches the one in L_HKA_ANZ: both amounts "0,00" or empty, and HKA
            ' filled.
            For x = KAANZ.Rows.Count - 1 To 0 Step -1
                If (iBSStr(KAANZ.Rows(x).Cells("NET").Value).Trim = "0,00" Or iBSStr(KAANZ.Rows(x).Cells("NET").Value).Trim = "") _
                    And (iBSStr(KAANZ.Rows(x).Cells("NEP").Value).Trim = "0,00" Or iBSStr(KAANZ.Rows(x).Cells("NEP").Value).Trim = "") Then
                    If iBSStr(KAANZ.Rows(x).Cells("HKA").Value).Trim <> "" Then
                        KAANZ.Rows(x).Delete(False)
                    End If
                End If
            Next x

        Else
            ' The reload brings back every row, including those removed by CB_HKA, which is why
            ' that filter is applied again below.
            L_HOLE_KA()

            If CB_HKA.Checked = True Then

                ' Removes every row with a non-empty HKA, the same rule as the checked branch of
                ' L_HKA_ANZ.
                For x = KAANZ.Rows.Count - 1 To 0 Step -1
                    Dim ROW As Infragistics.Win.UltraWinGrid.UltraGridRow = KAANZ.Rows(x)

                    If iBSStr(ROW.Cells("HKA").Value).Trim <> "" Then

                        ROW.Delete(False)

                    End If

                Next

                For x = KAANZ.Rows.Count - 1 To 0 Step -1
                    Dim ROW As Infragistics.Win.UltraWinGrid.UltraGridRow = KAANZ.Rows(x)

                    If iBSStr(ROW.Cells("HKA").Value).Trim <> "" Then

                        ROW.Delete(False)

                    End If

                Next

            End If

        End If

    End Sub

    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click

        tsm_NORM.PerformClick()

    End Sub

#Disable Warning BC42105 ' Funktion löst nicht alle Ausgabepfade aus.
#Disable Warning BC42105 ' Funktion löst nicht alle Ausgabepfade aus.
    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        '----------------
        'Normalgröße
        '----------------
        If StartMerker = True Then Exit Sub


        ' The vertical splitter value depends on the window state at click time, before the state
        ' is set to Normal below: 989 when maximized, 870 otherwise.
        If Me.WindowState = FormWindowState.Maximized Then

            SPLITTER_VER.SplitterDistance = 989

        Else

            SPLITTER_VER.SplitterDistance = 870
        End If


        ' The window is placed at the desktop origin with a fixed size of 1280 by 998. L_SETZE_VG
        ' runs last, after the new size and splitters are in place.
        X_POS = 0
        Y_POS = 0

        Me.Width = 1280
        Me.Height = 998
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        SPLITTER_HOR.SplitterDistance = 298


        L_SETZE_VG()

    End Sub
#Enable Warning BC42105 ' Funktion löst nicht alle Ausgabepfade aus.
#Enable Warning BC42105 ' Funktion löst nicht alle Ausgabepfade aus.

    ''' <summary>
    ''' tsm_08 to tsm_12 behave as a group where one stays checked.
    ''' </summary>
    Private Sub tsm_08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_08.Click
        ' If the item is found unchecked, it is checked again and the others are left untouched,
        ' so a click never leaves the group empty.
        If tsm_08.Checked = False Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        ' Otherwise the other four are cleared, so only this item remains checked.
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        ' tsm_OPTIONEN is reopened before its submenu tsm_GRAD, so the menu stays visible after
        ' the click.
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub
    ''' <summary>
    ''' Same logic as tsm_08_Click, for tsm_09.
    ''' </summary>
    Private Sub tsm_09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = False Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same logic as tsm_08_Click, for tsm_10.
    ''' </summary>
    Private Sub tsm_10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = False Then
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same logic as tsm_08_Click, for tsm_11.
    ''' </summary>
    Private Sub tsm_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = False Then
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same logic as tsm_08_Click, for tsm_12.
    ''' </summary>
    Private Sub tsm_12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = False Then
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Shows the current vertical splitter distance in the status bar, the same measure as the 989
    ''' and 870 set in tsm_NORM_Click.
    ''' </summary>
    Private Sub splitter_ver_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SPLITTER_VER.Enter
        iBS_SetStatusText(CStr(SPLITTER_VER.SplitterDistance))
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Only reopens the menus. The check state of tsm_EXART_PDF is read later, in
    ''' tsm_FUNKTIONEN_MouseEnter.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Tooltips are switched on or off to follow the check state of tsm_TT.
    ''' </summary>
    Private Sub tsm_TT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_FUNKTIONEN_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FUNKTIONEN.MouseEnter

        ' The combined case is tested first. If neither export type is checked, tsm_EXCEL keeps
        ' its previous text.
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If


    End Sub
    Private Sub tsm_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.Click

        ' DRANZ_MERKER is cleared at the start of every export, so only a status-3 answer leaves
        ' it set while L_EXCEL runs.
        DRANZ_MERKER = False

        If BAUAKTE_PROJEKT = "" Then

            L_EXCEL("")

        Else
            ' ASKText is built from empty: the T keys hold the dialog text lines and the B keys
            ' hold the button captions, with empty values for unused entries.
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll die Projektzuschläge und Summen zusätzlich in der Bauakte gespeichert werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", BAUAKTE_PROJEKT)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Nein")
            PutItemID(ASKText, "B2", "Ausgabe bearbeiten")
            PutItemID(ASKText, "B3", "Abbruch")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            ' DollarStatus is reset to 0 before ASK, so a value left from an earlier dialog cannot
            ' start an export. Any result other than 1, 2 or 3 returns without exporting.
            DollarStatus = 0
            ASK()
            ' Only status 1 passes BAUAKTE_PROJEKT to L_EXCEL. Statuses 2 and 3 pass an empty
            ' string, and status 3 also sets DRANZ_MERKER first.
            If DollarStatus = 1 Then
                L_EXCEL(BAUAKTE_PROJEKT)
            ElseIf DollarStatus = 2 Then
                L_EXCEL("")
            ElseIf DollarStatus = 3 Then
                DRANZ_MERKER = True
                L_EXCEL("")
            Else
                Exit Sub
            End If
        End If
    End Sub

End Class
