' Loads one address record and its contact persons over ODBC, builds a four-column table of name,
' phone, mobile and email lines, and binds it to the AGANZ grid. L_HOLE_AG fills dtAG, a set of
' form fields (AG_Name1 to AG_Name4, street, postcode and town values, AG_Adresse) and the AG_INFO
' text, then assigns dtAG as the grid's data source. The grid's InitializeLayout handler shapes
' exactly the columns NAM, TEL, MOB and EM1, so those keys must stay in step with the table built
' here. The two click handlers copy a cell's text to the clipboard and briefly mark the cell, and
' both do nothing while StartMerker is True.
Imports System.Data.Odbc
Imports System.Threading
Imports combit.Reporting
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports BAR.BAR_Global
Imports CYLARIA.ENTW

Partial Friend Class KABAN111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads the GLADRES row for _ident, turns its name and address fields into grid lines, then
    ''' appends one line per GLADAP contact person. DollarStatus ends at -1 only when no address row
    ''' exists; on an exception it stays 0, and the method returns without rebinding AGANZ, so the
    ''' grid keeps whatever it showed before.
    ''' </summary>
    Private Sub L_HOLE_AG(ByVal _ident As Integer)

        ' A new table on every call keeps rows from an earlier lookup out of the grid; its column
        ' names are the keys the layout handler matches on.
        dtAG = New DataTable
        dtAG.Columns.Add("NAM", GetType(String))
        dtAG.Columns.Add("TEL", GetType(String))
        dtAG.Columns.Add("MOB", GetType(String))
        dtAG.Columns.Add("EM1", GetType(String))

        BAR_Global.DollarStatus = 0

        Using cmd As New OdbcCommand
            Try
                cmd.Parameters.Clear()
                cmd.Connection = cnnPGMDBIBS
                cmd.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                ' OdbcCommand binds parameters by position to each "?" placeholder, so the order
                ' of Add calls is what counts, not the name "IDENT".
                cmd.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = _ident
                cmd.CommandType = CommandType.Text
                daGLADRES.SelectCommand = cmd
                dtGLADRES = New DataTable
                daGLADRES.Fill(dtGLADRES)
                ' No address found means nothing is bound and AG_INFO is left untouched; callers
                ' can detect this case through DollarStatus = -1.
                If dtGLADRES.Rows.Count = 0 Then
                    DollarStatus = -1
                    Exit Sub
                End If
            Catch ex As Exception
                Dim neuError As New GL.Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try
        End Using

        ' Only the first row is used, so if the query returns several rows for one IDENT the rest
        ' are ignored.
        Dim AG_ANREDE As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("ANREDE")).Trim
        Dim AG_VNAME As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("VNAME")).Trim
        Dim ADR_NAME1 As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
        Dim ADR_NAME2 As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim
        Dim ADR_NAME3 As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim
        Dim ADR_NAME4 As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim
        Dim AG_STR As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim
        Dim AG_LKZ As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("LKZ")).Trim
        Dim AG_PLZ As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim
        Dim AG_ORT As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
        Dim AG_PLZ_PF As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("PLZ_PF")).Trim
        Dim AG_ORT_PF As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("ORT_PF")).Trim
        Dim AG_PF As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("PF")).Trim
        Dim AG_TEL As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("TEL")).Trim
        Dim AG_HANDY1 As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("HANDY1")).Trim
        Dim AG_FAX As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("FAX")).Trim
        Dim AG_E_MAIL1 As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("E_MAIL1")).Trim
        Dim AG_E_MAIL2 As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("E_MAIL2")).Trim
        Dim AG_INTERNET As String = GL.GLModule.iBSStr(dtGLADRES.Rows(0).Item("INTERNET")).Trim

        Dim AG_ANSPRECHP As String = ""
        If AG_ANREDE <> "" Then
            AG_ANSPRECHP = AG_ANREDE
        End If
        If AG_VNAME <> "" Then
            AG_ANSPRECHP = AG_ANSPRECHP & " " & AG_VNAME
        End If
        If ADR_NAME1 <> "" Then
            AG_ANSPRECHP = AG_ANSPRECHP & " " & ADR_NAME1
        End If
        ' The first grid row pairs NAME1 with the main phone, mobile and email. The address rows
        ' that follow set only NAM, so their other three cells stay DBNull.
        dtAG.Rows.Add()
        dtAG.Rows(dtAG.Rows.Count - 1).Item("NAM") = ADR_NAME1
        dtAG.Rows(dtAG.Rows.Count - 1).Item("TEL") = AG_TEL
        dtAG.Rows(dtAG.Rows.Count - 1).Item("MOB") = AG_HANDY1
        dtAG.Rows(dtAG.Rows.Count - 1).Item("EM1") = AG_E_MAIL1

        ' AG_Adresse is a single-line form of the address: contact line, the non-empty extra
        ' names, then postcode and town. The street is added to the grid but not to this string.
        AG_Adresse = GL.GLModule.iBSStr(AG_ANSPRECHP).Trim
        If ADR_NAME2 <> "" Then
            dtAG.Rows.Add()
            dtAG.Rows(dtAG.Rows.Count - 1).Item("NAM") = ADR_NAME2
            AG_Adresse = AG_Adresse & " " & ADR_NAME2
        End If
        If ADR_NAME3 <> "" Then
            dtAG.Rows.Add()
            dtAG.Rows(dtAG.Rows.Count - 1).Item("NAM") = ADR_NAME3
            AG_Adresse = AG_Adresse & " " & ADR_NAME3
        End If
        If ADR_NAME4 <> "" Then
            dtAG.Rows.Add()
            dtAG.Rows(dtAG.Rows.Count - 1).Item("NAM") = ADR_NAME4
            AG_Adresse = AG_Adresse & " " & ADR_NAME4
        End If
        ' A PO box number takes precedence: its own postcode and town (PLZ_PF, ORT_PF) replace the
        ' street address. Without a PO box, a country code is put before the postcode, e.g. LKZ
        ' "D", PLZ "12345", ORT "Town" gives "D-12345 Town".
        If AG_PF = "" Then
            If AG_LKZ = "" Then
                dtAG.Rows.Add()
                dtAG.Rows(dtAG.Rows.Count - 1).Item("NAM") = AG_STR
                dtAG.Rows.Add()
                dtAG.Rows(dtAG.Rows.Count - 1).Item("NAM") = AG_PLZ & " " & AG_ORT
                AG_Adresse = AG_Adresse & " " & AG_PLZ & " " & AG_ORT
            Else
                dtAG.Rows.Add()
                dtAG.Rows(dtAG.Rows.Count - 1).Item("NAM") = AG_STR
                dtAG.Rows.Add()
                dtAG.Rows(dtAG.Rows.Count - 1).Item("NAM") = AG_LKZ & "-" & AG_PLZ & " " & AG_ORT
                AG_Adresse = AG_Adresse & " " & AG_LKZ & "-" & AG_PLZ & " " & AG_ORT
            End If
        Else
            dtAG.Rows.Add()
            dtAG.Rows(dtAG.Rows.Count - 1).Item("NAM") = "Postfach  " & AG_PF
            dtAG.Rows.Add()
            dtAG.Rows(dtAG.Rows.Count - 1).Item("NAM") = AG_PLZ_PF & " " & AG_ORT_PF
            AG_Adresse = AG_Adresse & " " & AG_PLZ_PF & " " & AG_ORT_PF
        End If

        ' Unlike the grid and AG_Adresse, which skip empty extra names, these fields get "..." as
        ' a placeholder for an empty NAME2 to NAME4.
        Me.AG_Name1 = ADR_NAME1
        Me.AG_Name2 = ADR_NAME2
        If Me.AG_Name2 = "" Then Me.AG_Name2 = "..."
        Me.AG_Name3 = ADR_NAME3
        If Me.AG_Name3 = "" Then Me.AG_Name3 = "..."
        Me.AG_Name4 = ADR_NAME4
        If Me.AG_Name4 = "" Then Me.AG_Name4 = "..."
        Me.AG_STR = AG_STR
        Me.AG_LKZ = AG_LKZ
        Me.AG_PLZ = AG_PLZ
        Me.AG_ORT = AG_ORT
        Me.AG_ORT_PF = AG_ORT_PF
        Me.AG_PLZ_PF = AG_PLZ_PF

        Using cmd As New OdbcCommand
            Try
                cmd.Parameters.Clear()
                cmd.Connection = cnnPGMDBIBS
                ' Contact persons come back sorted by NAME, and that order becomes the order of
                ' their lines in AG_INFO and the grid.
                cmd.CommandText = "SELECT * FROM GLADAP WHERE IDENT = ? ORDER BY NAME"
                cmd.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = _ident
                cmd.CommandType = CommandType.Text
                daGLADAP.SelectCommand = cmd
                dtGLADAP = New DataTable
                daGLADAP.Fill(dtGLADAP)
                ' With no contacts, the address lines built so far are bound and the method
                ' returns before AG_INFO is changed.
                If dtGLADAP.Rows.Count = 0 Then
                    Me.AGANZ.DataSource = dtAG
                    Exit Sub
                End If
            Catch ex As Exception
                Dim neuError As New GL.Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try
        End Using

        Dim AP_VNAME As String = ""
        Dim AP_NAME_GES As String = ""
        Dim AP_TEL As String = ""
        Dim AP_HANDY As String = ""
        Dim AP_EMAIL1 As String = ""

        ' AG_INFO is appended to, not replaced, so each call adds more lines to the existing text.
        ' This line adds one line break; each contact line below adds another before itself,
        ' leaving a blank line between the existing text and the first contact.
        Me.AG_INFO.Text = AG_INFO.Text & vbCrLf
        For Ix As Integer = 0 To dtGLADAP.Rows.Count - 1
            AP_VNAME = GL.GLModule.iBSStr(dtGLADAP.Rows(Ix).Item("VORNAME")).Trim
            ' Without a first name only NAME is used, which avoids a leading space in the combined
            ' name.
            If AP_VNAME = "" Then
                AP_NAME_GES = GL.GLModule.iBSStr(dtGLADAP.Rows(Ix).Item("NAME")).Trim
            Else
                AP_NAME_GES = AP_VNAME & " " & GL.GLModule.iBSStr(dtGLADAP.Rows(Ix).Item("NAME")).Trim
            End If
            AP_TEL = GL.GLModule.iBSStr(dtGLADAP.Rows(Ix).Item("TEL")).Trim
            ' Empty phone, mobile and email values show as "..." in both AG_INFO and the grid,
            ' whereas the address row above leaves them empty.
            If AP_TEL = "" Then AP_TEL = "..."
            AP_HANDY = GL.GLModule.iBSStr(dtGLADAP.Rows(Ix).Item("HANDY")).Trim
            If AP_HANDY = "" Then AP_HANDY = "..."
            AP_EMAIL1 = GL.GLModule.iBSStr(dtGLADAP.Rows(Ix).Item("EMAIL1")).Trim
            If AP_EMAIL1 = "" Then AP_EMAIL1 = "..."

            Me.AG_INFO.Text = AG_INFO.Text & vbCrLf & AP_NAME_GES & " • " & AP_TEL & " • " & AP_HANDY & " • " & AP_EMAIL1
            dtAG.Rows.Add()
            dtAG.Rows(dtAG.Rows.Count - 1).Item("NAM") = AP_NAME_GES
            dtAG.Rows(dtAG.Rows.Count - 1).Item("TEL") = AP_TEL
            dtAG.Rows(dtAG.Rows.Count - 1).Item("MOB") = AP_HANDY
            dtAG.Rows(dtAG.Rows.Count - 1).Item("EM1") = AP_EMAIL1
        Next
        ' Binding the finished table makes the grid run its InitializeLayout handler, which lays
        ' out the four columns.
        Me.AGANZ.DataSource = dtAG

    End Sub

    ''' <summary>
    ''' Copies the clicked cell's trimmed text to the clipboard, shows it wrapped in pointing-hand
    ''' marks for 300 ms, then writes back the trimmed text and moves focus to RTF_TEXT. Because
    ''' AGANZ is bound to dtAG, these writes go into dtAG; they are possible because the layout
    ''' handler sets the four data columns to AllowEdit. Empty cells are ignored, and any exception
    ''' clears the clipboard.
    ''' </summary>
    Private Sub AGANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles AGANZ.ClickCell
        If AGANZ.ActiveRow Is Nothing Then Exit Sub
        If StartMerker = True Then Exit Sub
        Try
            Dim Wert As String
            Wert = GL.GLModule.iBSStr(AGANZ.ActiveCell.Value).Trim
            If Wert <> "" Then
                Clipboard.SetText(Wert)
                AGANZ.ActiveCell.Value = "👉" & Wert & "👈"
                ' Thread.Sleep blocks the UI thread, so the form must repaint here or the marked
                ' value would never be seen.
                Refresh()
                Thread.Sleep(300)
                AGANZ.ActiveCell.Value = Wert
                Refresh()
                RTF_TEXT.Focus()
            End If
        Catch ex As Exception
            Clipboard.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Applies the colour scheme (zebra colours or solid borders), puts all columns into one
    ''' hidden-header group, and sets captions, widths and editability for NAM, TEL, MOB and EM1.
    ''' After that it fixes their order and, when zebra mode is on, the active-row colours. A saved
    ''' user layout is applied on top of this, and the grid is translated last.
    ''' </summary>
    Private Sub AGANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles AGANZ.InitializeLayout
        If BAR_Global.ZEBRA_EIN = True Then
            BAR_Subs.iBSuGrid_InitFarben(AGANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        Else
            AGANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            AGANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            AGANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Dim band As UltraGridBand
        Dim LastVislbeIndex As Integer
        Try
            'Spalten fürs Grid definieren:

            band = e.Layout.Bands(0)
            ' One level and one group "T1" put all columns on a single row line; group headers are
            ' hidden, so only the column captions show.
            band.LevelCount = 1
            band.Groups.Clear()
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            ' Empty rows fill the rest of the grid area below the data rows.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            ' At most one row can be selected, so ActiveRow in the click handler refers to a
            ' single row.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never

            AGANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            AGANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            For Each spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns
                ' Every column starts disabled; the four known keys are switched to AllowEdit
                ' below, so only they can be clicked and edited.
                spalte.CellActivation = Activation.Disabled
                spalte.Group = band.Groups.Item("T1")
                Select Case spalte.Key.ToLower
                    Case "nam"
                        spalte.Header.Caption = "Name..."
                        ' With ResizeAllColumns the widths act as proportions, so NAM gets about
                        ' four times the width of each of the other three columns.
                        spalte.Width = 200
                        spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        spalte.Header.ToolTipText = "Mausklick in einem (nichtleeren) Feld: Der Inhalt wird in die Zwischenablage kopiert!"
                        spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ' Without zebra mode, each data column gets its own fixed foreground and
                        ' background colour in place of alternating row colours.
                        If BAR_Global.ZEBRA_EIN = False Then
                            spalte.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            spalte.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        spalte.AllowRowFiltering = DefaultableBoolean.False
                        spalte.CellActivation = Activation.AllowEdit
                        spalte.Level = 0

                    Case "tel"
                        spalte.Header.Caption = "Telefon"
                        spalte.Width = 50
                        spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        spalte.Header.ToolTipText = "Mausklick in einem (nichtleeren) Feld: Der Inhalt wird in die Zwischenablage kopiert!"
                        spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            spalte.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            spalte.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        spalte.AllowRowFiltering = DefaultableBoolean.False
                        spalte.CellActivation = Activation.AllowEdit
                        spalte.Level = 0

                    Case "mob"
                        spalte.Header.Caption = "Mobil"
                        spalte.Width = 50
                        spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        spalte.Header.ToolTipText = "Mausklick in einem (nichtleeren) Feld: Der Inhalt wird in die Zwischenablage kopiert!"
                        spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            spalte.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            spalte.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        spalte.AllowRowFiltering = DefaultableBoolean.False
                        spalte.CellActivation = Activation.AllowEdit
                        spalte.Level = 0

                    Case "em1"
                        spalte.Header.Caption = "eMail"
                        spalte.Width = 50
                        spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        spalte.Header.ToolTipText = "Mausklick in einem (nichtleeren) Feld: Der Inhalt wird in die Zwischenablage kopiert!"
                        spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        If BAR_Global.ZEBRA_EIN = False Then
                            spalte.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            spalte.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        End If
                        spalte.AllowRowFiltering = DefaultableBoolean.False
                        spalte.CellActivation = Activation.AllowEdit
                        spalte.Level = 0

                    ' Any column other than the four keys is hidden and removed from the column
                    ' chooser, so extra columns in the data source never show.
                    Case Else
                        spalte.Hidden = True
                        spalte.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Next
            ' Visible positions are set explicitly to 0, 1, 2, 3 for NAM, TEL, MOB and EM1,
            ' whatever order the columns have in the data source.
            LastVislbeIndex = 0
            e.Layout.Bands(0).Columns("NAM").Header.VisiblePosition = LastVislbeIndex
            LastVislbeIndex += 1
            e.Layout.Bands(0).Columns("TEL").Header.VisiblePosition = LastVislbeIndex
            LastVislbeIndex += 1
            e.Layout.Bands(0).Columns("MOB").Header.VisiblePosition = LastVislbeIndex
            LastVislbeIndex += 1
            e.Layout.Bands(0).Columns("EM1").Header.VisiblePosition = LastVislbeIndex
            LastVislbeIndex += 1

        Catch ex As Exception
            Dim neuError As New GL.Fehlermeldung(New StackTrace, ex)
            Exit Sub
        End Try

        ' Active-row colours are applied to every band, not only band 0.
        If BAR_Global.ZEBRA_EIN = True Then
            Try
                Dim _BAND As UltraGridBand
                For Each _BAND In AGANZ.DisplayLayout.Bands
                    With _BAND.Override
                        .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim neuerFehler As New GL.Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try
        End If
        ' Loading the saved layout after the defaults lets a user's stored column arrangement take
        ' precedence over the settings above.
        If AGANZ.iBSLayoutVerwalten = True Then
            AGANZ.iBSLayoutLaden()
        End If

        GL.iBSTranslate.iBSTranslateGrid(AGANZ)
    End Sub

    ''' <summary>
    ''' Handles cells of WBANZ whose text has the form "name=value". Only the part before the first
    ''' "=" is copied; e.g. "Key=Value" puts "Key" on the clipboard, shows "👉Key=Value👈" for 300 ms,
    ''' then writes back "Key=Value" and moves focus to RTF_TEXT.
    ''' </summary>
    Private Sub WBANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles WBANZ.ClickCell
        If WBANZ.ActiveRow Is Nothing Then Exit Sub
        If StartMerker = True Then Exit Sub
        Try
            Dim vars() As String
            vars = GL.GLModule.iBSStr(Me.WBANZ.ActiveCell.Value).Trim.Split("="c)
            'Text kopieren => Clipboard
            If vars(0) <> "" Then
                Clipboard.SetText(vars(0))
                WBANZ.ActiveCell.Value = "👉" & GL.GLModule.iBSStr(Me.WBANZ.ActiveCell.Value).Trim & "👈"
                Refresh()
                Thread.Sleep(300)
                ' The restored text is rebuilt from the first two parts of the split, not taken
                ' from the original cell value.
                WBANZ.ActiveCell.Value = vars(0) & "=" & vars(1)
                Refresh()
                RTF_TEXT.Focus()
            End If

        Catch ex As Exception
            ' On any exception the clipboard is cleared.
            Clipboard.Clear()
        End Try
    End Sub

End Class
