' Partial form code that fills range fields from the current position, lets the user pick a text
' block from a grid and load it into the editor H_TB, and reads the project's stored settings
' record. L_HOLE_TX fills the in-memory table dtTEX from GLRTFTEXT when RTF_AKTIV is set,
' otherwise from KASTEX, and binds it to grid TXANZ. If the GLRTFTEXT read fails because the table
' is missing, GLRTFTEXT_Vorhanden and L_GLRTFTEXT create it. TBNummer is shared state: L_HOLE_TX
' loads the block whose key equals it, a grid click sets it and loads that block, and B_TB_LOE
' clears it. TXANZ and BLANZ take turns in the same area: B_TB shows the grid and a successful
' click hides it again, while L_HOLE_BA reads or creates the project's KABPRZ row and shows its
' file path and last printed address.
Imports GL
Imports Infragistics.Win

Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Copies the current values st1_akt to st5_akt, pos_akt and ind_akt into the lower-bound
    ''' fields, so the current position becomes the start of the range.
    ''' </summary>
    Private Sub B_VON_Click(sender As Object, e As EventArgs) Handles B_VON.Click

        ST5_VON.Value = st5_akt
        ST4_VON.Value = st4_akt
        ST3_VON.Value = st3_akt
        ST2_VON.Value = st2_akt
        ST1_VON.Value = st1_akt
        POS_VON.Value = pos_akt
        IND_VON.Value = ind_akt

    End Sub

    ''' <summary>
    ''' Same as B_VON_Click but fills the upper-bound BIS fields, so pressing both buttons at two
    ''' positions sets a range from the first to the second.
    ''' </summary>
    Private Sub B_BIS_Click(sender As Object, e As EventArgs) Handles B_BIS.Click

        ST5_BIS.Value = st5_akt
        ST4_BIS.Value = st4_akt
        ST3_BIS.Value = st3_akt
        ST2_BIS.Value = st2_akt
        ST1_BIS.Value = st1_akt
        POS_BIS.Value = pos_akt
        IND_BIS.Value = ind_akt

    End Sub

    ''' <summary>
    ''' Rebuilds dtTEX with string columns TNR, STI and TEX and binds it to TXANZ, whose layout and
    ''' click handlers read these columns by name. It also loads into H_TB the block whose key
    ''' equals TBNummer, so a block chosen earlier reappears after a reload.
    ''' </summary>
    Private Sub L_HOLE_TX()

        iBS_SetStatusText("Einlesen Textbausteine aktiv...")
        ' Refresh repaints before the blocking database read, so the status text is visible while
        ' the read runs.
        Refresh()

        dtTEX = New System.Data.DataTable
        dtTEX.Columns.Add("TNR", GetType(System.String))
        dtTEX.Columns.Add("STI", GetType(System.String))
        dtTEX.Columns.Add("TEX", GetType(System.String))

        If RTF_AKTIV = True Then

            Using OdbcCommand As New Odbc.OdbcCommand()
                OdbcCommand.Parameters.Clear()
                Try
                    OdbcCommand.Connection = cnnPGMDBIBS
                    ' The bounds select keys that follow "BAR-": the strict ">" excludes a row
                    ' keyed exactly "BAR-", and "BAR-zzzzzzzzzz" is the upper limit.
                    OdbcCommand.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM > ? AND PROGRAMM <= ? ORDER BY PROGRAMM"
                    ' ODBC binds ? markers by position, so the two parameters apply in the order
                    ' they are added and their shared name does not matter.
                    OdbcCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "BAR-"
                    OdbcCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "BAR-zzzzzzzzzz"
                    OdbcCommand.CommandType = System.Data.CommandType.Text
                    daGLRTFTEXT.SelectCommand = OdbcCommand
                    dtGLRTFTEXT = New DataTable
                    dtGLRTFTEXT.Clear()
                    daGLRTFTEXT.Fill(dtGLRTFTEXT)

                    ' With no blocks, the grid is hidden and the status cleared, and the method
                    ' returns before binding, so TXANZ keeps its previous DataSource.
                    If dtGLRTFTEXT.Rows.Count = 0 Then
                        TXANZ.Hide()
                        iBS_SetStatusText("")
                        Refresh()
                        Exit Sub
                    End If

                    Dim x As Integer = 0
                    Dim Nummer As String
                    Dim Stichwort As String

                    For i = 0 To dtGLRTFTEXT.Rows.Count - 1

                        Dim masterrow As DataRow

                        masterrow = dtGLRTFTEXT.Rows(i)
                        Dim c As Integer = dtGLRTFTEXT.Rows.Count
                        ' The part after the four-character prefix becomes the block number: for
                        ' PROGRAMM "BAR-12", the trimmed length 6 gives a = 2, and Substring(4, 2)
                        ' yields "12".
                        Dim a As Integer = iBSStr(dtGLRTFTEXT.Rows(i)("PROGRAMM")).Trim.Length - 4
                        Stichwort = iBSStr(dtGLRTFTEXT.Rows(i)("PROGRAMM")).Trim.Substring(4, a)
                        Nummer = iBSStr(dtGLRTFTEXT.Rows(i)("BEZ")).Trim

                        ' In this branch TNR gets the key suffix and STI gets BEZ, while TEX stays
                        ' empty because TXANZ_Click fetches the RTF body on demand by rebuilding
                        ' the key as "BAR-" & TNR.
                        dtTEX.Rows.Add(Stichwort, Nummer, "")

                        ' TBNummer "12" loads the RTFTEXT of "BAR-12" into H_TB; if several rows
                        ' share that key, the last one read wins.
                        If TBNummer = Stichwort Then
                            H_TB.Rtf = dtGLRTFTEXT.Rows(i)("RTFTEXT")
                        End If

                    Next i

                    TXANZ.DataSource = dtTEX

                Catch ex As Exception
                    ' When GLRTFTEXT does not exist yet, it is created. Any other exception in this
                    ' read is reported as it is.
                    If GLRTFTEXT_Vorhanden() Then
                        Dim st As StackTrace = New StackTrace()
                        Dim fm As New Fehlermeldung(st, ex)
                    Else
                        ' After the table is created, execution falls through to the final status
                        ' reset; dtTEX stays unbound because the exception skipped the binding.
                        L_GLRTFTEXT()
                    End If
                End Try
            End Using

        Else

            Using OdbcCommand As New Odbc.OdbcCommand()
                OdbcCommand.Parameters.Clear()
                Try
                    OdbcCommand.Connection = cnnPGMKAIBS
                    ' Reads every block of FIRMA 0 with NUMMER after "0", in NUMMER order, and
                    ' keeps the body in TEX, so TXANZ_Click needs no second query in this mode.
                    OdbcCommand.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER > ? ORDER BY NUMMER"
                    OdbcCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 0
                    OdbcCommand.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                    OdbcCommand.CommandType = System.Data.CommandType.Text
                    daKASTEX.SelectCommand = OdbcCommand
                    dtKASTEX = New DataTable
                    dtKASTEX.Clear()
                    daKASTEX.Fill(dtKASTEX)

                    ' Without blocks, the grid is hidden and the method returns before binding.
                    If dtKASTEX.Rows.Count = 0 Then
                        TXANZ.Hide()
                        Exit Sub
                    End If

                    Dim x As Integer = 0
                    Dim Nummer As String
                    Dim Stichwort As String
                    Dim Text As String

                    For i = 0 To dtKASTEX.Rows.Count - 1

                        Dim masterrow As DataRow

                        masterrow = dtKASTEX.Rows(i)
                        Dim c As Integer = dtKASTEX.Rows.Count

                        Nummer = iBSStr(dtKASTEX.Rows(i)("NUMMER")).Trim
                        Stichwort = iBSStr(dtKASTEX.Rows(i)("STICH")).Trim
                        Text = iBSStr(dtKASTEX.Rows(i)("TEXT")).Trim

                        ' Here NUMMER goes into TNR, the keyword into STI and the plain text into
                        ' TEX.
                        dtTEX.Rows.Add(Nummer, Stichwort, Text)

                        If TBNummer = Nummer Then
                            H_TB.Text = Text
                        End If

                    Next i

                    TXANZ.DataSource = dtTEX

                Catch ex As Exception
                    Dim st As StackTrace = New StackTrace()
                    Dim fm As New Fehlermeldung(st, ex)
                    Exit Sub
                End Try
            End Using

        End If

        iBS_SetStatusText("")
        Refresh()

    End Sub

    ''' <summary>
    ''' Probes for GLRTFTEXT by counting its rows; any exception, whatever its cause, counts as the
    ''' table being absent.
    ''' </summary>
    Private Function GLRTFTEXT_Vorhanden() As Boolean
        Using OdbcCommand As New Odbc.OdbcCommand("SELECT COUNT(*) FROM GLRTFTEXT", cnnPGMDBIBS)
            Try
                OdbcCommand.ExecuteScalar()
                Return True
            Catch
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Creates GLRTFTEXT with a primary key on (PROGRAMM, LFDNR) and a CLOB column for the RTF
    ''' body, then informs the user through ASK. If CREATE fails, the error is shown and no dialog
    ''' appears.
    ''' </summary>
    Private Sub L_GLRTFTEXT()

        Dim OdbcCommand As New Odbc.OdbcCommand()
        OdbcCommand.Parameters.Clear()
        Try
            OdbcCommand.Connection = cnnPGMDBIBS
            OdbcCommand.CommandText = "CREATE TABLE GLRTFTEXT(PROGRAMM CHAR(20) NOT NULL, LFDNR NUMBER(5) NOT NULL, BEZ CHAR(80), RTFTEXT CLOB, DAT_ANL DATE NOT NULL,USER_ANL CHAR(14) NOT NULL,DAT_AEND DATE NOT NULL, USER_AEND CHAR(14) NOT NULL, CONSTRAINT GLRTFTEXTE PRIMARY KEY(PROGRAMM,LFDNR))"
            OdbcCommand.CommandType = System.Data.CommandType.Text
            OdbcCommand.ExecuteNonQuery()

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim fm As New Fehlermeldung(st, ex)
            Exit Sub
        End Try

        ' The dialog is built as ID-keyed items in ASKText, which is emptied first: T0 carries the
        ' message, T1 to T5 are empty lines, B0 is the only labelled button and B1 to B5 are
        ' empty.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die Tabelle 'GLRTFTEXT' wurde neu angelegt!")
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

    End Sub

    ''' <summary>
    ''' Empties the editor and forgets the chosen number that L_HOLE_TX and TXANZ_Click compare
    ''' against.
    ''' </summary>
    Private Sub B_TB_LOE_Click(sender As Object, e As EventArgs) Handles B_TB_LOE.Click

        H_TB.Rtf = Nothing
        TBNummer = ""

    End Sub

    ''' <summary>
    ''' Swaps the block list in for BLANZ and ends with BLANZ's height and width, so the list covers
    ''' the same area; the later width assignment replaces 477.
    ''' </summary>
    Private Sub B_TB_Click(sender As Object, e As EventArgs) Handles B_TB.Click

        TXANZ.Show()
        BLANZ.Hide()

        TXANZ.Width = 477
        TXANZ.Height = BLANZ.Height
        TXANZ.Width = BLANZ.Width


    End Sub

    Private Sub TXANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles TXANZ.KeyDown

        ' While StartMerker is True, keys get the grid's default handling.
        If StartMerker = True Then Exit Sub

        ' Arrow, page and Home/End keys drive cell navigation through PerformAction, and Handled
        ' stops the grid from acting on the same key again; Return triggers nothing and is not
        ' marked handled.
        Select Case e.KeyValue
            Case Keys.Up
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell)
                e.Handled = True
            Case Keys.Down
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell)
                e.Handled = True
            Case Keys.Right
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab)
                e.Handled = True
            Case Keys.Left
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab)
                e.Handled = True
            Case Keys.PageDown
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRowPage)
                e.Handled = True
            Case Keys.PageUp
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRowPage)
                e.Handled = True
            Case Keys.Home
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstCellInRow)
                e.Handled = True
            Case Keys.End
                TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastCellInRow)
                e.Handled = True
            Case Keys.Return
        End Select

    End Sub

    Private Sub TXANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles TXANZ.MouseDoubleClick

        ' A double-click only moves the active cell one step as Tab would; loading a block happens
        ' in TXANZ_Click.
        TXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab)

    End Sub

    ''' <summary>
    ''' Takes the TNR of the clicked row as the new TBNummer, loads that block into H_TB and
    ''' switches back from the list to BLANZ.
    ''' </summary>
    Private Sub TXANZ_Click(sender As Object, e As MouseEventArgs) Handles TXANZ.Click

        If TXANZ.ActiveRow Is Nothing Then Exit Sub

        If StartMerker = True Then Exit Sub

        ' The previous number is kept so it can be restored if the RTF cannot be applied.
        Dim TBNummerAlt As String = TBNummer
        TBNummer = iBSStr(TXANZ.ActiveRow.Cells("TNR").Value).Trim

        If RTF_AKTIV = True Then
            Using OdbcCommand As New Odbc.OdbcCommand()

                Try
                    OdbcCommand.Connection = cnnPGMDBIBS
                    OdbcCommand.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"
                    ' In RTF mode TNR holds the key suffix, so "BAR-" & "12" finds the row that
                    ' L_HOLE_TX listed as "12"; only LFDNR 0 is read.
                    OdbcCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "BAR-" & TBNummer
                    OdbcCommand.Parameters.Add("LFDNR", Odbc.OdbcType.Int).Value = 0
                    OdbcCommand.CommandType = System.Data.CommandType.Text
                    daGLRTFTEXT.SelectCommand = OdbcCommand

                    dtGLRTFTEXT = New DataTable
                    daGLRTFTEXT.Fill(dtGLRTFTEXT)

                    ' When no row exists, this returns with the new TBNummer already set, H_TB
                    ' unchanged and the list still shown.
                    If dtGLRTFTEXT.Rows.Count = 0 Then Exit Sub

                Catch ex As Exception
                    Dim st As StackTrace = New StackTrace()
                    Dim fm As New Fehlermeldung(st, ex)
                End Try
            End Using
        End If

        ' If the query threw after dtGLRTFTEXT was replaced, the table is empty, so Rows(0) throws
        ' here and the old TBNummer is restored.
        If RTF_AKTIV = True Then

            Try
                ' An invalid or null RTF value also throws here and takes the same restore path.
                H_TB.Rtf = dtGLRTFTEXT.Rows(0)("RTFTEXT")
            Catch ex As Exception
                TBNummer = TBNummerAlt
                Dim st As StackTrace = New StackTrace()
                Dim fm As New Fehlermeldung(st, ex)
                Exit Sub
            End Try
        Else
            ' The plain text comes from the hidden TEX column that L_HOLE_TX filled.
            H_TB.Text = iBSStr(TXANZ.ActiveRow.Cells("TEX").Value).Trim
        End If

        ' Reached only after a block was applied, so the list gives way to BLANZ and the cursor
        ' lands in the editor.
        TXANZ.Hide()
        BLANZ.Show()
        H_TB.Focus()

    End Sub

    Private Sub TXANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles TXANZ.AfterRowActivate


    End Sub

    ''' <summary>
    ''' Styles the block list whenever its layout initializes, showing TNR and STI in one group and
    ''' hiding all other columns. Under ZEBRA_EIN, colors come from iBSuGrid_InitFarben and the
    ''' active row gets the AKT_ZEILE colors; otherwise cells and rows get solid borders and the two
    ''' columns get their own colors.
    ''' </summary>
    Private Sub TXANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles TXANZ.InitializeLayout

        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(TXANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)

        Else
            e.Layout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            e.Layout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        End If

        Try

            Dim b As UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            b.LevelCount = 1
            b.Groups.Clear()
            b.GroupHeadersVisible = False
            b.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            ' ResizeAllColumns scales the columns to the grid width, so the widths 20 and 50 set
            ' below are not kept as fixed sizes.
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
            ' Only one row can be selected at a time.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Auto

            TXANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            TXANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

            For Each c As UltraWinGrid.UltraGridColumn In b.Columns

                c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

                c.Group = b.Groups("T1")

                Select Case c.Key.ToLower
                    Case "tnr"
                        c.Header.Caption = "Nummer"
                        c.Width = 20
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.Header.ToolTipText = "Anklicken, um den Textbaustein in den gewählten Anfangs- oder Endetext zu übertragen"
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        c.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        c.Level = 0
                    Case "sti"
                        c.Header.Caption = "Stichwort"
                        c.Width = 50
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.Header.ToolTipText = "Anklicken, um den Textbaustein in den gewählten Anfangs- oder Endetext zu übertragen"
                        c.Header.Appearance.BackColor = HeaderFarbe
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        If ZEBRA_EIN = False Then
                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H
                        End If

                        c.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        c.Level = 0
                    ' Any other column, here TEX, is hidden and kept out of the column chooser.
                    Case Else
                        c.Hidden = True
                        c.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                End Select
            Next c

            ' Fixes the visible order with TNR first and STI second.
            Dim Count As Integer = 0

            e.Layout.Bands(0).Columns("TNR").Header.VisiblePosition = Count
            Count += 1
            e.Layout.Bands(0).Columns("STI").Header.VisiblePosition = Count
            Count += 1


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim fm As New Fehlermeldung(st, ex)
            ' An exception here skips the active-row colors, the saved layout and the translation.
            Exit Sub
        End Try

        If ZEBRA_EIN = True Then

            Try
                Dim b As Infragistics.Win.UltraWinGrid.UltraGridBand
                For Each b In TXANZ.DisplayLayout.Bands
                    With b.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next

            Catch ex As Exception
                Dim st As StackTrace = New StackTrace()
                Dim fm As New Fehlermeldung(st, ex)
                Exit Sub
            End Try

        End If

        ' Loading the saved layout after these settings lets a stored layout override them, and
        ' translation runs last on the final captions.
        If TXANZ.iBSLayoutVerwalten = True Then TXANZ.iBSLayoutLaden()

        iBSTranslate.iBSTranslateGrid(TXANZ)

    End Sub

    ''' <summary>
    ''' Reads the KABPRZ record of project PROJEKT_NR in firm PR_FIRMA, creating it first if absent,
    ''' then shows the project file path and the last printed address. Both come from DATEN, a
    ''' string of ID-keyed items read with GetItemID.
    ''' </summary>
    Private Sub L_HOLE_BA()

        ' The path display stays hidden unless a usable BAUAKTE item is found below.
        BA_ANZ.Hide()

        Using OdbcCommand As New Odbc.OdbcCommand()
            OdbcCommand.Parameters.Clear()

            Try
                OdbcCommand.Connection = cnnPGMKAIBS
                OdbcCommand.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                OdbcCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                OdbcCommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                OdbcCommand.CommandType = CommandType.Text
                daKABPRZ.SelectCommand = OdbcCommand

                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)

                ' The command builder derives insert, update and delete statements from the
                ' select, so daKABPRZ.Update can write rows of dtKABPRZ back.
                Dim cb As New Odbc.OdbcCommandBuilder(daKABPRZ)
                daKABPRZ.InsertCommand = cb.GetInsertCommand(True)
                daKABPRZ.UpdateCommand = cb.GetUpdateCommand(True)
                daKABPRZ.DeleteCommand = cb.GetDeleteCommand(True)

                Dim sp As String = ""

                ' A missing record is created with six empty DATEN items and saved at once, so
                ' from here on Rows(0) exists.
                If dtKABPRZ.Rows.Count = 0 Then
                    Dim dataRow = dtKABPRZ.NewRow()
                    PutItemID(sp, "BAUAKTE", "")
                    PutItemID(sp, "TEXT_250", "")
                    PutItemID(sp, "ANSCHRIFT_AG_250", "")
                    PutItemID(sp, "ANSCHRIFT_PL_250", "")
                    PutItemID(sp, "ANSCHRIFT_AG_350", "")
                    PutItemID(sp, "ANSCHRIFT_PL_350", "")
                    dataRow.Item("DATEN") = sp
                    dataRow.Item("FIRMA") = PR_FIRMA
                    dataRow.Item("PROJEKT") = PROJEKT_NR
                    dtKABPRZ.Rows.Add(dataRow)
                    daKABPRZ.Update(dtKABPRZ)
                Else
                    sp = dtKABPRZ.Rows(0)("DATEN")
                End If

                ' Reset so that a previous project's path does not remain when this one has none.
                BAUAKTE_PROJEKT = ""

                If iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "BAUAKTE")).Trim <> "" Then
                    ' Only BAUAKTE values longer than four characters build a path: "P1234" gives
                    ' BAUAKTE & "\P1234", plus "\" & BAUAKTE_PR when that is set, while "P12"
                    ' leaves BAUAKTE_PROJEKT empty and BA_ANZ hidden.
                    If iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "BAUAKTE")).Trim.Length > 4 Then
                        If iBSStr(BAUAKTE_PR).Trim = "" Then
                            BAUAKTE_PROJEKT = BAUAKTE & "\" & iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "BAUAKTE")).Trim
                        Else
                            BAUAKTE_PROJEKT = BAUAKTE & "\" & iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "BAUAKTE")).Trim & "\" & BAUAKTE_PR
                        End If

                        BA_ANZ.Value = BAUAKTE_PROJEKT
                        BA_ANZ.Show()
                    End If
                End If

                ' When LETZTE_ADR yields empty text, the label is left as it is; a newly created
                ' record lacks this item, since it is not among the six written above.
                If iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "LETZTE_ADR")).Trim = "" Then
                    Exit Sub
                Else
                    LB_LEADR.Visible = True
                    LB_LEADR.Text = "Letzte gedruckte Adresse: " & iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "LETZTE_ADR")).Trim
                End If

            Catch ex As Exception
                Dim st As StackTrace = New StackTrace()
                Dim fm As New Fehlermeldung(st, ex)
                Exit Sub
            End Try
        End Using

    End Sub

End Class
