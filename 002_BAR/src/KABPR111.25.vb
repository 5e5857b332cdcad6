' Fills the company picker from the user's ADFAUSER entries and the GLFIRMA names, and on each
' selection switches the form to that company. The switch loads or creates the company's KASFIT
' row, copies its per-area company numbers and BAUAKTE into form fields, retitles the window and
' rebuilds the project view. Preselecting the stored AppVar.FIRMA entry in L_HOLE_AF sets the
' combo text, which raises TextChanged and so runs the switch unless StartMerker is set. L_HOLE_WV
' uses PR_FIRMA from that switch to collect KABPRI rows whose WIVO matches today's date text and
' opens them as a text file in Notepad. L_HOLE_FM loads or creates the KAVOR MENUE parameter row
' and sets the FM_ flags. Queries are parameterised ODBC commands filled through data adapters
' held in form fields.
Imports System.Data.Odbc
Imports System.IO
Imports GL
Imports CYLARIA.ENTW.iBS
Imports System.Drawing.Printing

Imports Ionic.Zip

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' DB - Connection

    ' Variablen für ADFAUSER

    ' Variablen für GLFIRMA

    ' Variablen für KASFIT

    ' Variablen für KABPRI

    Private Sub L_HOLE_AF()


        ' The user's companies are read in two passes: first the ADFAUSER rows for procedure KA
        ' and the current user, ordered by FIRMA, then one GLFIRMA lookup per row for the display
        ' name.
        Dim oleDbCommand As New OdbcCommand()

        oleDbCommand.Parameters.Clear()

        ' A failure in this query is swallowed by the empty Catch; if it happens at Fill, the new
        ' table is empty and both loops below do nothing.
        Try
            oleDbCommand.Connection = cnnPGMDBIBS
            oleDbCommand.CommandText = "SELECT * FROM ADFAUSER WHERE VERFAHREN = ? AND BENUTZER = ? ORDER BY FIRMA"
            oleDbCommand.Parameters.Add("VERFAHREN", OdbcType.Char).Value = "KA"
            oleDbCommand.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            oleDbCommand.CommandType = CommandType.Text

            daADFAUSER.SelectCommand = oleDbCommand

            dtADFAUSER = New DataTable
            dtADFAUSER.Clear()
            daADFAUSER.Fill(dtADFAUSER)

            ' With no ADFAUSER rows the method leaves here after the Finally disposes the command,
            ' so the combo stays empty and no company switch is started.
            If dtADFAUSER.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
        Finally
            If (Not oleDbCommand Is Nothing) Then
                oleDbCommand.Dispose()
            End If
        End Try

        Dim FIRMA As Integer = 0
        Dim BEZ As String = ""

        Dim cmd As New OdbcCommand()

        Try
            ' Firmen in Schalterliste aufnehmen
            Dim i As Integer
            ' One item per company found in GLFIRMA is added as "FIRMA - BEZ1", e.g. "7 -
            ' Tiefbau"; a FIRMA without a GLFIRMA row adds nothing, so the combo can hold fewer
            ' items than dtADFAUSER has rows.
            For i = 0 To dtADFAUSER.Rows.Count - 1
                Try
                    cmd.Parameters.Clear()

                    cmd.Connection = cnnPGMDBIBS
                    cmd.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
                    cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = GLModule.iBSInt(dtADFAUSER.Rows(i).Item("FIRMA"))
                    cmd.CommandType = CommandType.Text

                    daGLFIRMA.SelectCommand = cmd

                    dtGLFIRMA = New DataTable
                    dtGLFIRMA.Clear()
                    daGLFIRMA.Fill(dtGLFIRMA)

                    If dtGLFIRMA.Rows.Count > 0 Then
                        FIRMA = GLModule.iBSInt(dtGLFIRMA.Rows(0).Item("FIRMA"))
                        BEZ = GLModule.iBSStr(dtGLFIRMA.Rows(0).Item("BEZ1")).Trim

                        ' Firmenliste
                        tscb_FIRMA.Items.Add(FIRMA & " - " & BEZ)
                    End If

                Catch ex As Exception
                    ' Any failure in a lookup is reported through Fehlermeldung and ends the whole
                    ' method, so later companies are not added and no preselection is made.
                    Dim ST As New StackTrace()
                    Dim RCT As String = ""
                    Dim FEM As New Fehlermeldung(ST, ex, False, RCT)
                    Exit Sub
                Finally
                    If (Not cmd Is Nothing) Then
                        cmd.Dispose()
                    End If
                End Try

            Next i
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim RCT As String = ""
            Dim FEM As New Fehlermeldung(ST, ex, False, RCT)
            Exit Sub
        Finally
        End Try

        Dim j As Integer

        ' The stored company is preselected by comparing the number before the first hyphen of
        ' each item with AppVar.FIRMA. Items are indexed by ADFAUSER row number; if an index
        ' raises, the Catch leaves the method and the width and colour below are not set.
        For j = 0 To dtADFAUSER.Rows.Count - 1
            Try
                Dim x() As String = Me.tscb_FIRMA.ComboBox.Items(j).split("-")
                If GLModule.iBSInt(x(0)) = AppVar.FIRMA Then
                    ' Setting Text raises tscb_FIRMA_TextChanged, which runs L_FIRMENWECHSEL for
                    ' this company unless StartMerker is set.
                    Me.tscb_FIRMA.Text = Me.tscb_FIRMA.ComboBox.Items(j)
                End If
            Catch ex As Exception
                Exit Sub
            End Try
        Next
        tscb_FIRMA.ComboBox.Width = 300
        tscb_FIRMA.ComboBox.BackColor = Color.Beige

    End Sub
    Private Sub tscb_FIRMA_TextChanged(sender As Object, e As EventArgs) Handles tscb_FIRMA.TextChanged
        ' While StartMerker is set, text changes, including the preselection in L_HOLE_AF, only
        ' change the combo and do not switch company.
        If Me.StartMerker Then
            Exit Sub
        End If
        Dim TX() As String
        ' "12 - Hochbau" gives FIRMA 12 and BEZ_FIRMA "Hochbau". A name that contains "-" is cut
        ' at its first hyphen; a text without "-" (a number being typed) gives an empty name.
        TX = Me.tscb_FIRMA.Text.Split("-")

        Try
            ' FIRMA is assigned before TX(1) is read, so without a hyphen the new number stays in
            ' AppVar.FIRMA while the Catch blanks only the name; L_FIRMENWECHSEL runs in both
            ' cases and, being wired to TextChanged, on every edit of the text.
            AppVar.FIRMA = GLModule.iBSInt(TX(0))
            AppVar.BEZ_FIRMA = GLModule.iBSStr(TX(1)).Trim
        Catch ex As Exception
            AppVar.BEZ_FIRMA = ""
        End Try

        L_FIRMENWECHSEL()

    End Sub
    ''' <summary>
    ''' Switches every company-dependent field to AppVar.FIRMA: KASFIT supplies the company number
    ''' used for each area, then the title, the project view and the project number are reset in
    ''' that order.
    ''' </summary>
    Private Sub L_FIRMENWECHSEL()
        iBS_SetStatusText("Firmenwechsel...")
        Me.Refresh()
        Cursor.Current = Cursors.WaitCursor

        Dim cmd As New OdbcCommand()

        Try

            ' Projektparameter einlesen
            cmd.Parameters.Clear()

            ' KASFIT is read over cnnPGMKAIBS, while the company lists in L_HOLE_AF come from
            ' cnnPGMDBIBS.
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASFIT WHERE FIRMA = ? "
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
            cmd.CommandType = CommandType.Text

            daKASFIT.SelectCommand = cmd

            dtKASFIT = New DataTable
            daKASFIT.Fill(dtKASFIT)

            ' A company without a KASFIT row gets one in which every area column points to the
            ' company itself and KUERZEL_EURO is EUR; e.g. for FIRMA 12 all *_FIRMA columns are
            ' 12.
            If dtKASFIT.Rows.Count = 0 Then
                Dim NROW As DataRow
                NROW = dtKASFIT.NewRow

                Try
                    NROW("FIRMA") = AppVar.FIRMA
                    NROW("FA_FIRMA") = AppVar.FIRMA
                    NROW("ST_FIRMA") = AppVar.FIRMA
                    NROW("PA_FIRMA") = AppVar.FIRMA
                    NROW("KA_FIRMA") = AppVar.FIRMA
                    NROW("KT_FIRMA") = AppVar.FIRMA
                    NROW("PA_FIRMA") = AppVar.FIRMA
                    NROW("GE_FIRMA") = AppVar.FIRMA
                    NROW("MA_FIRMA") = AppVar.FIRMA
                    NROW("LO_FIRMA") = AppVar.FIRMA
                    NROW("TL_FIRMA") = AppVar.FIRMA
                    NROW("EH_FIRMA") = AppVar.FIRMA
                    NROW("ZB_FIRMA") = AppVar.FIRMA
                    NROW("US_FIRMA") = AppVar.FIRMA
                    NROW("SD_FIRMA") = AppVar.FIRMA
                    NROW("GW_FIRMA") = AppVar.FIRMA
                    NROW("UV_FIRMA") = AppVar.FIRMA
                    NROW("PR_FIRMA") = AppVar.FIRMA
                    NROW("KUERZEL_EURO") = "EUR"
                    dtKASFIT.Rows.Add(NROW)

                    Try
                        ' The builder derives insert, update and delete commands from the SELECT
                        ' in daKASFIT, with parameters named after the columns; the insert command
                        ' must exist before Update writes the added row.
                        cbKASFIT = New OdbcCommandBuilder(daKASFIT)
                        daKASFIT.InsertCommand = cbKASFIT.GetInsertCommand(True)
                        daKASFIT.UpdateCommand = cbKASFIT.GetUpdateCommand(True)
                        daKASFIT.DeleteCommand = cbKASFIT.GetDeleteCommand(True)
                    Catch ext As Exception
                        Dim ST As New StackTrace()
                        Dim RCT As String = ""
                        Dim FEM As New Fehlermeldung(ST, ext, False, RCT)
                    Finally

                    End Try

                    Try
                        ' An error while writing the row is ignored, so the fields below are still
                        ' set even if nothing was stored, and the next switch to this company
                        ' finds no row and builds it again.
                        daKASFIT.Update(dtKASFIT)
                    Catch ext As Exception
                    End Try
                Catch ex As Exception
                    ' Failures while building the row, such as a column missing from KASFIT, are
                    ' shown through ASK with the text in T0 and OK in B0, and are also reported
                    ' through Fehlermeldung.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Anlegen des Firmentabellensatzes!")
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
                    Dim ST As New StackTrace()
                    Dim RCT As String = ""
                    Dim FEM As New Fehlermeldung(ST, ex, False, RCT)
                Finally

                End Try

                ' Whether or not the row was stored, the in-memory area numbers all become the
                ' selected company. BAUAKTE and GB_BAK are not touched in this branch and keep
                ' their previous values.
                PR_FIRMA = AppVar.FIRMA
                SD_FIRMA = AppVar.FIRMA
                MA_FIRMA = AppVar.FIRMA
                KT_FIRMA = AppVar.FIRMA
                FA_FIRMA = AppVar.FIRMA
                US_FIRMA = AppVar.FIRMA
                EH_FIRMA = AppVar.FIRMA
                ZB_FIRMA = AppVar.FIRMA
                PA_FIRMA = AppVar.FIRMA
                KA_FIRMA = AppVar.FIRMA
                MA_FIRMA = AppVar.FIRMA
                GE_FIRMA = AppVar.FIRMA
                LO_FIRMA = AppVar.FIRMA
                TL_FIRMA = AppVar.FIRMA
                GW_FIRMA = AppVar.FIRMA
                ST_FIRMA = AppVar.FIRMA
                UV_FIRMA = AppVar.FIRMA
            Else
                ' Each area number comes from the stored row, so an area may point to another
                ' company than the selected one; if KASFIT holds several rows for the company,
                ' only the first is used.
                PR_FIRMA = GLModule.iBSInt((dtKASFIT.Rows(0).Item("PR_FIRMA")))
                SD_FIRMA = GLModule.iBSInt((dtKASFIT.Rows(0).Item("SD_FIRMA")))
                MA_FIRMA = GLModule.iBSInt((dtKASFIT.Rows(0).Item("MA_FIRMA")))
                KT_FIRMA = GLModule.iBSInt((dtKASFIT.Rows(0).Item("KT_FIRMA")))
                FA_FIRMA = GLModule.iBSInt((dtKASFIT.Rows(0).Item("FA_FIRMA")))
                US_FIRMA = GLModule.iBSInt((dtKASFIT.Rows(0).Item("US_FIRMA")))
                EH_FIRMA = GLModule.iBSInt((dtKASFIT.Rows(0).Item("EH_FIRMA")))
                ZB_FIRMA = GLModule.iBSInt((dtKASFIT.Rows(0).Item("ZB_FIRMA")))
                PA_FIRMA = GLModule.iBSInt((dtKASFIT.Rows(0).Item("PA_FIRMA")))
                KA_FIRMA = GLModule.iBSInt((dtKASFIT.Rows(0).Item("KA_FIRMA")))
                GE_FIRMA = GLModule.iBSInt((dtKASFIT.Rows(0).Item("GE_FIRMA")))
                LO_FIRMA = GLModule.iBSInt((dtKASFIT.Rows(0).Item("LO_FIRMA")))
                TL_FIRMA = GLModule.iBSInt((dtKASFIT.Rows(0).Item("TL_FIRMA")))
                GW_FIRMA = GLModule.iBSInt((dtKASFIT.Rows(0).Item("GW_FIRMA")))
                ST_FIRMA = GLModule.iBSInt((dtKASFIT.Rows(0).Item("ST_FIRMA")))
                UV_FIRMA = GLModule.iBSInt((dtKASFIT.Rows(0).Item("UV_FIRMA")))
                ' An empty BAUAKTE in KASFIT falls back to the BAUAKTE entry of the DRVOR text in
                ' the KAVOR row for PROGRAMM GLOBAL and BENUTZER ALLE, read with GetItemID.
                If GLModule.iBSStr(dtKASFIT.Rows(0).Item("BAUAKTE")).Trim = "" Then
                    Dim cmdBAK As New OdbcCommand()

                    Try
                        cmdBAK.Parameters.Clear()

                        cmdBAK.Connection = cnnPGMKAIBS
                        cmdBAK.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                        cmdBAK.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                        cmdBAK.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                        cmdBAK.CommandType = CommandType.Text

                        daKAVOR.SelectCommand = cmdBAK

                        ' dtKAVOR and daKAVOR are shared with L_HOLE_FM; clearing before each fill
                        ' leaves only the rows of the current query.
                        dtKAVOR.Clear()

                        daKAVOR.Fill(dtKAVOR)

                        ' Without a GLOBAL row Rows(0) raises, and the empty Catch leaves BAUAKTE
                        ' and the group box caption unchanged.
                        Dim DRVOR As String = dtKAVOR.Rows(0).Item("DRVOR")
                        BAUAKTE = GLModule.iBSStr(GetItemID(DRVOR, "BAUAKTE")).Trim
                        GB_BAK.Text = "Bauakte: " & BAUAKTE
                    Catch ex As Exception
                    Finally
                        If (Not cmdBAK Is Nothing) Then
                            cmdBAK.Dispose()
                        End If
                    End Try
                Else
                    BAUAKTE = GLModule.iBSStr(dtKASFIT.Rows(0).Item("BAUAKTE")).Trim
                    GB_BAK.Text = "Bauakte: " & BAUAKTE
                End If
            End If

        Catch ex As Exception
            ' An error anywhere in the KASFIT handling is reported, and the switch still goes on
            ' with whatever field values were set up to that point.
            Dim ST As New StackTrace()
            Dim RCT As String = ""
            Dim FEM As New Fehlermeldung(ST, ex, False, RCT)
        Finally
            cmd.Dispose()
        End Try

        ' Title example: with Me_Text "Projekte", FIRMA 12 and BEZ_FIRMA "Hochbau" it becomes
        ' "Projekte [12 Hochbau]".
        Me.Text = Me_Text & " [" & AppVar.FIRMA & " " & AppVar.BEZ_FIRMA & "]"

        ' The project view is rebuilt in the mode checked in the menu, ST or AG, with the list as
        ' default, only after the area numbers above have been set.
        If Me.tsm_ANZ_ST.Checked Then
            L_PR_ST()
        ElseIf Me.tsm_ANZ_AG.Checked Then
            L_PR_AG()
        Else
            L_PR_LIST()
        End If

        ebene = 1

        L_SCHALTEN()

        ' The project number is reset to "0" in both the field and the H_NUMMER editor before
        ' L_ANZ_PRO is called, and focus then returns to H_NUMMER.
        PROJEKT_NR = "0"
        Me.H_NUMMER.Value = "0"
        L_ANZ_PRO(PROJEKT_NR)

        Cursor.Current = Cursors.Default

        Me.H_NUMMER.Focus()

    End Sub
    Private Sub L_HOLE_WV()
        ' Runs only when CB_WV is set, and filters by PR_FIRMA, so L_FIRMENWECHSEL must already
        ' have run for the current company.
        If CB_WV = False Then
            Exit Sub
        End If

        Dim TAG As String
        ' TAG is the first ten characters of today's date in the current culture's general format;
        ' a day.month.four-digit-year form gives just the date part without the time.
        TAG = DateTime.Today.ToString.Substring(0, 10)

        Dim cmd As New OdbcCommand

        Try
            cmd.Parameters.Clear()

            cmd.Connection = cnnPGMKAIBS
            ' A LIKE pattern with no % or _ matches only the whole text, so this finds rows whose
            ' lower-cased WIVO equals TAG.
            cmd.CommandText = "SELECT * FROM KABPRI WHERE FIRMA = ? AND LOWER(WIVO) LIKE ? ORDER BY PROJEKT"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("WIVO", OdbcType.Char).Value = TAG
            cmd.CommandType = CommandType.Text

            daKABPRI.SelectCommand = cmd

            dtKABPRI = New DataTable
            daKABPRI.Fill(dtKABPRI)

            ' No matching rows, or a failed query, ends the method without creating a file.
            If dtKABPRI.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Exit Sub
        Finally
            If (Not cmd Is Nothing) Then
                cmd.Dispose()
            End If
        End Try

        Dim WV As New DataTable
        WV = New DataTable("WV")
        WV.Columns.Add("TEXT", GetType(String))

        Dim DATUM As String
        DATUM = GLModule.iBSDate(DateTime.Today)
        Dim ANZ As Integer = 0
        Dim TXT As String = ""
        Dim BIETER As String = ""

        Dim i As Integer
        For i = 0 To dtKABPRI.Rows.Count - 1
            ' ANZ counts fetched KABPRI rows, not lines added to WV, so once rows exist the file
            ' is written even if the grid match below adds no line.
            ANZ = ANZ + 1

            ' In the LI and GR views only projects shown in the PRANZ grid are listed, with the
            ' grid's KUBEZ1 and the row's BIETER, e.g. "4711-Schule-->Bieter A-->Rueckruf";
            ' otherwise every row gives "PROJEKT-->KOMMENTAR".
            If tsm_ANZ_LI.Checked Or tsm_ANZ_GR.Checked Then
                Dim row As UltraGridRow
                For Each row In PRANZ.Rows
                    If GLModule.iBSStr(row.Cells("NUMMER").Value).Trim = GLModule.iBSStr(dtKABPRI.Rows(i).Item("PROJEKT")).Trim Then
                        BIETER = GLModule.iBSStr(dtKABPRI.Rows(i).Item("BIETER")).Trim
                        TXT = GLModule.iBSStr(dtKABPRI.Rows(i).Item("KOMMENTAR")).Trim
                        WV.Rows.Add(GLModule.iBSStr(row.Cells("NUMMER").Value).Trim & "-" & GLModule.iBSStr(row.Cells("KUBEZ1").Value).Trim & "-->" & BIETER & "-->" & TXT)
                        ' Exit For stops at the first grid row with that number, so each KABPRI
                        ' row adds at most one line.
                        Exit For
                    End If
                Next
            Else
                WV.Rows.Add(GLModule.iBSStr(GLModule.iBSStr(dtKABPRI.Rows(i).Item("PROJEKT")).Trim & "-->" & GLModule.iBSStr(dtKABPRI.Rows(i).Item("KOMMENTAR")).Trim))
            End If


        Next i

        If ANZ = 0 Then Exit Sub

        ' The file is per user in TMPDIR, and CreateText overwrites the one left by the previous
        ' run.
        Dim ZIEL As String = TMPDIR & "\WV" & AppVar.BENUTZER & ".txt"
        Dim wFile As StreamWriter
        wFile = File.CreateText(ZIEL)

        wFile.Write("Wiedervorlagen: " & DATUM & vbCrLf)
        wFile.Write("---------------------------" & vbCrLf & vbCrLf)

        For Each ZEILE As DataRow In WV.Rows
            wFile.Write(ZEILE("TEXT") & vbCrLf)
        Next ZEILE

        wFile.Close()

        ' Notepad is started on the file and the method returns without waiting for it to close.
        System.Diagnostics.Process.Start("notepad.exe", ZIEL)

    End Sub
    ''' <summary>
    ''' Loads the MENUE parameters stored under BENUTZER firma in KAVOR, creating them with defaults
    ''' when missing, and maps the KAL, AUS, MAS and ALF entries of DRVOR to the FM_ flags.
    ''' </summary>
    Private Sub L_HOLE_FM()

        Dim oleDbCommand As New OdbcCommand()

        oleDbCommand.Parameters.Clear()

        Try
            oleDbCommand.Connection = cnnPGMKAIBS
            oleDbCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            oleDbCommand.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "MENUE"
            oleDbCommand.Parameters.Add("BENUTZER", OdbcType.Char).Value = "firma"
            oleDbCommand.CommandType = CommandType.Text

            daKAVOR.SelectCommand = oleDbCommand

            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            ' The builder's commands are set before the possible insert below, because Update
            ' needs an InsertCommand to write the new row.
            Dim OleDbCommandBuilder1 As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = OleDbCommandBuilder1.GetInsertCommand(True)
            daKAVOR.UpdateCommand = OleDbCommandBuilder1.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = OleDbCommandBuilder1.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            ' A first run finds no row and stores defaults with all switches T and both Lizenz
            ' values 999, so every FM_ flag below comes out True.
            If dtKAVOR.Rows.Count = 0 Then
                Dim NROW As DataRow
                NROW = dtKAVOR.NewRow

                ' Vorgabe Parameter anlegen
                ' Insertstring: DRVOR
                PutItemID(DRVOR, "KAL", "T")
                PutItemID(DRVOR, "MAS", "T")
                PutItemID(DRVOR, "AUS", "T")
                PutItemID(DRVOR, "ALF", "T")
                PutItemID(DRVOR, "DB", "T")
                PutItemID(DRVOR, "LizenzMax", "999")
                PutItemID(DRVOR, "LizenzAkt", "999")

                NROW("DRVOR") = DRVOR
                NROW("PROGRAMM") = "MENUE"
                NROW("BENUTZER") = "firma"
                dtKAVOR.Rows.Add(NROW)

                daKAVOR.Update(dtKAVOR)
            Else
                ' Only the first row is used; a DBNull DRVOR raises when assigned to the String
                ' and goes to the Catch, leaving all four flags unchanged.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' Each flag is True only when its entry, trimmed, is T; any other value gives False.
            If GLModule.iBSStr(GetItemID(DRVOR, "KAL")).Trim = "T" Then
                FM_KAL = True
            Else
                FM_KAL = False
            End If

            If GLModule.iBSStr(GetItemID(DRVOR, "AUS")).Trim = "T" Then
                FM_AUS = True
            Else
                FM_AUS = False
            End If

            If GLModule.iBSStr(GetItemID(DRVOR, "MAS")).Trim = "T" Then
                FM_MAS = True
            Else
                FM_MAS = False
            End If

            If GLModule.iBSStr(GetItemID(DRVOR, "ALF")).Trim = "T" Then
                FM_ALF = True
            Else
                FM_ALF = False
            End If

        Catch ex As Exception
            ' Errors are reported through Fehlermeldung, and flags not yet reached keep their
            ' earlier values.
            Dim ST As New StackTrace()
            Dim RCT As String = ""
            Dim FEM As New Fehlermeldung(ST, ex, False, RCT)
            Exit Sub
        Finally
            If (Not oleDbCommand Is Nothing) Then
                oleDbCommand.Dispose()
            End If
        End Try

    End Sub
End Class
