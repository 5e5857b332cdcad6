' Loads what this report form needs before printing: the project header, a company or bidder name,
' the subcontractor cost types with their unit-price rows, and the user's saved form settings.
' L_HOLE_PR reads the project row, puts the project number and first short name into the title,
' stores the digit count of each ordinal-number level in the G_OZ* fields, and then fills
' Firmenname through L_LESE_AD or L_LESE_FI. L_HOLE_KA passes those digit counts on when it splits
' each OZ, so L_HOLE_PR has to run first. L_HOLE_VG restores window position, output choice, check
' boxes and print template from a key/value string kept per program and user in KAVOR. Every query
' uses ODBC positional parameters, so the order of the Parameters.Add calls must match the order
' of the question marks.
Imports GL
Imports GL.iBSVariable

Partial Public Class KAL268
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "--- Klassen-Deklarationen ---"
    ' Formularposition
    ' "GLFIRMA" Adapter, Tabelle
    ' "KAVOR" Adapter, Tabelle
    ' "KABPRO" Adapter, Tabelle
    ' "KABEKT" Adapter, Tabelle
#End Region

#Region "--- Projekt lesen und bereitstellen ---"
    ''' <summary>
    ''' Reads project PROJEKT_NR of firm PR_FIRMA into dtKABPRO. If there is no match or any error,
    ''' the form is closed, so the code after the Try block can rely on row 0 existing.
    ''' </summary>
    Private Sub L_HOLE_PR()
        Dim cmdDB As New Odbc.OdbcCommand
        cmdDB.Parameters.Clear()
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdDB.CommandType = System.Data.CommandType.Text
            daKABPRO.SelectCommand = cmdDB
            ' The table is emptied first so that Fill does not add to rows left from an earlier
            ' call.
            dtKABPRO.Clear()
            daKABPRO.Fill(dtKABPRO)
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                ' The message takes the project number from the first row of dtKAUSER, not from
                ' PROJEKT_NR, so dtKAUSER must hold at least one row at this point.
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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
                DollarStatus = 0 ' ASK() hat jetzt die DollarFunktion
                ' After the message the form closes, and the method ends without reading digit
                ' counts or a name.
                ASK()
                Me.Close()
                Exit Sub
            End If

            Dim aPr As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim kz1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim kz2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim kz3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            ' Example: NUMMER " 4711 " and KUBEZ1 "Neubau" give the title Me_Text & " [4711 /
            ' Neubau]".
            Me.Text = Me_Text & " [" & aPr & " / " & kz1 & "]"

            ' These digit counts per level (S5 down to S1, position, index) are the lengths
            ' L_HOLE_KA hands to KAS113_LSHIFT for each OZ.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))
        Catch exx As Exception
            Dim st As New StackTrace(True)
            Dim ex As Exception = exx
            ' GL.Fehlermeldung is built from the stack trace and the exception, and the form is
            ' then closed because the project could not be loaded.
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False)
            Me.Close()
            Exit Sub
        Finally
            ' Finally also runs on both Exit Sub paths, so the command is disposed in every case.
            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If
        End Try
        ' A positive BIETER is used as an address IDENT and the name comes from GLADRES. Zero
        ' takes the name from the firm record. A negative value calls neither method and leaves
        ' Firmenname as it was.
        If iBSInt(dtKABPRO.Rows(0).Item("BIETER")) > 0 Then
            L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BIETER")))
        End If
        If iBSInt(dtKABPRO.Rows(0).Item("BIETER")) = 0 Then
            L_LESE_FI()
        End If
    End Sub
#End Region

#Region "--- Kostenarten für Projekt holen ---"
    ''' <summary>
    ''' Finds the range of subcontractor cost types (GRUPPE "A", KAART "B") of the project, loads
    ''' every unit-price row whose KA lies in that range, and splits each row's OZ into its level
    ''' parts.
    ''' </summary>
    Private Sub L_HOLE_KA()
        ' Aus den Kostenarten
        KaVon = ""
        ' Both bounds are reset so that the first-row test in the loop below starts fresh on every
        ' call.
        KaBis = ""

        ' Kostenarten für Nachunternehmerleistung holen
        DollarStatus = 0
        Dim cmdDB As New Odbc.OdbcCommand
        Try
            cmdDB.Parameters.Clear()
            cmdDB.Connection = cnnPGMKAIBS
            ' ORDER BY NUMMER makes the first row the lowest cost type number and the last row the
            ' highest.
            cmdDB.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND KAART = ? ORDER BY NUMMER ASC"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdDB.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            cmdDB.Parameters.Add("KAART", Odbc.OdbcType.Char).Value = "B"
            cmdDB.CommandType = System.Data.CommandType.Text
            daKABKOA.SelectCommand = cmdDB
            ' A new DataTable is assigned on each call, so no rows from earlier calls remain.
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
            If dtKABKOA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Es existieren keine Kostenarten für Nachunternehmerleistungen in diesem Projekt!")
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
                DollarStatus = 0 ' ASK() hat jetzt die DollarFunktion
                ASK()
                ' DollarStatus is left at -1 after the message to mark that no cost types were
                ' found.
                DollarStatus = -1
                Exit Sub
            End If
        Catch exx As Exception
            Dim st As New StackTrace(True)
            Dim ex As Exception = exx
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If
        End Try
        ' Example: NUMMER values "810", "820", "850" give KaVon "810" and KaBis "850". The query
        ' below selects only by these two bounds, not by the list itself.
        For iCnt As Integer = 0 To dtKABKOA.Rows.Count - 1
            If KaVon = "" Then
                KaVon = iBSStr(dtKABKOA.Rows(iCnt).Item("NUMMER")).Trim
            End If
            KaBis = iBSStr(dtKABKOA.Rows(iCnt).Item("NUMMER")).Trim
        Next iCnt
        Dim cmdLD As New Odbc.OdbcCommand
        cmdLD.Parameters.Clear()
        Try
            cmdLD.Connection = cnnPGMKAIBS
            ' Both range parameters are named "KA". ODBC binds by position, so the first Add fills
            ' KA >= and the second fills KA <=.
            cmdLD.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND KA >= ? AND KA <= ? ORDER BY OZ ASC, BEZ ASC"
            cmdLD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdLD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdLD.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KaVon
            cmdLD.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KaBis
            cmdLD.CommandType = System.Data.CommandType.Text
            daKABEKT.SelectCommand = cmdLD
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
            If dtKABEKT.Rows.Count = 0 Then
                ' es gibt keine Kostenarteneinzelpreise in diesem Projekt
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Nachunternehmerkostenarten in den EKT's im Projekt vorhanden!")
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
                DollarStatus = 0 ' ASK() hat jetzt die DollarFunktion
                ASK()
                Exit Sub
            End If
            ' L_PB_ANZ gets "EIN" with the row count here and again after the Try block, and gets
            ' "AUS" with 0 after the loop.
            L_PB_ANZ("EIN", dtKABEKT.Rows.Count)

        Catch exx As Exception
            Dim st As New StackTrace(True)
            Dim ex As Exception = exx
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If cmdLD IsNot Nothing Then
                cmdLD.Dispose()
            End If
        End Try
        L_PB_ANZ("EIN", dtKABEKT.Rows.Count)
        For iCnt As Integer = 0 To dtKABEKT.Rows.Count - 1
            ' UPB advances one step per KABEKT row, matching the count given to L_PB_ANZ.
            UPB.PerformStep()
            ' Each trimmed OZ is handed to KAS113_LSHIFT together with the level digit counts
            ' G_OZST5 to G_OZIND from L_HOLE_PR and the G_ST5 to G_IND and G_DROZ fields.
            KAS113_LSHIFT(iBSStr(dtKABEKT.Rows(iCnt).Item("OZ")).Trim,
                          G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1,
                          G_OZPOS, G_OZIND,
                          G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        Next
        L_PB_ANZ("AUS", 0)
    End Sub

#End Region

#Region "--- Lesen der Adress ---"
    ''' <summary>
    ''' Looks up the address with IDENT _ident in GLADRES on the DBIBS connection and takes NAME1 as
    ''' Firmenname.
    ''' </summary>
    Private Sub L_LESE_AD(ByVal _ident As System.Int32)
        DollarStatus = 0
        Dim cmdDB As New Odbc.OdbcCommand
        Try
            cmdDB.Parameters.Clear()
            cmdDB.Connection = cnnPGMDBIBS
            cmdDB.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
            cmdDB.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = _ident
            cmdDB.CommandType = System.Data.CommandType.Text
            daGLADRES.SelectCommand = cmdDB
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)

            If dtGLADRES.Rows.Count = 0 Then
                ' With no address, DollarStatus becomes -1 and Firmenname is left unchanged. An
                ' exception also leaves Firmenname unchanged.
                DollarStatus = -1
                Exit Sub
            End If

        Catch exx As Exception
            Dim st As New StackTrace(True)
            Dim ex As Exception = exx
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If
        End Try

        Firmenname = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
    End Sub
#End Region

#Region "--- Lesen der Firma ---"
    ''' <summary>
    ''' Reads firm FA_FIRMA (not the project's PR_FIRMA) from GLFIRMA and takes BEZ1 as Firmenname.
    ''' No row or an error leaves Firmenname unchanged, and DollarStatus is not touched here.
    ''' </summary>
    Private Sub L_LESE_FI()

        Dim cmdDB As New Odbc.OdbcCommand
        Try
            cmdDB.Parameters.Clear()
            cmdDB.Connection = cnnPGMDBIBS
            cmdDB.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FA_FIRMA
            cmdDB.CommandType = System.Data.CommandType.Text
            daGLFIRMA.SelectCommand = cmdDB
            dtGLFIRMA = New DataTable
            daGLFIRMA.Fill(dtGLFIRMA)

            If dtGLFIRMA.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch exx As Exception
            Dim st As New StackTrace(True)
            Dim ex As Exception = exx
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If
        End Try

        Firmenname = iBSStr(dtGLFIRMA.Rows(0).Item("BEZ1")).Trim
    End Sub
#End Region

#Region "--- Menuführung holen ---"
    ''' <summary>
    ''' Sets up the EKANZ control with firm, program, user, layout and connection. It then restores
    ''' this user's saved settings from the DRVOR string in KAVOR and binds PART after
    ''' KAS210_HOLE_PA.
    ''' </summary>
    Private Sub L_HOLE_VG()
        EKANZ.iBSFirma = AppVar.FIRMA
        EKANZ.iBSProgramm = Me.Name
        EKANZ.iBSBenutzer = AppVar.BENUTZER
        EKANZ.iBSLayoutName = "STANDARD"
        EKANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        EKANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmdDB As New Odbc.OdbcCommand
        cmdDB.Parameters.Clear()
        Try
            Dim daCB As Odbc.OdbcCommandBuilder
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdDB.CommandType = System.Data.CommandType.Text
            daKAVOR.SelectCommand = cmdDB
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete commands from the SELECT, so
            ' the default row below can be written back through daKAVOR. True makes the parameter
            ' names follow the column names.
            daCB = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = daCB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = daCB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = daCB.GetDeleteCommand(True)

            Dim drVOR As String = ""
            If dtKAVOR.Rows.Count = 0 Then
                ' noch kein Listplan für diesen Benutzer dann einen neuen Save Datensatz Schreiben
                Dim drNew = dtKAVOR.NewRow
                PutItemID(drVOR, "AUSGABE", "P")
                PutItemID(drVOR, "X_POS", "0")
                PutItemID(drVOR, "Y_POS", "0")
                drNew("DRVOR") = drVOR
                drNew("PROGRAMM") = Me.Name
                drNew("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drNew)
                daKAVOR.Update(dtKAVOR)
            Else
                ' DRVOR is a key/value string read entry by entry with GetItemID. Each branch
                ' below treats an empty entry as its default.
                drVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            ' Werte aus dem DRVOR holen
            x_pos = iBSInt(GetItemID(drVOR, "X_POS"))
            y_pos = iBSInt(GetItemID(drVOR, "Y_POS"))
            ' "T" in ZENTRIERT overrides any saved position: both coordinates become 0, and x_pos
            ' 0 selects CenterScreen below.
            If iBSStr(GetItemID(drVOR, "ZENTRIERT")) = "T" Then
                tsm_CENTER.Checked = True
                x_pos = 0
                y_pos = 0
            End If
            '
            ' Position holen falls die Position Ausserhalb des Monitors liegt
            '
            If x_pos = 0 Then
                ' Only x_pos is tested, so a saved x of 0 with any y also centres the form.
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If
            '
            ' X = True dann ist die aktive Position auf dem Monitor
            '
            Dim screens As Screen() = Windows.Forms.Screen.AllScreens
            '
            ' Anschließend checken ob der Fensterpunkt X,Y außerhalb des Monitors ist.
            '
            Dim X As Boolean = False
            Dim MonitorName As String = ""
            For Each monitor As Screen In screens
                MonitorName = MonitorName & monitor.DeviceName
                Dim w As Integer = monitor.Bounds.Width
                Dim h As Integer = monitor.Bounds.Height
                ' A position counts as visible when it is at or left of some screen's right edge
                ' and at or above its bottom edge. Example: with one 1920×1080 screen at 0/0, an x
                ' of 2500 fails the test, so tsm_NORM is clicked.
                If x_pos <= monitor.Bounds.Right AndAlso y_pos <= monitor.Bounds.Bottom Then
                    X = True
                    Exit For
                End If
            Next
            If X = False Then
                ' StartMerker is False only while the click runs and is set back to True
                ' afterwards.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If
            DD_DRU.Text = iBSStr(GetItemID(drVOR, "DD_DRU"))
            ' Empty or "P" selects CB_PDF; "V", "D" and "W" select CB_VOR, CB_DRD and CB_DRW; any
            ' other value falls through to CB_EXL.
            If iBSStr(GetItemID(drVOR, "AUSGABE")).Trim = "" Then
                CB_PDF.Checked = True
            ElseIf iBSStr(GetItemID(drVOR, "AUSGABE")).Trim = "P" Then
                CB_PDF.Checked = True
            ElseIf iBSStr(GetItemID(drVOR, "AUSGABE")).Trim = "V" Then
                CB_VOR.Checked = True
            ElseIf iBSStr(GetItemID(drVOR, "AUSGABE")).Trim = "D" Then
                CB_DRD.Checked = True
            ElseIf iBSStr(GetItemID(drVOR, "AUSGABE")).Trim = "W" Then
                CB_DRW.Checked = True
            Else
                CB_EXL.Checked = True
            End If

            If iBSStr(GetItemID(drVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            ElseIf iBSStr(GetItemID(drVOR, "tsm_SCHRIST")) = "T" Then
                ' Only "T" checks the menu entry, and only then is L_SCHRIST called.
                tsm_SCHRIST.Checked = True
                L_SCHRIST()
            Else
                tsm_SCHRIST.Checked = False
            End If

            If iBSStr(GetItemID(drVOR, "CB_AUS")) = "" Then
                CB_AUS.Checked = False
            ElseIf iBSStr(GetItemID(drVOR, "CB_AUS")) = "T" Then
                CB_AUS.Checked = True
            Else
                CB_AUS.Checked = False
            End If
            If iBSStr(GetItemID(drVOR, "CB_NU")) = "" Then
                ' Unlike CB_AUS and CB_GP, CB_NU is checked when no value is stored, so it is on
                ' by default.
                CB_NU.Checked = True
            ElseIf iBSStr(GetItemID(drVOR, "CB_NU")) = "T" Then
                CB_NU.Checked = True
            Else
                CB_NU.Checked = False
            End If
            If iBSStr(GetItemID(drVOR, "CB_GP")) = "" Then
                CB_GP.Checked = False
            ElseIf iBSStr(GetItemID(drVOR, "CB_GP")) = "T" Then
                CB_GP.Checked = True
            Else
                CB_GP.Checked = False
            End If
            ' den Default aufrufen

            If iBSStr(GetItemID(drVOR, "Vorlage")).Trim = "" Then
                ' With no saved template, the template named after this form is used.
                DD_DV.Value = "KAL268"
            Else
                DD_DV.Value = iBSStr(GetItemID(drVOR, "Vorlage")).Trim
                Dim LL_KOMMENTAR As New GL.LLKommentar
                Try
                    ' The comment file is the part of the template value before "-->" plus ".LST"
                    ' in DRUCKVORLAGEN. For example, "KAL268A-->Kurz" reads
                    ' DRUCKVORLAGEN\KAL268A.LST into DRUVOR_KOM.Text. Errors here are caught and
                    ' ignored, so the settings loaded above are kept.
                    LL_KOMMENTAR.LeseKommentar(DRUCKVORLAGEN & "\" & DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text)
                Catch ex As Exception

                End Try
            End If
        Catch exx As Exception
            Dim st As New StackTrace(True)
            Dim ex As Exception = exx
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False)
            ' An error ends the method before KAS210_HOLE_PA runs, so PART stays unbound.
            Exit Sub
        Finally
            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If
        End Try

        KAS210_HOLE_PA()
        ' PART lists the dtKABPOA rows, showing BEZEICHNUNG and returning KEY as the value.
        PART.DataSource = dtKABPOA
        PART.ValueMember = "KEY"
        PART.DisplayMember = "BEZEICHNUNG"

    End Sub
#End Region

End Class
