' Exports the positions of the current project as a formatted table, either to an Excel file or to
' a PDF report. The click handler loads every KABPOS row for the form's PR_FIRMA and PROJEKT_NR,
' ordered by OZ. It turns each row into strings in the form-level table dtPO, or leaves the row
' out, according to the checked submenu options. With one option checked, it also sums a
' per-position quantity from KABMED and KABMEK. It then binds dtPO to the grid POAUS and exports
' that grid, so the file shows exactly what the grid holds at that moment. The output goes to a
' per-user file in TMPDIR ending in .xls or .pdf, which is then opened.
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports GL

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Allgemeine Felder"

#End Region

#Region "Steuerelemente"

#End Region

#Region "Pos.-Ausgabe"

    ''' <summary>
    ''' Runs the whole export synchronously on the UI thread, calling Me.Refresh at intervals so the
    ''' status text and progress bar repaint during long loops.
    ''' </summary>
    Private Sub tsm_EX_POS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EX_POS.Click
        Dim TMPDNAU As String
        Dim SNAU As String
        Dim PDFDATNAU As String

        Dim savCursor As Cursor
        Dim strSQL As String
        Dim cmdDB As OdbcCommand
        Dim fremd_anrede As String
        Dim sys_anrede As String
        Dim MED_BETR As Decimal

        Dim OZ_RAUS As String
        Dim LV_MEN_RAUS As String
        Dim VA_MEN_RAUS As String
        Dim FA_MEN_RAUS As String
        Dim ME_RAUS As String
        Dim POA_RAUS As String
        Dim KT20ST_RAUS As String
        Dim KT40ST_RAUS As String
        Dim KT_RAUS As String
        Dim LT_RAUS As String
        Dim EP_KAL_RAUS As String
        Dim EP_KOS_RAUS As String
        Dim KALKOS_RAUS As String
        Dim EP_ZIEL_RAUS As String
        Dim EP_FAK_RAUS As String
        Dim NACHLA_RAUS As String
        Dim STDVOR_RAUS As String
        Dim ADR_RAUS As String

        Me.tsm_EX_POS.HideDropDown()
        Me.tsm_FUNKTIONEN.HideDropDown()

        ' The export needs a temp directory for its output file. When TMPDIR is empty the user is
        ' told and the handler returns before the wait cursor is set, so there is nothing to
        ' restore.
        If TMPDIR = "" Then
            ' ASKText is rebuilt from empty and filled with text slots T0 to T5, button slots B0
            ' to B5 and BI before ASK is called; the same pattern is used for every message in
            ' this handler.
            ASKText = ""
            PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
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
            Exit Sub
        End If

        ' The output names are built from this base by appending an extension, so each user has
        ' one Excel file and one PDF file that are replaced on every export. For example, TMPDIR
        ' "C:\Temp\" and user "USER1" give "C:\Temp\USER1.xls".
        TMPDNAU = TMPDIR & AppVar.BENUTZER
        SNAU = ""
        PDFDATNAU = ""

        ' The saved cursor is put back at the end of the handler and on the KABMED error path.
        savCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        ' Detaches the grid before dtKABPOS and dtPO are replaced, so the grid does not stay bound
        ' to the previous export's table while it is rebuilt.
        Me.POAUS.DataSource = Nothing
        cmdDB = New OdbcCommand()
        cmdDB.Parameters.Clear()
        cmdDB.Connection = cnnPGMKAIBS
        ' ODBC binds the ? placeholders by position, so the parameters must be added in the order
        ' FIRMA, then PROJEKT; their names are not used for matching.
        cmdDB.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"
        cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
        cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
        cmdDB.CommandType = CommandType.Text
        daKABPOS.SelectCommand = cmdDB
        dtKABPOS = New DataTable
        daKABPOS.Fill(dtKABPOS)

        If dtKABPOS.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Positionen im Projekt vorhanden!")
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
            Exit Sub
        End If

        ' Called with the row count before the loop, and called with "AUS" and 0 once the loop
        ' ends or is aborted.
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        'Tabelle erzeugen...
        dtPO = New DataTable
        ' Every column is a string, so the export shows the pre-formatted text, including blanks
        ' for zero values. The column order here must match the argument order of the Rows.Add
        ' call at the end of the loop.
        dtPO.Columns.Clear()
        dtPO.Columns.Add("OZ____", GetType(System.String)) 'OZ
        OZ_RAUS = ""
        dtPO.Columns.Add("LV_MEN", GetType(System.String)) 'Leistungsmenge
        LV_MEN_RAUS = ""
        dtPO.Columns.Add("VA_MEN", GetType(System.String)) 'Vorgabemenge
        VA_MEN_RAUS = ""
        dtPO.Columns.Add("FA_MEN", GetType(System.String)) 'Fakturamenge
        FA_MEN_RAUS = ""
        dtPO.Columns.Add("ME____", GetType(System.String)) 'Mengeneinheit
        ME_RAUS = ""
        dtPO.Columns.Add("POSART", GetType(System.String)) 'Positionsart
        POA_RAUS = ""
        dtPO.Columns.Add("KT20ST", GetType(System.String)) 'Kurztext 20 Stellen
        KT20ST_RAUS = ""
        dtPO.Columns.Add("KT40ST", GetType(System.String)) 'Kurztext 40 Stellen
        KT40ST_RAUS = ""
        dtPO.Columns.Add("KT____", GetType(System.String)) 'Kurztext voll
        KT_RAUS = ""
        dtPO.Columns.Add("LT____", GetType(System.String)) 'Langtext
        LT_RAUS = ""
        dtPO.Columns.Add("EP_KAL", GetType(System.String)) 'Kalkulationslohn
        EP_KAL_RAUS = ""
        dtPO.Columns.Add("EP_KOS", GetType(System.String)) 'Kalkulationstotalkosten
        EP_KOS_RAUS = ""
        dtPO.Columns.Add("KALKOS", GetType(System.String)) 'Kalkulationsergebnis
        KALKOS_RAUS = ""
        dtPO.Columns.Add("EP_ZIL", GetType(System.String)) 'Zielpreis
        EP_ZIEL_RAUS = ""
        dtPO.Columns.Add("EP_FAK", GetType(System.String)) 'Fakturapreis
        EP_FAK_RAUS = ""
        dtPO.Columns.Add("NACHLA", GetType(System.String)) 'Nachlass
        NACHLA_RAUS = ""
        dtPO.Columns.Add("STDVOR", GetType(System.String)) 'Std. Normal
        STDVOR_RAUS = ""

        Dim EX_ZEILE_JN As Boolean

        EX_ZEILE_JN = True

        iBS_SetStatusText("Exportieren der Positionen aktiv...")
        Me.Refresh()
        Dim CLA As Integer = 0
        ' Processes positions in OZ order. EX_ZEILE_JN is reset to True for each row and cleared
        ' by the filter options to drop that row from dtPO.
        For ZEI = 0 To dtKABPOS.Rows.Count - 1
            EX_ZEILE_JN = True
            ' Picks how often the progress bar advances from the total row count. For example, 250
            ' rows use Mod 50 and step at rows 50, 100, 150 and 200. Under 50 rows CLA stays 0, so
            ' the bar steps on every row except the first.
            If dtKABPOS.Rows.Count < 50 Then
                CLA = 0
            Else
                If dtKABPOS.Rows.Count < 100 Then
                    CLA = ZEI Mod 10
                Else
                    If dtKABPOS.Rows.Count < 500 Then
                        CLA = ZEI Mod 50
                    Else
                        If dtKABPOS.Rows.Count < 1000 Then
                            CLA = ZEI Mod 100
                        Else
                            If dtKABPOS.Rows.Count < 2000 Then
                                CLA = ZEI Mod 200
                            Else
                                If dtKABPOS.Rows.Count < 3000 Then
                                    CLA = ZEI Mod 300
                                Else
                                    If dtKABPOS.Rows.Count < 4000 Then
                                        CLA = ZEI Mod 400
                                    Else
                                        If dtKABPOS.Rows.Count < 5000 Then
                                            CLA = ZEI Mod 500
                                        Else
                                            CLA = ZEI Mod 1000
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' ZEI > 0 keeps row 0, where every Mod result is 0, from counting as a step.
            If CLA = 0 And ZEI > 0 Then
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & ZEI & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Me.Refresh()
            End If
            ' Receives the raw OZ of the row, and OZ_RAUS, the last argument, is the value written
            ' to the OZ____ column.
            KAS113_LSHIFT(CStr(dtKABPOS.Rows(ZEI).Item("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, OZ_RAUS)

            ' The text is trimmed before it is cut, so a 45-character text gives its first 20 and
            ' first 40 characters here. The full trimmed text goes to KT____.
            If iBSStr(dtKABPOS.Rows(ZEI).Item("TEXT")).Trim.Length > 20 Then
                KT20ST_RAUS = iBSStr(dtKABPOS.Rows(ZEI).Item("TEXT")).Trim.Substring(0, 20)
            Else
                KT20ST_RAUS = iBSStr(dtKABPOS.Rows(ZEI).Item("TEXT")).Trim
            End If
            If iBSStr(dtKABPOS.Rows(ZEI).Item("TEXT")).Trim.Length > 40 Then
                KT40ST_RAUS = iBSStr(dtKABPOS.Rows(ZEI).Item("TEXT")).Trim.Substring(0, 40)
            Else
                KT40ST_RAUS = iBSStr(dtKABPOS.Rows(ZEI).Item("TEXT")).Trim
            End If

            KT_RAUS = iBSStr(dtKABPOS.Rows(ZEI).Item("TEXT")).Trim
            ' The long text is taken untrimmed, unlike the short text.
            LT_RAUS = iBSStr(dtKABPOS.Rows(ZEI).Item("LANG"))

            ' For rows flagged KZ_STUFE every number column, the position type and the
            ' 20-character text are blanked. OZ, the 40-character text, the full text and the long
            ' text are kept. Because STDVOR becomes blank, these rows are dropped when the
            ' tsm_EX_POS_STDVOR_0 option is checked.
            If iBSBool(dtKABPOS.Rows(ZEI).Item("KZ_STUFE")) = True Then
                LV_MEN_RAUS = "" 'Leistungsmenge
                VA_MEN_RAUS = "" 'Vorgabemenge
                FA_MEN_RAUS = "" 'Fakturamenge
                ME_RAUS = "" 'Mengeneinheit
                POA_RAUS = "" 'Positionsart
                KT20ST_RAUS = "" 'Kurztext 20 Stellen
                EP_KAL_RAUS = "" 'Kalkulationslohn
                EP_KOS_RAUS = "" 'Kalkulationskosten
                KALKOS_RAUS = ""  'Kalkulationskosten
                EP_ZIEL_RAUS = "" 'Zielpreis
                EP_FAK_RAUS = "" 'Fakturapreis
                NACHLA_RAUS = "" 'Nachlass
                STDVOR_RAUS = "" 'Std. Vorgabezahlen
            Else
                ' POSART is only looked up through L_LESE_PA when that menu option is checked;
                ' otherwise the column stays empty.
                If Me.tsm_EX_POS_POSART.Checked = True Then
                    L_LESE_PA(iBSStr(dtKABPOS.Rows(ZEI).Item("POSART")).Trim, POA_RAUS)
                Else
                    POA_RAUS = ""
                End If
                ' The format uses the current culture's separators. The blank test compares
                ' against "0,000", which matches only in cultures with a comma decimal separator;
                ' in such a culture 1234.5 becomes "1.234,500".
                LV_MEN_RAUS = iBSDec(dtKABPOS.Rows(ZEI).Item("LV_MENGE")).ToString("###,###,##0.000")
                If LV_MEN_RAUS = "0,000" Then
                    LV_MEN_RAUS = ""
                End If
                VA_MEN_RAUS = iBSDec(dtKABPOS.Rows(ZEI).Item("VA_MENGE")).ToString("###,###,##0.000")
                If VA_MEN_RAUS = "0,000" Then
                    VA_MEN_RAUS = ""
                End If
                ' Reset on every row, so a value from the previous position cannot carry over when
                ' the FA_MEN option is off.
                FA_MEN_RAUS = ""

                ' With this option checked, the billing quantity is the sum of KABMED.ERG for this
                ' OZ. Only sheets whose KABMEK row is active and belongs to the same firm and
                ' project are included, and only entries with MKZ 3. This runs one query per
                ' position.
                If Me.tsm_EX_POS_FA_MEN.Checked = True Then
                    Me.tsm_EX_POS.HideDropDown()
                    Me.tsm_FUNKTIONEN.HideDropDown()
                    strSQL = ""

                    ' The parameters below are added in placeholder order: firm, project for
                    ' KABMEK, project for KABMED, OZ, the active flag, then MKZ. That is why
                    ' PROJEKT is added twice.
                    strSQL = "SELECT DISTINCT KABMED.*, KABMEK.TEXT_01 FROM KABMED, KABMEK WHERE KABMEK.FIRMA = ? AND KABMEK.PROJEKT = ? AND KABMED.PROJEKT = ? AND KABMEK.BLATT = KABMED.BLATT AND KABMED.OZ = ? AND KABMEK.AKTIV_KZ = ? AND KABMED.MKZ = ? ORDER BY KABMED.BLATT ASC, KABMED.ADRESSE ASC"
                    ' ADR_RAUS and MED_BETR are reset per position but not per KABMED row.
                    ADR_RAUS = ""
                    fremd_anrede = ""
                    sys_anrede = ""
                    MED_BETR = 0
                    cmdDB = New OdbcCommand()
                    cmdDB.Parameters.Clear()
                    Try
                        cmdDB.Connection = cnnPGMKAIBS
                        cmdDB.CommandText = strSQL
                        cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        cmdDB.Parameters.Add("OZ", OdbcType.Char).Value = dtKABPOS.Rows(ZEI).Item("OZ")
                        DBZugriff.MacheCmdParameterBool(cmdDB, "AKTIV_KZ", True)
                        cmdDB.Parameters.Add("MKZ", OdbcType.Int).Value = 3
                        cmdDB.CommandType = CommandType.Text
                        daKABMED.SelectCommand = cmdDB
                        dtKABMED = New DataTable
                        daKABMED.Fill(dtKABMED)
                        If dtKABMED.Rows.Count > 0 Then
                            For ZEI1 = 0 To dtKABMED.Rows.Count - 1
                                fremd_anrede = iBSStr(dtKABMED.Rows(ZEI1).Item("ADRVOR")).Trim
                                sys_anrede = iBSStr(dtKABMED.Rows(ZEI1).Item("ADRNAE")).Trim

                                ' ADR_RAUS changes only on rows whose ADRNAE is empty, so a KZ of
                                ' "H" taken from such a row also makes later rows with a non-empty
                                ' ADRNAE skip, until another row with an empty ADRNAE sets it
                                ' again. Rows whose own KZ is "*" are always skipped.
                                If sys_anrede = "" Then
                                    ADR_RAUS = iBSStr(dtKABMED.Rows(ZEI1).Item("KZ")).Trim
                                End If
                                If ADR_RAUS = "H" Or iBSStr(dtKABMED.Rows(ZEI1).Item("KZ")).Trim = "*" Then
                                    Continue For
                                End If

                                ' Example: ERG values 2.5 and 1.25 on counted rows give MED_BETR
                                ' 3.75, shown as "3,750".
                                MED_BETR = MED_BETR + iBSDec(dtKABMED.Rows(ZEI1).Item("ERG"))

                            Next
                        End If
                    Catch ex As Exception
                        Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
                        L_PB_ANZ("AUS", 0)
                        iBS_SetStatusText("")
                        Cursor.Current = savCursor
                        Exit Sub
                    Finally
                        If Not cmdDB Is Nothing Then
                            cmdDB.Dispose()
                        End If
                    End Try
                    FA_MEN_RAUS = MED_BETR.ToString("###,###,##0.000")
                    If FA_MEN_RAUS = "0,000" Then
                        FA_MEN_RAUS = ""
                    End If
                    ' This filter sits inside the FA_MEN branch, so it only takes effect when the
                    ' billing quantity option is also checked. It drops positions whose summed
                    ' quantity is exactly 0.
                    If Me.tsm_EX_POS_FA_MEN_0.Checked = True Then
                        If MED_BETR = 0 Then
                            EX_ZEILE_JN = False
                        End If
                    End If
                End If

                ME_RAUS = iBSStr(dtKABPOS.Rows(ZEI).Item("DIM")).Trim 'Mengeneinheit
                EP_KAL_RAUS = iBSDec(dtKABPOS.Rows(ZEI).Item("EP_KAL")).ToString("###,###,##0.00")
                If EP_KAL_RAUS = "0,00" Then
                    EP_KAL_RAUS = ""
                End If
                EP_KOS_RAUS = iBSDec(dtKABPOS.Rows(ZEI).Item("EP_KOS")).ToString("###,###,##0.00")
                If EP_KOS_RAUS = "0,00" Then
                    EP_KOS_RAUS = ""
                End If
                ' The calculation result is the calculated wage price minus the total cost price.
                ' For example, 12.50 and 10.00 give "2,50", a higher cost gives a negative value,
                ' and equal prices give a blank cell.
                KALKOS_RAUS = (iBSDec(dtKABPOS.Rows(ZEI).Item("EP_KAL")) - iBSDec(dtKABPOS.Rows(ZEI).Item("EP_KOS"))).ToString("###,###,##0.00")
                If KALKOS_RAUS = "0,00" Then
                    KALKOS_RAUS = ""
                End If
                EP_ZIEL_RAUS = iBSDec(dtKABPOS.Rows(ZEI).Item("EP_ZIEL")).ToString("###,###,##0.00")
                If EP_ZIEL_RAUS = "0,00" Then
                    EP_ZIEL_RAUS = ""
                End If
                EP_FAK_RAUS = iBSDec(dtKABPOS.Rows(ZEI).Item("EP_FAK")).ToString("###,###,##0.00")
                If EP_FAK_RAUS = "0,00" Then
                    EP_FAK_RAUS = ""
                End If
                ' The NACHLA column is filled from the PROZENT field.
                NACHLA_RAUS = iBSDec(dtKABPOS.Rows(ZEI).Item("PROZENT")).ToString("###,###,##0.00")
                If NACHLA_RAUS = "0,00" Then
                    NACHLA_RAUS = ""
                End If
                STDVOR_RAUS = iBSDec(dtKABPOS.Rows(ZEI).Item("STD_VOR")).ToString("###,###,##0.000")
                If STDVOR_RAUS = "0,000" Then
                    STDVOR_RAUS = ""
                End If
            End If

            ' Applies to every row, including KZ_STUFE rows. It drops rows whose standard hours
            ' are blank, which covers both a zero value and the blanked structure rows.
            If Me.tsm_EX_POS_STDVOR_0.Checked = True Then
                If STDVOR_RAUS = "" Then
                    EX_ZEILE_JN = False
                End If

            End If
            If EX_ZEILE_JN = True Then
                ' The values are passed positionally and must follow the column order of dtPO.
                dtPO.Rows.Add(OZ_RAUS, LV_MEN_RAUS, VA_MEN_RAUS, FA_MEN_RAUS, ME_RAUS, POA_RAUS, KT20ST_RAUS, KT40ST_RAUS, KT_RAUS, LT_RAUS, EP_KAL_RAUS, EP_KOS_RAUS, KALKOS_RAUS, EP_ZIEL_RAUS, EP_FAK_RAUS, NACHLA_RAUS, STDVOR_RAUS)
            End If

        Next
        L_PB_ANZ("AUS", 0)
        ' The grid becomes the source for both exporters below.
        Me.POAUS.DataSource = dtPO
        ' The black-and-white option overrides the colours cell by cell after binding, so it
        ' affects only the grid rows as they are now.
        If Me.tsm_SW.Checked = True Then
            For Each Row As UltraGridRow In Me.POAUS.Rows
                For Each Spalte As UltraGridCell In Row.Cells
                    Spalte.Appearance.ForeColor = Color.Black
                    Spalte.Appearance.BackColor = Color.White
                Next
            Next
        End If

        ' If neither output type is checked, Excel is checked on the menu. This changes the menu
        ' state for later exports too.
        If Me.tsm_EXART_EXCEL.Checked = False And Me.tsm_EXART_PDF.Checked = False Then
            Me.tsm_EXART_EXCEL.Checked = True
        End If
        ' Excel and PDF are independent checks, so both files are produced when both are checked.
        If Me.tsm_EXART_EXCEL.Checked = True Then
            SNAU = TMPDNAU & ".xls"
            Try
                ' The old file is deleted first. If deletion fails, for example because the file
                ' is still open, a message is shown and Exit Try carries on to the export attempt
                ' anyway.
                If System.IO.File.Exists(SNAU) Then
                    System.IO.File.Delete(SNAU)
                End If
            Catch expX As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & TMPDNAU & "'kann nicht geöffnet werden!")
                PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
                Exit Try
            End Try
            ' Any error from exporting the grid or from starting Excel is caught and ignored, and
            ' the handler continues with the PDF branch.
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & SNAU & "]")
                Me.Refresh()
                Me.UltraGridExcelExporter.Export(Me.POAUS, SNAU)
                System.Diagnostics.Process.Start("excel.exe", SNAU)
            Catch ex As Exception

            End Try
        End If

        If Me.tsm_EXART_PDF.Checked = True Then
            PDFDATNAU = TMPDNAU & ".pdf"
            Try
                If System.IO.File.Exists(PDFDATNAU) Then
                    System.IO.File.Delete(PDFDATNAU)
                End If
            Catch expX As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & PDFDATNAU & "'kann nicht geöffnet werden!")
                PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
                Exit Try
            End Try

            ' nichts_machen is True only while the PDF is built and shown. It is cleared
            ' afterwards even if publishing fails, because both nested catch blocks fall through
            ' to the reset.
            Me.nichts_machen = True
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & PDFDATNAU & "]")
            Me.Refresh()

            ' The report gets one section that receives the exported grid. The section orientation
            ' and the exporter's paper orientation are both taken from tsm_QUER so that they
            ' match.
            Dim report1 As New Infragistics.Documents.Reports.Report.Report
            Dim meinsection As Infragistics.Documents.Reports.Report.Section.ISection
            Dim pagenumb As Infragistics.Documents.Reports.Report.Section.PageNumbering
            meinsection = report1.AddSection()
            If Me.tsm_QUER.Checked = True Then
                meinsection.PageOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                meinsection.PageOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            'Seite angeben!
            pagenumb = meinsection.PageNumbering
            ' [Page #] and [TotalPages] are filled in by the report engine for each page. The form
            ' caption and today's date surround them in the footer.
            pagenumb.Template = Me.Text & " - Seite [Page #] von [TotalPages] - " & Date.Today()
            pagenumb.SkipFirst = False
            pagenumb.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            pagenumb.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Center
            pagenumb.First = 1

            ' The paper size is fixed at A4; only the orientation follows the menu.
            Me.UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4

            If Me.tsm_QUER.Checked = True Then
                Me.UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                Me.UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If
            ' The grid has to be exported into the section before Publish writes the file.
            Me.UltraGridDocumentExporter.Export(Me.POAUS, meinsection)
            Try
                ' If publishing or displaying through PDF_Anzeige throws, the handler tries to
                ' open the file directly with AcroRd32.exe. Only if that also fails is the user
                ' shown the message that names the PDFVIEWER setting.
                report1.Publish(PDFDATNAU, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_Anzeige("A", PDFDATNAU)
            Catch ex As Exception
                Try
                    System.Diagnostics.Process.Start("AcroRd32.exe", PDFDATNAU)
                Catch ex1 As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & PDFDATNAU & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbNewLine & PDFVIEWER & vbNewLine & "eingestellt!")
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
                End Try
            End Try

            Me.nichts_machen = False
        End If
        ' Normal completion clears the status text and restores the cursor saved before loading.
        iBS_SetStatusText("")
        Me.Refresh()
        Cursor.Current = savCursor

    End Sub

#End Region

End Class
