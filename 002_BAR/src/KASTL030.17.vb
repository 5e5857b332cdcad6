' Loads the type-T catalogues of BAR_Global.KT_FIRMA into a header dropdown (DD_KAT) and a toolbar
' combo (tscb_KAT). For the chosen catalogue it loads the KASTL entries numbered above "0" into
' dtTL, a table of display strings shown in the TLANZ grid. Choosing a catalogue in either control
' reloads the grid through L_HOLE_TL, puts a number into H_NUMMER and calls L_ANZ; moving,
' clicking or pressing Enter in the grid does the same with the active row's TNR. The StartMerker
' flag silences these handlers while a reload runs, and dtKASTL, dtTL, dvKASTL and ma_1 carry the
' loaded data between methods. Private helpers copy numbers between DataRow fields and editor or
' combo controls, treating empty and zero alike.
Imports GL

Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "iBS"

    ''' <summary>
    ''' Copies a row field into a numeric editor as Double; an empty field (DBNull.ToString gives
    ''' "") or a zero value both set the editor to 0. The "" test runs first, so CDbl is never
    ''' applied to DBNull.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As System.Data.DataRow,
                             ByVal ue_FeldName As String,
                             ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Like DB2UNEDouble, but an empty or zero field sets the editor to Nothing rather than 0, so
    ''' the editor shows nothing instead of a zero.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As System.Data.DataRow,
                              ByVal ue_FeldName As String,
                              ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Long counterpart of DB2UNEInteger: empty or zero leaves the editor at Nothing.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As System.Data.DataRow,
                           ByVal ue_FeldName As String,
                           ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Writes the combo's selected value into the row as Integer. With no selection the field gets
    ''' DBNull when ue_DBNull is True, otherwise the fallback ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As System.Data.DataRow,
                                  ByVal ue_FeldName As String,
                                  ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo,
                                  ByVal ue_DBNull As Boolean,
                                  ByVal ue_Wert As Integer)
        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reverse of DB2UNEDouble: a Nothing, empty or zero editor value is not stored as a number;
    ''' the field gets DBNull or ue_Wert depending on ue_DBNull. For example, 0 with ue_DBNull =
    ''' False and ue_Wert = 5 stores 5.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As System.Data.DataRow,
                             ByVal ue_FeldName As String,
                             ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor,
                             ByVal ue_DBNull As Boolean,
                             ByVal ue_Wert As Double)
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' The zero test uses CDbl while the stored value uses CInt, which rounds; for example 7.6 is
    ''' stored as 8.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As System.Data.DataRow,
                              ByVal ue_FeldName As String,
                              ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor,
                              ByVal ue_DBNull As Boolean,
                              ByVal ue_Wert As Integer)
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' Long version of the same rule: only a non-zero value reaches the row unchanged, and anything
    ''' else becomes DBNull or ue_Wert.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As System.Data.DataRow,
                           ByVal ue_FeldName As String,
                           ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor,
                           ByVal ue_DBNull As Boolean,
                           ByVal ue_Wert As Long)
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' L_START runs before translation, so any controls it sets up are translated along with the
    ''' rest.
    ''' </summary>
    Private Sub KASTL030_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        L_START()
        ' die Form-Controls übersetzen
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' Fills the catalogue list for both catalogue selectors and preselects the catalogue held in
    ''' uk_tl. If no catalogue exists, it shows a single-button message and ends the form through
    ''' L_ENDE.
    ''' </summary>
    Private Sub L_HOLE_KT()
        iBS_SetStatusText("Einlesen Kataloge aktiv...")

        Dim UK_KAT As String = ""

        Dim DDKAT As New DataTable
        Dim KASKATCommand As New System.Data.Odbc.OdbcCommand

        KASKATCommand.Parameters.Clear()

        Try
            ' Works on the shared connection cnnPGMKAIBS; this method does not open or close it.
            KASKATCommand.Connection = cnnPGMKAIBS

            ' ODBC uses positional "?" markers, so the parameters must be added in the same order
            ' as FIRMA and TYP appear here.
            KASKATCommand.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND " &
                                         "TYP = ? ORDER BY NUMMER ASC"

            KASKATCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.KT_FIRMA
            KASKATCommand.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "T" ' gilt nur für Technik

            KASKATCommand.CommandType = CommandType.Text

            daKASKAT.SelectCommand = KASKATCommand

            ' A fresh table replaces the previous result, so a second call does not append rows to
            ' the old ones.
            dtKASKAT = New DataTable
            daKASKAT.Fill(dtKASKAT)

            ' The ASK dialog is built from item IDs: T0 to T5 are text lines and B0 to B5 are
            ' buttons, and only T0 and B0 are filled here.
            If dtKASKAT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kataloge vorhanden!")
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
                L_ENDE()
                Exit Sub
            End If

            ' KEY holds the catalogue number and BEZ its name; DD_KAT later binds KEY as its value
            ' and BEZ as its display text.
            DDKAT.Columns.Add("KEY", GetType(String))
            DDKAT.Columns.Add("BEZ", GetType(String))

            For Each xDTRow As DataRow In dtKASKAT.Rows
                DDKAT.Rows.Add(iBSStr(xDTRow("NUMMER")).Trim, iBSStr(xDTRow("BEZ")).Trim)
                ' Toolbar entries have the form "NUMMER-BEZ"; the number is later read back as the
                ' part before the first "-".
                tscb_KAT.Items.Add(iBSStr(xDTRow("NUMMER")).Trim + "-" + iBSStr(xDTRow("BEZ")).Trim)
                If UK_KAT = "" Then
                    UK_KAT = xDTRow("NUMMER").Trim
                End If
            Next

        Catch ex As Exception
            ' Errors are only reported, so execution continues below and binds whatever DDKAT
            ' holds at that point.
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If KASKATCommand IsNot Nothing Then
                KASKATCommand.Dispose()
            End If
        End Try

        ' die Katalog-Dropdown im HEADER
        DD_KAT.DataSource = DDKAT
        DD_KAT.DisplayMember = "BEZ"
        DD_KAT.ValueMember = "KEY"
        ' Preselects the catalogue stored in uk_tl in the header dropdown.
        DD_KAT.Value = uk_tl

        ' Finds the toolbar entry whose number part equals uk_tl. For "12-Elektro" the split gives
        ' "12", so uk_tl = "12" sets that entry as the combo text.
        For IA As Integer = 0 To dtKASKAT.Rows.Count - 1
            Dim TCB As String() = tscb_KAT.ComboBox.Items(IA).split("-")
            If iBSStr(TCB(0)) = uk_tl Then
                tscb_KAT.Text = tscb_KAT.ComboBox.Items(IA)
            End If
        Next
        tscb_KAT.ComboBox.Width = 300
        tscb_KAT.ComboBox.BackColor = Color.Beige
    End Sub

    ''' <summary>
    ''' Runs when the toolbar combo text changes; it moves the dropdown to the chosen catalogue and
    ''' reloads the grid.
    ''' </summary>
    Private Sub tscb_KAT_TextChanged(sender As System.Object, e As System.EventArgs) Handles tscb_KAT.TextChanged
        ' StartMerker is True while a reload is running, which blocks reentry from the control
        ' changes that the reload itself causes.
        If StartMerker = True Then
            Exit Sub
        End If
        Dim TCB As String() = tscb_KAT.Text.Split("-")
        ' An empty number part, such as a blank combo text, leaves the current catalogue loaded.
        If iBSStr(TCB(0)).Trim = "" Then Exit Sub

        DD_KAT.Value = iBSStr(TCB(0)).Trim
        ' Clears SUEIN whenever a new catalogue is chosen.
        SUEIN.Value = ""



        StartMerker = True

        L_HOLE_TL()

        ' An empty catalogue leaves TLANZ empty, because L_HOLE_TL clears the previous
        ' catalogue's rows before returning.
        If dtKASTL.Rows.Count = 0 Then
            StartMerker = False
            H_NUMMER.Focus()
            Exit Sub
        End If

        ' ma_1 is the first catalogue number that L_HOLE_TL set, so L_ANZ starts on the first
        ' entry.
        H_NUMMER.Value = ma_1

        L_ANZ()

        ' The flag is reset before H_NUMMER is set again, so handlers that react to this change
        ' are no longer blocked.
        StartMerker = False

        Try
            ' Reads the first grid row's TNR; if dtTL has no rows the access throws and H_NUMMER
            ' is set to "".
            H_NUMMER.Value = iBSStr(dtTL.Rows(0).Item("TNR")).Trim
        Catch ex As Exception
            H_NUMMER.Value = ""
        End Try

        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Same reload sequence as tscb_KAT_TextChanged, started from the header dropdown; it does not
    ''' sync the toolbar combo text.
    ''' </summary>
    Private Sub DD_KAT_ValueChanged(sender As Object, e As System.EventArgs) Handles DD_KAT.ValueChanged

        If StartMerker = True Then

            Exit Sub

        End If

        ' Clears SUEIN before the reload, as the toolbar path does.
        SUEIN.Value = ""

        StartMerker = True

        L_HOLE_TL()

        If dtKASTL.Rows.Count = 0 Then

            StartMerker = False

            H_NUMMER.Focus()

            Exit Sub

        End If

        H_NUMMER.Value = ma_1

        L_ANZ()

        StartMerker = False

        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Shapes the dropdown list: no column headers, and only BEZ is visible. KEY stays hidden but
    ''' is still the bound ValueMember.
    ''' </summary>
    Private Sub DD_KAT_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KAT.InitializeLayout
        Try
            Dim ugBand As Infragistics.Win.UltraWinGrid.UltraGridBand

            ugBand = e.Layout.Bands(0)

            DD_KAT.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KAT.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ugBand.ColHeadersVisible = False

            '********* Spalten formatieren **************
            Dim uc As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each uc In ugBand.Columns

                uc.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                uc.Header.Appearance.BackColor = HeaderFarbe
                uc.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                Select Case uc.Key.ToLower
                    Case "bez"              'Bezeichnung
                        uc.Header.Caption = "Bezeichnung"
                        uc.Width = 333
                        uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        uc.CellAppearance.ForeColor = FARBE_ANZ_V
                        uc.CellAppearance.BackColor = FARBE_ANZ_H
                    ' Every column except BEZ, including KEY, is hidden.
                    Case Else
                        uc.Hidden = True
                End Select
            Next

            '********* Reihenfolge anpassen *************   Schlüsselspalte(n)  links vorhanden sind
            Dim i As Integer = -1

            '********* Bezeichnung -Spalte ***************
            i += 1
            ' Puts BEZ in the first visible position; i starts at -1 and is raised once, giving
            ' position 0.
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = i

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the entries of the catalogue now in DD_KAT into dtKASTL, turns them into formatted
    ''' strings in dtTL and binds them to TLANZ through dvKASTL. It also sets ma_1 to the first
    ''' number loaded.
    ''' </summary>
    Private Sub L_HOLE_TL()
        iBS_SetStatusText("Einlesen Stammteilleistungen aktiv...")
        Me.Refresh()

        ' F8 and F12 are hidden when the selected catalogue matches lka_tl and shown for any other
        ' catalogue.
        If iBSStr(lka_tl).Trim = iBSStr(DD_KAT.Value).Trim Then
            F8.Visible = False
            F12.Visible = False
        Else
            F8.Visible = True
            F12.Visible = True
        End If

        Dim KASTLCOMMAND As New System.Data.Odbc.OdbcCommand

        KASTLCOMMAND.Parameters.Clear()

        Try
            KASTLCOMMAND.Connection = cnnPGMKAIBS

            'Achtung: Im KASTL-Programm WHERE: Nummer <> "0" hinzugefügt 
            KASTLCOMMAND.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND " &
                                       "KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"

            KASTLCOMMAND.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.TL_FIRMA
            KASTLCOMMAND.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
            KASTLCOMMAND.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"

            KASTLCOMMAND.CommandType = CommandType.Text

            daKASTL.SelectCommand = KASTLCOMMAND

            dtKASTL = New DataTable
            dtKASTL.Clear()
            daKASTL.Fill(dtKASTL)

            ' On an empty catalogue the old dtTL rows are cleared but TLANZ keeps its binding, so
            ' the grid shows no rows.
            If dtKASTL.Rows.Count = 0 Then

                If dtTL IsNot Nothing Then dtTL.Rows.Clear()
                Exit Sub

            End If


            'Nur für die Anzeige...
            L_PB_ANZ("EIN", dtKASTL.Rows.Count)

            dtTL = New DataTable
            dtTL.Columns.Add("TNR", GetType(String))
            dtTL.Columns.Add("BEZ", GetType(String))
            dtTL.Columns.Add("ME_", GetType(String))
            dtTL.Columns.Add("STD", GetType(String))
            dtTL.Columns.Add("KOS", GetType(String))
            dtTL.Columns.Add("ALL", GetType(String))

            Dim i As Integer = 0
            Dim Nummer, Bezeichnung, [ME], STD, KOS, ALL As String
            For IQ As Integer = 0 To dtKASTL.Rows.Count - 1
                If IQ = 0 Then
                    ma_1 = iBSStr(dtKASTL.Rows(IQ).Item("NUMMER")).Trim
                End If
                UPB.PerformStep()

                Dim xrow As DataRow = dtKASTL.Rows(IQ)
                Dim YY As Integer = dtKASTL.Rows.Count
                Nummer = iBSStr(dtKASTL.Rows(IQ).Item("NUMMER")).Trim
                Bezeichnung = iBSStr(dtKASTL.Rows(IQ).Item("BEZ")).Trim
                [ME] = iBSStr(dtKASTL.Rows(IQ).Item("ME")).Trim
                ' Numbers become display strings with thousands grouping and fixed decimals; for
                ' example, STD 1234.5 gives "1,234.5000" under a culture using comma grouping. A
                ' zero value is shown blank.
                STD = iBSDec(dtKASTL.Rows(IQ).Item("STD")).ToString("###,###,##0.0000")
                If iBSDec(dtKASTL.Rows(IQ).Item("STD")) = 0 Then STD = ""
                KOS = iBSDec(dtKASTL.Rows(IQ).Item("KOS")).ToString("###,###,##0.00")
                If iBSDec(dtKASTL.Rows(IQ).Item("KOS")) = 0 Then KOS = ""
                ' ALL joins number and name with no separator, so "100" and "Kabel" give
                ' "100Kabel".
                ALL = Nummer + Bezeichnung
                dtTL.Rows.Add(Nummer, Bezeichnung, [ME], STD, KOS, ALL)
            Next

            L_PB_ANZ("AUS", 0)

            ' The view starts with an empty RowFilter, so every loaded row is shown.
            dvKASTL = New DataView(dtTL)
            dvKASTL.RowFilter = ""

            ' The grid is bound to the view, not to dtTL directly, and is shown in place of XXANZ.
            TLANZ.DataSource = dvKASTL
            TLANZ.Show()
            XXANZ.Hide()

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If KASTLCOMMAND IsNot Nothing Then
                KASTLCOMMAND.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Left and Right page through the grid rather than moving the cell, and Home and End jump to
    ''' the first and last rows. Each handled key sets e.Handled so the grid does not also run its
    ''' default action.
    ''' </summary>
    Private Sub TLANZ_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TLANZ.KeyDown
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue
            Case Keys.Up
                TLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveRow, False, False)
                e.Handled = True
            Case Keys.Down
                TLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, False, False)
                e.Handled = True
            Case Keys.Right
                TLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRowPage, False, False)
                e.Handled = True
            Case Keys.Left
                TLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRowPage, False, False)
                e.Handled = True
            Case Keys.PageDown
                TLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case Keys.PageUp
                TLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            Case Keys.Home
                TLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
                e.Handled = True
            ' Enter loads the active row's number into H_NUMMER and calls L_ANZ; a failure is
            ' retried once, and only a second failure is reported.
            Case Keys.Enter
                If TLANZ.ActiveRow IsNot Nothing Then
                    Try
                        H_NUMMER.Value = iBSStr(TLANZ.ActiveRow.Cells("TNR").Value).Trim
                        L_ANZ()
                    Catch ex As Exception
                        Try
                            H_NUMMER.Value = iBSStr(TLANZ.ActiveRow.Cells("TNR").Value).Trim
                            L_ANZ()
                        Catch ex2 As Exception
                            Dim neuError As New Fehlermeldung(New StackTrace, ex2, False, "")
                        End Try
                    End Try
                End If
                e.Handled = True
            Case Keys.End
                TLANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowInGrid, False, False)
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Selecting a row shows its details at once, unless F2 shows the caption "F2: Struktur Aus" or
    ''' a reload is running.
    ''' </summary>
    Private Sub TLANZ_AfterRowActivate(sender As Object, e As System.EventArgs) Handles TLANZ.AfterRowActivate

        If F2.Text = "F2: Struktur Aus" Then Exit Sub

        If StartMerker = True Then
            Exit Sub
        End If

        If TLANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If

        ' A failed first attempt is repeated once in the Catch block; an exception from that
        ' second attempt is not caught here.
        Try
            H_NUMMER.Value = iBSStr(TLANZ.ActiveRow.Cells("TNR").Value).Trim
            L_ANZ()
        Catch ex As Exception
            H_NUMMER.Value = iBSStr(TLANZ.ActiveRow.Cells("TNR").Value).Trim
            L_ANZ()
        End Try
    End Sub

    ''' <summary>
    ''' A cell click reloads the details even when the row was already active and AfterRowActivate
    ''' does not fire; unlike that handler, it has no F2 check.
    ''' </summary>
    Private Sub TLANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles TLANZ.ClickCell
        If StartMerker = True Then
            Exit Sub
        End If

        If TLANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If

        ' The same try-once-more pattern as TLANZ_AfterRowActivate, with nothing catching the
        ' second attempt.
        Try
            H_NUMMER.Value = iBSStr(TLANZ.ActiveRow.Cells("TNR").Value).Trim
            L_ANZ()
        Catch ex As Exception
            H_NUMMER.Value = iBSStr(TLANZ.ActiveRow.Cells("TNR").Value).Trim
            L_ANZ()
        End Try

    End Sub


End Class
