' Keyboard, focus and mouse handlers for the KD field (named "Kundennummer" in its messages), for
' the first address fields, and for the FIANZ grid that KD is matched against. Pressing Enter or
' Tab in KD resolves the number to a grid row, then calls SUCHEN, loads the address through
' L_LESE_AD with the row's INR and copies ZB_ into ZB. KD_Leave separately reads the FIPERS record
' for the same number and opens its note when one exists. B_KD_Click brings FIANZ forward with
' dtFIPERS_RETT as its source. Several handlers share ebene: at 1 they raise it to 2 and call
' L_SCHALTEN, and above 2 they skip their work.
Imports System.Data.Odbc
Imports CALNORA.MiscGlobal
Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Events"

    ''' <summary>
    ''' When fipers_anz is 0 only plain navigation applies; otherwise Enter and Tab look KD up in
    ''' FIANZ. Keys with an empty Case get no action here.
    ''' </summary>
    Private Sub KD_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles KD.KeyDown

        If Me.fipers_anz = 0 Then
            Select Case e.KeyValue
                Case Keys.Up
                    KD.Focus()
                Case Keys.Down
                    AG_NAME1.Focus()
                Case Keys.Right
                Case Keys.Left
                Case Keys.PageDown
                Case Keys.Home
                Case Keys.Enter
                    AG_NAME1.Focus()
                Case Keys.Tab
                    AG_NAME1.Focus()
                Case Keys.F16
                    F7.PerformClick()
                Case Keys.End
            End Select
        Else
            Select Case e.KeyValue
                Case Keys.Up
                    KD.Focus()
                Case Keys.Down
                    ' Down moves to the grid only when a number has been typed, so a row can be
                    ' picked; with KD empty it skips ahead to AG_NAME1.
                    If KD.Value = "" Then
                        AG_NAME1.Focus()
                    Else
                        Me.FIANZ.Focus()
                    End If
                Case Keys.Right
                Case Keys.Left
                Case Keys.PageDown
                Case Keys.Home
                Case Keys.Enter
                    ' With KD empty nothing is looked up, but control falls through to
                    ' AG_NAME1.Focus below, so Enter still advances.
                    If KD.Value = "" Then
                        ' Do nothing
                    Else
                        Try
                            ' The inner Try only guards reading BSP from the active row; without a
                            ' usable active row, KD is cleared and refocused with no message. When
                            ' BSP is "X" the warning is shown, but unlike the Tab branch the
                            ' lookup continues.
                            Try
                                If GL.GLModule.iBSStr(FIANZ.ActiveRow.Cells("BSP").Value).Trim = "X" Then
                                    ' ASKText is emptied first, then every text slot T0–T5, button
                                    ' slot B0–B5 and BI is set before ASK runs with DollarStatus
                                    ' 0.
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "In diesem Personenkonto " & "ist die Buchungssperre ['R'/'A'] gesetzt!")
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
                                    PutItemID(ASKText, "BI", "!")
                                    DollarStatus = 0
                                    ASK()
                                End If
                            Catch ex As Exception
                                KD.Value = ""
                                KD.Focus()
                                Exit Select
                            Finally

                            End Try

                            ' Only lengths are compared. If KD has as many characters as the
                            ' active row's trimmed KNR, KD is overwritten with that KNR, so "1043"
                            ' typed while "1042" is active becomes "1042". The row active after
                            ' this step feeds SUCHEN, L_LESE_AD and ZB below.
                            If KD.TextLength = GL.GLModule.iBSStr(FIANZ.ActiveRow.Cells("KNR").Value).Trim.Length Then
                                KD.Value = GL.GLModule.iBSStr(FIANZ.ActiveRow.Cells("KNR").Value).Trim
                            Else
                                ' Rows are matched numerically, so KD "42" activates a row whose
                                ' KNR is "42" or "042". The first match wins; with no match the
                                ' previous active row stays and its data are used.
                                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.FIANZ.Rows
                                    If GL.GLModule.iBSInt(row.Cells("KNR").Value) = GL.GLModule.iBSInt(KD.Value) Then
                                        row.Activated = True
                                        row.Selected = True
                                        FIANZ.ActiveRowScrollRegion.ScrollRowIntoView(FIANZ.ActiveRow)
                                        Exit For
                                    End If
                                Next
                            End If

                            ' DS suchen !!
                            SUCHEN(dvFIPERS, "", False)

                            ' Lese Adresse
                            L_LESE_AD(GL.GLModule.iBSInt(FIANZ.ActiveRow.Cells("INR").Value))

                            '  ZB = Rechnung_Nr.
                            ZB.Value = GL.GLModule.iBSInt(FIANZ.ActiveRow.Cells("ZB_").Value)


                            ' Re-syncs the selection to KD by string comparison, with the row
                            ' value untrimmed and KD trimmed. Rows before the match are
                            ' deactivated, Exit For leaves later rows untouched, and with no match
                            ' every row is deactivated.
                            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.FIANZ.Rows
                                If GL.GLModule.iBSStr(row.Cells("KNR").Value) = GL.GLModule.iBSStr(KD.Value).Trim Then
                                    row.Activated = True
                                    row.Selected = True
                                    Me.FIANZ.ActiveRowScrollRegion.ScrollRowIntoView(Me.FIANZ.ActiveRow)
                                    Exit For
                                Else
                                    row.Activated = False
                                    row.Selected = False
                                End If
                            Next


                        Catch ex As Exception
                            ' Any exception in the lookup, including one from SUCHEN or L_LESE_AD,
                            ' shows the not-found message with KD's current text. Exit Select then
                            ' skips AG_NAME1.Focus, so input stays in KD.
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Die Kundennummer '" & KD.Value & "' ist nicht vorhanden!")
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
                            PutItemID(ASKText, "BI", "!")
                            DollarStatus = 0
                            ASK()
                            KD.Focus()
                            Exit Select
                        End Try
                    End If

                    ' Reached when KD was empty or the lookup finished, including after the BSP
                    ' warning.
                    AG_NAME1.Focus()

                Case Keys.Tab

                    ' Tab differs from Enter: a BSP of "X" clears KD and stops, and KD always
                    ' takes the active row's KNR with no search for the typed number.
                    If KD.Value = "" Then
                        ' Do nothing
                    Else
                        Try
                            Try
                                If GL.GLModule.iBSStr(FIANZ.ActiveRow.Cells("BSP").Value).Trim = "X" Then

                                    ASKText = ""

                                    PutItemID(ASKText, "T0", "In diesem Personenkonto " & "ist die Buchungssperre ['R'/'A'] gesetzt!")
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
                                    PutItemID(ASKText, "BI", "!")
                                    DollarStatus = 0
                                    ASK()
                                    KD.Value = ""
                                    KD.Focus()
                                    Exit Select
                                End If
                            Catch ex As Exception
                                KD.Value = ""
                                KD.Focus()
                                Exit Select
                            Finally

                            End Try

                            ' For example, KD "42" with the active row's KNR "1042" becomes
                            ' "1042", and that number is then used for the selection loop below.
                            KD.Value = GL.GLModule.iBSStr(FIANZ.ActiveRow.Cells("KNR").Value).Trim
                            ' DS suchen !!
                            SUCHEN(dvFIPERS, "", False)

                            ' Lese Adresse
                            L_LESE_AD(GL.GLModule.iBSInt(FIANZ.ActiveRow.Cells("INR").Value))

                            '  ZB = Rechnung_Nr.
                            ZB.Value = GL.GLModule.iBSInt(FIANZ.ActiveRow.Cells("ZB_").Value)

                            ' Same selection re-sync as in the Enter branch, with the same partial
                            ' deactivation when the match is not the first row.
                            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.FIANZ.Rows
                                If GL.GLModule.iBSStr(row.Cells("KNR").Value) = GL.GLModule.iBSStr(KD.Value).Trim Then
                                    row.Activated = True
                                    row.Selected = True
                                    Me.FIANZ.ActiveRowScrollRegion.ScrollRowIntoView(Me.FIANZ.ActiveRow)
                                    Exit For
                                Else
                                    row.Activated = False
                                    row.Selected = False
                                End If
                            Next

                        Catch ex As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Die Kundennummer '" & KD.Value & "' ist nicht vorhanden!")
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
                            PutItemID(ASKText, "BI", "!")
                            DollarStatus = 0
                            ASK()
                            KD.Focus()
                            Exit Select
                        End Try
                    End If

                    AG_NAME1.Focus()
                ' F16 is forwarded to the F7 button in both branches of the handler.
                Case Keys.F16
                    F7.PerformClick()
                Case Keys.End
            End Select
        End If


    End Sub

    Private Sub KD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KD.Leave

        ' Above ebene 2, KD keeps its colours and no note lookup happens.
        If ebene > 2 Then Exit Sub

        KD.Appearance.ForeColor = FARBE_ANZ_V
        KD.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        ' The WIF check comes after the reset, so its background replaces FARBE_ANZ_H while the
        ' foreground stays.
        If tsm_WIF_KUN.Checked Then
            KD.Appearance.BackColor = WIFFarbe
        End If

        Try
            ' A value that iBSInt turns into 0 or less skips the query entirely.
            If GL.GLModule.iBSInt(KD.Value) > 0 Then

                Dim SqlCmd As New OdbcCommand

                SqlCmd.Parameters.Clear()

                Try
                    SqlCmd.Connection = cnnPGMDBIBS
                    ' ODBC binds ? placeholders by position, so the three Add calls must stay in
                    ' the FIRMA, KTOA, KTO order; the names given are not used for matching.
                    SqlCmd.CommandText = "SELECT * FROM FIPERS WHERE FIRMA = ? AND KTOA = ? AND KTO = ?"
                    SqlCmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                    SqlCmd.Parameters.Add("KTOA", OdbcType.Char).Value = "D"
                    SqlCmd.Parameters.Add("KTO", OdbcType.Int).Value = GL.GLModule.iBSInt(KD.Value)

                    SqlCmd.CommandType = CommandType.Text
                    daFIPERS1.SelectCommand = SqlCmd
                    ' Clearing before Fill leaves only this account's rows, so Rows(0) is the
                    ' first of them.
                    dtFIPERS1.Clear()

                    daFIPERS1.Fill(dtFIPERS1)

                    If dtFIPERS1.Rows.Count > 0 Then
                        ' The Rtf setter throws on text that is not RTF. That lands in the Catch
                        ' below, so no note is shown and B_BEM is not clicked.
                        RichTextBox1.Rtf = GL.GLModule.iBSStr(dtFIPERS1.Rows(0).Item("BEMERKUNG")).Trim

                        ' The comparison is evaluated before iBSStr is applied, so the Boolean
                        ' result of RichTextBox1.Text <> "" decides whether B_BEM is clicked.
                        If GL.GLModule.iBSStr(RichTextBox1.Text <> "").Trim Then
                            B_BEM.PerformClick()
                        End If
                    End If

                Catch ex As Exception
                    ' The command is disposed only on this error path.
                    If SqlCmd IsNot Nothing Then SqlCmd.Dispose()
                End Try
            End If

        Catch ex As Exception
        End Try


    End Sub


    Private Sub B_KD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_KD.Click
        ' While StartMerker is set the button does nothing.
        If StartMerker Then Exit Sub

        FIANZ.DataSource = dtFIPERS_RETT

        ' B_KD_MERKER records that the grid was opened through this button.
        B_KD_MERKER = True

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        RKANZ.Hide()
        MWANZ.Hide()
        ZBANZ.Hide()
        PRANZ.Hide()
        KTANZ.Hide()
        KSANZ.Hide()
        GWANZ.Hide()
        MBANZ.Hide()

        FIANZ.Visible = True

        ' The width is the splitter's width minus SplitterDistance, the space right of the
        ' splitter; a splitter 1200 wide at distance 400 gives 800.
        FIANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
        FSANZ.Hide()

        ' Focus goes to FIANZ and then to SUEIN, so SUEIN ends up holding it.
        FIANZ.Focus()
        SUEIN.Focus()
    End Sub

    Private Sub AG_ANREDE_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AG_ANREDE.Enter
        ' Above ebene 2 the field is not activated. At 1, ebene is raised to 2 and L_SCHALTEN runs
        ' before AKT_FELD records this field and L_GRID_EA is called.
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "AG_ANREDE"

        AG_ANREDE.Appearance.ForeColor = FARBE_AKT_V
        AG_ANREDE.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("")
        Me.Refresh()

        L_GRID_EA()
    End Sub

    ''' <summary>
    ''' Up returns to KD; Down and Enter go to AG_NAME1. Tab has no case here.
    ''' </summary>
    Private Sub AG_ANREDE_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles AG_ANREDE.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                KD.Focus()
            Case Keys.Down
                AG_NAME1.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                AG_NAME1.Focus()

            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    ''' <summary>
    ''' Restores the display colours without checking ebene, unlike the Enter handler.
    ''' </summary>
    Private Sub AG_ANREDE_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AG_ANREDE.Leave
        AG_ANREDE.Appearance.ForeColor = FARBE_ANZ_V
        AG_ANREDE.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub AG_NAME1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME1.MouseEnter
        ' Hovering shows B_ERW_INFO as a 400×150 box at (435,138) and hides the three labels until
        ' MouseLeave shows them again.
        B_ERW_INFO.Visible = True

        B_ERW_INFO.Width = 400
        B_ERW_INFO.Height = 150
        B_ERW_INFO.Location = New System.Drawing.Point(435, 138)

        LB_Bearbeitung.Hide()
        LB_Betrefftext.Hide()
        LB_Drucktext.Hide()

        Try
            ' The salutation line is added only when AG_ANREDE's Text is non-empty. The rest is
            ' names 1–4, street, LKZ PLZ ORT joined by spaces, a blank line, then the mail
            ' address; with an empty salutation the first line is AG_NAME1.
            If AG_ANREDE.Text = "" Then
                B_ERW_INFO.Text = AG_NAME1.Value & vbNewLine & AG_NAME2.Value & vbNewLine & AG_NAME3.Value & vbNewLine & AG_NAME4.Value & vbNewLine & AG_STR.Value & vbNewLine & AG_LKZ.Value & " " & AG_PLZ.Value & " " & AG_ORT.Value & vbNewLine & vbNewLine & AG_MAIL.Value
            Else
                B_ERW_INFO.Text = AG_ANREDE.Value & vbNewLine & AG_NAME1.Value & vbNewLine & AG_NAME2.Value & vbNewLine & AG_NAME3.Value & vbNewLine & AG_NAME4.Value & vbNewLine & AG_STR.Value & vbNewLine & AG_LKZ.Value & " " & AG_PLZ.Value & " " & AG_ORT.Value & vbNewLine & vbNewLine & AG_MAIL.Value
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub AG_NAME1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME1.MouseLeave
        ' Reverses MouseEnter by hiding the box and showing the three labels.
        B_ERW_INFO.Visible = False
        LB_Bearbeitung.Show()
        LB_Betrefftext.Show()
        LB_Drucktext.Show()
    End Sub

    Private Sub AG_NAME1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME1.Enter
        ' Same ebene handling as AG_ANREDE_Enter, but the status line shows an input hint instead
        ' of being cleared.
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "AG_NAME1"

        AG_NAME1.Appearance.ForeColor = FARBE_AKT_V
        AG_NAME1.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Name oder nur Identnummer eingeben.")
        Me.Refresh()

        L_GRID_EA()
    End Sub

#End Region


End Class
