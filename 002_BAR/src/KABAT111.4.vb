' Lets the user pick a text block from the TXANZ grid and put it into either the plain text field
' TEXT_ALT or the rich-text editor RTF_TEXT, depending on RTF_AKTIV. L_START prepares the form in
' a fixed order. It sets fonts, clears text boxes, opens both ODBC connections and picks the
' visible editor. It then loads data through L_HOLE_VG, L_HOLE_PR and L_HOLE_TX, prepares adapters
' for KABPRO and KABPRN, and fills the placeholder combo. Next it checks the shared KAVOR setting,
' which may switch RTF on, and finally calls L_ANZ. TXANZ_InitializeLayout shows only the number
' and keyword columns, the key overrides send F7/Escape, F8, F11 and F12 to the matching buttons,
' and the DB2U helpers copy DataRow fields into editor controls.
Option Explicit On
Option Infer Off

Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.iBSuGridTip
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports BAR_Global
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL

Partial Friend Class KABAT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Transfers the clicked block into the editor. In RTF mode it reads the block's RTF from
    ''' GLRTFTEXT; otherwise it copies the row's TEX column into TEXT_ALT.
    ''' </summary>
    Private Sub TXANZ_Click(ByVal Sender As Object, ByVal e As MouseEventArgs) Handles TXANZ.Click
        If TXANZ.ActiveRow Is Nothing Then Exit Sub
        ' L_START sets StartMerker to True, and while it stays True a click transfers nothing.
        If StartMerker = True Then Exit Sub

        If RTF_AKTIV Then
            Dim VText As String
            VText = iBSStr(TXANZ.ActiveRow.Cells("TNR").Value).Trim

            Dim ODCO As Odbc.OdbcCommand = New Odbc.OdbcCommand
            Try
                ODCO.Connection = cnnPGMDBIBS
                ODCO.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"
                ' The key is built from the trimmed TNR: a cell value of " 12 " gives PROGRAMM
                ' "BAR-12", and only the entry with LFDNR 0 is read.
                ODCO.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "BAR-" + VText
                ODCO.Parameters.Add("LFDNR", Odbc.OdbcType.Int).Value = 0
                ODCO.CommandType = CommandType.Text
                daGLRTFTEXT.SelectCommand = ODCO
                dtGLRTFTEXT = New DataTable
                daGLRTFTEXT.Fill(dtGLRTFTEXT)

                ' With no stored block the editor is left untouched. The Finally still disposes
                ' the command, but the row deactivation at the end is skipped.
                If dtGLRTFTEXT.Rows.Count = 0 Then
                    Exit Sub
                End If
            Catch ex As Exception
                ' A failed read is reported here without leaving the method. The second block then
                ' works on whatever dtGLRTFTEXT holds, and its own Catch reports any further
                ' error.
                Dim st As StackTrace = New StackTrace()
                Dim eMelden As Fehlermeldung = New Fehlermeldung(st, ex, False)
            Finally
                If Not ODCO Is Nothing Then ODCO.Dispose()
            End Try

            Try
                ' The current editor content is loaded into RichTextBox1 only to test whether it
                ' holds any visible characters; RTF markup without text yields an empty Text.
                RichTextBox1.Rtf = RTF_TEXT.Content

                If RichTextBox1.Text = "" Then
                    ' An empty editor simply receives the stored block.
                    RichTextBox1.Rtf = dtGLRTFTEXT.Rows(0).Item("RTFTEXT")
                    RTF_TEXT.Content = RichTextBox1.Rtf
                Else
                    ' RichTextBox2 renders the stored block so that its plain text can be taken.
                    ' That text is joined to the existing text after two line breaks, so the
                    ' combined content is rebuilt from plain text rather than from both RTF
                    ' bodies.
                    RichTextBox2.Rtf = dtGLRTFTEXT.Rows(0).Item("RTFTEXT")
                    RichTextBox1.Text = RichTextBox1.Text + vbCrLf + vbCrLf + RichTextBox2.Text
                    RTF_TEXT.Content = RichTextBox1.Rtf

                    ' With tsm_HINWEIS unchecked, the user is told the block was appended. With it
                    ' checked, the joined text is replaced by the stored block alone.
                    If tsm_HINWEIS.Checked = False Then
                        ' ASKText is rebuilt from keyed items: T0 to T5 for text lines, B0 to B5
                        ' for buttons, plus BI. Only T0 and B0 carry text, so one line and one OK
                        ' button are passed to ASK, with DollarStatus reset to 0 first.
                        BAR_Global.ASKText = ""
                        PutItemID(BAR_Global.ASKText, "T0", "Der Textbaustein wurde an den vorhandenen Text angefügt.")
                        PutItemID(BAR_Global.ASKText, "T1", "")
                        PutItemID(BAR_Global.ASKText, "T2", "")
                        PutItemID(BAR_Global.ASKText, "T3", "")
                        PutItemID(BAR_Global.ASKText, "T4", "")
                        PutItemID(BAR_Global.ASKText, "T5", "")

                        PutItemID(BAR_Global.ASKText, "B0", "OK")
                        PutItemID(BAR_Global.ASKText, "B1", "")
                        PutItemID(BAR_Global.ASKText, "B2", "")
                        PutItemID(BAR_Global.ASKText, "B3", "")
                        PutItemID(BAR_Global.ASKText, "B4", "")
                        PutItemID(BAR_Global.ASKText, "B5", "")

                        PutItemID(BAR_Global.ASKText, "BI", "I")

                        BAR_Global.DollarStatus = 0
                        ASK()
                    Else
                        RichTextBox1.Rtf = dtGLRTFTEXT.Rows(0).Item("RTFTEXT")
                        RTF_TEXT.Content = RichTextBox1.Rtf
                    End If
                End If
            Catch ex As Exception
                Dim st As StackTrace = New StackTrace()
                Dim eMelden As Fehlermeldung = New Fehlermeldung(st, ex, False)
            End Try
        Else
            ' In plain-text mode the whole trimmed TEX value replaces TEXT_ALT; nothing is
            ' appended.
            TEXT_ALT.Value = iBSStr(TXANZ.ActiveRow.Cells("TEX").Value).Trim
        End If
        ' Runs after either mode's transfer, unless an early exit above left the method.
        TXANZ.ActiveRow.Activated = False
    End Sub

    ''' <summary>
    ''' Wired to row activation but empty; all transfers happen in TXANZ_Click.
    ''' </summary>
    Private Sub TXANZ_AfterRowActivate(ByVal sender As Object, ByVal e As EventArgs) Handles TXANZ.AfterRowActivate
    End Sub

    ''' <summary>
    ''' Colours come from iBSuGrid_InitFarben when ZEBRA_EIN is on; otherwise dotted borders and
    ''' centred text are used. All columns are then placed in one group, only TNR and STI are shown,
    ''' and any stored layout and translation are applied last.
    ''' </summary>
    Private Sub TXANZ_InitializeLayout(ByVal Sender As Object, ByVal e As InitializeLayoutEventArgs) Handles TXANZ.InitializeLayout
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(TXANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)
        Else
            TXANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Dotted
            TXANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Dotted
            TXANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Dim OneBand As UltraGridBand

        Try
            ' LevelCount 1 and a single group T1 with its header hidden put every column on one
            ' row level under an invisible group.
            OneBand = e.Layout.Bands(0)
            OneBand.LevelCount = 1
            OneBand.Groups.Clear()
            OneBand.GroupHeadersVisible = False
            OneBand.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.VisibleIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never

            TXANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            TXANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Dim Column As UltraGridColumn
            Dim c0 As ColumnEnumerator = OneBand.Columns.GetEnumerator()
            Do While c0.MoveNext()
                Column = c0.Current
                ' Every column, hidden ones included, gets AllowEdit and is moved into group T1
                ' before the key decides its look.
                Column.CellActivation = Activation.AllowEdit
                Column.Group = OneBand.Groups("T1")

                Select Case Column.Key.ToLower
                    Case "tnr"
                        Column.Header.Caption = "Nummer" : Column.Width = 30
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.Header.ToolTipText = "Anklicken, um den Textbaustein in den gewählten Anfangs- oder Endetext zu übertragen"
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        ' Per-column colours apply only without zebra striping, because with
                        ' striping iBSuGrid_InitFarben already set the colours.
                        If ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Level = 0

                    Case "sti"
                        Column.Header.Caption = "Stichwort" : Column.Width = 50
                        Column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Column.Header.ToolTipText = "Anklicken, um den Textbaustein in den gewählten Anfangs- oder Endetext zu übertragen"
                        Column.Header.Appearance.BackColor = HeaderFarbe
                        Column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                        If ZEBRA_EIN = False Then
                            Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Column.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If
                        Column.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        Column.Level = 0

                    ' Any other column is hidden and kept out of the column chooser, so the user
                    ' cannot show it again from the row selector header.
                    Case Else
                        Column.Hidden = True
                        Column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Loop

            ' ix counts the visible positions, giving TNR position 0 and STI position 1. A missing
            ' TNR or STI column throws, and the Catch below reports it.
            Dim ix As Integer = 0

            e.Layout.Bands(0).Columns("TNR").Header.VisiblePosition = ix : ix += 1
            e.Layout.Bands(0).Columns("STI").Header.VisiblePosition = ix : ix += 1
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim eMelden As Fehlermeldung = New Fehlermeldung(st, ex, False)
            ' Leaving here skips the active-row colours, the stored layout and the translation
            ' below.
            Exit Sub
        End Try

        If ZEBRA_EIN = True Then
            Try
                Dim oBand As UltraGridBand
                For Each oBand In TXANZ.DisplayLayout.Bands
                    With oBand.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim st As StackTrace = New StackTrace()
                Dim eMelden As Fehlermeldung = New Fehlermeldung(st, ex, False)
                Exit Sub
            End Try
        End If

        ' The stored layout is loaded only when iBSLayoutVerwalten is True, and only after all the
        ' defaults above are set.
        If TXANZ.iBSLayoutVerwalten = True Then TXANZ.iBSLayoutLaden()
        GL.iBSTranslate.iBSTranslateGrid(TXANZ)
    End Sub
    ''' <summary>
    ''' Empties the text fields of the form and its containers before the texts are loaded.
    ''' </summary>
    Private Sub iBSClearControl(ByVal ctl As Control)
        ' The search recurses: every TextBoxBase (text boxes and rich-text boxes alike) is
        ' emptied, and any other control is searched for children. The children of a text box are
        ' not visited.
        For Each c As Control In ctl.Controls
            If TypeOf c Is TextBoxBase Then c.Text = "" Else iBSClearControl(c)
        Next
    End Sub

    Private Sub L_START()
        START_INI()
        L_SCHRIST()

        ' Clearing must come before the data loads below, or the loaded values would be wiped.
        iBSClearControl(Me)
        StartMerker = True

        tscb_DADI.BackColor = HeaderFarbe

        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' If either connection fails, DollarStatus becomes -999 and the method ends before any
            ' data is loaded or any editor is chosen.
            DollarStatus = -999
            Exit Sub
        End Try

        TXANZ.Hide()

        Me.Text = Me_Text
        Me.AutoScroll = True
        iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        If RTF_AKTIV = True Then
            TEXT_ALT.Hide()
            RTF_TEXT.Show()

            ' The rich-text editor takes over the size of the plain field it replaces.
            RTF_TEXT.Height = TEXT_ALT.Height
            RTF_TEXT.Width = TEXT_ALT.Width
            B_FONT.Hide()
        Else
            TEXT_ALT.Show()
            RTF_TEXT.Hide()
        End If

        ' On small screens the form is fitted to the height: with SCREEN_VER 480 the form becomes
        ' 430 high, and the panel stretches with the width only.
        If SCREEN_VER < 499 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        L_HOLE_VG()
        L_HOLE_PR()
        L_HOLE_TX()

        ' The FIRMA = -1 filter gives dtKABPRO the table's columns, and the adapter then serves
        ' for writes through the command builder below.
        Dim ODCO As Odbc.OdbcCommand = New Odbc.OdbcCommand

        ODCO.Parameters.Clear()
        Try
            ODCO.Connection = cnnPGMKAIBS
            ODCO.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = -1"

            ODCO.CommandType = CommandType.Text
            daKABPRO.SelectCommand = ODCO

            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim eMelden As Fehlermeldung = New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try
        Try
            ' The builder derives insert, update and delete from the select above. Passing True
            ' makes the parameters take the column names.
            cbKABPRO = New OdbcCommandBuilder(daKABPRO)

            daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
            daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
            daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim eMelden As Fehlermeldung = New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

        ' Same preparation as for KABPRO, here for KABPRN on the same connection.
        Dim ODCO1 As Odbc.OdbcCommand = New Odbc.OdbcCommand

        ODCO1.Parameters.Clear()
        Try
            ODCO1.Connection = cnnPGMKAIBS
            ODCO1.CommandText = "SELECT * FROM KABPRN WHERE FIRMA = -1"

            ODCO1.CommandType = CommandType.Text
            daKABPRN.SelectCommand = ODCO1

            dtKABPRN = New DataTable
            daKABPRN.Fill(dtKABPRN)
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim eMelden As Fehlermeldung = New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try
        Try
            cbKABPRN = New OdbcCommandBuilder(daKABPRN)

            daKABPRN.InsertCommand = cbKABPRN.GetInsertCommand(True)
            daKABPRN.UpdateCommand = cbKABPRN.GetUpdateCommand(True)
            daKABPRN.DeleteCommand = cbKABPRN.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim eMelden As Fehlermeldung = New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

        ' Tooltips end up enabled only when TOOLTIP_EIN is on and tsm_TT is checked. When
        ' TOOLTIP_EIN is off, the menu item is also unchecked.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then UTOOLTIP.Enabled = False
        End If

        ' Any value other than A or E leaves both checkboxes as they are.
        If AnfangOderEnde = "A" Then
            CB_A250.Checked = True
        ElseIf AnfangOderEnde = "E" Then
            CB_E250.Checked = True
        End If

        ' Each entry is "placeholder=label". Picking one copies only the placeholder part to the
        ' clipboard, and the empty entries serve as separators; the Bauherr entry appears twice.
        tscb_DADI.Items.Add("$Bauherr=Adresse Bauherr")
        tscb_DADI.Items.Add("$Projektnummer=Projektnummer")
        tscb_DADI.Items.Add("$Kurzbezeichnung_1=Kurzbezeichnung 1")
        tscb_DADI.Items.Add("$Kurzbezeichnung_2=Kurzbezeichnung 2")
        tscb_DADI.Items.Add("$Kurzbezeichnung_3=Kurzbezeichnung 3")

        tscb_DADI.Items.Add("")

        tscb_DADI.Items.Add("$Bauherr=Adresse Bauherr")

        tscb_DADI.Items.Add("")

        tscb_DADI.Items.Add("$Unser_Zeichen=Unser Zeichen")
        tscb_DADI.Items.Add("$Druck_Datum=Druckdatum")

        tscb_DADI.Items.Add("")

        tscb_DADI.Items.Add("$Summe_Netto=Nettoangebotssumme")
        tscb_DADI.Items.Add("$Summe_Brutto=Bruttoangebotssumme")
        tscb_DADI.Items.Add("$Summe_MWST=Mehrwertsteuerbetrag")
        tscb_DADI.Items.Add("$Summe__MWST_Prozent=Prozentsatz Mehrwertsteuer")
        tscb_DADI.Items.Add("$Summe_Anzahl_Positionen=Anzahl der Positionen")

        ' If this check sets RTF_AKTIV, the editor chosen above is switched to the rich-text
        ' editor and the text blocks are read again, so TXANZ_Click matches what is shown.
        If RTF_AKTIV = False Then
            Dim ODCO3 As Odbc.OdbcCommand = New Odbc.OdbcCommand

            Try
                ODCO3.Parameters.Clear()
                ODCO3.Connection = cnnPGMKAIBS
                ODCO3.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                ODCO3.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                ODCO3.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

                ODCO3.CommandType = CommandType.Text
                daKAVOR.SelectCommand = ODCO3

                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                ' Only the first KAVOR row counts. Its DRVOR string is searched for item RTF, and
                ' only the trimmed value T switches editors. Any error in this block is ignored,
                ' and the form then stays in plain-text mode.
                Dim VOR As String = ""
                If dtKAVOR.Rows.Count > 0 Then
                    VOR = dtKAVOR.Rows(0).Item("DRVOR")

                    If iBSStr(GetItemID(VOR, "RTF")).Trim = "T" Then
                        BAR_Global.RTF_AKTIV = True
                        TEXT_ALT.Hide()
                        RTF_TEXT.Show()
                        RTF_TEXT.Height = TEXT_ALT.Height
                        RTF_TEXT.Width = TEXT_ALT.Width
                        B_FONT.Hide()
                        L_HOLE_TX()
                    End If
                End If

            Catch ex As Exception

            Finally
                If Not ODCO3 Is Nothing Then ODCO3.Dispose()
            End Try
        End If

        ' L_ANZ runs last, after the editor choice is final.
        L_ANZ()

    End Sub
    ''' <summary>
    ''' A SCHRIST of "Bold" always gives bold. Otherwise a checked tsm_SCHRIST gives bold, and
    ''' "Regular" gives regular; any other value leaves the fonts unchanged. Only the form's direct
    ''' child controls are set.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then
            For Each objControl As Control In Me.Controls
                objControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next

        Else
            If tsm_SCHRIST.Checked = True Then
                For Each objControl As Control In Me.Controls
                    objControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next
            Else
                If SCHRIST = "Regular" Then
                    For Each objControl As Control In Me.Controls
                        objControl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    Next
                End If
            End If
        End If
    End Sub

    Private Sub tscb_DADI_TextChanged(sender As Object, e As EventArgs) Handles tscb_DADI.TextChanged
        ' Picking a separator entry gives empty text and copies nothing.
        If tscb_DADI.Text = "" Then Exit Sub

        ' The part before the first "=" is copied: "$Projektnummer=Projektnummer" puts
        ' "$Projektnummer" on the clipboard. Text without "=" is copied whole.
        Dim sArray() As String = tscb_DADI.Text.Split("=")
        Clipboard.SetText(sArray(0))
    End Sub


    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        ' Ctrl+F is passed on to the base handling unchanged.
        If keyData = (Keys.F Or Keys.Control) Then

        Else
            ' Escape is handled like F7. Each key focuses its button before clicking it and
            ' reports the key as handled.
            If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
                F7.Focus()

                F7.PerformClick()
                Return True
            ElseIf keyData = Keys.F8 Then
                F8.Focus()

                F8.PerformClick()
                Return True
            ElseIf keyData = Keys.F11 Then
                F11.Focus()

                F11.PerformClick()
                Return True
            ElseIf keyData = Keys.F12 Then
                F12.Focus()

                F12.PerformClick()
                Return True
            End If
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If keyData = (Keys.Enter) Then
            Dim ix As Integer
            ix = msg.LParam

            ' Only an Enter whose LParam equals this exact value is turned into a Tab; every other
            ' Enter goes to the base handling.
            If ix = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' An empty field (DBNull gives an empty string) clears the combo; any other value, zero
    ''' included, is set as an Integer.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Empty and zero both give 0, so the editor never receives Nothing from this helper.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' Empty and zero both give Nothing, so a stored 0 shows as a blank editor, unlike
    ''' DB2UNEDouble.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same rule as DB2UNEInteger, but the value is converted as Long, so numbers beyond the
    ''' Integer range are kept.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

End Class
