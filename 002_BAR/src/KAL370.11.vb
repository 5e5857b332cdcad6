' Loads data for this form from two ODBC connections into DataTables and shows it in controls and
' fields. L_LESE_KT and L_LESE_FI each read one record (the cost carrier chosen in DD_KTR, and the
' company) and turn it into address text and ktr_* or ab_* fields. L_GLADRES opens one of two
' address-selection dialogs and hands the chosen id back by reference. L_UP_BLA and L_HOLE_BL work
' on the sheets in KABMEK and KABMED: one switches a sheet on or off, the other fills the BLANZ
' grid and the H_BLVON/H_BLBIS range. Both reuse daKABMEK and dtKABMEK, so each call replaces the
' table the other one left behind.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Sub's"

    ''' <summary>
    ''' Reads the KABKTR row for the current firm, project and the DD_KTR selection, and uses only
    ''' its first row. If no row is found or the query fails, the method returns early, so BAUHERR
    ''' and the ktr_* fields keep their previous values.
    ''' </summary>
    Private Sub L_LESE_KT()

        ' The command is created outside the Try so that the Finally can dispose it on every path,
        ' including the Exit Sub statements inside the Try and Catch.
        Dim cmdSELECT As OdbcCommand = New OdbcCommand

        Try

            cmdSELECT.Parameters.Clear()
            cmdSELECT.Connection = cnnPGMKAIBS

            cmdSELECT.CommandText = "SELECT * FROM KABKTR " &
                                    "WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"

            cmdSELECT.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdSELECT.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            ' The third key is whatever Value the DD_KTR combo holds at the moment of the call.
            cmdSELECT.Parameters.Add("NUMMER", OdbcType.Char).Value = CType(DD_KTR, Infragistics.Win.UltraWinGrid.UltraCombo).Value
            cmdSELECT.CommandType = CommandType.Text

            daKABKTR.SelectCommand = cmdSELECT
            ' A new table is made on each call, so rows from an earlier key never survive into
            ' this read.
            dtKABKTR = New DataTable
            daKABKTR.Fill(dtKABKTR)

            If dtKABKTR.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            ' The error is passed to GL.Fehlermeldung with the current stack trace, and the method
            ' then leaves without touching any field.
            Dim errmld As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdSELECT Is Nothing Then
                cmdSELECT.Dispose()
            End If
        End Try

        ' Each column goes through iBSStr and Trim, so the empty checks below compare trimmed
        ' text.
        Dim ag_anr As String = iBSStr(dtKABKTR.Rows(0).Item("AG_ANREDE")).Trim
        Dim ag_na1 As String = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME1")).Trim
        Dim ag_na2 As String = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME2")).Trim
        Dim ag_na3 As String = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME_3")).Trim
        Dim ag_na4 As String = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME_4")).Trim
        Dim ag_str As String = iBSStr(dtKABKTR.Rows(0).Item("AG_STR")).Trim
        Dim ag_lkz As String = iBSStr(dtKABKTR.Rows(0).Item("AG_LKZ")).Trim
        Dim ag_plz As String = iBSStr(dtKABKTR.Rows(0).Item("AG_PLZ")).Trim
        Dim ag_ort As String = iBSStr(dtKABKTR.Rows(0).Item("AG_ORT")).Trim
        Dim adresse As String = ""

        ' Salutation and name lines are added only when they are not empty, and each ends in a
        ' line break. Street and place are always added. Example: name1 "Muster GmbH", street
        ' "Hauptstr. 1", LKZ "D", PLZ "12345", place "Stadt" and all other parts empty gives
        ' "Muster GmbH", "Hauptstr. 1", "D 12345 Stadt" on three lines. With LKZ empty, the last
        ' line is "12345 Stadt".
        If ag_anr <> "" Then adresse = ag_anr & vbNewLine
        If ag_na1 <> "" Then adresse = adresse & ag_na1 & vbNewLine
        If ag_na2 <> "" Then adresse = adresse & ag_na2 & vbNewLine
        If ag_na3 <> "" Then adresse = adresse & ag_na3 & vbNewLine
        If ag_na4 <> "" Then adresse = adresse & ag_na4 & vbNewLine
        If ag_lkz = "" Then
            adresse = adresse & ag_str & vbNewLine & ag_plz & " " & ag_ort
        Else
            adresse = adresse & ag_str & vbNewLine & ag_lkz & " " & ag_plz & " " & ag_ort
        End If
        BAUHERR.Text = adresse

        ' The same row is also copied into the ktr_* fields. ktr_nr is taken from the row's NUMMER
        ' column, not from the combo value.
        ktr_bez1 = iBSStr(dtKABKTR.Rows(0).Item("BEZ")).Trim
        ktr_bez2 = iBSStr(dtKABKTR.Rows(0).Item("BEZ2")).Trim
        ktr_bez3 = iBSStr(dtKABKTR.Rows(0).Item("BEZ3")).Trim
        ktr_kdnr = iBSStr(dtKABKTR.Rows(0).Item("AG")).Trim
        ktr_nr = iBSStr(dtKABKTR.Rows(0).Item("NUMMER")).Trim
        ktr_na1 = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME1")).Trim
        ktr_na2 = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME2")).Trim
        ktr_na3 = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME_3")).Trim
        ktr_na4 = iBSStr(dtKABKTR.Rows(0).Item("AG_NAME_4")).Trim
        ktr_str = iBSStr(dtKABKTR.Rows(0).Item("AG_STR")).Trim
        ktr_lkz = iBSStr(dtKABKTR.Rows(0).Item("AG_LKZ")).Trim
        ktr_plz = iBSStr(dtKABKTR.Rows(0).Item("AG_PLZ")).Trim
        ktr_ort = iBSStr(dtKABKTR.Rows(0).Item("AG_ORT")).Trim

    End Sub

    ''' <summary>
    ''' Reads the company record from GLFIRMA over cnnPGMDBIBS. It is keyed by BAR_Global.FA_FIRMA,
    ''' whereas the KA queries in this class use PR_FIRMA. When there is no row or an error occurs,
    ''' the method returns and the ab_* fields stay as they were.
    ''' </summary>
    Private Sub L_LESE_FI()

        Dim cmdSELECT As OdbcCommand = New OdbcCommand

        Try

            cmdSELECT.Parameters.Clear()
            cmdSELECT.Connection = cnnPGMDBIBS

            cmdSELECT.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"

            cmdSELECT.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.FA_FIRMA

            cmdSELECT.CommandType = CommandType.Text
            daGLFIRMA.SelectCommand = cmdSELECT
            dtGLFIRMA = New DataTable
            daGLFIRMA.Fill(dtGLFIRMA)
            If dtGLFIRMA.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim errmld As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdSELECT Is Nothing Then
                cmdSELECT.Dispose()
            End If
        End Try

        ' Adressbestandteile aufbereiten ... 
        fa_name1 = iBSStr(dtGLFIRMA.Rows(0).Item("BEZ1")).Trim
        ' fa_name1 and ab_name1 both take BEZ1.
        ab_name1 = iBSStr(dtGLFIRMA.Rows(0).Item("BEZ1")).Trim
        ab_name2 = iBSStr(dtGLFIRMA.Rows(0).Item("BEZ2")).Trim
        ab_str__ = iBSStr(dtGLFIRMA.Rows(0).Item("STRASSE")).Trim
        ab_lkz__ = iBSStr(dtGLFIRMA.Rows(0).Item("LKZ")).Trim
        ab_plz__ = iBSStr(dtGLFIRMA.Rows(0).Item("PLZ")).Trim
        ab_ort__ = iBSStr(dtGLFIRMA.Rows(0).Item("ORT")).Trim
        ' Phone, fax and mail are always reset to empty here; GLFIRMA is not read for them.
        ab_tel__ = ""
        ab_fax__ = ""
        ab_mail_ = ""

        ' Builds the one-line sender address with " · " between the parts. LKZ and PLZ are joined
        ' without a space. Example: "Firma · Zusatz · Weg 2 · D12345 Ort". An empty BEZ2 still
        ' leaves its separators in place.
        ab_adres = ab_name1 & " · " & ab_name2 & " · " & ab_str__ & " · " & ab_lkz__ & ab_plz__ & " " & ab_ort__

        Return
    End Sub
    ''' <summary>
    ''' Writes a selected address id into _ident. If "002" occurs in BAR_Global.VerboteneVarianten,
    ''' the PASUCH search dialog is used; otherwise the GL.GLADRESSEN dialog is used. When nothing
    ''' is chosen or an error occurs, _ident keeps the value the caller passed in.
    ''' </summary>
    Private Sub L_GLADRES(ByRef _ident As Integer)
        ' 001 = Adressauswahl mit Rueckgabe
        '       wenn neue Personen eingegeben werden kann -1 zurückgeben
        ' 002 = Adressauswahl mit Suchbegriff
        Dim frm As PASUCH
        Dim gwdt As GL.GLADRESSEN

        If BAR_Global.VerboteneVarianten.IndexOf("002") >= 0 Then
            '----------------------------------------------------------
            '' Auswahl anhand eines Suchbegriffes
            Cursor.Current = Cursors.WaitCursor
            frm = New PASUCH()
            frm.ShowInTaskbar = False
            Try
                ' The form stays disabled while the modal dialog is open. The Finally enables it
                ' again, even after an error.
                Me.Enabled = False
                frm.ShowDialog()
                frm.Dispose()
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim errmld As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled() = True
            End Try
            ' PASUCH returns its result through BAR_Global.DollarStatus. The value is reset to 0
            ' after it is read, so a later call does not pick up an old result. After an error,
            ' the Exit Sub skips both steps.
            _ident = BAR_Global.DollarStatus
            BAR_Global.DollarStatus = 0
            ' Ende Auswahl 002 
        Else
            ' Normale Auswahl 
            Cursor.Current = Cursors.WaitCursor
            gwdt = Nothing
            Try
                gwdt = New GL.GLADRESSEN
                gwdt.EinMitRueckgabe = True
                gwdt.EinReiter = ""
                ' "PERS" für Perosnen auswahl 
                If gwdt.ShowDialog() = DialogResult.OK Then
                    ' Only an OK result is used: the id is the first item of RueckdrGLADRES,
                    ' converted with iBSInt.
                    _ident = iBSInt(gwdt.RueckdrGLADRES.ItemArray(0))
                End If
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim errmld As New GL.Fehlermeldung(st, ex, False, "")
            Finally
                ' The dialog is closed and disposed whether it ended with OK, was cancelled, or
                ' threw an error.
                If Not (gwdt Is Nothing) Then
                    gwdt.Close()
                    gwdt.Dispose()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sets AKTIV_KZ on the KABMEK header of sheet _bnr ("T" means active, any other value means
    ''' inactive). It then writes a quantity code MKZ to all of the sheet's KABMED rows and saves
    ''' the header. If the sheet has no header row, nothing is changed.
    ''' </summary>
    Private Sub L_UP_BLA(ByVal _bnr As String, ByVal _akt As String)
        Dim cmdSELECT As OdbcCommand = New OdbcCommand
        Dim cmdUPDATE As OdbcCommand
        Dim mkz As Integer

        Try
            cmdSELECT.Connection = cnnPGMKAIBS
            cmdSELECT.CommandText = "SELECT * FROM KABMEK " &
                                    "WHERE FIRMA = ? AND PROJEKT = ?  AND BLATT = ?"
            cmdSELECT.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdSELECT.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdSELECT.Parameters.Add("BLATT", OdbcType.Char).Value = _bnr
            cmdSELECT.CommandType = CommandType.Text

            daKABMEK.SelectCommand = cmdSELECT
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)
            If dtKABMEK.Rows.Count = 0 Then Exit Sub  ' Records zum anzeigen 

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim errmld As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdSELECT Is Nothing Then
                cmdSELECT.Dispose()
            End If
        End Try

        If _akt = "T" Then
            ' Only row 0 of the result is changed and saved.
            dtKABMEK.Rows(0).Item("AKTIV_KZ") = iBSDBBool(True)
        Else
            dtKABMEK.Rows(0).Item("AKTIV_KZ") = iBSDBBool(False)
        End If

        ' Zähler für die Massenermittlung
        mkz = 3
        ' MKZ defaults to 3. The first flag that is true, in the order LV, VA, GS, sets it to 1, 2
        ' or 9. FA_MENGE is not checked here, so an FA sheet gets 3. When _akt is "F" the code is
        ' negated; for example, VA with "F" gives -2.
        If iBSBool(dtKABMEK.Rows(0).Item("LV_MENGE")) = True Then
            ' wahr = 1  Die Texte aus dem Leistungsverzeichnis werden übernommen
            mkz = 1
        ElseIf iBSBool(dtKABMEK.Rows(0).Item("VA_MENGE")) = True Then
            ' wahr = 2  Die Texte aus dem Vordersatztext-Verzeichnis werden übernommen
            mkz = 2
        ElseIf iBSBool(dtKABMEK.Rows(0).Item("GS_MENGE")) = True Then
            mkz = 9
        End If
        If _akt = "F" Then
            mkz = mkz * -1
        End If


        cmdUPDATE = New OdbcCommand
        Try
            cmdUPDATE.Connection = cnnPGMKAIBS
            cmdUPDATE.Parameters.Clear()
            ' Every KABMED row of the sheet gets the same MKZ. This runs before the KABMEK header
            ' is saved. An error here is reported and the header is then not saved.
            cmdUPDATE.CommandText = "UPDATE KABMED SET MKZ = ?" &
                " WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
            cmdUPDATE.Parameters.Add("MKZ", OdbcType.Int).Value = mkz
            cmdUPDATE.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdUPDATE.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdUPDATE.Parameters.Add("BLATT", OdbcType.Char).Value = _bnr
            cmdUPDATE.CommandType = CommandType.Text
            cmdUPDATE.ExecuteNonQuery()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim errmld As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdUPDATE Is Nothing Then
                cmdUPDATE.Dispose()
            End If
        End Try

        Try
            ' The save runs only after the KABMED update has succeeded. If this save fails, that
            ' update has already been executed.
            daKABMEK.Update(dtKABMEK)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim errmld As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the BLANZ grid with one row per KABMEK sheet of the project, ordered by BLATT
    ''' descending. Each row holds the texts, the active flag, a quantity-source tag and the ARNR of
    ''' the sheet's first KABMED row. The same pass sets the H_BLVON/H_BLBIS sheet range.
    ''' </summary>
    Private Sub L_HOLE_BL()
        Dim dtANZEIGE As New DataTable
        Dim bnr As String
        Dim txt1 As String
        Dim txt2 As String
        Dim txt3 As String
        Dim akt As Boolean
        Dim von As String
        Dim bis As String
        Dim knz As String
        Dim arn As String


        ' The grid is detached before the display table is rebuilt.
        BLANZ.DataSource = Nothing

        ' Spalten im Blattanzeige-Datatable festlegen
        dtANZEIGE.Columns.Add("BNR", GetType(System.String))
        dtANZEIGE.Columns.Add("TEX", GetType(System.String))
        dtANZEIGE.Columns.Add("AKT", GetType(System.Boolean))
        dtANZEIGE.Columns.Add("T02", GetType(System.String))
        dtANZEIGE.Columns.Add("T03", GetType(System.String))
        dtANZEIGE.Columns.Add("BKZ", GetType(System.String))
        dtANZEIGE.Columns.Add("ANR", GetType(System.String))

        ' Kopfdaten lesen
        Dim cmdSELECT As OdbcCommand = New OdbcCommand

        Try
            cmdSELECT.Connection = cnnPGMKAIBS
            cmdSELECT.CommandText = "SELECT * FROM KABMEK " &
                                    "WHERE FIRMA = ? AND PROJEKT = ? " &
                                    "ORDER BY BLATT DESC"
            cmdSELECT.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdSELECT.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdSELECT.CommandType = CommandType.Text
            daKABMEK.SelectCommand = cmdSELECT
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)
            ' With no sheets, both range fields are cleared and disabled, and the grid shows the
            ' empty table.
            If dtKABMEK.Rows.Count = 0 Then

                H_BLBIS.Value = ""
                H_BLBIS.Enabled = False
                H_BLVON.Value = ""
                H_BLVON.Enabled = False

                BLANZ.Show()
                BLANZ.DataSource = dtANZEIGE          '  Dummy Grid
                Exit Sub
            End If
        Catch ex As Exception
            ' After an error the method carries on with whatever dtKABMEK holds. This is the new
            ' table created before Fill.
            Dim st As New StackTrace()
            Dim errmld As New GL.Fehlermeldung(st, ex, False, "")
        Finally
            If Not cmdSELECT Is Nothing Then
                cmdSELECT.Dispose()
            End If
        End Try

        bnr = ""
        txt1 = ""
        txt2 = ""
        txt3 = ""
        akt = True
        von = ""
        bis = ""
        knz = ""
        arn = ""

        ' Because rows come in descending order, the first row gives bis (the highest sheet) and
        ' each later row overwrites von, which ends as the lowest. Example: 003, 002, 001 gives
        ' bis 003 and von 001.
        For i As Integer = 0 To dtKABMEK.Rows.Count - 1

            If i = 0 Then
                bis = iBSStr(dtKABMEK.Rows(i).Item("BLATT")).Trim
            Else
                von = iBSStr(dtKABMEK.Rows(i).Item("BLATT")).Trim
            End If

            bnr = iBSStr(dtKABMEK.Rows(i).Item("BLATT")).Trim
            txt1 = iBSStr(dtKABMEK.Rows(i).Item("TEXT_01")).Trim
            txt2 = iBSStr(dtKABMEK.Rows(i).Item("TEXT_02")).Trim
            txt3 = iBSStr(dtKABMEK.Rows(i).Item("TEXT_03")).Trim
            If iBSBool(dtKABMEK.Rows(i).Item("AKTIV_KZ")) = True Then
                akt = True
            Else
                akt = False
            End If
            ' FA is checked first here. L_UP_BLA does not check FA at all.
            If iBSBool(dtKABMEK.Rows(i).Item("FA_MENGE")) = True Then
                knz = "FA"
            ElseIf iBSBool(dtKABMEK.Rows(i).Item("LV_MENGE")) = True Then
                knz = "LV"
            ElseIf iBSBool(dtKABMEK.Rows(i).Item("VA_MENGE")) = True Then
                knz = "VA"
            ElseIf iBSBool(dtKABMEK.Rows(i).Item("GS_MENGE")) = True Then
                knz = "GS"
            End If
            Dim cmdSELECTME1 As New OdbcCommand
            cmdSELECTME1.Parameters.Clear()
            Try
                cmdSELECTME1.Connection = cnnPGMKAIBS
                cmdSELECTME1.CommandText = "SELECT * FROM KABMED " &
                                    "WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                cmdSELECTME1.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmdSELECTME1.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                ' ODBC binds ? markers by position, so this parameter fills BLATT even though it
                ' is named ADRESSE.
                cmdSELECTME1.Parameters.Add("ADRESSE", OdbcType.Char).Value = bnr
                cmdSELECTME1.CommandType = CommandType.Text

                daKABME1.SelectCommand = cmdSELECTME1
                dtKABME1 = New DataTable
                daKABME1.Fill(dtKABME1)

                If dtKABME1.Rows.Count = 0 Then
                    arn = ""
                Else
                    ' Only the first KABMED row of the sheet counts. An ARNR of 0 is shown as
                    ' empty; otherwise "##0" gives, for example, 7 → "7" and 125 → "125".
                    If iBSInt(dtKABME1.Rows(0).Item("ARNR")) = 0 Then
                        arn = ""
                    Else
                        arn = iBSInt(dtKABME1.Rows(0).Item("ARNR")).ToString("##0")
                    End If
                End If
            Catch ex As Exception
                ' If the lookup fails, the sheet is still listed, with an empty ARNR.
                arn = ""
                Dim st As New StackTrace()
                Dim errmld As New GL.Fehlermeldung(st, ex, False, "")
            Finally
                If Not cmdSELECTME1 Is Nothing Then
                    cmdSELECTME1.Dispose()
                End If
            End Try

            dtANZEIGE.Rows.Add(New Object() {bnr, txt1, akt, txt2, txt3, knz, arn})

        Next i

        H_BLVON.Value = von
        H_BLBIS.Value = bis
        ' With a single sheet, von stays empty, so both fields show that sheet.
        If H_BLVON.Value = "" And H_BLBIS.Value <> "" Then H_BLVON.Value = H_BLBIS.Value

        BLANZ.Show()

        BLANZ.DataSource = dtANZEIGE
    End Sub

#End Region

    ''' <summary>
    ''' Sets the dropdown layout of the DD_KTR combo: no column headers, no group-by box, and every
    ''' column read-only in group T1. Only the TEX column is shown, with its own width, colours and
    ''' no filtering; all other columns are hidden. Errors are reported, and the layout may then be
    ''' only partly applied.
    ''' </summary>
    Private Sub DD_KTR_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DD_KTR.InitializeLayout

        Dim gridBand As UltraGridBand
        Dim column As UltraGridColumn
        Try
            gridBand = e.Layout.Bands(0)

            gridBand.LevelCount = 1
            gridBand.GroupHeadersVisible = False

            gridBand.Groups.Add("T1")            ' ClipGroup #1
            e.Layout.GroupByBox.Hidden = True

            'Alle Überschriften verbergen 
            gridBand.ColHeadersVisible = False

            'die AutoFitStyle-Eigenschaft anpassen 
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            DD_KTR.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KTR.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' ActivationEigenschaften setzen 
            For Each column In gridBand.Columns

                column.CellActivation = Activation.NoEdit

                'Gruppenzugehörigkeit festlegen
                column.Group = gridBand.Groups("T1")
                ' The key is compared in lower case, so the column matches whatever the
                ' capitalisation of TEX.
                Select Case column.Key.ToLower
                    Case "tex"
                        column.Header.Caption = "Wählen Sie den Kostenträger."
                        column.Header.ToolTipText = ""
                        column.Width = 250
                        column.Header.Appearance.TextHAlign = HAlign.Left
                        column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                        column.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H
                        column.AllowRowFiltering = DefaultableBoolean.False
                        column.Level = 0
                    Case Else
                        column.Hidden = True
                End Select
            Next

            'für Filter neu.....
            Dim kk As Integer = 0
            ' TEX is put at visible position 0. kk is counted up for further columns, but no
            ' others follow.
            With e.Layout.Bands(0)
                .Columns("TEX").Header.VisiblePosition = kk
                kk += 1
            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim errmld As New GL.Fehlermeldung(st, ex, False, "")
        End Try

    End Sub


End Class
