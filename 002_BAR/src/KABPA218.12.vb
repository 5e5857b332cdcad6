' Lets the user pick a print template, choose how the output is produced, and narrow the listed
' data by cost type, with keyboard navigation and focus colouring for each input. L_HOLE_DV scans
' the template folder and fills a DataTable that DD_DV shows through its KOMM column. The comment
' box DRUVOR_KOM takes DD_DV's place on screen while it is being edited. The PDF, printer and
' preview boxes act as a one-of-three choice that decides whether CB_BA can be used. Cost-type
' input in tstb_KA either builds KA_Liste or sets DD_KAFI, then calls L_EK_LIST, and StartMerker
' blocks the options-menu handler while this runs. Errors are reported through GL.Fehlermeldung,
' using the module and form constants plus the method name as the location.
Imports Infragistics.Documents.Excel
Imports System.Data.SqlClient
Imports System.IO

Partial Class KABPA218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' The place of an error report: part and form, before the name of the method.
    Private Const BC_AS_MOD As String = "BAR."
    Private Const BC_AS_FORM As String = "KABPA218."

	''' <summary>
	''' Builds the template list for DD_DV from the KABPA220*.LST files at the top level of
	''' DRUCKVORLAGEN, then loads the comment of the preselected template. If nothing is found, it
	''' shows a message and closes the form through L_ENDE.
	''' </summary>
	Private Sub L_HOLE_DV()
        ' Holds the KOMM text of the first file found, which becomes the initial selection in
        ' DD_DV.
        Dim _vor As String = ""

		dtAnzeige = New DataTable
		dtAnzeige.Columns.Add("KEY_", GetType(System.String))
		dtAnzeige.Columns.Add("TEXT", GetType(System.String))
		dtAnzeige.Columns.Add("PFAD", GetType(System.String))
		dtAnzeige.Columns.Add("VERZ", GetType(System.String))
		dtAnzeige.Columns.Add("KOMM", GetType(System.String))

		Dim _datei As String = ""
        Dim _kommentar As String = ""
        Dim _kommentar1 As String = ""

        Dim _cnt As Integer = 0
		Dim LLKommentar As New GL.LLKommentar

		If My.Computer.FileSystem.DirectoryExists(BAR_Global.DRUCKVORLAGEN) Then
            ' Subfolders are not searched. For example, a file named KABPA220A.LST gives KEY_
            ' "KABPA220A", PFAD as the full trimmed path and VERZ as its folder.
            For Each _datei In My.Computer.FileSystem.GetFiles(BAR_Global.DRUCKVORLAGEN, FileIO.SearchOption.SearchTopLevelOnly, "KABPA220*.LST")
                drAnzeige = dtAnzeige.NewRow
                drAnzeige("KEY_") = GL.GLModule.iBSStr(Path.GetFileNameWithoutExtension(_datei)).Trim
                drAnzeige("TEXT") = "Drucken von LV Positionen"
                drAnzeige("PFAD") = GL.GLModule.iBSStr(_datei).Trim
                drAnzeige("VERZ") = Path.GetDirectoryName(_datei)

                ' KOMM is the bare template name unless _kommentar1 holds text, in which case
                ' "-->" and that text are appended. Later code splits on "-->" to get the template
                ' name back.
                If GL.GLModule.iBSStr(_kommentar1).Trim = "" Then
                    drAnzeige("KOMM") = GL.GLModule.iBSStr(Path.GetFileNameWithoutExtension(_datei)).Trim
                Else
                    drAnzeige("KOMM") = GL.GLModule.iBSStr(Path.GetFileNameWithoutExtension(_datei)).Trim & "-->" & GL.GLModule.iBSStr(_kommentar1).Trim
                End If

                dtAnzeige.Rows.Add(drAnzeige)

                _cnt += 1

                ' Only the first row sets _vor, so the initial selection follows the order in
                ' which GetFiles returns the files.
                If _vor = "" Then
                    _vor = drAnzeige("KOMM")
                End If
            Next
        End If

        ' _cnt is zero both when the folder does not exist and when no file matches the pattern.
        If _cnt = 0 Then
            BAR_Global.ASKText = ""
            ' The ASK dialog reads its texts and buttons from the keyed string ASKText. Here only
            ' T0 and one OK button are filled, with BI set to "W".
            GL.UFModule.PutItemID(ASKText, "T0", "Für das Programm existiert 'noch' keine Druckvorlage!")
            GL.UFModule.PutItemID(ASKText, "T1", "")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")
            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")
            GL.UFModule.PutItemID(ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            L_ENDE()

        Else
            DD_DV.Appearance.ForeColor = FARBE_ANZ_V
            DD_DV.Appearance.BackColor = FARBE_ANZ_H

            ' Rows are matched by KEY_, but the text shown is KOMM. _vor is a KOMM value, so it
            ' lines up with a KEY_ only while no comment was appended.
            DD_DV.DataSource = dtAnzeige
            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"
            DD_DV.Value = _vor

            Try
                ' Element 0 of the split is the template name in front of any "-->" suffix. It is
                ' used to rebuild the path of the .LST file whose comment is read next.
                Dim _svor As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
                ' DRUVOR_KOM.Text is passed as one of the arguments. Any exception while reading
                ' the comment is discarded, so the form still opens.
                LLKommentar.LeseKommentar(DRUCKVORLAGEN & "\" & _svor(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
            Catch ex As Exception

            End Try
        End If

	End Sub
    ''' <summary>
    ''' Sets up the drop-down grid so that only KOMM is visible, 500 wide and without column
    ''' headers, with hot-tracked cells shown in blue.
    ''' </summary>
    Private Sub DD_DRV_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
        Try
            Dim ugBand As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            ugBand.ColHeadersVisible = False

            Dim _ugCol As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each _ugCol In ugBand.Columns
                _ugCol.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                _ugCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                _ugCol.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                Select Case _ugCol.Key.ToLower
                    Case "komm"
                        _ugCol.Header.Caption = "Kommentar"
                        _ugCol.Width = 500
                        _ugCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        _ugCol.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        _ugCol.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H

                    Case Else
                End Select

                ' Every column other than KOMM, including KEY_, PFAD and VERZ, stays in the data
                ' but is hidden from view.
                If _ugCol.Key.ToLower <> "komm" Then
                    _ugCol.Hidden = True
                End If
            Next

            ' Starting at -1 and adding 1 gives 0, so KOMM becomes the first visible column.
            Dim _minus As Integer = -1
            _minus += 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = _minus

        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace(ex, True)
            Dim fm As New GL.Fehlermeldung(st, ex, False, BC_AS_MOD & BC_AS_FORM & System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Each Enter handler in this file shows a help text in the status bar and colours the control
    ''' as active. The matching Leave handler clears the text and restores the colour.
    ''' </summary>
    Private Sub CB_ZUS_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_ZUS.Enter
        iBS_SetStatusText("Aktiviert: Es wird nur eine Zusammenstellung erzeugt.")
        CB_ZUS.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' The KeyDown handlers form a focus chain: CB_ZUS, then CB_OPR, CB_PDF, CB_DRD, CB_VOR and
    ''' DRUCK_OK. Keys with empty cases fall through to the control's default handling.
    ''' </summary>
    Private Sub CB_ZUS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_ZUS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.CB_ZUS.Focus()
            Case Keys.Down
                Me.CB_OPR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ' Enter moves on like Down does. From CB_OPR, however, Enter jumps to BAGRENZ
                ' instead.
                Me.CB_OPR.Focus()
            Case Keys.Delete
        End Select
    End Sub
    Private Sub CB_ZUS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_ZUS.Leave
        iBS_SetStatusText("")
        ' Gray RGB(240,240,240) is the inactive background that every Leave handler here restores.
        CB_ZUS.BackColor = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_OPR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_OPR.Enter
        iBS_SetStatusText("Aktiviert: Es werden keine Preise gedruckt.")
        CB_OPR.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_OPR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_OPR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.CB_ZUS.Focus()
            Case Keys.Down
                Me.CB_PDF.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                Me.BAGRENZ.Focus()
            Case Keys.Delete
        End Select
    End Sub
    Private Sub CB_OPR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_OPR.Leave
        iBS_SetStatusText("")
        CB_OPR.BackColor = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    ''' <summary>
    ''' Click fires after the box has already toggled, so Checked = False means the user has just
    ''' cleared it. Setting it back means a click can select this mode but never deselect it.
    ''' </summary>
    Private Sub CB_PDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_PDF.Click

        If CB_PDF.Checked = False Then
            CB_PDF.Checked = True
        Else
            ' Selecting PDF clears printer and preview, so these three boxes behave like one
            ' choice.
            CB_DRD.Checked = False
            CB_VOR.Checked = False
            ' With no BAUAKTE, CB_BA keeps whatever Enabled state it already had. Otherwise, in
            ' this branch CB_PDF is checked, so CB_BA is enabled.
            If BAR_Global.BAUAKTE = "" Then
                Exit Sub
            End If

            If CB_PDF.Checked Then
                CB_BA.Enabled = True
            Else
                CB_BA.Enabled = False
            End If
        End If
    End Sub
    Private Sub CB_PDF_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_PDF.Enter
        iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_PDF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_PDF.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.CB_OPR.Focus()
            Case Keys.Down
                Me.CB_DRD.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                Me.CB_DRD.Focus()
            Case Keys.Delete
        End Select
    End Sub
    Private Sub CB_PDF_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_PDF.Leave
        iBS_SetStatusText("")
        CB_PDF.BackColor = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    ''' <summary>
    ''' Same pattern as CB_PDF_Click. Printer output clears the other two modes and always disables
    ''' CB_BA, whether or not BAUAKTE is set.
    ''' </summary>
    Private Sub CB_DRD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_DRD.Click

        If CB_DRD.Checked = False Then
            CB_DRD.Checked = True
        Else
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_BA.Enabled = False
        End If
    End Sub
    Private Sub CB_DRD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_DRD.Enter
        iBS_SetStatusText("Aktiviert: Es wird wird auf den gewählten Drucker gedruckt.")
        CB_DRD.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_DRD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_DRD.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.CB_PDF.Focus()
            Case Keys.Down
                Me.CB_VOR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                Me.CB_VOR.Focus()
            Case Keys.Delete
        End Select
    End Sub
    Private Sub CB_DRD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_DRD.Leave
        iBS_SetStatusText("")
        CB_DRD.BackColor = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    ''' <summary>
    ''' Preview clears the other two modes. CB_BA is disabled only when BAUAKTE is non-empty, and is
    ''' left untouched otherwise.
    ''' </summary>
    Private Sub CB_VOR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_VOR.Click

        If CB_VOR.Checked = False Then
            CB_VOR.Checked = True
        Else
            CB_PDF.Checked = False
            CB_DRD.Checked = False
            If BAR_Global.BAUAKTE = "" Then
                Exit Sub
            End If
            CB_BA.Enabled = False
        End If
    End Sub
    Private Sub CB_VOR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_VOR.Enter
        iBS_SetStatusText("Aktiviert: Vorschau von L+L.")
        CB_VOR.BackColor = FARBE_AKT_H
    End Sub
    Private Sub CB_VOR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_VOR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.CB_DRD.Focus()
            Case Keys.Down
                Me.DRUCK_OK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                Me.DRUCK_OK.Focus()
            Case Keys.Delete
        End Select
    End Sub
    Private Sub CB_VOR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_VOR.Leave
        iBS_SetStatusText("")
        CB_VOR.BackColor = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_BA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_BA.Enter
        ' The status text shows the BAUAKTE value as the place where the PDF file will be stored.
        iBS_SetStatusText("Aktiviert: Die PDF Datei wird in der Bauakte: " & BAR_Global.BAUAKTE &
                          "gespeichert.")
        CB_BA.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' From CB_BA, Up returns to CB_PDF, and Down or Enter move on to the F8 button.
    ''' </summary>
    Private Sub CB_BA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_BA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.CB_PDF.Focus()
            Case Keys.Down
                Me.F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                Me.F8.Focus()
            Case Keys.Delete
        End Select
    End Sub
    Private Sub CB_BA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_BA.Leave
        iBS_SetStatusText("")
        CB_BA.BackColor = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    ''' <summary>
    ''' While StartMerker is True, code is changing the form and this handler does nothing.
    ''' Otherwise it applies L_SCHRIST and reopens the options menu so the user can keep working in
    ''' it.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then
            Exit Sub
        End If

        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Hides DD_DV and stretches the comment box over DD_DV's position and width, so the comment
    ''' gets the combined space while it is edited.
    ''' </summary>
    Private Sub DRUVOR_KOM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DRUVOR_KOM.Enter
        DD_DV.Hide()
        ' The new X comes from DD_DV, and the new width is the sum of both widths.
        ' DRUVOR_KOM_Leave undoes this with fixed values.
        DRUVOR_KOM.Location = New System.Drawing.Point(DD_DV.Location.X, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = DD_DV.Width + DRUVOR_KOM.Width
        LB_Druckvorlagen.Text = "Kommentar zu der aktuellen Druckvorlage"
        DRUVOR_KOM.Appearance.ForeColor = FARBE_AKT_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Zusatzkommentar für diese Druckvorlage eingeben, dann mit 'Enter' auslösen.")
        Refresh()
    End Sub
    Private Sub DRUVOR_KOM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DRUVOR_KOM.KeyDown
        ' Every key that has an action here moves focus to F8, and Enter does the same.
        Select Case e.KeyValue
            Case Keys.Up
                Me.F8.Focus()
            Case Keys.Down
                Me.F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Me.F8.Focus()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Restores the display colours and the layout from before the edit, then shows DD_DV again.
    ''' </summary>
    Private Sub DRUVOR_KOM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DRUVOR_KOM.Leave

        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        Dim _svor As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

        ' Position 392 and width 194 are fixed here rather than saved on Enter. If the designer
        ' layout of DRUVOR_KOM changes, these numbers must change with it.
        DRUVOR_KOM.Location = New System.Drawing.Point(392, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = 194

        DD_DV.Show()
        LB_Druckvorlagen.Text = "Druckvorlagen"
    End Sub
    ''' <summary>
    ''' The function-key buttons turn bold and take focus on mouse hover. MouseLeave brings back the
    ''' FTAbi colour and the FTAf0 font.
    ''' </summary>
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub
    Private Sub F11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F11.Focus()
    End Sub
    Private Sub F11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub
    ''' <summary>
    ''' Reopens the options menu after a click, so the menu stays visible.
    ''' </summary>
    Private Sub tsm_EKTAKT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EKTAKT.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub BAGRENZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAGRENZ.Enter
        BAGRENZ.ForeColor = FARBE_AKT_V
        BAGRENZ.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Eine Anzeige erfolgt nur wenn der Gesamtpreis größer dieser Bagatellgrenze ist!")
    End Sub
    ''' <summary>
    ''' Down and Enter both trigger B_BAGRENZ, which rebuilds the list using the new limit.
    ''' </summary>
    Private Sub BAGRENZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BAGRENZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.BAGRENZ.Focus()
            Case Keys.Down
                B_BAGRENZ.PerformClick()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                B_BAGRENZ.PerformClick()
            Case Keys.Delete
        End Select
    End Sub
    Private Sub BAGRENZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAGRENZ.Leave
        BAGRENZ.Appearance.ForeColor = FARBE_ANZ_V
        BAGRENZ.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' A value that converts to zero, including an empty entry, is shown as blank. Any other
        ' value gets two decimals, for example 12.5 becomes "12.50" and 1234.567 becomes
        ' "1234.57".
        If GL.GLModule.iBSDec(BAGRENZ.Value) = 0 Then
            BAGRENZ.Value = ""
        Else
            BAGRENZ.Value = GL.GLModule.iBSDec(BAGRENZ.Value).ToString("####0.00")
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the list through L_EK_LIST, then returns focus to BAGRENZ so the limit can be
    ''' changed again.
    ''' </summary>
    Private Sub B_BAGRENZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_BAGRENZ.Click
        L_EK_LIST()
        BAGRENZ.Focus()
    End Sub
    ''' <summary>
    ''' Toggling this box, like CB_NEP, simply rebuilds the list through L_EK_LIST.
    ''' </summary>
    Private Sub CB_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_0.Click
        L_EK_LIST()
    End Sub
    Private Sub tsm_KA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KA.Click
        tstb_KA.Focus()
    End Sub
    Private Sub tstb_KA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tstb_KA.Enter
        iBS_SetStatusText("Kostenart oder Kostenarten in der Form: KA1,KA2,...,KA9 eingeben, dann mit Enter auslösen.")
        Refresh()
    End Sub
    ''' <summary>
    ''' Handles cost-type input. The entry is evaluated only on Down, Tab or Enter, and only when
    ''' the trimmed text is not blank.
    ''' </summary>
    Private Sub tstb_KA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tstb_KA.KeyDown

        ' KA_Liste is cleared on every key press, so a list is kept only while it is built from
        ' the entry just evaluated.
        KA_Liste = Nothing
        Dim _auswerten As Boolean = False

        Select Case e.KeyValue
            Case Keys.Up
                tstb_KA.Focus()
            Case Keys.Down
                _auswerten = True
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Tab
                _auswerten = True
            Case Keys.Enter
                _auswerten = True
            Case Keys.Delete
        End Select
        Try
            If _auswerten = False Or (_auswerten = True And GL.GLModule.iBSStr(tstb_KA.Text).Trim = "") Then
                Exit Sub

            Else
                ' A comma means a list. For example, "K1,K2,K3" splits into three entries and goes
                ' straight to L_EK_LIST, and an empty part such as the one after a trailing comma
                ' still counts.
                If tstb_KA.Text.IndexOf(",") >= 0 Then
                    KA_Liste = GL.GLModule.iBSStr(tstb_KA.Text).Trim.Split(",")
                    ' Six or more entries, for example "A,B,C,D,E,F", bring up the info dialog and
                    ' stop. KA_Liste has already been filled by then.
                    If KA_Liste.Length > 5 Then
                        BAR_Global.ASKText = ""
                        GL.UFModule.PutItemID(ASKText, "T0", "Sie haben mehr als '5' Kostenarten eingegeben!")
                        GL.UFModule.PutItemID(ASKText, "T1", "")
                        GL.UFModule.PutItemID(ASKText, "T2", "")
                        GL.UFModule.PutItemID(ASKText, "T3", "")
                        GL.UFModule.PutItemID(ASKText, "T4", "")
                        GL.UFModule.PutItemID(ASKText, "T5", "")
                        GL.UFModule.PutItemID(ASKText, "B0", "OK")
                        GL.UFModule.PutItemID(ASKText, "B1", "")
                        GL.UFModule.PutItemID(ASKText, "B2", "")
                        GL.UFModule.PutItemID(ASKText, "B3", "")
                        GL.UFModule.PutItemID(ASKText, "B4", "")
                        GL.UFModule.PutItemID(ASKText, "B5", "")
                        GL.UFModule.PutItemID(ASKText, "BI", "I")
                        BAR_Global.DollarStatus = 0
                        BAR_Subs.ASK()
                        Exit Sub
                    End If
                    L_EK_LIST()
                Else
                    ' A single cost type goes through DD_KAFI and L_HOLE_KAFI. StartMerker is set
                    ' so that handlers which check it, such as tsm_SCHRIST_CheckedChanged, stay
                    ' quiet during these changes.
                    StartMerker = True
                    DD_KAFI.Value = GL.GLModule.iBSStr(tstb_KA.Text).Trim
                    L_HOLE_KAFI()

                    ' A negative DollarStatus after L_HOLE_KAFI cancels the update. The entry is
                    ' kept and StartMerker is cleared before returning.
                    If BAR_Global.DollarStatus < 0 Then
                        StartMerker = False
                        Exit Sub
                    End If
                    LB_ANZ_B.Visible = False

                    L_EK_LIST()
                    tstb_KA.Text = ""

                    StartMerker = False
                    EKANZ.Focus()
                End If
            End If
        Catch ex As Exception
            ' StartMerker is reset here too, so an exception does not leave the handlers it guards
            ' switched off.
            StartMerker = False
            Dim st As New Diagnostics.StackTrace(ex, True)
            Dim fm As New GL.Fehlermeldung(st, ex, False, BC_AS_MOD & BC_AS_FORM & System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up a KABPOA row for the current company and project, matching _part against either
    ''' NUMMER or KURZ. It returns through _nep the kind of that row: "Text", "FIP", "NEP" or "".
    ''' </summary>
    Private Sub L_LESE_PA(ByVal _part As String, ByRef _nep As String)
        ' _nep is cleared first, so the caller gets "" when no row is found or an error occurs.
        _nep = ""
        Dim cmdKABPOA As New Odbc.OdbcCommand
        Try
            'die LV´s mit dem Bezeichnungsschlüssel aus der KABPOA tabelle lesen
            cmdKABPOA.Connection = cnnPGMKAIBS
            cmdKABPOA.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"

            ' ODBC binds the ? markers by position, so these Add calls must stay in the order
            ' FIRMA, PROJEKT, NUMMER, KURZ.
            cmdKABPOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdKABPOA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            ' _part is passed twice: converted to an integer for NUMMER and unchanged for KURZ, so
            ' both a number and a short code can match.
            cmdKABPOA.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = GL.GLModule.iBSInt(_part)
            cmdKABPOA.Parameters.Add("KURZ", Odbc.OdbcType.Char).Value = _part

            cmdKABPOA.CommandType = CommandType.Text

            ' daKABPOA and dtKABPOA belong to the form, so after the call dtKABPOA still holds the
            ' rows that were read.
            daKABPOA.SelectCommand = cmdKABPOA
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)

            If dtKABPOA.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace(ex, True)
            Dim fm As New GL.Fehlermeldung(st, ex, False, BC_AS_MOD & BC_AS_FORM & System.Reflection.MethodInfo.GetCurrentMethod.Name)
            Exit Sub
        Finally
            ' The command is disposed in Finally, which also runs on the early Exit Sub paths.
            If Not cmdKABPOA Is Nothing Then
                cmdKABPOA.Dispose()
            End If
        End Try

        ' Only the first matching row counts, and the flags are checked in order: NURTEXT wins
        ' over FIKTIV, which wins over NEP. If no flag is set, _nep stays "".
        If GL.GLModule.DBIstTF(dtKABPOA.Rows(0)("NURTEXT"), True) = True Then
            _nep = "Text"
        ElseIf GL.GLModule.DBIstTF(dtKABPOA.Rows(0)("FIKTIV"), True) = True Then
            _nep = "FIP"
        ElseIf GL.GLModule.DBIstTF(dtKABPOA.Rows(0)("NEP"), True) = True Then
            _nep = "NEP"
        End If
    End Sub
    Private Sub CB_NEP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_NEP.Click
        L_EK_LIST()
    End Sub
End Class
