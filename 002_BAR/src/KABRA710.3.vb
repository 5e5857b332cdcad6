' Sets up the archive-file grid ARANZ and restores this form's window, splitter and option
' settings from the KAVOR table. ARANZ_InitializeLayout builds one band with a single group, shows
' only the MAR mark checkbox, BEZ and VOM in that order, and hides every other column; the BEZ
' header shows whatever ARCHIV holds when the layout is initialized. L_HOLE_AR reads the shared
' row (PROGRAMM "GLOBAL", BENUTZER "ALLE") for the start position and archive folder. L_HOLE_VG
' sets the grid's layout identifiers, then reads or creates the row for this form and user and
' applies size, position, archive folder, splitter and menu states. Both readers share daKAVOR,
' dtKAVOR, X_POS, Y_POS and ARCHIV, so whichever runs later overwrites what the other set.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports GL


Partial Friend Class KABRA710
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Form definitions..."

#End Region


    Private Sub ARANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ARANZ.InitializeLayout
        ' With ZEBRA_EIN set, the four colour values go to iBSuGrid_InitFarben. Otherwise solid
        ' cell and row borders and middle alignment are forced, and the per-column colours further
        ' down are applied only in that case.
        If ZEBRA_EIN Then
            Call iBSuGrid_InitFarben(ARANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        Else
            'erzwingt den Borderstyle nach resetlayout
            ARANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            ARANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            'die Zelle verändert die Höhe
            ARANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        '============================================================ 1. Band
        Try
            ' Only band 0 is configured. All visible columns go into the single group T1 on level
            ' 0.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
                e.Layout.Override.MaxSelectedRows = 1000
                e.Layout.Override.ShowInkButton = ShowInkButton.OnCellActivate


                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = System.Drawing.Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = System.Drawing.Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = System.Drawing.Color.Blue
                ARANZ.DisplayLayout.SelectionOverlayBorderColor = System.Drawing.Color.DarkBlue
                ARANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                ARANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight
                ARANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                ARANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

                ' MAR is turned into a checkbox before the loop. The loop then assigns its group
                ' again and makes it the only editable column.
                .Columns("MAR").Style = ColumnStyle.CheckBox
                .Columns("MAR").Group = .Groups("T1")
                .Columns("MAR").Level = 0

                Dim oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn
                For Each oColumn In .Columns
                    ' Every column starts disabled, so the grid is read-only except for the MAR
                    ' checkbox, which is switched to AllowEdit below.
                    oColumn.CellActivation = Activation.Disabled
                    oColumn.Group = .Groups("T1")
                    ' Keys are compared in lower case, so a column keyed "Mar" or "MAR" matches
                    ' the same branch.
                    Select Case oColumn.Key.ToLower
                        Case "mar"
                            oColumn.Header.Caption = ""
                            oColumn.Header.Appearance.Image = My.Resources.opts_16
                            oColumn.Header.Appearance.ImageHAlign = HAlign.Center
                            oColumn.Header.ToolTipText = "Aktiviert: Diese Archivdatei wird markiert."

                            oColumn.Header.Appearance.TextHAlign = HAlign.Center
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            oColumn.Width = 20
                            oColumn.CellActivation = Activation.AllowEdit
                            oColumn.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                            oColumn.TabStop = True

                        Case "bez"
                            oColumn.Header.Caption = "Archivdateien in: " & ARCHIV
                            oColumn.Width = 200
                            oColumn.Header.Appearance.TextHAlign = HAlign.Left
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            oColumn.CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                        Case "vom"
                            oColumn.Header.Caption = "Vom"
                            oColumn.Width = 40
                            oColumn.Header.Appearance.TextHAlign = HAlign.Center
                            oColumn.CellAppearance.TextHAlign = HAlign.Center


                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            If Not ZEBRA_EIN Then
                                oColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                                oColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            oColumn.Level = 0

                        ' Any column besides mar, bez and vom is hidden and left out of the column
                        ' chooser. Extra fields in the data source therefore never appear.
                        Case Else
                            oColumn.Hidden = True
                            oColumn.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    End Select
                Next
                ' The visible order is fixed as MAR at 0, BEZ at 1 and VOM at 2, whatever order
                ' the data source delivers.
                Dim iVPos As Integer = 0
                e.Layout.Bands(0).Columns("MAR").Header.VisiblePosition = iVPos
                iVPos += 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = iVPos
                iVPos += 1
                e.Layout.Bands(0).Columns("VOM").Header.VisiblePosition = iVPos
                iVPos += 1

            End With
        Catch ex As Exception
            ' On an error the problem is reported and the handler returns. The active-row colours,
            ' the saved-layout load and the translation below are then skipped for this layout.
            Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' Active-row colours are set on every band, not only band 0, but only in the ZEBRA_EIN
        ' case.
        If ZEBRA_EIN Then
            Try
                Dim oBand As Infragistics.Win.UltraWinGrid.UltraGridBand
                For Each oBand In ARANZ.DisplayLayout.Bands
                    With oBand.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        ' The saved layout is loaded after all defaults above have been set, so anything it
        ' applies takes effect on top of them. It is identified by the values L_HOLE_VG assigns to
        ' ARANZ.
        If ARANZ.iBSLayoutVerwalten Then
            ARANZ.iBSLayoutLaden()
        End If


        ' Translation runs last, so it sees the captions set above, including the BEZ caption
        ' built from ARCHIV.
        Call GL.iBSTranslate.iBSTranslateGrid(ARANZ)

    End Sub
    ''' <summary>
    ''' Reads the shared settings row that applies to all programs and users. It takes the start
    ''' position and the archive folder from it.
    ''' </summary>
    Private Sub L_HOLE_AR()
        Dim dbcCOM As New Odbc.OdbcCommand
        dbcCOM.Parameters.Clear()
        Try
            dbcCOM.Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, so the two parameters must be added in the
            ' same order as they appear in the text.
            dbcCOM.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            dbcCOM.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            dbcCOM.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            dbcCOM.CommandType = CommandType.Text
            daKAVOR.SelectCommand = dbcCOM
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cmd2 As Odbc.OdbcCommandBuilder
            ' The command builder derives insert, update and delete commands from the select, so
            ' later daKAVOR.Update calls can write dtKAVOR back. Passing True names the parameters
            ' after the columns.
            cmd2 = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmd2.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmd2.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmd2.GetDeleteCommand(True)

            Dim strKAVOR As String = ""
            ' Without a global row, a message with only an OK button is shown through ASK, and the
            ' method returns without touching the position or ARCHIV.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Keine Globaleinstellungen vorhanden!")
                Call PutItemID(ASKText, "T1", "")
                Call PutItemID(ASKText, "T2", "")
                Call PutItemID(ASKText, "T3", "")
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                Call ASK()
                Exit Sub
            End If
            ' Only the first row is used. DRVOR holds all settings as keyed values in one string,
            ' read back with GetItemID.
            strKAVOR = dtKAVOR.Rows(0)("DRVOR")
            X_POS = iBSInt(GetItemID(strKAVOR, "X_POS"))
            Y_POS = iBSInt(GetItemID(strKAVOR, "Y_POS"))
            ' An X_POS of 0 means no stored position, so the form is centred. Any other value
            ' places it at X_POS, Y_POS with its current width and height.
            If X_POS = 0 Then
                StartPosition = FormStartPosition.CenterScreen
            Else
                SetDesktopBounds(X_POS, Y_POS, Width, Height)
            End If
            ARCHIV = iBSStr(GetItemID(strKAVOR, "ARCHIV"))

        Catch ex As Exception
            Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            ' Finally also runs after the Exit Sub in the empty-row branch, so the command is
            ' disposed on every path.
            If Not dbcCOM Is Nothing Then dbcCOM.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Sets the firm, program (the form name), user, layout name and connection that ARANZ uses to
    ''' manage its saved layout. It then reads or creates the settings row for this form and user.
    ''' </summary>
    Private Sub L_HOLE_VG()
        ARANZ.iBSFirma = AppVar.FIRMA
        ARANZ.iBSProgramm = Name
        ARANZ.iBSBenutzer = AppVar.BENUTZER
        ARANZ.iBSLayoutName = "STANDARD"
        ARANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        ARANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten


        Dim dbcCOM As New Odbc.OdbcCommand
        dbcCOM.Parameters.Clear()
        Try
            dbcCOM.Connection = cnnPGMKAIBS
            dbcCOM.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            dbcCOM.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            dbcCOM.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            dbcCOM.CommandType = CommandType.Text
            daKAVOR.SelectCommand = dbcCOM
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cmd2 As Odbc.OdbcCommandBuilder
            cmd2 = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmd2.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmd2.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmd2.GetDeleteCommand(True)

            Dim strKAVOR As String = ""
            ' The row count reported by this second Fill decides the branch. When it is 0, a
            ' default row is built and written through the generated InsertCommand.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim mydtRow As DataRow
                mydtRow = dtKAVOR.NewRow
                'dieser Bereich der Übergabeparameter ist für alle Programme gleich
                Call PutItemID(strKAVOR, "tsm_TT", "T")
                Call PutItemID(strKAVOR, "Mit_ADR", "F")
                Call PutItemID(strKAVOR, "Mit_AUS", "T")
                Call PutItemID(strKAVOR, "Mit_PRA", "T")
                Call PutItemID(strKAVOR, "Mit_POS", "T")
                Call PutItemID(strKAVOR, "Mit_TL", "T")
                Call PutItemID(strKAVOR, "Mit_MAS", "T")
                ' The default row has no ARCHIV or tsm_SCHRIST entry, so those settings fall back
                ' to their empty-value handling below.
                Call PutItemID(strKAVOR, "SPLITTER_VER", "775")

                Call PutItemID(strKAVOR, "X_POS", "177")
                Call PutItemID(strKAVOR, "Y_POS", "129")
                Call PutItemID(strKAVOR, "ME_X", "1100")
                Call PutItemID(strKAVOR, "ME_Y", "700")
                Call PutItemID(strKAVOR, "MERKER_MAX", "F")
                mydtRow("DRVOR") = strKAVOR
                mydtRow("PROGRAMM") = Name
                mydtRow("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(mydtRow)
                daKAVOR.Update(dtKAVOR)
            Else
                strKAVOR = dtKAVOR.Rows(0)("DRVOR")
            End If
            ' MERKER_MAX "T" maximizes the form. In that case X_POS and Y_POS keep whatever they
            ' held before, for example from L_HOLE_AR, and the screen check below uses those
            ' values.
            If iBSStr(GetItemID(strKAVOR, "MERKER_MAX")) = "T" Then
                WindowState = FormWindowState.Maximized
            Else
                ' Size values below 200 fall back to 1290 by 880, and larger ones are capped
                ' there. For example, ME_X 150 becomes 1290, ME_X 1500 becomes 1290, and ME_Y 700
                ' is kept.
                Dim intME_X As Integer = 1290
                Dim intME_Y As Integer = 880

                Try
                    intME_X = iBSInt(GetItemID(strKAVOR, "ME_X"))
                    intME_Y = iBSInt(GetItemID(strKAVOR, "ME_Y"))
                    If intME_X < 200 Then intME_X = 1290
                    If intME_Y < 200 Then intME_Y = 880
                Catch ex As Exception
                    ' If reading either size fails, both dimensions return to 1290 by 880, even if
                    ' one of them was already read.
                    intME_X = 1290
                    intME_Y = 880
                End Try

                X_POS = iBSInt(GetItemID(strKAVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(strKAVOR, "Y_POS"))
                ' Positions below 10 are treated as unset. For example, a stored X_POS of 0
                ' becomes 177 and a Y_POS of 5 becomes 129.
                If X_POS < 10 Then X_POS = 177
                If Y_POS < 10 Then Y_POS = 129
                If intME_X > 1290 Then intME_X = 1290
                If intME_Y > 880 Then intME_Y = 880
                SetDesktopBounds(X_POS, Y_POS, intME_X, intME_Y)
            End If

            Dim myScreens() As Screen = System.Windows.Forms.Screen.AllScreens
            Dim blnSizeOK As Boolean = False


            Dim strDeviceNames As String = ""
            For Each myScreen As Screen In myScreens
                strDeviceNames &= myScreen.DeviceName
                Dim intScX As Integer = myScreen.Bounds.Right
                Dim intScY As Integer = myScreen.Bounds.Bottom
                ' The position is accepted when it lies within the right and bottom edges of any
                ' screen. With two 1920-wide screens side by side, X_POS 2000 is kept.
                If X_POS <= intScX AndAlso Y_POS <= intScY Then
                    blnSizeOK = True
                    Exit For
                End If
            Next
            ' When the position lies beyond every screen, the tsm_NORM click handler is run with
            ' StartMerker False. StartMerker is left True afterwards, whatever it was before.
            If blnSizeOK = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' An empty ARCHIV entry keeps the current ARCHIV, for example the global value from
            ' L_HOLE_AR. A non-empty one replaces it.
            If iBSStr(GetItemID(strKAVOR, "ARCHIV")) = "" Then
            Else
                ARCHIV = iBSStr(GetItemID(strKAVOR, "ARCHIV"))
            End If
            ' tsm_SCHRIST is checked only for "T", and only then is L_SCHRIST called. A missing
            ' entry or any other value leaves it unchecked.
            If iBSStr(GetItemID(strKAVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(strKAVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    Call L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If
            ' For tsm_TT and the CB_ checkboxes, a missing entry or "T" means checked, and any
            ' other value means unchecked.
            If iBSStr(GetItemID(strKAVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(strKAVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If
            If iBSStr(GetItemID(strKAVOR, "MIT_POS")) = "" Then
                CB_POS.Checked = True
            Else
                If iBSStr(GetItemID(strKAVOR, "MIT_POS")) = "T" Then
                    CB_POS.Checked = True
                Else
                    CB_POS.Checked = False
                End If
            End If
            If iBSStr(GetItemID(strKAVOR, "MIT_TL")) = "" Then
                CB_KAL.Checked = True
            Else
                If iBSStr(GetItemID(strKAVOR, "MIT_TL")) = "T" Then
                    CB_KAL.Checked = True
                Else
                    CB_KAL.Checked = False
                End If
            End If
            If iBSStr(GetItemID(strKAVOR, "MIT_MAS")) = "" Then
                CB_MAS.Checked = True
            Else
                If iBSStr(GetItemID(strKAVOR, "MIT_MAS")) = "T" Then
                    CB_MAS.Checked = True
                Else
                    CB_MAS.Checked = False
                End If
            End If
            If iBSStr(GetItemID(strKAVOR, "MIT_AUS")) = "" Then
                CB_AUS.Checked = True
            Else
                If iBSStr(GetItemID(strKAVOR, "MIT_AUS")) = "T" Then
                    CB_AUS.Checked = True
                Else
                    CB_AUS.Checked = False
                End If
            End If
            If iBSStr(GetItemID(strKAVOR, "MIT_ADR")) = "" Then
                CB_ADR.Checked = True
            Else
                If iBSStr(GetItemID(strKAVOR, "MIT_ADR")) = "T" Then
                    CB_ADR.Checked = True
                Else
                    CB_ADR.Checked = False
                End If
            End If

            ' These assignments run after the stored values were applied, so each of the six
            ' checkboxes ends checked.
            CB_PRO.Checked = True
            CB_KAL.Checked = True
            CB_MAS.Checked = True
            CB_POS.Checked = True
            CB_AUS.Checked = True
            CB_ADR.Checked = True

            Dim intSplitterVer As Integer = 0
            Try
                ' A stored splitter distance of 0 is replaced by 775, the same value the default
                ' row stores.
                intSplitterVer = iBSInt(GetItemID(strKAVOR, "SPLITTER_VER"))
                If intSplitterVer = 0 Then
                    intSplitterVer = 775
                End If
                ' SplitContainer throws when the distance is outside its allowed range. The catch
                ' then uses 775 and continues. The Finally still disposes the command.
                SPLITTER_VER.SplitterDistance = intSplitterVer
            Catch ex As Exception
                ' 775 must itself lie within the container's allowed range. Otherwise this throws
                ' into the outer catch and the remaining splitter line is skipped.
                SPLITTER_VER.SplitterDistance = 775
            End Try
            SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle

        Catch ex As Exception
            ' Any failure above is reported, and the field and button colours below are still
            ' applied.
            Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not dbcCOM Is Nothing Then dbcCOM.Dispose()
        End Try
        ' These lines run after the Try block, so FIRMA gets PR_FIRMA and the fields and F7 and F8
        ' get their colours even when reading the settings failed. PROJEKT only gets colours here;
        ' its value is not set.
        FIRMA.Appearance.ForeColor = FARBE_ANZ_V
        FIRMA.Appearance.BackColor = FARBE_ANZ_H
        FIRMA.Value = PR_FIRMA
        PROJEKT.Appearance.ForeColor = FARBE_ANZ_V
        PROJEKT.Appearance.BackColor = FARBE_ANZ_H
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
    End Sub

End Class
