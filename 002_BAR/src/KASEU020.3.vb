' Takes article data pasted from the clipboard into the EXANZ grid and writes it into the KASMAT
' table for the catalog chosen in DD_KT. L_AR_EIN must run first. It rebuilds EXCEL_EIN with one
' row per clipboard line, binds that table to EXANZ and sets HITS to the line count, which every
' other reader and L_IMPORT check before doing anything. Each of the other *_EIN readers fills one
' more column of the existing rows from the clipboard, from the top down. L_IMPORT then walks the
' grid and activates each row so that L_AR_NEU can read its cells. L_AR_NEU replaces the stored
' article by deleting it and inserting it again, while dialogs run through ASKText, PutItemID and
' ASK, with the reply read from DollarStatus.
Imports iba.BAR_Subs
Imports iba.BAR_Global
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb

Imports GL

Imports combit.ListLabel27
Imports combit.ListLabel27.DatabaseAPI
Imports iba
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Excel
Imports Infragistics.Documents.Excel
Imports System.Windows.Forms.Form
Imports System.Data.Odbc.OdbcCommand
Imports System.Data.SqlClient

Imports Infragistics.Win
Imports Infragistics.Win.Misc
Partial Class KASEU020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '********************
    '*  Artikelübernahme
    '********************
    Private Sub L_IMPORT()

        ASKText = ""
        ' HITS holds the number of lines read by L_AR_EIN. Zero means the grid was never filled,
        ' so nothing is imported and focus goes back to B_EXCEL.
        If HITS = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind keine Artikel zum Einlesen vorhanden.")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            B_EXCEL.Focus()

            Exit Sub

        Else

            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen die angezeigten Artikel in den Katalog '" & DD_KT.Text & "' übernommen werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Achtung: Vorhandene Artikel werden überschrieben!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbrechen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' ASK leaves the reply in DollarStatus. The value 2 goes with the second button,
            ' Abbrechen, and ends the import before any article is deleted or written.
            If DollarStatus = 2 Then
                Exit Sub
            End If

        End If

        ' AR_ZAEHLER counts the rows handed to L_AR_NEU. It does not report whether the write
        ' worked, because L_AR_NEU catches its own errors and returns normally.
        Dim AR_NUMMER As String = ""
        Dim AR_ZAEHLER As Integer = 0
        'Daten holen 
        '************
        '...........................................................................
        'eingelesenen Datensatz in iBS-Artikel kopieren

        For Each ROW As UltraGridRow In EXANZ.Rows

            ' L_AR_NEU receives only the number as a parameter and reads every other value through
            ' EXANZ.ActiveRow. The row must therefore be activated before the call.
            ROW.Activated = True
            ROW.Selected = True

            ' A DBNull cell value fails the conversion to String. The catch turns that failure
            ' into an empty number, so the row is skipped.
            Try
                AR_NUMMER = ROW.Cells("NR").Value
            Catch ex As Exception
                AR_NUMMER = ""
            End Try

            ' Rows with no number are skipped and not counted, and so is a header row whose number
            ' reads "Nummer" in any letter case. For example, clipboard text that ends in a line
            ' break leaves an empty last row, which falls into this branch.
            If AR_NUMMER = "" Or AR_NUMMER.ToLower = "nummer" Then
            Else
                AR_ZAEHLER = AR_ZAEHLER + 1
                L_AR_NEU(AR_NUMMER)

                ' The status line shows the running count, so the user can follow progress through
                ' a long grid.
                iBS_SetStatusText("Einlesen der Artikel '" & CStr(AR_ZAEHLER) & "' aktiv...")
            End If

            ROW.Activated = False
            ROW.Selected = False

        Next

        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & AR_ZAEHLER & "' Artikel eingelesen.")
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

        iBS_SetStatusText("Einlesen der Artikel beendet.")

        Me.Refresh()

    End Sub

    '********************
    '*  LOCAL TABELLEN
    '********************

    Public Sub L_AR_NEU(ByVal _nr As String)

        ' This command is used only for the delete. It is disposed on both the failure path and
        ' the normal path.
        Dim cmdKASMAT_i As New OdbcCommand

        Try

            cmdKASMAT_i.Connection = cnnPGMKAIBS
            cmdKASMAT_i.Parameters.Clear()
            ' Deleting the existing row for this firm, catalog and number first is what makes the
            ' import overwrite existing articles, as the confirmation in L_IMPORT warns.
            cmdKASMAT_i.CommandText = "DELETE FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"

            ' ODBC binds "?" placeholders by position, so the parameters must be added in the
            ' order FIRMA, KATALOG, NUMMER.
            cmdKASMAT_i.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
            cmdKASMAT_i.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KT.Value
            cmdKASMAT_i.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _nr
            cmdKASMAT_i.CommandType = System.Data.CommandType.Text

            ' Zero affected rows just means the article was new. Errors from the delete are caught
            ' and the article is skipped.
            If (cmdKASMAT_i.ExecuteNonQuery() = 0) Then
            End If

        Catch ex As Exception
            ' A failed delete ends the method before the insert, so the stored article stays as it
            ' was, yet L_IMPORT still counts it.
            cmdKASMAT_i.Dispose()
            Exit Sub
        Finally
        End Try

        Try
            'Daten in die Artikeltabelle eintragen

            Dim NDR_KASMAT As DataRow
            ' The new row takes firm, catalog and number from the form and the parameter. Every
            ' other article value comes from the grid row that L_IMPORT activated.
            NDR_KASMAT = dtKASMAT.NewRow

            NDR_KASMAT.Item("FIRMA") = MA_FIRMA
            NDR_KASMAT.Item("KATALOG") = DD_KT.Value
            NDR_KASMAT.Item("NUMMER") = _nr

            ' The description is trimmed and then cut to 79 characters, so a 100-character text
            ' keeps its first 79. The length check is needed because Substring(0, 79) throws on a
            ' shorter string.
            If iBSStr(EXANZ.ActiveRow.Cells("KT").Value).Trim().Length > 79 Then
                NDR_KASMAT.Item("KBEZ") = iBSStr(EXANZ.ActiveRow.Cells("KT").Value).Trim().Substring(0, 79)
            Else
                NDR_KASMAT.Item("KBEZ") = iBSStr(EXANZ.ActiveRow.Cells("KT").Value).Trim()
            End If

            ' The unit is cut in the same way to 4 characters. For example, " Stück " trims to
            ' "Stück", which is 5 characters, and is stored as "Stüc".
            If iBSStr(EXANZ.ActiveRow.Cells("ME").Value).Trim().Length > 4 Then
                NDR_KASMAT.Item("ME") = iBSStr(EXANZ.ActiveRow.Cells("ME").Value).Trim().Substring(0, 4)
            Else
                NDR_KASMAT.Item("ME") = iBSStr(EXANZ.ActiveRow.Cells("ME").Value).Trim()
            End If

            ' The EP cell holds text pasted by L_EP_EIN, and iBSDec turns it into the stored
            ' price. SAKO, ELKO and KOST are converted in the same way by iBSInt from the SK, EK
            ' and KS cells.
            NDR_KASMAT.Item("KPREIS") = iBSDec(EXANZ.ActiveRow.Cells("EP").Value)
            ' KA and WG come from the form's dropdowns, so every article in one import run gets
            ' the same values.
            NDR_KASMAT.Item("KA") = iBSStr(DD_KA.Value).Trim()
            NDR_KASMAT.Item("WG") = iBSStr(DD_WG.Value).Trim()
            NDR_KASMAT.Item("SAKO") = iBSInt(EXANZ.ActiveRow.Cells("SK").Value)
            NDR_KASMAT.Item("ELKO") = iBSInt(EXANZ.ActiveRow.Cells("EK").Value)
            NDR_KASMAT.Item("KOST") = iBSInt(EXANZ.ActiveRow.Cells("KS").Value)


            dtKASMAT.Rows.Add(NDR_KASMAT)
            ' Update sends every pending change in dtKASMAT. After a successful call the added row
            ' is accepted, so later calls insert only their own row. A row whose Update threw
            ' is discarded again, so it is not sent with the next article.
            daKASMAT.Update(dtKASMAT)

        Catch ex As Exception
            ' RejectChanges undoes every pending change in dtKASMAT, not only the added row, and
            ' returns the table to its last accepted state.
            dtKASMAT.RejectChanges()
        Finally
            ' On the normal path this disposes the delete command, whether the insert succeeded or
            ' not.
            If Not cmdKASMAT_i Is Nothing Then cmdKASMAT_i.Dispose()
        End Try


    End Sub


    '********************
    '*  Artikelnummmer Einlesen
    '********************

    Private Sub L_AR_EIN()

        ' Each early exit below sets DollarStatus to -1 after its dialog. A value of -1 after the
        ' call means no data was read.
        DollarStatus = 0

        If Not Clipboard.ContainsText Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Kein Text in der Zwischenablage vorhanden!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            Exit Sub
        End If

        ' If rows are already loaded, the user must confirm. Any reply other than 2 (Abbrechen)
        ' replaces all of them, including values already read into the other columns.
        If HITS > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind schon Daten in der Spalte 'Artikelnummer' vorhanden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Überschreiben?")
            PutItemID(ASKText, "B1", "Abbrechen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            If DollarStatus = 2 Then
                DollarStatus = -1
                Exit Sub
            End If
        End If


        Dim ADD_TEXT() As String
        ' The text is split on CR only. With Windows line breaks, every line after the first
        ' therefore still starts with the LF that is handled below.
        Dim tmp_DD_KT As String = Clipboard.GetText()

        ADD_TEXT = tmp_DD_KT.Split(Chr(13))

        Dim i As Integer = 0
        Dim tmp_Text As String = ""
        ' Clearing EXCEL_EIN removes every earlier row, so a new number list always starts from an
        ' empty table.
        EXCEL_EIN.Clear()

        For i = 0 To ADD_TEXT.GetUpperBound(0)
            tmp_Text = ADD_TEXT(i)
            Try
                ' Only the LF left by the CR split is removed; a leading space or minus sign is
                ' kept. An empty line stays empty.
                If tmp_Text.StartsWith(vbLf) Then
                    tmp_Text = tmp_Text.Substring(1)
                End If
            Catch ex As Exception
                tmp_Text = ""
            End Try

            ' Each line becomes one row, with the number in the first of four columns and the
            ' other three left empty for the other readers.
            EXCEL_EIN.Rows.Add(tmp_Text, "", "", "")
            HITS = i
        Next

        ' HITS ends as the number of split parts. For example, "A" CR LF "B" CR LF splits into
        ' three parts, the last one empty, so three rows are added, the loop leaves HITS at index
        ' 2, and this line makes it 3.
        HITS = HITS + 1
        ' Clearing DataSource before assigning EXCEL_EIN again makes the grid bind afresh to the
        ' refilled table.
        EXANZ.DataSource = Nothing
        EXANZ.DataSource = EXCEL_EIN
        ' Puts the active cell on the first row, where the column readers also begin.
        EXANZ.PerformAction(UltraGridAction.FirstCellInBand)


    End Sub

    '********************
    '*  Menge Einlesen
    '********************
    Private Sub L_ME_EIN()

        ' This method does not check the clipboard. It only requires HITS to be non-zero, meaning
        ' numbers were read first; otherwise the user is told and DollarStatus becomes -1.
        DollarStatus = 0

        If HITS = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Bitte erst die Spalte 'Nummer' mit den Artikelnummer füllen!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            Exit Sub
        End If

        Dim ADD_TEXT() As String
        Dim tmp_DD_KT As String = Clipboard.GetText()

        ADD_TEXT = tmp_DD_KT.Split(Chr(13))

        Dim i As Integer = 0
        Dim tmp_Text As String = ""

        ' Starting at the first row makes clipboard line n land in grid row n.
        EXANZ.PerformAction(UltraGridAction.FirstCellInBand)


        For i = 0 To ADD_TEXT.GetUpperBound(0)
            tmp_Text = ADD_TEXT(i)
            Try
                ' This is the same rule as in L_AR_EIN: it strips the LF left by the CR split.
                If tmp_Text.StartsWith(vbLf) Then
                    tmp_Text = tmp_Text.Substring(1)
                End If
            Catch ex As Exception
                tmp_Text = ""
            End Try

            ' The unit is stored as raw text here. L_AR_NEU trims it and cuts it to 4 characters
            ' during the import.
            EXANZ.ActiveRow.Cells("ME").Value = tmp_Text
            If EXANZ.ActiveRow.Index = EXANZ.Rows.Count - 1 Then Exit For

            ' BelowCell moves the active cell one row down in the same column, and ActiveRow moves
            ' with it. The next pass of the loop writes through that row.
            EXANZ.PerformAction(UltraGridAction.BelowCell)
        Next

        ' Returns to the first row, so a following reader or the import starts from the top.
        EXANZ.PerformAction(UltraGridAction.FirstCellInBand)


    End Sub


    '********************
    '*  Katalog Einlesen
    '********************
    Private Sub L_KT_EIN()

        ' Uses the same guard and row-by-row fill as L_ME_EIN, here for the description column KT,
        ' which L_AR_NEU later cuts to 79 characters.
        DollarStatus = 0

        If HITS = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Bitte erst die Spalte 'Nummer' mit den Artikelnummer füllen!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            Exit Sub
        End If

        Dim ADD_TEXT() As String
        Dim tmp_DD_KT As String = Clipboard.GetText()

        ADD_TEXT = tmp_DD_KT.Split(Chr(13))

        Dim i As Integer = 0
        Dim tmp_Text As String = ""

        EXANZ.PerformAction(UltraGridAction.FirstCellInBand)


        For i = 0 To ADD_TEXT.GetUpperBound(0)
            tmp_Text = ADD_TEXT(i)
            Try
                If tmp_Text.StartsWith(vbLf) Then
                    tmp_Text = tmp_Text.Substring(1)
                End If
            Catch ex As Exception
                tmp_Text = ""
            End Try

            ' A clipboard that ends in a line break yields a final empty line. For example, "a" CR
            ' LF "b" CR LF over three rows blanks the KT cell of row 3.
            EXANZ.ActiveRow.Cells("KT").Value = tmp_Text
            If EXANZ.ActiveRow.Index = EXANZ.Rows.Count - 1 Then Exit For

            EXANZ.PerformAction(UltraGridAction.BelowCell)
        Next

        EXANZ.PerformAction(UltraGridAction.FirstCellInBand)

    End Sub


    '********************
    '*  Einkaufspreis Einlesen
    '********************
    Private Sub L_EP_EIN()

        ' Uses the same guard and fill as L_ME_EIN, for the price column EP.
        DollarStatus = 0

        If HITS = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Bitte erst die Spalte 'Nummer' mit den Artikelnummer füllen!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            Exit Sub
        End If

        Dim ADD_TEXT() As String
        Dim tmp_DD_KT As String = Clipboard.GetText()

        ADD_TEXT = tmp_DD_KT.Split(Chr(13))

        Dim i As Integer = 0
        Dim tmp_Text As String = ""

        EXANZ.PerformAction(UltraGridAction.FirstCellInBand)


        For i = 0 To ADD_TEXT.GetUpperBound(0)
            tmp_Text = ADD_TEXT(i)
            Try
                If tmp_Text.StartsWith(vbLf) Then
                    tmp_Text = tmp_Text.Substring(1)
                End If
            Catch ex As Exception
                tmp_Text = ""
            End Try

            ' The price stays text in the grid. It becomes a decimal only through iBSDec when
            ' L_AR_NEU writes KPREIS.
            EXANZ.ActiveRow.Cells("EP").Value = tmp_Text
            If EXANZ.ActiveRow.Index = EXANZ.Rows.Count - 1 Then Exit For

            EXANZ.PerformAction(UltraGridAction.BelowCell)
        Next

        EXANZ.PerformAction(UltraGridAction.FirstCellInBand)

    End Sub

    '********************
    '*  Sache Einlesen
    '********************
    Private Sub L_SK_EIN()

        ' Uses the same guard and fill as L_ME_EIN, for the SK column.
        DollarStatus = 0

        If HITS = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Bitte erst die Spalte 'Nummer' mit den Artikelnummer füllen!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            Exit Sub
        End If

        Dim ADD_TEXT() As String
        Dim tmp_DD_KT As String = Clipboard.GetText()

        ADD_TEXT = tmp_DD_KT.Split(Chr(13))

        Dim i As Integer = 0
        Dim tmp_Text As String = ""

        EXANZ.PerformAction(UltraGridAction.FirstCellInBand)


        For i = 0 To ADD_TEXT.GetUpperBound(0)
            tmp_Text = ADD_TEXT(i)
            Try
                If tmp_Text.StartsWith(vbLf) Then
                    tmp_Text = tmp_Text.Substring(1)
                End If
            Catch ex As Exception
                tmp_Text = ""
            End Try

            ' This text becomes SAKO through iBSInt in L_AR_NEU, so the grid itself accepts any
            ' pasted text.
            EXANZ.ActiveRow.Cells("SK").Value = tmp_Text
            If EXANZ.ActiveRow.Index = EXANZ.Rows.Count - 1 Then Exit For

            EXANZ.PerformAction(UltraGridAction.BelowCell)
        Next

        EXANZ.PerformAction(UltraGridAction.FirstCellInBand)

    End Sub

    '********************
    '*  Erloskonto Einlesen
    '********************
    Private Sub L_EK_EIN()

        ' Uses the same guard and fill as L_ME_EIN, for the EK column.
        DollarStatus = 0

        If HITS = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Bitte erst die Spalte 'Nummer' mit den Artikelnummer füllen!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            Exit Sub
        End If

        Dim ADD_TEXT() As String
        Dim tmp_DD_KT As String = Clipboard.GetText()

        ADD_TEXT = tmp_DD_KT.Split(Chr(13))

        Dim i As Integer = 0
        Dim tmp_Text As String = ""

        EXANZ.PerformAction(UltraGridAction.FirstCellInBand)


        For i = 0 To ADD_TEXT.GetUpperBound(0)
            tmp_Text = ADD_TEXT(i)
            Try
                If tmp_Text.StartsWith(vbLf) Then
                    tmp_Text = tmp_Text.Substring(1)
                End If
            Catch ex As Exception
                tmp_Text = ""
            End Try

            ' This text becomes ELKO through iBSInt in L_AR_NEU.
            EXANZ.ActiveRow.Cells("EK").Value = tmp_Text
            If EXANZ.ActiveRow.Index = EXANZ.Rows.Count - 1 Then Exit For

            EXANZ.PerformAction(UltraGridAction.BelowCell)
        Next

        ' Returns to the first row, as the other column readers do.
        EXANZ.PerformAction(UltraGridAction.FirstCellInBand)

    End Sub

End Class
