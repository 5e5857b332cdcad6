' Builds the data for a List & Label report of LV positions and supports the report's form
' controls. L_HOLE_DV first lists the KAL285*.LST templates into the DD_DV dropdown. L_DEF_TAB
' then uses the selected template name to create the LLDRUCK DataSet with a KOPF table and a
' POSITION table. L_DEF_KOP adds the single header row, and L_LLDESIGNER hands LLDRUCK to the
' designer, so that call order matters. L_LESE_PA resolves a position type's description from
' KABPOA. All failures are shown to the user through ASKText/ASK or GL.Fehlermeldung rather than
' thrown to the caller.
Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL.GLModule
Imports GL.UFModule
Imports GL.iBSVariable

Partial Public Class KAL285
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '
    Private Sub L_LESE_PA(ByVal _part As String, ByRef _posart As String)
        '
        _posart = ""
        ' Returns the KABPOA description through _posart only when exactly one position type
        ' matches and its DRUCKBEZ flag is not true. Every other outcome (no match, several
        ' matches, an exception, or DRUCKBEZ true) leaves _posart empty, because it is cleared
        ' before the query.
        Dim rcCMD As New Odbc.OdbcCommand
        Try
            rcCMD.Connection = cnnPGMKAIBS
            rcCMD.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
            rcCMD.Parameters.Add("FIRMA", Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            rcCMD.Parameters.Add("PROJEKT", Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' The same input is offered both as a number for NUMMER and as text for KURZ, so "12"
            ' can match either the position type numbered 12 or one whose short code is "12".
            rcCMD.Parameters.Add("NUMMER", Data.Odbc.OdbcType.Int).Value = iBSInt(_part)
            rcCMD.Parameters.Add("KURZ", Data.Odbc.OdbcType.Char).Value = _part
            rcCMD.CommandType = Data.CommandType.Text
            ' The adapter's select command and dtKABPOA are replaced on every call, so rows from
            ' an earlier lookup never survive into this one.
            daKABPOA.SelectCommand = rcCMD
            dtKABPOA = New DataTable()
            daKABPOA.Fill(dtKABPOA)
            '
            If dtKABPOA.Rows.Count = 0 Then
                ' No match is found: a single OK message shows both interpretations of the input,
                ' then the method exits with _posart still empty.
                ASKText = ""
                PutItemID(ASKText, "T0", "Positionsart nicht gefunden?")
                PutItemID(ASKText, "T1", "Nummer: " & iBSInt(_part))
                PutItemID(ASKText, "T2", "Kürzel: " & _part)
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                '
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
            '
            If dtKABPOA.Rows.Count > 1 Then
                ' The input is ambiguous, for example matching one row by NUMMER and another by
                ' KURZ. The count is shown in the message, such as "(2)", and no description is
                ' returned.
                ASKText = ""
                PutItemID(ASKText, "T0", "Mehr als eine zugehörige Positionsart gefunden (" & dtKABPOA.Rows.Count & ")!?")
                PutItemID(ASKText, "T1", "Nummer: " & iBSInt(_part))
                PutItemID(ASKText, "T2", "Kürzel: " & _part)
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                '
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
            ' When the position type is flagged with DRUCKBEZ, the method exits here and _posart
            ' stays empty, so the caller prints no description for it.
            If iBSBool(dtKABPOA.Rows(0)("DRUCKBEZ")) = True Then Exit Sub
            '
        Catch ex As Exception
            ' The error is reported without rethrowing. Exiting here also keeps the code below
            ' from reading Rows(0) of a table that may be empty or stale.
            Dim neu As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Runs on every exit path, including the early Exit Sub statements, so the ODBC
            ' command is always released.
            rcCMD.Dispose()
        End Try
        '
        _posart = iBSStr(dtKABPOA.Rows(0)("BEZEICHNUNG")).Trim

    End Sub
    '
    Private Sub L_LLDESIGNER(ue_WOHER As String, _vorlage As String)
        ' LL starts as Nothing so that the Finally block's null-conditional Dispose is harmless
        ' when construction or licensing fails.
        Dim LL As combit.Reporting.ListLabel = Nothing
        '
        Try
            ' The inner Try separates a construction or licensing failure, which is logged through
            ' Fehlermeldung, from designer errors, which are shown in a message. The outer Finally
            ' still runs after this Exit Sub.
            Try
                '
                LL = New combit.Reporting.ListLabel
                LL.LicensingInfo = GLDLLVar.LL_LicensingInfo
            Catch ex As Exception
                Dim neu As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
            '
            LL.CompressStorage = True
            ' LLDRUCK must already be built by L_DEF_TAB and filled by L_DEF_KOP. DataMember
            ' "KOPF" and the AsVariables master mode match the extended properties written in
            ' L_DEF_TAB.
            LL.DataSource = LLDRUCK
            LL.DataMember = "KOPF"
            LL.AutoMasterMode = combit.Reporting.LlAutoMasterMode.AsVariables
            LL.AutoDialogTitle = "Vorlagen-Name: KAL285..."
            LL.AutoProjectType = combit.Reporting.LlProject.List
            ' _vorlage is the template path. With AutoShowSelectFile False, the designer opens
            ' that file directly instead of first offering a file selection.
            LL.AutoProjectFile = _vorlage
            LL.AutoShowSelectFile = False
            LL.Design()
        Catch ex As Exception
            ' Any error while configuring or running the designer is reported with the exception
            ' text, followed by a single OK button.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Designer. [" & ex.Message & "]")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '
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
            LL?.Dispose()
        End Try
    End Sub
    '
    Private Sub L_DEF_TAB()
        '
        dtKOPF = New DataTable("KOPF")
        dtPOSITION = New DataTable("POSITION")
        Dim VOR As String()
        ' DD_DV.Value may carry a comment after "-->", and only the part before it is used. For
        ' example, "KAL285_LV-->Text" gives VOR(0) = "KAL285_LV", so the DataSet becomes
        ' "KAL285_LV.Druck".
        VOR = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        '
        Try
            '
            LLDRUCK = New DataSet(VOR(0) & ".Druck")
            ' These extended properties record the template name, project type, master mode and
            ' data member, the same settings L_LLDESIGNER applies to the ListLabel object.
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", VOR(0))
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")
            '
            With dtKOPF
                .Columns.Add("Verbindung", GetType(String))
                .Columns.Add("Bezeichnung", GetType(String))
                .Columns.Add("Benutzer_Kurz", GetType(String))
                .Columns.Add("Benutzer_Lang", GetType(String))
                .Columns.Add("Programm_Name", GetType(String))
                .Columns.Add("Druckvorlage", GetType(String))
                .Columns.Add("Druck_Datum", GetType(String))
                ' Firmennummer is the only Integer column. Every other header and position column
                ' is typed String, so amounts such as LV_MENGE, EP or GP are stored as text.
                .Columns.Add("Firmennummer", GetType(Integer))
                .Columns.Add("Verteiler_Drucker", GetType(String))
                .Columns.Add("Projektnummer", GetType(String))
                .Columns.Add("Projektnummer_Kurzbezeichnung_1", GetType(String))
                .Columns.Add("Kurzbezeichnung_1", GetType(String))
                .Columns.Add("Kurzbezeichnung_2", GetType(String))
                .Columns.Add("Kurzbezeichnung_3", GetType(String))
                .Columns.Add("Kürzel", GetType(String))
                .Columns.Add("Kalkulator", GetType(String))
                .Columns.Add("Bauleiter", GetType(String))
                .Columns.Add("Firma_Name1", GetType(String))
                .Columns.Add("Bauherr_Name1", GetType(String))
                .Columns.Add("Planung_Name1", GetType(String))
                .Columns.Add("Preisersetzung", GetType(String))
                .Columns.Add("Eigene_Preise", GetType(String))
            End With
            ' The KOPF table is added only after its columns are defined. L_DEF_KOP later finds it
            ' by the name "KOPF".
            LLDRUCK.Tables.Add(dtKOPF)
            '
            With dtPOSITION
                .Columns.Add("Verbindung", GetType(String))
                .Columns.Add("GRUPPE", GetType(String))
                .Columns.Add("GEWERK_GNR", GetType(String))
                .Columns.Add("GEWERK_BEZ", GetType(String))
                .Columns.Add("OZ", GetType(String))
                .Columns.Add("KURZTEXT", GetType(String))
                .Columns.Add("KURZTEXT_mit_Positionsart", GetType(String))
                .Columns.Add("LV_MENGE", GetType(String))
                .Columns.Add("Mengenherkunft", GetType(String))
                .Columns.Add("ME", GetType(String))
                .Columns.Add("EP", GetType(String))
                .Columns.Add("GP", GetType(String))
                .Columns.Add("PR", GetType(String))
                .Columns.Add("POSART", GetType(String))
                .Columns.Add("Bieter_Name1", GetType(String))
                .Columns.Add("Bieter_EP1", GetType(String))
                .Columns.Add("Bieter_EP2", GetType(String))
                .Columns.Add("Bieter_Nachlass", GetType(String))
                .Columns.Add("Bieter_GP", GetType(String))
                .Columns.Add("Bieter_GF", GetType(String))
                .Columns.Add("Bieter_Rang", GetType(String))
                .Columns.Add("Bieter_Prozent", GetType(String))
                .Columns.Add("Bieter_Kommentar", GetType(String))
            End With
            LLDRUCK.Tables.Add(dtPOSITION)
            '
        Catch ex As Exception
            Dim neu As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    '
    Private Sub L_DEF_KOP()
        '
        Try
            ' This first Try only probes whether dtKABPRO has a readable first row. Any exception,
            ' such as a missing table or no rows, makes L_HOLE_PR load the project instead; a
            ' blank NUMMER does not trigger the reload.
            If iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim = "" Then
                PROJEKT_AKT = PROJEKT_AKT
            End If
        Catch ex As Exception
            L_HOLE_PR()
        End Try
        '
        Try
            ' L_DEF_TAB must run first, because LLDRUCK.Tables("KOPF") is read here. Each call
            ' appends exactly one header row.
            With LLDRUCK.Tables("KOPF")
                '
                Dim r As DataRow = .NewRow
                r("Verbindung") = Verbindung
                r("Bezeichnung") = "Positionen"
                r("Benutzer_Kurz") = GLDLLVar.Benutzer
                r("Benutzer_Lang") = GLDLLVar.Benutzername
                r("Programm_Name") = "KAL285"
                r("Druckvorlage") = DD_DV.Value
                r("Verteiler_Drucker") = DD_DRU.Text
                ' Formatted with the "d" short-date pattern of the current culture and stored as
                ' text, matching the String column.
                r("Druck_Datum") = iBSDate(H_DATUM.Value).ToString("d")
                r("Firmennummer") = AppVar.FIRMA
                r("Projektnummer") = iBSStr(PROJEKT_NR).Trim
                r("Projektnummer_Kurzbezeichnung_1") = iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
                r("Kurzbezeichnung_1") = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
                r("Kurzbezeichnung_2") = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
                r("Kurzbezeichnung_3") = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim
                r("Kürzel") = iBSStr(dtKABPRO.Rows(0)("KUERZEL")).Trim
                r("Kalkulator") = iBSStr(dtKABPRO.Rows(0)("KALKULATOR")).Trim
                r("Bauleiter") = iBSStr(dtKABPRO.Rows(0)("BAUFUEHRER")).Trim
                r("Firma_Name1") = bi_name1
                r("Bauherr_Name1") = bh_name1
                '
                If CB_NIE.Checked = True Then
                    r("Preisersetzung") = "Niedrigster Preis"
                ElseIf CB_HOE.Checked = True Then
                    r("Preisersetzung") = "Höchster Preis"
                ElseIf CB_MIT.Checked = True Then
                    r("Preisersetzung") = "Mittlerer Preis"
                Else
                    r("Preisersetzung") = "Keine Preisersetzung"
                End If
                ' EP, material and wage each map to a fixed label, and CB_EP_OH yields an empty
                ' value. When none of the four boxes is checked, the text of DD_KA is used
                ' instead.
                If CB_EP_EP.Checked = True Then
                    r("Eigene_Preise") = "EP"
                ElseIf CB_EP_MA.Checked = True Then
                    r("Eigene_Preise") = "Material"
                ElseIf CB_EP_LO.Checked = True Then
                    r("Eigene_Preise") = "Lohn"
                ElseIf CB_EP_OH.Checked = True Then
                    r("Eigene_Preise") = ""
                Else
                    r("Eigene_Preise") = DD_KA.Text
                End If
                r("Planung_Name1") = pl_name1
                .Rows.Add(r)
            End With
        Catch ex As Exception
            Dim neu As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    '
    Private Sub L_HOLE_DV()
        '
        Dim ERG As String = ""
        ' Each row describes one template file: KEY_ is the name without extension, PFAD the full
        ' path, VERZ the directory, and KOMM the text shown in the dropdown.
        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("KEY_", GetType(String))
        dtAnzeige.Columns.Add("TEXT", GetType(String))
        dtAnzeige.Columns.Add("PFAD", GetType(String))
        dtAnzeige.Columns.Add("VERZ", GetType(String))
        dtAnzeige.Columns.Add("KOMM", GetType(String))
        '
        Dim Dateiname As String = ""
        ' ue_TEXT stays empty in this method, so the first branch below always applies and KOMM
        ' equals the bare file name. For example, "...\KAL285_LV.LST" gives KEY_ and KOMM both
        ' equal to "KAL285_LV".
        Dim ue_TEXT As String = ""
        Dim ITMTOT As Integer = 0
        Dim KOMM As New GL.LLKommentar
        ' If the template directory does not exist, no rows are added, and the method ends in the
        ' "no template yet" message below.
        If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) Then
            For Each foundFile As String In My.Computer.FileSystem.GetFiles _
             (DRUCKVORLAGEN, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "KAL285*.LST")
                Dateiname = foundFile
                drAnzeige = dtAnzeige.NewRow
                drAnzeige("KEY_") = iBSStr(Path.GetFileNameWithoutExtension(Dateiname)).Trim
                drAnzeige("TEXT") = "Drucken von LV Positionen"
                drAnzeige("PFAD") = iBSStr(Dateiname).Trim
                drAnzeige("VERZ") = Path.GetDirectoryName(Dateiname)
                If iBSStr(ue_TEXT).Trim = "" Then
                    '
                    drAnzeige("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(Dateiname)).Trim
                Else
                    '
                    drAnzeige("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(Dateiname)).Trim & "-->" & iBSStr(ue_TEXT).Trim
                End If
                dtAnzeige.Rows.Add(drAnzeige)
                ITMTOT += 1
                ' ERG keeps the KOMM value of the first file returned, which becomes the
                ' dropdown's initial selection.
                If ERG = "" Then
                    ERG = drAnzeige("KOMM")
                End If
                '
                MyBase.iBS_SetStatusText("Lesen der Druckvorlagen...(" & iBSStr(Dateiname).Trim & ")")
                Me.Refresh()
            Next
        End If
        ' With no templates found, only a warning with a single OK button is shown, and DD_DV is
        ' left without a data source.
        If ITMTOT = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Für das Programm existiert 'noch' keine Druckvorlage!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            '
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
        Else
            '
            DD_DV.Appearance.ForeColor = FARBE_ANZ_V
            DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
            DD_DV.Appearance.BackColor = FARBE_ANZ_H
            DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
            '
            DD_DV.DataSource = dtAnzeige
            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"
            DD_DV.Value = ERG
            ' Loads the comment for the preselected template using the full .LST path built from
            ' DRUCKVORLAGEN and VOR(0). Any exception is ignored, so a missing or unreadable
            ' comment never stops the dropdown from being filled.
            Try
                Dim VOR As String()
                VOR = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
                KOMM.LeseKommentar(DRUCKVORLAGEN & "\" & VOR(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
            Catch ex As Exception
            End Try

        End If
    End Sub
    '
    Private Sub DD_DV_ValueChanged(sender As Object, e As EventArgs) Handles DD_DV.ValueChanged
        ' While StartMerker is set, selection changes are ignored, so setting Value during
        ' initialisation does not trigger a comment reload.
        If StartMerker = True Then Exit Sub
        ' The comment box is cleared first, so a failed read leaves it empty instead of showing
        ' the previous template's comment.
        DRUVOR_KOM.Text = ""
        Dim KOMM As New GL.LLKommentar
        Try
            Dim VOR As String()
            VOR = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
            KOMM.LeseKommentar(DRUCKVORLAGEN & "\" & VOR(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
        Catch ex As Exception
        End Try
        ' Toggles the dropdown's open state after each change made outside startup.
        DD_DV.ToggleDropdown()
    End Sub
    '
    Private Sub DD_DRV_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) _
      Handles DD_DV.InitializeLayout
        ' Shapes the template dropdown into a single headerless list: only KOMM is visible, 500
        ' pixels wide and placed first, and every other bound column is hidden.
        Try
            '
            Dim _band As UltraGridBand = e.Layout.Bands(0)
            '
            '---------------------------------------------------------------------
            ' ab hier die Formatierung arbeiten
            With DD_DV.DisplayLayout.Override
                .HotTrackCellAppearance.ForeColor = Color.DarkBlue
                .HotTrackCellAppearance.BackColor = Color.LightBlue
            End With
            '
            _band.ColHeadersVisible = False
            '
            Dim col As UltraGridColumn
            For Each col In _band.Columns
                col.Header.Appearance.TextVAlign = VAlign.Middle
                col.Header.Appearance.BackColor = HeaderFarbe
                col.CellAppearance.TextVAlign = VAlign.Middle
                ' The comparison is made in lower case, so a KOMM column is matched whatever case
                ' its key uses.
                Select Case col.Key.ToLower
                    Case "komm"
                        col.Header.Caption = "Kommentar"
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.Width = 500
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H

                    Case Else
                        col.Hidden = True
                End Select
                '
            Next
            '
            Dim ITMP As Integer = -1
            ITMP += 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = ITMP

            '
            '
        Catch ex As Exception
            Dim neu As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    '
    Private Sub L_PB_ANZ(ART As String, V_MAX As Integer)
        ' "AUS" restores F5 and hides the progress bar. Any other ART swaps the bar into F5's
        ' place and resets it for a run of V_MAX steps.
        If ART = "AUS" Then
            UPB.Hide()
            F5.Show()
            Exit Sub
        End If
        UPB.Value = 0
        ' The width is copied from F5 before it is hidden, so the bar occupies the same horizontal
        ' space.
        UPB.Width = F5.Width
        F5.Hide()
        UPB.Show()
        UPB.Maximum = V_MAX
        ' When UPB_WiN is set, the bar keeps its themed look. Otherwise theming is made
        ' transparent, so the custom UPB_FARBE_V and UPB_FARBE_H fill colors take effect.
        If UPB_WiN Then
            UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
        Else
            UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
            UPB.FillAppearance.ForeColor = UPB_FARBE_V
            UPB.FillAppearance.BackColor = UPB_FARBE_H
        End If
        ' With a Step of 1, a run of V_MAX steps takes the bar from 0 to its Maximum.
        UPB.Step = 1
    End Sub


End Class
