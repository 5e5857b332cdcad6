' Fills the POSITION table of the LLDRUCK data set with print rows, each tagged by a GRUPPE code
' and the current Verbindung value: 150 opens a stage and reads its texts from KABPOS through
' L_OZEIN, 250 closes it and records it in dtSTUSU, 999 is a blank line, 410/420 are subtotals and
' 440/450 the tax and gross total lines. L_GR150 and L_GR250 share the gp1..gp5 fields,
' poanz_merker and the start_s5/start_t5 anchor, so a 150 row must come before its 250 row.
' L_GRGES later turns each dtSTUSU entry into a subtotal row, and L_LLDESIGNER opens the List &
' Label designer over LLDRUCK with KOPF as master table. The other methods list KAL280*.LST
' templates in the DD_DV dropdown with their comments, write the dtPROTO log to a text file for
' Notepad, and swap the F5 control for the UPB progress bar.
Imports System.Data.Odbc
Imports combit.Reporting
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL

Partial Public Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '_____________________________________________-


    '_____________________________________________-
    '

    '____________________________________

    '___________________________________________________________

    '_____________________________________________________________
    Private Sub L_GR150()
        '150 = Position
        If CB_ST.Checked = False Then Exit Sub
        ' Together with the CB_ST check above, stage rows are written only when CB_ST is ticked
        ' and SB_NRVON is not above zero.
        If SB_NRVON.Value > 0 Then Exit Sub

        ' With tsm_HSTU every stage header gets a blank line before it, and poanz_merker is set to
        ' 1 so the tsm_JSTU branch below does not add a second one.
        If tsm_HSTU.Checked = True Then
            L_GR999()

            gp5 = 0 : gp4 = 0 : gp3 = 0 : gp2 = 0 : gp1 = 0 : poanz_merker = 1
        End If

        ' L_GR250 resets poanz_merker to 0; while it is still 0 here, tsm_JSTU adds a blank line
        ' before this stage.
        If poanz_merker = 0 Then
            If tsm_JSTU.Checked = True Then

                L_GR999()
            End If
        End If

        ' The gp1..gp5 totals restart at every stage header, whichever branch ran above.
        gp5 = 0 : gp4 = 0 : gp3 = 0 : gp2 = 0 : gp1 = 0

        '________________________________________________________

        Dim drPOS As DataRow


        'Vorgang
        '       Positionsnummer einlesen, optional die GP
        '       Kurztext aus Leistungsverzeichnis einlesen
        '       Langtext aus Leistungsverzeichnis einlesen

        drPOS = LLDRUCK.Tables("POSITION").NewRow
        drPOS("Verbindung") = Verbindung

        Dim Kurztext As String = ""
        Dim Langtext As String = ""

        ' G_DROZ and G_ST5 go through KAS113_RSHIFT before G_DROZ is used as the OZ key of the
        ' KABPOS lookup.
        Call KAS113.KAS113_RSHIFT(G_DROZ, "", G_ST5, "", "", "", "", "", "")

        ' G_DROZ is passed both as the lookup key and as the ByRef output _doz. If no KABPOS row
        ' matches, Kurztext becomes ????, Langtext stays empty and G_DROZ is left as it was.
        Call L_OZEIN(G_DROZ, Kurztext, Langtext, G_DROZ, nachlass)

        drPOS("GRUPPE") = "150"
        drPOS("OZ") = G_DROZ
        drPOS("KURZTEXT") = Kurztext
        drPOS("LANGTEXT") = Langtext
        ' The check boxes only blank the texts after they were read, so the lookup and its effect
        ' on the G_OZ and G_ST fields happen either way.
        If CB_LT.Checked = False Then drPOS("LANGTEXT") = ""
        If CB_KT.Checked = False Then drPOS("KURZTEXT") = ""
        ' start_s5 and start_t5 keep this stage's number and short text so the closing L_GR250 can
        ' repeat them.
        start_s5 = G_ST5        'als Anker
        start_t5 = Kurztext
        LLDRUCK.Tables("POSITION").Rows.Add(drPOS)

    End Sub
    Private Sub L_GR250()

        If CB_ST.Checked = False Then Exit Sub
        If SB_NRVON.Value > 0 Then Exit Sub

        ' Without an anchor from L_GR150 in start_s5 there is no stage to close, so nothing is
        ' written.
        If start_s5 = "" Then Exit Sub
        '___________________________________________________________

        Dim drPOS As DataRow

        '----------------------------------------
        drPOS = LLDRUCK.Tables("POSITION").NewRow
        drPOS("Verbindung") = Verbindung

        ' The closing row repeats the stage number and text from the anchor; GP is left empty here
        ' whatever gp5 holds.
        drPOS("GRUPPE") = "250"
        drPOS("OZ") = start_s5
        drPOS("KURZTEXT") = start_t5
        drPOS("GP") = ""
        If gp5 = 0 Then drPOS("GP") = ""
        LLDRUCK.Tables("POSITION").Rows.Add(drPOS)

        Dim drSTUSU As DataRow

        ' Each closed stage also goes into dtSTUSU, always with ST 5, and L_GRGES prints these
        ' entries later as subtotal lines.
        drSTUSU = dtSTUSU.NewRow
        drSTUSU("OZ") = start_s5
        drSTUSU("KT") = start_t5
        drSTUSU("GP") = ""

        drSTUSU("ST") = "5"

        dtSTUSU.Rows.Add(drSTUSU)
        ' Resetting poanz_merker lets the next L_GR150 add a tsm_JSTU blank line.
        poanz_merker = 0    ' Es bedeutet: keine Positionen vorhanden
        gp1 = 0 : gp2 = 0 : gp3 = 0 : gp4 = 0 : gp5 = 0
        Exit Sub

    End Sub
    ''' <summary>
    ''' Only Verbindung and GRUPPE are set, so the other columns of this blank row keep their
    ''' defaults.
    ''' </summary>
    Private Sub L_GR999()   '999 = Leerzeile

        '___________________________________________________________

        Dim drPOS As DataRow = LLDRUCK.Tables("POSITION").NewRow
        drPOS("Verbindung") = Verbindung
        drPOS("GRUPPE") = "999"
        LLDRUCK.Tables("POSITION").Rows.Add(drPOS)

    End Sub
    ''' <summary>
    ''' Writes a blank line and then one subtotal row per dtSTUSU entry; with tsm_KEISEI ticked,
    ''' nothing is written.
    ''' </summary>
    Private Sub L_GRGES()
        '410 = Zwischensumme 1
        '420 = Zwischensumme 2

        If tsm_KEISEI.Checked = True Then Exit Sub
        Call L_GR999()

        ' level is the highest stage whose G_OZST value is positive, checked from 5 down: G_OZST5
        ' = 0 and G_OZST4 = 3 give level 4. If all five are zero or less, only the blank line
        ' appears.
        Dim level As Integer = 0
        If G_OZST5 > 0 Then
            level = 5
        ElseIf G_OZST4 > 0 Then
            level = 4
        ElseIf G_OZST3 > 0 Then
            level = 3
        ElseIf G_OZST2 > 0 Then
            level = 2
        ElseIf G_OZST1 > 0 Then
            level = 1
        End If


        If level > 0 Then
            For Each DR As DataRow In dtSTUSU.Rows
                Dim drPOS As DataRow = LLDRUCK.Tables("POSITION").NewRow

                drPOS("Verbindung") = Verbindung

                ' An entry becomes group 410 when its ST equals level, otherwise 420. Because
                ' L_GR250 always stores ST 5, its entries are 410 only when level is 5.
                If iBSInt(DR.Item("ST")) = level Then
                    drPOS("GRUPPE") = "410"
                Else
                    drPOS("GRUPPE") = "420"
                End If
                drPOS("OZ") = DR.Item("OZ")
                drPOS("KURZTEXT") = DR.Item("KT")
                drPOS("GP") = DR.Item("GP")
                ' Without CB_AUFTRAG the amount is replaced by a line of underscores.
                If CB_AUFTRAG.Checked = False Then
                    drPOS("GP") = "____________________"
                End If
                LLDRUCK.Tables("POSITION").Rows.Add(drPOS)


            Next
        End If

    End Sub


    ''' <summary>
    ''' Appends the VAT row and the gross total row, both with an empty OZ and an underscore
    ''' placeholder in GP instead of an amount.
    ''' </summary>
    Private Sub L_GRNAL()
        '440 = Mehrwertsteuer
        '450 = Angebotssumme

        Dim drPOS As DataRow = LLDRUCK.Tables("POSITION").NewRow
        drPOS("Verbindung") = Verbindung
        drPOS("GRUPPE") = "440"
        drPOS("OZ") = ""
        drPOS("KURZTEXT") = "Mehrwertsteuer"
        drPOS("GP") = "____________________"
        LLDRUCK.Tables("POSITION").Rows.Add(drPOS)

        drPOS = LLDRUCK.Tables("POSITION").NewRow
        drPOS("Verbindung") = Verbindung
        drPOS("GRUPPE") = "450"
        drPOS("OZ") = ""
        drPOS("KURZTEXT") = "Angebotssumme Brutto"
        drPOS("GP") = "____________________"
        LLDRUCK.Tables("POSITION").Rows.Add(drPOS)

    End Sub

    ''' <summary>
    ''' Reads the KABPOS stage row (KZ_STUFE true) for _oz and returns its short text, its long text
    ''' as RTF and its PROZENT value in nachlass. It also passes the stored OZ, the G_OZST, G_ST,
    ''' G_POS and G_IND fields and _doz to KAS113_LSHIFT.
    ''' </summary>
    Private Sub L_OZEIN(ByRef _oz As String, ByRef _kt As String, ByRef _lt As String, _
                        ByRef _doz As String, ByRef nachlass As String)


        Dim myOdbcCommand As New OdbcCommand


        Try

            '----------------------------
            'Positionstext
            myOdbcCommand.Parameters.Clear()
            myOdbcCommand.Connection = cnnPGMKAIBS

            myOdbcCommand.CommandText = _
    "SELECT * FROM KABPOS" & _
    " WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KZ_STUFE = ?"

            ' ODBC parameters are positional, so they must be added in the order of the ? markers:
            ' FIRMA, PROJEKT, OZ, then KZ_STUFE.
            myOdbcCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            myOdbcCommand.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            myOdbcCommand.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            Call GL.DBZugriff.MacheCmdParameterBool(myOdbcCommand, "KZ_STUFE", True)
            myOdbcCommand.CommandType = CommandType.Text

            daKABPOS.SelectCommand = myOdbcCommand
            ' dtKABPOS is replaced on every call and holds only the rows of the last lookup.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' On no match, _lt and nachlass keep what the caller passed in and KAS113_LSHIFT is
            ' not called.
            If dtKABPOS.Rows.Count = 0 Then
                _kt = "????"
                Exit Sub
            End If

            _kt = iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim

            ' PROZENT is read as a decimal and stored into the String nachlass by implicit
            ' conversion.
            nachlass = iBSDec(dtKABPOS.Rows(0).Item("PROZENT"))

            Call KAS113.KAS113_LSHIFT(dtKABPOS.Rows(0).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
            G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _doz)

            ' With RTF_AKTIV the stored RTF_LANG is used, and plain LANG is converted only when
            ' RTF_LANG is empty. Any conversion goes through the RTB control: setting Text and
            ' then reading Rtf gives the plain text as RTF.
            If RTF_AKTIV = True Then
                _lt = iBSStr(dtKABPOS.Rows(0).Item("RTF_LANG")).Trim
                If _lt = Nothing Then
                    RTB.Text = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
                    _lt = RTB.Rtf
                End If

            Else
                RTB.Text = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
                _lt = RTB.Rtf
            End If


        Catch ex As Exception

        Finally
            ' The command is disposed on every path; any exception is swallowed, so the ByRef
            ' outputs keep whatever was set before it.
            myOdbcCommand.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Opens the designer on the template _vorlage with LLDRUCK as data source and KOPF as master
    ''' table, whose fields appear as plain fields through AsFields; AutoShowSelectFile False opens
    ''' the file without a chooser.
    ''' </summary>
    Private Sub L_LLDESIGNER(ue_WOHER As String, _vorlage As String)

        Dim ll As ListLabel = Nothing

        Try

            Try
                ' If creating the object or setting the license fails, an error message is shown
                ' and the method ends, and the outer Finally still disposes ll if it was created.
                ll = New ListLabel

                ll.LicensingInfo = GL.iBSVariable.GLDLLVar.LL_LicensingInfo
            Catch ex As Exception
                Dim fm As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try


            ll.CompressStorage = True
            ll.DataSource = LLDRUCK
            ll.DataMember = "KOPF"

            ll.AutoMasterMode = LlAutoMasterMode.AsFields

            ll.AutoDialogTitle = "Vorlagen-Name: KAL280..."
            ll.AutoProjectType = LlProject.List
            ll.AutoProjectFile = _vorlage
            ll.AutoShowSelectFile = False
            '-----------------------

            ll.Design()

        Catch ex As Exception
            ' ASK reads its content from ASKText, with T0..T5 as message lines, B0..B5 as button
            ' captions and BI as a one-letter code. DollarStatus is cleared first so that any
            ' value read afterwards comes from this dialog.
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
            If ll IsNot Nothing Then ll.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' After the OK / Nicht anzeigen prompt, a DollarStatus above 1 ends the method before any file
    ''' is written.
    ''' </summary>
    Private Sub L_ANZFE()
        'L_ANZFE Zeigt Protokolleinträge in einem Notepad-Fenster


        ASKText = ""

        PutItemID(ASKText, "T0", "Es sind '" & anzfe & "' Hinweise und Warnungen aufgelistet worden!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")

        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nicht anzeigen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()

        If DollarStatus > 1 Then Exit Sub

        ' Each user gets one file in TMPDIR, and CreateText overwrites that user's previous log.
        Dim dataname As String = TMPDIR & "\KAL280_" & AppVar.BENUTZER & ".txt"


        Dim writedata As IO.StreamWriter = IO.File.CreateText(dataname)

        writedata.Write("Protokoll Ausschreibung: " & DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf)
        ' The project name comes from the first row of dtKABPRO, so that table must hold at least
        ' one row.
        writedata.Write("Projekt: " & iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & vbCrLf & vbCrLf)


        For Each DR As DataRow In dtPROTO.Rows

            writedata.Write(DR.Item("TEXT") & vbCrLf)

        Next

        ' The writer is closed before Notepad starts, so the complete text is on disk when Notepad
        ' opens it.
        writedata.Close()


        Process.Start("notepad.exe", dataname)

    End Sub

    ''' <summary>
    ''' Lists each KAL280*.LST file found directly in BAR_Global.DRUCKVORLAGEN as a row of
    ''' dtAnzeige, binds that table to DD_DV, and loads the comment of the selected template into
    ''' DRUVOR_KOM.
    ''' </summary>
    Private Sub L_HOLE_DV()
        'Alle Druckvorlagen einlesen

        Dim htext As String = ""
        '**********************************
        'Druckvorlagen anzeigen des Art als Liste
        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("KEY_", GetType(System.String))

        dtAnzeige.Columns.Add("TEXT", GetType(System.String))
        dtAnzeige.Columns.Add("PFAD", GetType(System.String))
        dtAnzeige.Columns.Add("VERZ", GetType(System.String))
        dtAnzeige.Columns.Add("KOMM", GetType(System.String))


        '*****************************************

        Dim PFAD As String = ""
        Dim KOMMENTAR As String = ""

        Dim DRUCKVORLAGEN As String = ""

        Dim anzv As Integer = 0

        Dim LLKOMMENTAR As New LLKommentar


        If My.Computer.FileSystem.DirectoryExists(BAR_Global.DRUCKVORLAGEN) Then


            ' Only files at the top level of the folder match; subfolders are not searched.
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(BAR_Global.DRUCKVORLAGEN, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "KAL280*.LST")
                PFAD = foundFile

                drAnzeige = dtAnzeige.NewRow
                drAnzeige.Item("KEY_") = iBSStr(IO.Path.GetFileNameWithoutExtension(PFAD)).Trim
                drAnzeige.Item("TEXT") = "Drucken von LV Positionen"
                drAnzeige.Item("PFAD") = iBSStr(PFAD).Trim
                drAnzeige.Item("VERZ") = IO.Path.GetDirectoryName(PFAD)

                ' KOMM is the bare template name, or name-->comment when KOMMENTAR holds text; the
                ' handlers split on --> to recover the name.
                If iBSStr(KOMMENTAR).Trim = "" Then
                    drAnzeige.Item("KOMM") = iBSStr(IO.Path.GetFileNameWithoutExtension(PFAD)).Trim
                Else
                    drAnzeige.Item("KOMM") = iBSStr(IO.Path.GetFileNameWithoutExtension(PFAD)).Trim & "-->" & iBSStr(KOMMENTAR).Trim
                End If


                dtAnzeige.Rows.Add(drAnzeige)
                anzv = anzv + 1

                ' htext keeps the first template's KOMM, used below as the default selection.
                If htext = "" Then
                    htext = drAnzeige.Item("KOMM")
                End If


                iBS_SetStatusText("Lesen der Druckvorlagen...(" & iBSStr(PFAD).Trim & ")")
                Me.Refresh()
            Next

        End If
        '------------------------------------------------------
        If anzv = 0 Then
            '************************************************************
            ASKText = ""

            ' Reached when the folder is missing or holds no matching template.
            PutItemID(ASKText, "T0", "Für das Programm existiert '" & "noch" & "' keine Druckvorlage!")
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
            '************************************************************
        Else

            DD_DV.Appearance.ForeColor = FARBE_ANZ_V
            DD_DV.Appearance.BackColor = FARBE_ANZ_H
            DD_DV.DataSource = dtAnzeige

            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"

            ' An existing selection is kept; only an empty value gets the default.
            If DD_DV.Value = "" Then
                DD_DV.Value = htext
            End If

            Try
                ' aVon_im(0) is the template name, the text before "-->".
                Dim aVon_im As String() = CStr(DD_DV.Value).Split(New String() {"-->"}, StringSplitOptions.None)
                ' Any error here, for example a missing file, is swallowed and leaves DRUVOR_KOM
                ' as it was.
                Call LLKOMMENTAR.LeseKommentar(BAR_Global.DRUCKVORLAGEN & "\" & aVon_im(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
            Catch ex As Exception

            End Try

        End If


    End Sub


    Private Sub DD_DV_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_DV.ValueChanged

        ' While StartMerker is set, value changes do not reload the comment or toggle the
        ' dropdown.
        If StartMerker = True Then Exit Sub

        DRUVOR_KOM.Text = ""
        Dim LLKOMMENTAR As New LLKommentar
        Try
            Dim aVon_im As String() = CStr(DD_DV.Value).Split(New String() {"-->"}, StringSplitOptions.None)

            Call LLKOMMENTAR.LeseKommentar(BAR_Global.DRUCKVORLAGEN & "\" & aVon_im(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")

        Catch ex As Exception

        End Try

        ' ToggleDropdown flips the open state of the list after each value change.
        DD_DV.ToggleDropdown()

    End Sub

    ''' <summary>
    ''' Styles the template dropdown with hot-track colours and no column headers, and shows only
    ''' the KOMM column, 500 wide.
    ''' </summary>
    Private Sub DRUVOR_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = False


            Dim col As UltraGridColumn
            For Each col In band.Columns
                col.Header.Appearance.TextVAlign = VAlign.Middle
                col.Header.Appearance.BackColor = HeaderFarbe

                col.CellAppearance.TextVAlign = VAlign.Middle
                Select Case col.Key.ToLower
                    Case "komm"
                        col.Header.Caption = "Kommentar"
                        col.Width = 500
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H

                    Case Else
                        col.Hidden = True
                End Select
            Next

            ' index starts at -1 and is incremented once, so KOMM gets visible position 0.
            Dim index As Integer = -1

            index += 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = index

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' With ART = AUS the bar is hidden and F5 shown again. Any other ART resets the bar to 0,
    ''' gives it F5's width and shows it in place of F5 with Maximum V_MAX and a step of 1.
    ''' </summary>
    Private Sub L_PB_ANZ(ART As String, V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            F5.Show()
            Exit Sub
        End If

        UPB.Value = 0
        UPB.Width = F5.Width
        F5.Hide()

        UPB.Show()
        UPB.Maximum = V_MAX

        ' With UPB_WiN the themed default fill is kept; otherwise the fill uses UPB_FARBE_V and
        ' UPB_FARBE_H with the alpha level.
        If UPB_WiN = True Then
            UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
        Else

            UPB.FillAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel
            UPB.FillAppearance.ForeColor = UPB_FARBE_V
            UPB.FillAppearance.BackColor = UPB_FARBE_H

        End If

        UPB.Step = 1
    End Sub

End Class
