' Configures the KSANZ grid to show only the KNR and BEZ columns, and fills two toolbar combos.
' tscb_TX gets predefined texts, read from GLRTFTEXT as RTF when RTF_AKTIV is set or from KASTEX
' otherwise; tscb_FIRMA gets companies from ADFAUSER and GLFIRMA. Choosing a text copies it into
' the RDANZ row or a header text field, depending on ebene and AKT_FELD. If any step of the
' GLRTFTEXT read throws, L_GLRTFTEXT creates that table and reports it through the ASK dialog. The
' shared StartMerker flag stops the TextChanged handlers from reacting while code itself sets
' combo text. L_OZ_SPLIT pads each dot-separated part of _oz with leading zeros to widths taken
' from G_OZST1..G_OZST3 and G_OZPOS.
Imports GL, GL.iBS, GL.iBSVariable, GL.iBSTranslate
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Windows.Forms.Cursors
Imports BAR.BAR_Global

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub KSANZ_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KSANZ.InitializeLayout
        ' With zebra colouring on, the colours come from iBSuGrid_InitFarben and the per-column
        ' colours further down are skipped. With it off, solid cell and row borders and the OZANZ
        ' colours are used instead.
        If ZEBRA_EIN = True Then
            BAR_Subs.iBSuGrid_InitFarben(KSANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            With KSANZ.DisplayLayout.Override
                .BorderStyleCell = UIElementBorderStyle.Solid
                .BorderStyleRow = UIElementBorderStyle.Solid
                .CellAppearance.TextVAlign = VAlign.Middle
            End With
        End If
        'bestehende Group zurückbauen
        Try
            ' Band 0 is rebuilt with a single level and one hidden-header group "T1", so the group
            ' layout is the same on every initialisation.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                ' ResizeAllColumns stretches the columns to fill the grid, so the widths 50 and
                ' 200 below act as a ratio of about 1:4, not as fixed pixel widths.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.Override.RowSelectors = DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                ' Only one row can be selected at a time.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = ShowInkButton.Always
                With KSANZ.DisplayLayout
                    .SelectionOverlayBorderColor = Color.DarkBlue
                    .SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                    .SelectionOverlayColor = System.Drawing.SystemColors.Highlight
                    .Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                    .Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue
                    .Override.DefaultRowHeight = ksanz_zh
                End With
                ' The global SuchzeileInGrid switch picks between a filter row whose operator
                ' defaults to "starts with" and the grid's default filter UI.
                If iBSVariable.GLDLLVar.SuchzeileInGrid Then
                    Me.KSANZ.DisplayLayout.Override.FilterUIType = FilterUIType.FilterRow
                    Me.KSANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.StartsWith
                Else
                    Me.KSANZ.DisplayLayout.Override.FilterUIType = FilterUIType.Default
                    Me.KSANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Default
                End If

                ' Every column becomes read-only and is put into group T1. Only KNR and BEZ stay
                ' visible. Any other column is hidden and also removed from the column chooser, so
                ' the user cannot show it again.
                For Each Column As UltraGridColumn In .Columns
                    'alle Spalten in dem Group "T1" zuordnen
                    Column.CellActivation = Activation.NoEdit
                    Column.Group = .Groups("T1")
                    ' Keys are compared in lower case, so "KNR" and "knr" both match.
                    Select Case Column.Key.ToLower
                        Case "knr"
                            Column.Header.Caption = "Nummer"
                            Column.Width = 50
                            Column.Header.Appearance.TextHAlign = HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        Case "bez"
                            Column.Header.Caption = "Bezeichnung"
                            Column.Width = 200
                            Column.Header.Appearance.TextHAlign = HAlign.Left
                            Column.Header.Appearance.BackColor = HeaderFarbe
                            Column.CellAppearance.TextHAlign = HAlign.Left
                            If ZEBRA_EIN = False Then
                                Column.CellAppearance.ForeColor = OZANZ_FARBE_V
                                Column.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            Column.AllowRowFiltering = DefaultableBoolean.False
                            Column.Level = 0

                        Case Else
                            Column.Hidden = True
                            Column.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    End Select
                Next Column
            End With
            ' The visible order is set explicitly: KNR first, then BEZ. If the band has no column
            ' with either key, the lookup throws, the catch below reports the error, and the
            ' method returns before the active-row colours, layout loading and translation run.
            Dim Pos As Integer = 0
            e.Layout.Bands(0).Columns("KNR").Header.VisiblePosition = Pos
            Pos += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = Pos
            Pos += 1
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myFehler As New GL.Fehlermeldung(myST, ex, False, "")
            Exit Sub
        End Try

        ' Active-row colours are applied to every band, but only in zebra mode.
        If ZEBRA_EIN = True Then
            Try
                For Each oBand2 As UltraGridBand In KSANZ.DisplayLayout.Bands
                    With oBand2.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim myST As New StackTrace
                Dim myFehler As New GL.Fehlermeldung(myST, ex, False, "")
                Exit Sub
            End Try
        End If

        ' The stored grid layout is loaded only when layout management is enabled for KSANZ. This
        ' happens after all the defaults above are set, and translation of the grid runs last.
        If KSANZ.iBSLayoutVerwalten Then KSANZ.iBSLayoutLaden()
        iBSTranslateGrid(KSANZ)
    End Sub

    ''' <summary>
    ''' Rebuilds the tscb_TX item list from scratch. When the source table has no rows, the combo
    ''' and its separator are hidden and no items are added.
    ''' </summary>
    Private Sub L_HOLE_TX()
        tscb_TX.Items.Clear()

        If BAR_Global.RTF_AKTIV Then
            Dim oCommand As New Odbc.OdbcCommand
            oCommand.Parameters.Clear()
            Try
                oCommand.Connection = cnnPGMDBIBS
                ' Selects program keys strictly greater than "BAR-" and up to "BAR-zzzzzzzzzz" in
                ' character order, which covers keys that start with "BAR-" followed by text. The
                ' key "BAR-" itself is excluded.
                oCommand.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM > ? AND PROGRAMM <= ? ORDER BY PROGRAMM"
                oCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "BAR-"
                oCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "BAR-zzzzzzzzzz"
                oCommand.CommandType = CommandType.Text

                daGLRTFTEXT.SelectCommand = oCommand
                dtGLRTFTEXT = New DataTable
                dtGLRTFTEXT.Clear()
                daGLRTFTEXT.Fill(dtGLRTFTEXT)
                If dtGLRTFTEXT.Rows.Count = 0 Then
                    tscb_TX.Visible = False
                    tscb_TXsep.Visible = False
                    Exit Sub
                End If
                ' Each RTF text is loaded into the RTB control so that its plain text can be added
                ' as an item. If the RTF cannot be parsed, RTB is cleared, so an empty item is
                ' added for that row and the list still lines up row for row with dtGLRTFTEXT.
                For i As Integer = 0 To dtGLRTFTEXT.Rows.Count - 1
                    Try
                        RTB.Rtf = CStr(dtGLRTFTEXT.Rows(i).Item("RTFTEXT"))
                    Catch ex As Exception
                        RTB.Clear()
                    End Try
                    tscb_TX.Items.Add(RTB.Text)
                Next i
            Catch ex As Exception
                L_GLRTFTEXT()
            Finally
                oCommand.Dispose()
            End Try
        Else
            Dim oCommand As New Odbc.OdbcCommand
            oCommand.Parameters.Clear()
            Try
                oCommand.Connection = cnnPGMKAIBS
                ' Only texts for FIRMA 0 with NUMMER greater than "0" are read, ordered by NUMMER.
                ' Each TEXT value is trimmed before it is added.
                oCommand.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER > ? ORDER BY NUMMER"
                oCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 0
                oCommand.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                oCommand.CommandType = CommandType.Text

                daKASTEX.SelectCommand = oCommand
                dtKASTEX = New DataTable
                dtKASTEX.Clear()
                daKASTEX.Fill(dtKASTEX)
                If dtKASTEX.Rows.Count = 0 Then
                    tscb_TX.Visible = False
                    tscb_TXsep.Visible = False
                    Exit Sub
                End If
                For i As Integer = 0 To dtKASTEX.Rows.Count - 1
                    tscb_TX.Items.Add(iBSStr(dtKASTEX.Rows(i).Item("TEXT")).Trim)
                Next i
            Catch ex As Exception
                Dim myST As New StackTrace
                Dim myFehler As New GL.Fehlermeldung(myST, ex, False, "")
                Exit Sub
            Finally
                oCommand.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' StartMerker makes the handler ignore the TextChanged event that fires when the combo text is
    ''' reset further down, so a chosen text is inserted only once.
    ''' </summary>
    Private Sub tscb_TX_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscb_TX.TextChanged
        If StartMerker = True Then Exit Sub
        ' Level 3 writes the text into BEZ of the active RDANZ row. Level 2 writes it into the
        ' header field named by AKT_FELD, which must be TEXT_01, TEXT_03 or TEXT_08. Any other
        ' level or field name writes nothing.
        If ebene = 3 Then
            '-> Ebene 3 ist Tabelle RDANZ
            RDANZ.ActiveRow.Cells("BEZ").Value = tscb_TX.Text
        ElseIf ebene = 2 Then
            '-> Ebene 2 ist MaskedEdits der Kopfdaten
            If AKT_FELD = "TEXT_01" Then
                TEXT_01.Value = tscb_TX.Text
            ElseIf AKT_FELD = "TEXT_03" Then
                TEXT_03.Value = tscb_TX.Text
            ElseIf AKT_FELD = "TEXT_08" Then
                TEXT_08.Value = tscb_TX.Text
            End If
        Else
        End If
        ' The combo is emptied while StartMerker is True, so the same text can be picked again and
        ' the reset does not re-enter this handler.
        StartMerker = True
        tscb_TX.Text = Nothing
        StartMerker = False

        ' Focus goes back to the header field named by AKT_FELD. This check is made regardless of
        ' ebene, so it runs after a level 3 insert as well.
        If AKT_FELD = "TEXT_01" Then
            TEXT_01.Focus()
        ElseIf AKT_FELD = "TEXT_03" Then
            TEXT_03.Focus()
        ElseIf AKT_FELD = "TEXT_08" Then
            TEXT_08.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Creates GLRTFTEXT with a composite primary key of PROGRAMM and LFDNR. If the CREATE fails,
    ''' for example because the table already exists, the error is reported and no message box
    ''' appears.
    ''' </summary>
    Private Sub L_GLRTFTEXT()
        'Tabelle GLRTFTEXT neu anlegen
        Dim oBarCom6 As New Odbc.OdbcCommand
        oBarCom6.Parameters.Clear()
        Try
            oBarCom6.Connection = cnnPGMDBIBS
            oBarCom6.CommandText = "CREATE TABLE GLRTFTEXT(" & _
            "PROGRAMM CHAR(20) NOT NULL, " & _
            "LFDNR NUMBER(5) NOT NULL, " & _
            "BEZ CHAR(80), " & _
            "RTFTEXT CLOB, " & _
            "DAT_ANL DATE NOT NULL," & _
            "USER_ANL CHAR(14) NOT NULL," & _
            "DAT_AEND DATE NOT NULL, " & _
            "USER_AEND CHAR(14) NOT NULL, " & _
            "CONSTRAINT GLRTFTEXTE PRIMARY KEY(PROGRAMM,LFDNR))"
            oBarCom6.CommandType = CommandType.Text
            oBarCom6.ExecuteNonQuery()
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myFehler As New GL.Fehlermeldung(myST, ex, False, "")
            Exit Sub
        Finally
        End Try
        '-> MsgBox
        BAR_Global.ASKText = ""
        UFModule.PutItemID(ASKText, "T0", "Die Tabelle 'GLRTFTEXT' wurde neu angelegt!")
        UFModule.PutItemID(ASKText, "T1", "")
        UFModule.PutItemID(ASKText, "T2", "")
        UFModule.PutItemID(ASKText, "T3", "")
        UFModule.PutItemID(ASKText, "T4", "")
        UFModule.PutItemID(ASKText, "T5", "")
        UFModule.PutItemID(ASKText, "B0", "OK")
        UFModule.PutItemID(ASKText, "B1", "")
        UFModule.PutItemID(ASKText, "B2", "")
        UFModule.PutItemID(ASKText, "B3", "")
        UFModule.PutItemID(ASKText, "B4", "")
        UFModule.PutItemID(ASKText, "B5", "")
        UFModule.PutItemID(ASKText, "BI", "!")
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()
    End Sub

    ''' <summary>
    ''' The result is returned only through the ByRef _oz. The first of G_OZST5, G_OZST4, G_OZST3,
    ''' G_OZST2 and G_OZST1 that is above zero decides how many parts are expected. When G_OZST5 or
    ''' G_OZST4 is positive, _oz is left unchanged. In every branch BAR_Subs.SUCHEN on dvKABPOS runs
    ''' at the end.
    ''' </summary>
    Private Sub L_OZ_SPLIT(ByRef _oz As String)
        Dim Oz_StringArray() As String = _oz.Split("."c)
        Dim ST_Laenge As Integer = 0    'Stringlänge der ozX-Stringpots
        ' Each part is trimmed and then prefixed with "0" until it reaches its width; a longer
        ' part is never shortened. In VB an empty string equals Nothing, so an empty part stays
        ' empty and is not padded.
        If G_OZST5 > 0 Then
        ElseIf G_OZST4 > 0 Then
        ElseIf G_OZST3 > 0 Then
            Try
                Oz_StringArray(0) = Oz_StringArray(0).Trim
                ST_Laenge = Oz_StringArray(0).Length
                If Not Oz_StringArray(0) = Nothing Then
                    While G_OZST3 > ST_Laenge
                        Oz_StringArray(0) = "0" & Oz_StringArray(0)
                        ST_Laenge += 1
                    End While
                End If
            Catch ex As Exception
                _oz = ""
            End Try
            Try
                Oz_StringArray(1) = Oz_StringArray(1).Trim
                ST_Laenge = Oz_StringArray(1).Length
                If Not Oz_StringArray(1) = Nothing Then
                    While G_OZST2 > ST_Laenge
                        Oz_StringArray(1) = "0" & Oz_StringArray(1)
                        ST_Laenge += 1
                    End While
                End If
            Catch ex As Exception
                _oz = ""
            End Try
            Try
                Oz_StringArray(2) = Oz_StringArray(2).Trim
                ST_Laenge = Oz_StringArray(2).Length
                If Not Oz_StringArray(2) = Nothing Then
                    While G_OZST1 > ST_Laenge
                        Oz_StringArray(2) = "0" & Oz_StringArray(2)
                        ST_Laenge += 1
                    End While
                End If
            Catch ex As Exception
                _oz = ""
            End Try
            Try
                Oz_StringArray(3) = Oz_StringArray(3).Trim
                ST_Laenge = Oz_StringArray(3).Length
                If Not Oz_StringArray(3) = Nothing Then
                    While G_OZPOS > ST_Laenge
                        Oz_StringArray(3) = "0" & Oz_StringArray(3)
                        ST_Laenge += 1
                    End While
                End If
            Catch ex As Exception
                _oz = ""
            End Try
            Try
                _oz = Oz_StringArray(0) & "." & Oz_StringArray(1) & "." & Oz_StringArray(2) & "." & Oz_StringArray(3)
            Catch ex As Exception
                _oz = ""
            End Try
        ElseIf G_OZST2 > 0 Then
            ' Three-part case: the widths are G_OZST2, G_OZST1 and G_OZPOS. For example, with
            ' widths 3, 2 and 4, "5.7.12" becomes "005.07.0012".
            Try
                Oz_StringArray(0) = Oz_StringArray(0).Trim
                ST_Laenge = Oz_StringArray(0).Length
                If Not Oz_StringArray(0) = Nothing Then
                    While G_OZST2 > ST_Laenge
                        Oz_StringArray(0) = "0" & Oz_StringArray(0)
                        ST_Laenge += 1
                    End While
                End If
            Catch ex As Exception
                _oz = ""
            End Try
            Try
                Oz_StringArray(1) = Oz_StringArray(1).Trim
                ST_Laenge = Oz_StringArray(1).Length
                If Not Oz_StringArray(1) = Nothing Then
                    While G_OZST1 > ST_Laenge
                        Oz_StringArray(1) = "0" & Oz_StringArray(1)
                        ST_Laenge += 1
                    End While
                End If
            Catch ex As Exception
                _oz = ""
            End Try
            Try
                Oz_StringArray(2) = Oz_StringArray(2).Trim
                ST_Laenge = Oz_StringArray(2).Length
                If Not Oz_StringArray(2) = Nothing Then
                    While G_OZPOS > ST_Laenge
                        Oz_StringArray(2) = "0" & Oz_StringArray(2)
                        ST_Laenge += 1
                    End While
                End If
            Catch ex As Exception
                _oz = ""
            End Try
            Try
                _oz = Oz_StringArray(0) & "." & Oz_StringArray(1) & "." & Oz_StringArray(2)
            Catch ex As Exception
                _oz = ""
            End Try
        ElseIf G_OZST1 > 0 Then
            ' Two-part case: the widths are G_OZST1 and G_OZPOS. For example, with widths 2 and 3,
            ' "4.9" becomes "04.009". Input without a dot has no index 1, so _oz becomes "".
            Try
                Oz_StringArray(0) = Oz_StringArray(0).Trim
                ST_Laenge = Oz_StringArray(0).Length
                If Not Oz_StringArray(0) = Nothing Then
                    While G_OZST1 > ST_Laenge
                        Oz_StringArray(0) = "0" & Oz_StringArray(0)
                        ST_Laenge += 1
                    End While
                End If
            Catch ex As Exception
                _oz = ""
            End Try
            Try
                Oz_StringArray(1) = Oz_StringArray(1).Trim
                ST_Laenge = Oz_StringArray(1).Length
                If Not Oz_StringArray(1) = Nothing Then
                    While G_OZPOS > ST_Laenge
                        Oz_StringArray(1) = "0" & Oz_StringArray(1)
                        ST_Laenge += 1
                    End While
                End If
            Catch ex As Exception
                _oz = ""
            End Try
            Try
                _oz = Oz_StringArray(0) & "." & Oz_StringArray(1)
            Catch ex As Exception
                _oz = ""
            End Try
        End If
        BAR_Subs.SUCHEN(dvKABPOS, "", False)
    End Sub

    ''' <summary>
    ''' Adds one "FIRMA - BEZ1" entry to tscb_FIRMA for each company assigned to the current user in
    ''' procedure "KA", then selects the entry for AppVar.FIRMA. If the user has no assignments, the
    ''' method returns before the combo's width and colour are set. Entries are only appended here;
    ''' the combo is not cleared first.
    ''' </summary>
    Private Sub L_HOLE_AF()
        'Neue AppFelder einlesen
        Dim oCommand As New Odbc.OdbcCommand
        oCommand.Parameters.Clear()
        Try
            oCommand.Connection = cnnPGMDBIBS
            oCommand.CommandText = "SELECT * FROM ADFAUSER WHERE VERFAHREN = ? AND BENUTZER = ? ORDER BY FIRMA"
            oCommand.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = "KA"
            oCommand.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            oCommand.CommandType = CommandType.Text

            daADFAUSER.SelectCommand = oCommand
            dtADFAUSER = New DataTable
            dtADFAUSER.Clear()
            daADFAUSER.Fill(dtADFAUSER)
            If dtADFAUSER.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myFehler As New GL.Fehlermeldung(myST, ex, False, "")
        Finally
            oCommand.Dispose()
        End Try
        Dim iFirma As Integer = 0
        Dim sFirmBez As String = ""
        Dim oCommand01 As New Odbc.OdbcCommand
        Try
            ' One GLFIRMA query runs per assignment row. A row whose company does not exist in
            ' GLFIRMA adds no item. The first query error is reported and stops the whole fill.
            For x As Integer = 0 To dtADFAUSER.Rows.Count - 1
                Try
                    oCommand01.Parameters.Clear()
                    oCommand01.Connection = cnnPGMDBIBS
                    oCommand01.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
                    oCommand01.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSInt(dtADFAUSER.Rows(x).Item("FIRMA"))
                    oCommand01.CommandType = CommandType.Text

                    daGLFIRMA.SelectCommand = oCommand01
                    dtGLFIRMA = New DataTable
                    dtGLFIRMA.Clear()
                    daGLFIRMA.Fill(dtGLFIRMA)
                    If dtGLFIRMA.Rows.Count > 0 Then
                        iFirma = iBSInt(dtGLFIRMA.Rows(0).Item("FIRMA"))
                        sFirmBez = iBSStr(dtGLFIRMA.Rows(0).Item("BEZ1")).Trim
                        tscb_FIRMA.Items.Add(CStr(iFirma) & " - " & sFirmBez)
                    End If
                Catch ex As Exception
                    Dim myST As New StackTrace
                    Dim myFehler As New GL.Fehlermeldung(myST, ex, False, "")
                    Exit Sub
                Finally
                    oCommand01.Dispose()
                End Try
            Next x
        Catch ex As Exception
            Dim myST As New StackTrace
            Dim myFehler As New GL.Fehlermeldung(myST, ex, False, "")
            Exit Sub
        Finally
        End Try
        '>>> aktuelle Firma auslesen
        For i As Integer = 0 To tscb_FIRMA.ComboBox.Items.Count - 1
            Try
                Dim words() As String = tscb_FIRMA.ComboBox.Items(i).split("-")
                If iBSInt(words(0)) = AppVar.FIRMA Then
                    ' Setting Text raises tscb_FIRMA_TextChanged. That handler calls
                    ' L_FIRMENWECHSEL unless StartMerker is True, so whether a company switch runs
                    ' during this fill depends on StartMerker at call time.
                    tscb_FIRMA.Text = CStr(tscb_FIRMA.ComboBox.Items(i))
                End If
            Catch ex As Exception
                Exit Sub
            End Try
        Next i
        tscb_FIRMA.ComboBox.Width = 300
        tscb_FIRMA.ComboBox.BackColor = Color.Beige
    End Sub

    Private Sub tscb_FIRMA_TextChanged(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles tscb_FIRMA.TextChanged
        ' A company switch runs on every text change of the combo, including changes made by code,
        ' unless StartMerker is set.
        If StartMerker = True Then Exit Sub
        L_FIRMENWECHSEL()
    End Sub
End Class
