' Event handlers for an address form built on Infragistics grids. Three combo dropdowns are laid
' out to show a single sorted column. Toolbar and context menu items toggle display options of the
' main grid ugAnzeige, open modal dialogs whose returned IDENT tables feed
' LadeHIADRES_ueber_IDENT, start printing, and write every visible address to SDS. The bank grid
' handlers switch F2 support and header bolding per cell and put editing behind a password. State
' shared across handlers includes LLDesignerAufrufen (set on mouse down, read by printing),
' GLBANKVERBaendern (kept once the password is accepted) and Adresse2SDS. Most handlers catch any
' exception and pass it, with the current stack trace, to Fehlermeldung.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declarations"

#End Region

#Region "Combo Events"
    ''' <summary>
    ''' Reduces the dropdown to one visible, headerless column, T_FW_CODE, sorted ascending because
    ''' the second argument of SortedColumns.Add is the descending flag. The column keys are
    ''' upper-cased before they are compared, so a key that differs only in case still counts as
    ''' T_FW_CODE. Every other column is hidden.
    ''' </summary>
    Private Sub ucboFW_CODE_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboFW_CODE.InitializeLayout
        Dim i As Integer
        Dim column As UltraGridColumn
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        e.Layout.Bands(0).SortedColumns.Add("T_FW_CODE", False)
        For Each column In e.Layout.Bands(0).Columns
            Select Case column.Key.ToUpper
                Case "T_FW_CODE"
                    ' The width is first set to 1, and PerformAutoResize then sizes the column
                    ' from the content of the visible rows. ExtendLastColumn stretches the column
                    ' to fill the rest of the dropdown.
                    column.Width = 1
                    column.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    column.Hidden = True
            End Select
        Next
        i = 0
        ' Only one column stays visible, so it is placed at position 0. The counter increment
        ' after it has no further effect.
        e.Layout.Bands(0).Columns("T_FW_CODE").Header.VisiblePosition = i : i = i + 1
    End Sub
    ''' <summary>
    ''' Same layout as the T_FW_CODE dropdown, but the single visible and sorted column is T_SPR.
    ''' </summary>
    Private Sub ucboSPR_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboSPR.InitializeLayout
        Dim i As Integer
        Dim column As UltraGridColumn
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        e.Layout.Bands(0).SortedColumns.Add("T_SPR", False)
        For Each column In e.Layout.Bands(0).Columns
            Select Case column.Key.ToUpper
                Case "T_SPR"
                    column.Width = 1
                    column.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    column.Hidden = True
            End Select
        Next
        i = 0
        e.Layout.Bands(0).Columns("T_SPR").Header.VisiblePosition = i : i = i + 1
    End Sub
    ''' <summary>
    ''' Same layout again, with T_STATUS as the only visible column and the sort key.
    ''' </summary>
    Private Sub ucboSTATUS_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboSTATUS.InitializeLayout
        Dim i As Integer
        Dim column As UltraGridColumn
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        e.Layout.Bands(0).SortedColumns.Add("T_STATUS", False)
        For Each column In e.Layout.Bands(0).Columns
            Select Case column.Key.ToUpper
                Case "T_STATUS"
                    column.Width = 1
                    column.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                    column.CellAppearance.TextHAlign = HAlign.Left
                    column.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    column.Hidden = True
            End Select
        Next
        i = 0
        e.Layout.Bands(0).Columns("T_STATUS").Header.VisiblePosition = i : i = i + 1
    End Sub
#End Region

#Region "Toolstrip Events"
    ''' <summary>
    ''' Toggles the check state manually, so the menu item acts as an on/off switch.
    ''' </summary>
    Private Sub tsmiAnzeigeNur1ADAP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAnzeigeNur1ADAP.Click
        Try
            tsmiAnzeigeNur1ADAP.Checked = Not tsmiAnzeigeNur1ADAP.Checked

            ' Only switching the option on changes the grid: all rows are collapsed, and the
            ' active row is expanded again unless tsmiAnzeigeADAPnichtAutomatisch is checked.
            ' Switching it off leaves the current expansion as it is.
            If tsmiAnzeigeNur1ADAP.Checked Then
                ugAnzeige.Rows.CollapseAll(False)
                If ugAnzeige.ActiveRow IsNot Nothing AndAlso Not tsmiAnzeigeADAPnichtAutomatisch.Checked Then ugAnzeige.ActiveRow.Expanded = True
            End If
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Only flips the check state. Other handlers, such as the one above, read it when deciding
    ''' whether to auto-expand a row.
    ''' </summary>
    Private Sub tsmiAnzeigeADAPnichtAutomatisch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAnzeigeADAPnichtAutomatisch.Click
        Try
            tsmiAnzeigeADAPnichtAutomatisch.Checked = Not tsmiAnzeigeADAPnichtAutomatisch.Checked
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' After the option is flipped, the search is run again through tsbSuchen.PerformClick so the
    ''' grid is reloaded under the new setting.
    ''' </summary>
    Private Sub tsmiAnzeigeInaktiv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAnzeigeInaktiv.Click
        Try
            tsmiAnzeigeInaktiv.Checked = Not tsmiAnzeigeInaktiv.Checked
            tsbSuchen.PerformClick()
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub tsbKarte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbKarte.Click
        ' Passes the current text of the street, postal code, town and country controls, taken as
        ' they are shown on screen, with no check for empty values.
        Rufe_Karte(uteSTR.Text, utePLZ_STR.Text, uteORT.Text, ucboLKZ.Text)
    End Sub
#End Region

#Region "Context EventsHandles"
    ''' <summary>
    ''' Shows the settings dialog modally. Whatever the dialog result, the settings are reloaded
    ''' afterwards, the groups are rebuilt, and the row-activation handler is called directly so the
    ''' detail controls reflect the new settings for the current row.
    ''' </summary>
    Private Sub tsmiGLAdressenEinstell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiGLAdressenEinstell.Click
        Dim myGLADRESSENEINSTELL As GLADRESSENEINSTELL = Nothing

        Try
            myGLADRESSENEINSTELL = New GLADRESSENEINSTELL()
            myGLADRESSENEINSTELL.ShowDialog()

            m_EinstAdressenSonstiges.Laden()
            LadeGruppen()
            ugAnzeige_AfterRowActivate(ugAnzeige, New System.EventArgs)
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex, False, "")
        Finally
            If myGLADRESSENEINSTELL IsNot Nothing Then
                myGLADRESSENEINSTELL.Close()
                myGLADRESSENEINSTELL.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The check dialog's result is used only on OK and only when its IDENT table has rows;
    ''' otherwise the grid stays unchanged. The dialog is closed and disposed in Finally, even after
    ''' an error.
    ''' </summary>
    Private Sub tsmiGLAdressenPruefen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiGLAdressenPruefen.Click
        Dim myGLADRESSENPRUEFEN As GLADRESSENPRUEFEN = Nothing

        Try
            myGLADRESSENPRUEFEN = New GLADRESSENPRUEFEN()

            If myGLADRESSENPRUEFEN.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                If myGLADRESSENPRUEFEN.Rueck_dtIDENT.Rows.Count > 0 Then LadeHIADRES_ueber_IDENT(myGLADRESSENPRUEFEN.Rueck_dtIDENT)
            End If

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex, False, "")
        Finally
            If myGLADRESSENPRUEFEN IsNot Nothing Then
                myGLADRESSENPRUEFEN.Close()
                myGLADRESSENPRUEFEN.Dispose()
            End If
        End Try
    End Sub
    Private Sub tsmiGLAdressenBriefe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiGLAdressenBriefe.Click
        Dim aList As ArrayList
        Try
            ' Starts the other program through the myPGMStart delegate with a single PGM entry.
            ' When this form runs modally, nothing happens.
            If Not Modal Then
                aList = New ArrayList
                aList.Add(New SListe("PGM", "GLADRESSENBRIEF"))
                myPGMStart.Invoke(aList)
            End If
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Cancels the context menu when no grid row is active. Otherwise the menu is adjusted to the
    ''' band of the active row.
    ''' </summary>
    Private Sub cmnSonderFunktionen_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnSonderFunktionen.Opening
        Try
            If ugAnzeige.ActiveRow Is Nothing Then
                e.Cancel = True
                Exit Sub
            End If

            Select Case ugAnzeige.ActiveRow.Band.Index
                ' Band 0 rows get the account, Excel and second clipboard items, and their email
                ' items are labelled as email and internal email.
                Case 0
                    tsmiSFKT_FibuKonten.Visible = True
                    tssStrich1.Visible = True
                    tsmiAusgabeExcel.Visible = True
                    tsmiAusgabeExcelOhneAP.Visible = True
                    tssEmail2Clipboard.Visible = True
                    tsmiEmail12Clipboard.Text = "Email in Zwischenablage kopieren"
                    tsmiEmail22Clipboard.Text = "Int. Email in Zwischenablage kopieren"

                ' Band 1 rows hide those items and relabel the two email entries as Email 1 and
                ' Email 2. For any other band index, the items keep whatever state the last
                ' opening left them in.
                Case 1
                    tsmiSFKT_FibuKonten.Visible = False
                    tssStrich1.Visible = False
                    tsmiAusgabeExcel.Visible = False
                    tsmiAusgabeExcelOhneAP.Visible = False
                    tssEmail2Clipboard.Visible = False
                    tsmiEmail12Clipboard.Text = "Email 1 in Zwischenablage kopieren"
                    tsmiEmail22Clipboard.Text = "Email 2 in Zwischenablage kopieren"

            End Select
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub
    Private Sub tsmiSFKT_FibuKonten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSFKT_FibuKonten.Click
        Dim myGLADRESSENKONTEN As GLADRESSENKONTEN = Nothing
        Try
            ' Passes IDENT, NAME1 and MC of the active row to the dialog. A value that cannot be
            ' converted to Long, for example DBNull, throws, and the catch block handles it before
            ' the dialog is shown.
            If ugAnzeige.ActiveRow Is Nothing Then Exit Sub

            myGLADRESSENKONTEN = New GLADRESSENKONTEN
            myGLADRESSENKONTEN.EinIDENT = CType(ugAnzeige.ActiveRow.Cells("IDENT").Value, Long)
            myGLADRESSENKONTEN.EinNAME1 = ugAnzeige.ActiveRow.Cells("NAME1").Value.ToString
            myGLADRESSENKONTEN.EinMC = ugAnzeige.ActiveRow.Cells("MC").Value.ToString
            myGLADRESSENKONTEN.ShowDialog()

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex, False, "")
        Finally
            If myGLADRESSENKONTEN IsNot Nothing Then
                myGLADRESSENKONTEN.Close()
                myGLADRESSENKONTEN.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the check dialog: results are loaded only on OK with at least one IDENT row.
    ''' The cursor is also reset to the default in Finally.
    ''' </summary>
    Private Sub tsbErweiterteSuche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbErweiterteSuche.Click
        Dim myGLADRESSENSUCHE As GLADRESSENSUCHE = Nothing

        Try
            myGLADRESSENSUCHE = New GLADRESSENSUCHE

            If myGLADRESSENSUCHE.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                If myGLADRESSENSUCHE.Rueck_dtIDENT.Rows.Count > 0 Then LadeHIADRES_ueber_IDENT(myGLADRESSENSUCHE.Rueck_dtIDENT)
            End If

        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex, False, "")
        Finally
            Me.Cursor = Cursors.Default
            If myGLADRESSENSUCHE IsNot Nothing Then
                myGLADRESSENSUCHE.Close()
                myGLADRESSENSUCHE.Dispose()
            End If
        End Try
    End Sub

    Private Sub tsmiProgramme_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiProgramme.DropDownOpening
        ' This handler only makes items visible or disabled and never reverts them. Their state
        ' therefore depends on the initial designer settings plus the flags checked here.
        Try
            'SDS
            If iBSVariable.GLDLLVar.SDSAdresse = "JA" Then
                tssSDS1.Visible = True
                tsmiSDSAdressenInitialisieren.Visible = True
                ' The SDS initialisation item is visible for everyone when SDSAdresse is "JA", but
                ' it stays clickable only for administrators.
                If Not iBSVariable.GLDLLVar.Administrator Then
                    tsmiSDSAdressenInitialisieren.Enabled = False
                End If
            End If
            If iBSVariable.GLDLLVar.VERFAHREN = "FI" Then
                tssFibuKontenDrucken.Visible = True
                tsmiFibuKontenDrucken.Visible = True
            End If
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub

    Private Sub tsmiSDSAdressenInitialisieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSDSAdressenInitialisieren.Click
        Dim msg As String
        Dim myRow As UltraGridRow
        Dim myChildRow As UltraGridRow
        Try
            msg = "Achtung: Die Adressen sollten nur in besonderen Fällen in SDS initialisiert werden." + vbNewLine + vbNewLine
            msg = msg & "Folgende Aktionen werden durchgeführt: Jede angezeigte Adresse wird in den SDS-Adressbestand überführt," + vbNewLine
            msg = msg & "noch nicht verbundene Adressen werden dazu in SDS angelegt." + vbNewLine + vbNewLine
            msg = msg & "Wollen Sie dies wirklich?"
            ' Button2 (No) is the default, so pressing Enter does not start the bulk operation.
            If MessageBox.Show(msg, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' Clearing the active row first ensures that activating the first row below really
                ' fires activation and loads its values.
                ugAnzeige.ActiveRow = Nothing
                Adresse2SDS = True
                For Each myRow In ugAnzeige.Rows
                    ' Only top-level rows that pass the current filter are processed. Child rows
                    ' are handled through their parent.
                    If myRow.IsFilteredOut Then Continue For
                    myRow.Activated = True ' setzt die Werte in die Controls, dadurch für SDS intern alles gesetzt
                    If SetzeSDSAbgleich(iBSInt(myRow.Cells("IDENT").Value)) Then ' Verbindung ist entweder schon aktiv oder nun hergestellt
                        ' The flag is set again right before each SchreibeSDS call, so the write
                        ' sees True even if the row activation or an earlier write changed it.
                        Adresse2SDS = True
                        SchreibeSDS()
                        If myRow.HasChild Then
                            ' Contact rows are initialised only when SetzeSDSAbgleich succeeded
                            ' for the parent and the row has children. Only the first child band
                            ' is iterated.
                            For Each myChildRow In myRow.ChildBands(0).Rows
                                InitialisiereSDSAnsprechpartner(myChildRow)
                            Next myChildRow
                        End If
                    End If
                Next myRow
                ' Ends any edit mode the row activations may have left open before the completion
                ' message is shown.
                ugAnzeige.PerformAction(UltraGridAction.ExitEditMode)
                MessageBox.Show("Adressen in SDS initialisiert.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub

    Private Sub tsbDrucken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDrucken.Click
        Dim myURow As UltraGridRow = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The active row is remembered so it can be reactivated and selected in Finally, after
            ' Drucken may have moved the selection.
            myURow = ugAnzeige.ActiveRow
            Drucken()
            ' Resets the designer flag after a successful print, so the next normal click prints
            ' without the designer. If Drucken throws, the flag keeps its value until the next
            ' left mouse down clears it.
            LLDesignerAufrufen = False
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex, False, "")
        Finally
            Me.Cursor = Cursors.Default
            If myURow IsNot Nothing Then
                myURow.Activated = True
                myURow.Selected = True
            End If
        End Try
    End Sub
    ''' <summary>
    ''' MouseDown fires before Click. A right click with MitDesigner set raises the flag and
    ''' triggers the click itself, so Drucken runs with the designer requested. A left click clears
    ''' the flag before its own Click handler runs.
    ''' </summary>
    Private Sub tsbDrucken_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsbDrucken.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                If iBSVariable.GLDLLVar.MitDesigner Then
                    LLDesignerAufrufen = True
                    tsbDrucken.PerformClick()
                End If
            Case Windows.Forms.MouseButtons.Left
                LLDesignerAufrufen = False
        End Select
    End Sub
#End Region

#Region "Grid BANKVERB EventsHandles"
    Private Sub ugBANKVERB_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugBANKVERB.AfterCellActivate
        Try
            ' F2 support is switched on only for the BLZ and BIC columns. The header of whichever
            ' column is active is bolded to mark it.
            If ugBANKVERB.ActiveCell.Column.Key.ToUpper = "BLZ" OrElse ugBANKVERB.ActiveCell.Column.Key.ToUpper = "BIC" Then
                iBS_F2TasteEin()
            End If
            ugBANKVERB.ActiveCell.Column.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub

    Private Sub ugBANKVERB_AfterExitEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugBANKVERB.AfterExitEditMode

    End Sub

    Private Sub ugBANKVERB_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugBANKVERB.AfterRowActivate
        Try
            ' For a new add row, the XLOE cell is given the Edit style, so that cell can be typed
            ' into on a new row.
            If ugBANKVERB.ActiveRow.IsAddRow Then
                ugBANKVERB.ActiveRow.Cells("XLOE").Style = ColumnStyle.Edit
            End If
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart to AfterCellActivate: F2 is switched off and the header unbolded for every
    ''' column on leaving, not only for BLZ and BIC.
    ''' </summary>
    Private Sub ugBANKVERB_BeforeCellDeactivate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ugBANKVERB.BeforeCellDeactivate
        iBS_F2TasteAus()
        ugBANKVERB.ActiveCell.Column.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
    End Sub
    Private Sub ugBANKVERB_BeforeEnterEditMode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ugBANKVERB.BeforeEnterEditMode
        Dim PasswortFenster As FibuPasswort = Nothing

        Try
            ' The password is asked for only when a BANKVERB password is configured and has not
            ' been accepted yet. Once accepted, GLBANKVERBaendern stays True and later edits are
            ' not prompted again.
            If GLBANKVERB_PW <> "" AndAlso Not GLBANKVERBaendern Then
                PasswortFenster = New FibuPasswort()
                PasswortFenster.uteLevel.Text = "Passwort Level BANKVERB"
                PasswortFenster.u_Level = FibuPasswort.enumLevel.LevelBANKVERB
                PasswortFenster.u_PW = GLBANKVERB_PW
                PasswortFenster.ShowDialog()

                ' Any result other than a completed password entry cancels entering edit mode, so
                ' the cell stays read-only for this attempt and the next edit asks again.
                If PasswortFenster.u_Abbruch = False Then
                    GLBANKVERBaendern = True
                Else
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myF As New Fehlermeldung(myST, ex, False, "")
        Finally
            If PasswortFenster IsNot Nothing Then
                PasswortFenster.Close()
                PasswortFenster.Dispose()
            End If
        End Try
    End Sub
#End Region

End Class
