#Region "File Docu"
'==============================================================================================================================================
' File Name: KAL266.vb
'----------------------------------------------------------------------------------------------------------------------------------------------
'
' Description: Arbeitsblätter ausdrucken
'
'==============================================================================================================================================
#End Region ' File Docu

#Region "Option Statements"
Option Explicit On
#End Region ' Option Statements

#Region "Imports"
Imports System.IO.Path
Imports System.Data.Odbc
Imports combit.Reporting
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports combit.ListLabel27.PreViewer
Imports CYLARIA.ENTW.iBS
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports GL.GLModule
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports System.Runtime.InteropServices.Marshal
Imports System.Deployment.Application
Imports Infragistics.Win
Imports GL.UFModule

#End Region ' Imports


Partial Public Class KAL266
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablen-Deklaration"
    'Datenbankverbindungen

    'Datentabellen

    'Listenfehler

    'Ausdruck

#End Region 'Variablen-Deklaration

#Region "Steuerelemente"
#End Region 'Steuerelemente

#Region " Eigene Prozeduren "


    ''' <summary>
    ''' Builds the single header row of the KOPF table in LLDRUCK, whose columns the report layouts
    ''' read as fields. It holds session, user and application data, the project's short names, the
    ''' first client's name and the award number. dtKABPRO must already hold a row, because its
    ''' first row is read without a count check. The row is added only at the end, so an error in
    ''' the address lookup leaves KOPF without a new row.
    ''' </summary>
    Sub L_DEF_KOP()
        Dim motab As DataRow
        motab = LLDRUCK.Tables("KOPF").NewRow

        motab("Verbindung") = Verbindung
        motab("Bezeichnung") = "Kommentar"

        ' Datumzeit keeps the full current timestamp. Datum is the value of H_DATUM formatted as a
        ' short date, and Uhrzeit is the current time of day as hours and minutes.
        motab("Datumzeit") = Date.Now
        motab("Firma") = iBSVariable.GLDLLVar.Firma
        motab("Firma_Bezeichnung") = Firmenname
        motab("Datum") = iBSDate(H_DATUM.Value).ToString("d")
        motab("Uhrzeit") = TimeOfDay.ToString("HH:mm")
        motab("Benutzer_kurz") = iBSVariable.GLDLLVar.Benutzer
        motab("Benutzer") = iBSVariable.GLDLLVar.Benutzername
        motab("Anwendungs_Name") = My.Application.Info.ProductName
        motab("Anwendungs_Release") = My.Application.Info.Version.ToString
        motab("Anwendungs_Copyright") = My.Application.Info.Copyright
        motab("Programm_Name") = "KAL266"


        ' FORMULAR receives the value of DD_DV, whose ValueMember is set to KEY_ (the template
        ' file name without extension) in L_HOLE_DV. Verteiler_Drucker takes the text shown in
        ' DD_DRU.
        motab("FORMULAR") = DD_DV.Value
        motab("Verteiler_Drucker") = DD_DRU.Text

        motab("Projektnummer") = GL.GLModule.iBSStr(BAR_Global.PROJEKT_NR).Trim
        motab("Projektkurzbezeichnis_1") = GL.GLModule.iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
        motab("Projektkurzbezeichnis_2") = GL.GLModule.iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
        motab("Projektkurzbezeichnis_3") = GL.GLModule.iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim

        ' The date is formatted with "d". A value that converts to the earliest DateTime prints as
        ' 01.01.0001 under a day.month.year culture, and the check below replaces exactly that
        ' text with an empty string.
        motab("Submission") = GL.GLModule.iBSDate(dtKABPRO.Rows(0)("SUBMISSION")).ToString("d")
        If motab("Submission") = "01.01.0001" Then
            motab("Submission") = ""
        End If


        ' BAUHERR1 of the project is looked up by IDENT in GLADRES through the shared adapter.
        ' Each call replaces BAR_Global.dtGLADRES with a fresh table.
        Dim DBA_Kommando As OdbcCommand
        DBA_Kommando = New OdbcCommand

        Try
            With DBA_Kommando
                .Parameters.Clear()
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                .Parameters.Add("IDENT", OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0)("BAUHERR1"))
                .CommandType = CommandType.Text
            End With
            BAR_Global.daGLADRES.SelectCommand = DBA_Kommando
            BAR_Global.dtGLADRES = New DataTable
            BAR_Global.daGLADRES.Fill(BAR_Global.dtGLADRES)
            ' A missing address does not stop the header from being built; AG Name 1 carries a
            ' notice instead. For example, ident 4711 yields "Identnummer: 4711 nicht vorhanden!".
            If BAR_Global.dtGLADRES.Rows.Count = 0 Then
                motab("AG Name 1") = "Identnummer: " & iBSInt(dtKABPRO.Rows(0)("BAUHERR1")) & " nicht vorhanden!"
            Else
                motab("AG Name 1") = GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0)("NAME1")).Trim
            End If
        Catch ex As Exception
            ' On a database error the error is reported and the sub returns before the row reaches
            ' KOPF. The Finally block still disposes the command.
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not DBA_Kommando Is Nothing Then
                DBA_Kommando.Dispose()
            End If
        End Try

        motab("EFB:Vergabenummer") = H_VNR.Value

        ' Because the row is added last, KOPF receives it only when every step above has
        ' succeeded.
        LLDRUCK.Tables("KOPF").Rows.Add(motab)
    End Sub

    ''' <summary>
    ''' Opens the ListLabel designer on the template file _vorlage, with LLDRUCK as data source and
    ''' KOPF as root table, so a layout is edited against the same fields that L_DEF_KOP fills. The
    ''' outer Finally disposes the instance on every path, including the early exit when creating it
    ''' or assigning the licensing info fails.
    ''' </summary>
    Sub L_LLDESIGNER(ByVal ue_WOHER As String, ByVal _vorlage As String)
        Dim LL As ListLabel = Nothing

        Try
            Try
                LL = New ListLabel
                LL.LicensingInfo = iBSVariable.GLDLLVar.LL_LicensingInfo
            Catch ex As Exception
                Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try

            ' AsFields exposes the KOPF columns as plain fields. AutoShowSelectFile = False skips
            ' the file selection dialog, so the designer opens _vorlage directly.
            LL.CompressStorage = True
            LL.DataSource = LLDRUCK
            LL.DataMember = "KOPF"
            LL.AutoMasterMode = LlAutoMasterMode.AsFields
            LL.AutoDialogTitle = "Vorlagen-Name: KAL266..."
            LL.AutoProjectType = LlProject.List
            LL.AutoProjectFile = _vorlage
            LL.AutoShowSelectFile = False
            LL.Design()

        Catch ex As Exception

            ' Designer errors are shown through ASK. ASKText is reset and refilled with keyed
            ' items via PutItemID: the message in T0, empty further lines, OK as the only button
            ' label, and DollarStatus cleared before the call.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Designer. [" & ex.Message & "]")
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
        Finally
            If Not LL Is Nothing Then LL.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills dtAnzeige with one row per KAL266*.LST file found directly in DRUCKVORLAGEN;
    ''' subfolders are not searched. The table is then bound to DD_DV, with the first row
    ''' preselected. If no file is found, only a message is shown and DD_DV is not rebound.
    ''' </summary>
    Private Sub L_HOLE_DV()
        ' ------------------------------------------------------------------------------------------------------------------------------
        ' jetzt die Kommentare und die Druckvorlagen-Pfade holen
        '
        Dim K_ERSTER As String = "" ' für die Vorbelegung ( erster Wert in der Liste )

        Dim LESEN As GL.LLKommentar

        ' KEY_ holds the file name without extension and serves as the value, TEXT holds a fixed
        ' caption, PFAD the full path and VERZ the directory. KOMM is the display text: the file
        ' name, optionally followed by "-->" and a comment.
        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("KEY_", GetType(String))
        dtAnzeige.Columns.Add("TEXT", GetType(String))
        dtAnzeige.Columns.Add("PFAD", GetType(String))
        dtAnzeige.Columns.Add("VERZ", GetType(String))
        dtAnzeige.Columns.Add("KOMM", GetType(String))

        Dim vorlage As String = ""
        Dim ausgabe As String = ""
        Dim kommentar As String = ""
        Dim z_index As Integer = 0

        LESEN = New GL.LLKommentar

        If My.Computer.FileSystem.DirectoryExists(BAR_Global.DRUCKVORLAGEN) Then
            ' Example: a file KAL266_A.LST in the folder gives KEY_ = KAL266_A and PFAD = its full
            ' path. While kommentar is empty, KOMM is also KAL266_A.
            For Each vorlage In My.Computer.FileSystem.GetFiles(BAR_Global.DRUCKVORLAGEN, FileIO.SearchOption.SearchTopLevelOnly, {"KAL266*.LST"})
                drAnzeige = dtAnzeige.NewRow
                drAnzeige("KEY_") = iBSStr(GetFileNameWithoutExtension(vorlage)).Trim
                drAnzeige("TEXT") = "Druck EFB 1a"
                drAnzeige("PFAD") = iBSStr(vorlage).Trim
                drAnzeige("VERZ") = GetDirectoryName(vorlage)
                ' Kommentare zuweisen (sofern vorhanden)
                '
                If iBSStr(kommentar).Trim = "" Then
                    drAnzeige("KOMM") = iBSStr(GetFileNameWithoutExtension(vorlage)).Trim
                Else
                    drAnzeige("KOMM") = iBSStr(GetFileNameWithoutExtension(vorlage)).Trim & "-->" & iBSStr(kommentar).Trim
                End If
                dtAnzeige.Rows.Add(drAnzeige)
                ' z_index counts the templates found and decides below between the no-template
                ' message and binding the list. K_ERSTER keeps only the first row's KOMM value.
                z_index += 1
                If K_ERSTER = "" Then K_ERSTER = CType(drAnzeige("KOMM"), String)
            Next
        End If

        ' This branch is reached both when the folder does not exist and when it holds no matching
        ' file.
        If z_index = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Für das Programm existiert 'noch' keine Druckvorlage!")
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
        Else

            ' DD_DV shows KOMM and returns KEY_ as its value, and the first template found is
            ' selected.
            DD_DV.Appearance.ForeColor = FARBE_ANZ_V
            DD_DV.Appearance.BackColor = FARBE_ANZ_H

            DD_DV.DataSource = dtAnzeige
            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"
            DD_DV.Value = K_ERSTER

            ' Splitting at "-->" strips any appended comment, so part 0 is the bare file name and
            ' the path becomes DRUCKVORLAGEN\<name>.LST. Any error while reading the comment is
            ' ignored.
            Try
                ' Kommentar lesen
                Dim aufspliten() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
                LESEN.LeseKommentar(DRUCKVORLAGEN & "\" & aufspliten(0) & ".LST", iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")

            Catch
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Skipped while StartMerker is True. Otherwise DRUVOR_KOM is cleared and the comment of the
    ''' newly selected template is read, using the same "--&gt;" split as L_HOLE_DV; errors are
    ''' ignored. ToggleDropdown then switches the dropdown's open state.
    ''' </summary>
    Private Sub DD_DV_ValueChanged(sender As Object, e As EventArgs) Handles DD_DV.ValueChanged
        If StartMerker = True Then Exit Sub

        DRUVOR_KOM.Text = ""
        Dim LESEN As New GL.LLKommentar
        Try
            Dim aufspliten() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
            LESEN.LeseKommentar(DRUCKVORLAGEN & "\" & aufspliten(0) & ".LST", iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
        Catch
        End Try

        DD_DV.ToggleDropdown()
    End Sub
    ''' <summary>
    ''' Formats the dropdown list when its layout is initialized. It sets hot-track colours and
    ''' hides the column headers. Only KOMM stays visible, with width 500 and the display colours;
    ''' every other column of the bound table is hidden.
    ''' </summary>
    Private Sub DRUVOR_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)

            'hotrack-color
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            '------------------------------------------------------------------
            'Header der Liste in der Combo ausblenden
            band.ColHeadersVisible = False
            '------------------------------------------------------------------
            ' Spaltenformatierung
            Dim column As UltraGridColumn
            For Each column In band.Columns
                column.Header.Appearance.TextVAlign = VAlign.Middle
                column.Header.Appearance.BackColor = HeaderFarbe
                column.CellAppearance.TextVAlign = VAlign.Middle

                ' Keys are compared in lower case, so the column KOMM matches "komm".
                Select Case column.Key.ToLower
                    Case "komm"
                        column.Header.Caption = "Kommentar"
                        column.Width = 500
                        column.CellAppearance.TextHAlign = HAlign.Left
                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        column.Hidden = True
                End Select
            Next
            '------------------------------------------------------------------
            Dim z_index As Integer = -1

            z_index += 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = z_index

        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' With ART "AUS", UPB is hidden and F5 shown again. Any other ART resets UPB to 0, gives it
    ''' F5's width, hides F5, shows UPB, and sets Maximum to V_MAX and Step to 1.
    ''' </summary>
    Private Sub L_PB_ANZ(ART As String, V_MAX As Integer)
        ' Progressbar
        If ART = "AUS" Then
            ' Progressbar Ausblenden
            UPB.Hide()
            F5.Show()
        Else
            ' Progressbar Einblenden
            UPB.Value = 0
            UPB.Width = F5.Width
            F5.Hide()
            UPB.Show()

            UPB.Maximum = V_MAX
            ' With UPB_WiN True the default themed alpha is kept. Otherwise the alpha level
            ' setting is used and the fill takes the fore and back colours from BAR_Global.
            If BAR_Global.UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel
                UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
                UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
            End If

            UPB.Step = 1
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when the first row of dtKASPST has ARCHIV = "T". An error while reading that
    ''' row is ignored and the sub continues. L_KA_UP reports its own errors and returns, so
    ''' KABNR220 is still shown afterwards. Me.Enabled stays False while the modal dialog is open
    ''' and is restored in Finally, also when ShowDialog throws.
    ''' </summary>
    Private Sub L_NR()
        'KABNR220 'starten
        Dim frmKABNR220 As KABNR220

        Try
            If iBSStr(dtKASPST.Rows(0)("ARCHIV")).Trim = "T" Then
                Exit Sub
            End If
        Catch ex As Exception
        End Try

        ' Kostenarten Nullsetzen
        L_KA_UP()

        frmKABNR220 = New KABNR220
        frmKABNR220.ShowInTaskbar = False
        Try
            Me.Enabled = False
            frmKABNR220.ShowDialog()
            frmKABNR220.Dispose()
        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Loads all KABKOA rows of PR_FIRMA and PROJEKT_NR, ordered by NUMMER, into
    ''' BAR_Global.dtKABKOA. It zeroes their cost and hour columns and writes them back through
    ''' daKABKOA. The status text is cleared only on success; the early exits for an empty result or
    ''' an error leave it set.
    ''' </summary>
    Public Sub L_KA_UP() 'Kostenarten Nullsetzen
        iBS_SetStatusText("Nullsetzen der Kostenarten aktiv...")
        Me.Refresh()

        Dim DBX_Kommando As OdbcCommand
        ' ex is declared at method level, so both Catch ex clauses assign to this variable instead
        ' of declaring their own.
        Dim ex As Exception

        DBX_Kommando = New OdbcCommand
        Try
            With DBX_Kommando
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .CommandType = CommandType.Text
            End With
            BAR_Global.daKABKOA.SelectCommand = DBX_Kommando
            BAR_Global.dtKABKOA = New DataTable
            BAR_Global.daKABKOA.Fill(BAR_Global.dtKABKOA)
            If BAR_Global.dtKABKOA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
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
        Catch ex
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not DBX_Kommando Is Nothing Then
                DBX_Kommando.Dispose()
            End If
        End Try

        'Nummern zurücksetzen
        For x = 0 To BAR_Global.dtKABKOA.Rows.Count - 1
            ' For rows of ART "S", mi_brut is set from ML × BFAK only while it is still 0, so the
            ' first such row wins. Rounding is to 2 places, away from zero. For example, ML 1 and
            ' BFAK 2.345 give 2.35, where banker's rounding would give 2.34.
            If iBSStr(BAR_Global.dtKABKOA.Rows(x)("ART")).Trim = "S" Then
                If mi_brut = 0 Then
                    mi_brut = Math.Round(iBSDec(BAR_Global.dtKABKOA.Rows(x)("ML")) * iBSDec(BAR_Global.dtKABKOA.Rows(x)("BFAK")), 2, MidpointRounding.AwayFromZero)
                End If
            End If
            ' Every row, whatever its ART, gets all KOS_* and hour fields set to 0. The changes
            ' stay in the DataTable until Update below.
            BAR_Global.dtKABKOA.Rows(x)("KOS_D") = 0
            BAR_Global.dtKABKOA.Rows(x)("KOS_I") = 0
            BAR_Global.dtKABKOA.Rows(x)("KOS_U") = 0
            BAR_Global.dtKABKOA.Rows(x)("KOS_F") = 0
            BAR_Global.dtKABKOA.Rows(x)("KOS_V") = 0
            BAR_Global.dtKABKOA.Rows(x)("KOS_NEP") = 0
            BAR_Global.dtKABKOA.Rows(x)("KOS_VA") = 0
            BAR_Global.dtKABKOA.Rows(x)("KOS_FA") = 0
            BAR_Global.dtKABKOA.Rows(x)("KOS_GS") = 0
            BAR_Global.dtKABKOA.Rows(x)("KOS_IST") = 0
            BAR_Global.dtKABKOA.Rows(x)("STUNDEN") = 0
            BAR_Global.dtKABKOA.Rows(x)("STUNDEN_F") = 0
            BAR_Global.dtKABKOA.Rows(x)("STD_VA") = 0
            BAR_Global.dtKABKOA.Rows(x)("STD_FA") = 0
            BAR_Global.dtKABKOA.Rows(x)("STD_GS") = 0
            BAR_Global.dtKABKOA.Rows(x)("STD_IST") = 0
        Next

        'Kostenarten aktualisieren
        Try
            ' Update writes the changed rows back. On failure the error is shown, the sub returns,
            ' and the status text stays set.
            BAR_Global.daKABKOA.Update(BAR_Global.dtKABKOA)
        Catch ex
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Loads the project's KABPOS rows with KZ_STUFE False and KZ_WIEVOR True, ordered by OZ, into
    ''' dtKABPOS. The row count is shown on B_KABSA113, e.g. "EFB Kennzeichnung [12]". DollarStatus
    ''' tells the caller the outcome: -1 after the empty-result warning, otherwise 0, including when
    ''' an exception is reported.
    ''' </summary>
    Private Sub L_HOLE_PO()
        DollarStatus = 0
        Dim DBX_Kommando As OdbcCommand
        DBX_Kommando = New OdbcCommand
        DBX_Kommando.Parameters.Clear()
        Try
            With DBX_Kommando
                .Connection = cnnPGMKAIBS
                ' ODBC binds ? placeholders by position, so the four parameters must be added in
                ' the order FIRMA, PROJEKT, KZ_STUFE, KZ_WIEVOR.
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? AND KZ_WIEVOR = ? ORDER BY OZ"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                DBZugriff.MacheCmdParameterBool(DBX_Kommando, "KZ_STUFE", False)
                DBZugriff.MacheCmdParameterBool(DBX_Kommando, "KZ_WIEVOR", True)
                .CommandType = CommandType.Text
            End With

            daKABPOS.SelectCommand = DBX_Kommando
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In dem Projekt sind keine EFB Positionen vorhanden!")
                PutItemID(ASKText, "T1", "Bitte erst die Positionen entsprechend kennzeichnen!")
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

                ' -1 is assigned after ASK returns, so the caller sees -1 whatever happens in the
                ' message dialog. Focus then moves to B_KABSA113.
                DollarStatus = -1

                B_KABSA113.Focus()
                Exit Sub
            End If

            B_KABSA113.Text = "EFB Kennzeichnung" & " [" & dtKABPOS.Rows.Count & "]"
        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not DBX_Kommando Is Nothing Then
                DBX_Kommando.Dispose()
            End If
        End Try
    End Sub
#End Region ' Eigene Prozeduren
End Class
