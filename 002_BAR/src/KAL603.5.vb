' Loads the data behind the KAL603 print form and manages its print templates. L_HOLE_DV finds the
' KAL603*.LST templates in DRUCKVORLAGEN and binds them to the DD_DV dropdown, where
' DD_DRV_InitializeLayout shows only the KOMM column. L_LLDESIGNER opens the combit List & Label
' designer on one template, with LLDRUCK as its data. The loaders L_HOLE_PR, L_HOLE_SA, L_HOLE_BA
' and L_LESE_PA run ODBC queries on cnnPGMKAIBS, filling form-level DataTables and globals such as
' the G_OZ* widths, StammdatenArten and BAUAKTE_PROJEKT. User messages are built in ASKText with
' PutItemID and shown by ASK(); exceptions go to GL.Fehlermeldung.
Imports System.IO
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KAL603
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablen"

#End Region

    ''' <summary>
    ''' Opens the designer for the template file _vorlage, with the KOPF member of LLDRUCK as its
    ''' data. Every exception is caught here, so callers carry on afterwards.
    ''' </summary>
    Private Sub L_LLDESIGNER(ByVal ue_WOHER As String, _vorlage As String)

        Using LL As New combit.Reporting.ListLabel

            Try

                ' If the licence cannot be set, the error is passed to GL.Fehlermeldung with False
                ' as its third argument and the designer is not opened.
                Try
                    LL.LicensingInfo = GL.iBSVariable.GLDLLVar.LL_LicensingInfo   ' License Info
                Catch ex As Exception
                    Dim st1 As New StackTrace()
                    Dim myFehler As New GL.Fehlermeldung(st1, ex, False)
                    Exit Sub
                End Try
                LL.CompressStorage = True
                LL.DataSource = LLDRUCK
                LL.DataMember = "KOPF"
                ' AsFields exposes the master member KOPF as fields of the list project rather
                ' than as a table.
                LL.AutoMasterMode = combit.Reporting.LlAutoMasterMode.AsFields
                LL.AutoDialogTitle = "Vorlagen-Name: KAL603..."
                LL.AutoProjectType = combit.Reporting.LlProject.List
                LL.AutoProjectFile = _vorlage
                ' With the selection dialog off, Design() opens _vorlage directly.
                LL.AutoShowSelectFile = False
                LL.Design()

            Catch ex As Exception
                ' Every T0–T5 and B0–B5 key is written, even when empty, so ASK() finds the full
                ' message layout. Only T0 carries the exception text, and B0 gives the single OK
                ' button.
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
            End Try

        End Using

    End Sub

    ''' <summary>
    ''' Builds dtAnzeige with one row per template. Example: a file KAL603A.LST gives KEY_
    ''' "KAL603A", PFAD the full path, VERZ its folder and KOMM "KAL603A".
    ''' </summary>
    Private Sub L_HOLE_DV()

        ' Holds the KOMM of the first template found; it becomes the dropdown's starting value.
        Dim ersterMerker As String = ""

        'Draufsicht
        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("KEY_", GetType(String))
        dtAnzeige.Columns.Add("TEXT", GetType(String))
        dtAnzeige.Columns.Add("PFAD", GetType(String))
        dtAnzeige.Columns.Add("VERZ", GetType(String))
        dtAnzeige.Columns.Add("KOMM", GetType(String))
        Dim DATEI As String = ""
        Dim KOMMENTAR As String = ""
        Dim SPRACHE As String = ""
        Dim POS As Integer = 0
        Dim myKommentar As New GL.LLKommentar

        If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) Then
            ' Only the top folder is searched. File order is whatever GetFiles returns, and the
            ' first file becomes the default.
            For Each fi As String In My.Computer.FileSystem.GetFiles(DRUCKVORLAGEN, FileIO.SearchOption.SearchTopLevelOnly, "KAL603*.LST")
                DATEI = fi

                drAnzeige = dtAnzeige.NewRow
                drAnzeige("KEY_") = iBSStr(Path.GetFileNameWithoutExtension(DATEI)).Trim
                drAnzeige("TEXT") = "Drucken von LV Positionen"
                drAnzeige("PFAD") = iBSStr(DATEI).Trim
                drAnzeige("VERZ") = Path.GetDirectoryName(DATEI)

                ' SPRACHE is never assigned in this method, so KOMM always equals KEY_. The
                ' "-->language" form is never reached here.
                If iBSStr(SPRACHE).Trim = "" Then
                    drAnzeige("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(DATEI)).Trim
                Else
                    drAnzeige("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(DATEI)).Trim & "-->" &
                                        iBSStr(SPRACHE).Trim
                End If

                dtAnzeige.Rows.Add(drAnzeige)
                POS = POS + 1
                ' KOMM equals KEY_ here, so this value also matches a ValueMember entry when it is
                ' assigned to DD_DV.Value.
                If ersterMerker = "" Then ersterMerker = drAnzeige("KOMM")
            Next
        End If

        ' POS stays 0 if the folder is missing or holds no matching file. The form is then closed
        ' and the dropdown is never bound.
        If POS = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Für das Programm existiert keine Druckvorlage!")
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
            DollarStatus = 0 'ASK TEXT
            ASK()
            Me.Close()
            Return
        End If

        DD_DV.Appearance.ForeColor = FARBE_ANZ_V
        DD_DV.Appearance.BackColor = FARBE_ANZ_H
        Me.DD_DV.DataSource = Me.dtAnzeige
        Me.DD_DV.ValueMember = "KEY_"
        Me.DD_DV.DisplayMember = "KOMM"
        ' Setting Value fires DD_DV_ValueChanged, which toggles the dropdown unless StartMerker is
        ' True.
        DD_DV.Value = ersterMerker
        ' A missing KAL603.PDF only produces a warning. The form stays open with the dropdown
        ' already bound.
        If File.Exists(DRUCKVORLAGEN & "\KAL603.PDF") = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Formular 'KAL603.PDF' fehlt in den Druckvorlagen.")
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
            DollarStatus = 0 'ASK TEXT
            ASK()
        End If

    End Sub

    ''' <summary>
    ''' Outside the StartMerker phase, every value change toggles the dropdown's open state.
    ''' </summary>
    Private Sub DD_DV_ValueChanged(sender As Object, e As EventArgs) Handles DD_DV.ValueChanged
        If StartMerker = True Then Return
        DD_DV.ToggleDropdown()
    End Sub

    ''' <summary>
    ''' Leaves KOMM as the only visible column, 500 wide, with the display colours. Every other
    ''' column (KEY_, TEXT, PFAD, VERZ) is hidden.
    ''' </summary>
    Private Sub DD_DRV_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout

        Try

            Dim OBAND As UltraGridBand
            OBAND = e.Layout.Bands(0)

            Me.DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ' Column headers are hidden, so the header colours set below take effect only if
            ' headers are turned back on.
            OBAND.ColHeadersVisible = False

            Dim G1SCOL As UltraGridColumn
            For Each G1SCOL In OBAND.Columns
                G1SCOL.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                G1SCOL.Header.Appearance.BackColor = HeaderFarbe
                G1SCOL.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                Select Case G1SCOL.Key.ToLower
                    Case "komm"
                        G1SCOL.Header.Caption = "Kommentar"
                        G1SCOL.Width = 500
                        G1SCOL.CellAppearance.TextHAlign = HAlign.Left
                        G1SCOL.CellAppearance.ForeColor = FARBE_ANZ_V
                        G1SCOL.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        G1SCOL.Hidden = True
                End Select
            Next

            ' VISPO goes from -1 to 0, so KOMM is placed first.
            Dim VISPO As Integer = -1
            VISPO = VISPO + 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = VISPO

        Catch ex As Exception
            Dim st1 As New StackTrace()
            Dim myFehler As New GL.Fehlermeldung(st1, ex)
        End Try
    End Sub

    ''' <summary>
    ''' ART "AUS" hides the bar; any other value resets it to 0, matches DD_DRU's width, and shows
    ''' it with Maximum V_MAX. Example: L_PB_ANZ("AN", 40) prepares a bar of 40 steps.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, Optional ByVal V_MAX As Integer = 0)

        If ART = "AUS" Then
            UPB.Hide()
        Else
            UPB.Value = 0
            UPB.Width = DD_DRU.Width
            UPB.Show()
            UPB.Maximum = V_MAX

            ' With UPB_WiN True the themed default fill is kept. Otherwise theming is made
            ' transparent, so the UPB_FARBE_V and UPB_FARBE_H colours show.
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            ' Each step advances the bar by one unit towards V_MAX.
            UPB.Step = 1
        End If

    End Sub

#Region "Holen"

    ''' <summary>
    ''' Reads the KABPOA rows of the current firm and project whose NUMMER equals the integer value
    ''' of _part, or whose KURZ equals _part itself. Example: "12" matches NUMMER 12 or KURZ "12".
    ''' </summary>
    Private Sub L_LESE_PA(_part As String)

        Using cmdPA As New Odbc.OdbcCommand
            Try

                cmdPA.Connection = cnnPGMKAIBS

                ' ODBC binds the ? markers by position, so the Add calls below must keep this
                ' order.
                cmdPA.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
                cmdPA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdPA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdPA.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(_part)
                cmdPA.Parameters.Add("KURZ", Odbc.OdbcType.Char).Value = _part
                cmdPA.CommandType = CommandType.Text
                daKABPOA.SelectCommand = cmdPA

                ' A new table each call, so earlier results are replaced, not merged.
                dtKABPOA = New DataTable
                daKABPOA.Fill(dtKABPOA)
                If dtKABPOA.Rows.Count = 0 Then Exit Sub

            Catch ex As Exception
                Dim st1 As New StackTrace()
                Dim myFehler As New GL.Fehlermeldung(st1, ex)
            End Try
        End Using

    End Sub

    ''' <summary>
    ''' Collects into StammdatenArten the RART code of each KASSDA row of table "G" for SD_FIRMA.
    ''' When there are no rows, it shows a message and closes the form.
    ''' </summary>
    Private Sub L_HOLE_SA()

        StammdatenArten = ""

        Using cmdSD As New Odbc.OdbcCommand
            Try

                cmdSD.Parameters.Clear()
                cmdSD.Connection = cnnPGMKAIBS

                cmdSD.CommandText = "SELECT * FROM " & "KASSDA WHERE FIRMA = ? AND TABELLE = ? ORDER BY NUMMER"
                cmdSD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = SD_FIRMA
                cmdSD.Parameters.Add("TABELLE", Odbc.OdbcType.Char).Value = "G"       'Leistungsgeraete
                cmdSD.CommandType = CommandType.Text

                daKASSDA.SelectCommand = cmdSD

                dtKASSDA = New DataTable
                daKASSDA.Fill(dtKASSDA)

                If dtKASSDA.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Stammdatenart für Leistungsgeräte vorhanden!")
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
                    DollarStatus = 0 'ASK TEXT
                    ASK()
                    Me.Close()
                    Exit Sub
                End If

                ' Only rows with RART "L" are appended, so the result is "L" repeated once per
                ' matching row. Example: RART L, X, L gives "LL".
                For i1 As Integer = 0 To dtKASSDA.Rows.Count - 1
                    If dtKASSDA.Rows(i1)("RART") = "L" Then StammdatenArten = StammdatenArten & dtKASSDA.Rows(i1)("RART")
                Next

            Catch ex As Exception
                Dim st1 As New StackTrace()
                Dim myFehler As New GL.Fehlermeldung(st1, ex)
                Exit Sub
            End Try
        End Using

    End Sub

    ''' <summary>
    ''' When BAUAKTE is empty, it exits before the reset, so BAUAKTE_PROJEKT keeps its earlier
    ''' value. Otherwise BAUAKTE_PROJEKT starts empty and is set only when the project has a usable
    ''' BAUAKTE entry.
    ''' </summary>
    Private Sub L_HOLE_BA()

        If BAUAKTE = "" Then Exit Sub
        BAUAKTE_PROJEKT = ""
        Dim BA_PROZESS As String = ""

        Using cmdPR As New Odbc.OdbcCommand
            cmdPR.Parameters.Clear()
            Try

                cmdPR.Connection = cnnPGMKAIBS
                cmdPR.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                cmdPR.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdPR.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdPR.CommandType = CommandType.Text

                daKABPRZ.SelectCommand = cmdPR
                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)
                If dtKABPRZ.Rows.Count = 0 Then Exit Sub

                ' DATEN is a key/value string read with GetItemID, and only the first KABPRZ row
                ' is used.
                BA_PROZESS = iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "BAUAKTE"))
                ' Entries shorter than 4 characters, including an empty one, leave BAUAKTE_PROJEKT
                ' empty.
                If BA_PROZESS.Length < 4 Then Exit Sub

                ' Example: BAUAKTE "D:\BA" and BA_PROZESS "P1234" give "D:\BA\P1234", or
                ' "D:\BA\P1234\Plan" when BAUAKTE_PR is "Plan".
                If iBSStr(BAUAKTE_PR).Trim = "" Then
                    BAUAKTE_PROJEKT = BAUAKTE & "\" & BA_PROZESS
                Else
                    BAUAKTE_PROJEKT = BAUAKTE & "\" & BA_PROZESS & "\" & BAUAKTE_PR
                End If

            Catch ex As Exception
                Dim st1 As New StackTrace()
                Dim myFehler As New GL.Fehlermeldung(st1, ex)
                Exit Sub
            End Try
        End Using


    End Sub

    ''' <summary>
    ''' Loads the project header of PROJEKT_NR, stores its OZ width settings in the G_OZ* globals
    ''' and puts the project number and first short name in the title. If the project is not found
    ''' or the query fails, it calls L_ENDE.
    ''' </summary>
    Private Sub L_HOLE_PR()

        Using cmdPR As New Odbc.OdbcCommand
            Try
                cmdPR.Connection = cnnPGMKAIBS
                cmdPR.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                cmdPR.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdPR.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdPR.CommandType = CommandType.Text

                daKABPRO.SelectCommand = cmdPR
                daKABPRO.Fill(dtKABPRO)

                If dtKABPRO.Rows.Count = 0 Then
                    ASKText = ""
                    ' The project number in this message comes from the first dtKAUSER row, not
                    ' from PROJEKT_NR.
                    PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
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
                    DollarStatus = 0 'ASK TEXT
                    ASK()
                    L_ENDE()
                    Exit Sub
                End If
                ' The digit counts of the five levels, the position and the index come from the
                ' first KABPRO row.
                G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
                G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
                G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
                G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
                G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
                G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
                G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

                Dim TITEL_NUMMER As String = iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim
                Dim TITEL_KUBEZ1 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
                Dim TITEL_KUBEZ2 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
                Dim TITEL_KUBEZ3 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim
                ' Example: Me_Text "Druck", NUMMER "4711" and KUBEZ1 "Neubau" give "Druck [4711 /
                ' Neubau]".
                Me.Text = Me_Text & " [" & TITEL_NUMMER & " / " & TITEL_KUBEZ1 & "]"

            Catch ex As Exception
                Dim st1 As New StackTrace()
                Dim myFehler As New GL.Fehlermeldung(st1, ex)
                L_ENDE()
            End Try
        End Using

    End Sub

#End Region

End Class
