' Prepares printing of KAL604 reports with combit List & Label and loads project data over ODBC
' for the form. L_HOLE_DV scans the template folder for KAL604*.LST files, fills dtAnzeige and
' binds it to the DD_DV dropdown, whose layout handler leaves only the KOMM column visible;
' L_LLDESIGNER then opens the designer on a chosen template with LLDRUCK as its data. L_HOLE_PR,
' L_HOLE_BA, L_HOLE_SA and L_LESE_PA each run a parameterised query through cnnPGMKAIBS into a
' form-level DataTable and derive form state from it, such as the title, the G_OZ* values,
' BAUAKTE_PROJEKT and StammdatenArten. Errors are passed to Fehlermeldung or shown in an ASK
' dialog described by ASKText, and some of them close or end the form.
Imports iBSWindowsControls2
Imports GL

Imports System.IO
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports combit.Reporting
Imports Infragistics.Win.UltraWinProgressBar

Imports System.Collections.Generic
Imports System.Data.Odbc

Partial Public Class KAL604
    Inherits CYLARIA.ENTW.iBS.iBSForm

''' <summary>
''' Opens the List &amp; Label designer directly on the template file _vorlage, bound to table KOPF
''' of LLDRUCK; ue_WOHER is not read. A failure while creating or licensing the object is handed to
''' Fehlermeldung, and a failure in the designer is shown in an ASK dialog.
''' </summary>
Private Sub L_LLDESIGNER(ue_WOHER As String, _vorlage As String)
    Dim LL1 As ListLabel = Nothing

    Try
        ' The inner Exit Sub still runs the outer Finally, so an object created before licensing
        ' failed is disposed as well.
        Try
            LL1 = New ListLabel
            LL1.LicensingInfo = GLDLLVar.LL_LicensingInfo
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try

        With LL1
            .CompressStorage = True

            'Tabelle
            .DataSource = LLDRUCK
            .DataMember = "KOPF"
            'Vorlagenauswahl automatisch
            .AutoMasterMode = LlAutoMasterMode.AsFields
            'Fenstertitel
            .AutoDialogTitle = "Vorlagen-Name: KAL604..."
            .AutoProjectType = LlProject.List
            'Pfad inkl. Dateinamen Drucktabelle.
            .AutoProjectFile = _vorlage
            'Vorlagenauswahl
            .AutoShowSelectFile = False

            .Design()
        End With
    Catch ex As Exception
        ' ASKText is rebuilt from an empty string so no keys from an earlier dialog remain; all of
        ' T0–T5, B0–B5 and BI are set, and only T0, B0 and BI get text.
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
        Call ASK()

        Exit Sub
    Finally
        If LL1 IsNot Nothing Then LL1.Dispose()
    End Try
End Sub

''' <summary>
''' Builds the template list for DD_DV from the files in DRUCKVORLAGEN. Merker keeps the KEY_ of the
''' first file found, so that file is preselected; if there are none, the user is told and the form
''' closes.
''' </summary>
Private Sub L_HOLE_DV()
    Dim drAnzeige   As DataRow

    Dim T1 As String
    Dim Merker As String

    Dim HP As String
    Dim osp As String
    Dim ein As String
    Dim Ver As String
    Dim Dat As String
    Dim ATy As String
    Dim Max As Integer
    Dim dk As Double
    Dim dx As Double
    Dim t2 As String
    Dim t3 As String
    Dim s1 As String
    Dim s2 As String
    Dim LL_TEXT_ As String
    Dim LL_DATEI As String
    Dim LL_VERZ As String
    Dim LL_KOMMENTAR As String
    Dim X As Integer

    Merker = ""

    dtAnzeige = New DataTable
    dtAnzeige.Columns.Add("KEY_", GetType(String))
    dtAnzeige.Columns.Add("TEXT", GetType(String))
    dtAnzeige.Columns.Add("PFAD", GetType(String))
    dtAnzeige.Columns.Add("VERZ", GetType(String))
    dtAnzeige.Columns.Add("KOMM", GetType(String))

    LL_TEXT_ = ""
    LL_DATEI = ""
    LL_VERZ = ""
    LL_KOMMENTAR = ""
    X = 0

    Dim _aLLK As GL.LLKommentar
    _aLLK = New GL.LLKommentar

    If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) Then
        ' Only the top folder is searched. KAL604.LST and KAL604A.LST both match and give the keys
        ' KAL604 and KAL604A, in the order GetFiles returns them.
        For Each LL_DATEI In My.Computer.FileSystem.GetFiles(DRUCKVORLAGEN, FileIO.SearchOption.SearchTopLevelOnly, New String() {"KAL604*.LST"})
            drAnzeige = dtAnzeige.NewRow

            drAnzeige.Item("KEY_") = iBSStr(Path.GetFileNameWithoutExtension(LL_DATEI)).Trim

            drAnzeige.Item("TEXT") = "Drucken von LV Positionen"

            drAnzeige.Item("PFAD") = iBSStr(LL_DATEI).Trim
            drAnzeige.Item("VERZ") = Path.GetDirectoryName(LL_DATEI)

            _aLLK.LeseKommentar(iBSStr(LL_DATEI).Trim, iBSVariable.GLDLLVar.LL_LicensingInfo, LL_KOMMENTAR, "")

            ' KOMM is the display text: the bare file name when no comment was read, otherwise
            ' name and comment joined by "-->", e.g. "KAL604A-->Querformat".
            If iBSStr(LL_KOMMENTAR).Trim = "" Then
                drAnzeige.Item("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(LL_DATEI)).Trim
            Else
                drAnzeige.Item("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(LL_DATEI)).Trim & "-->" & iBSStr(LL_KOMMENTAR).Trim
            End If

            dtAnzeige.Rows.Add(drAnzeige)
            X = X + 1

            If Merker = "" Then Merker = CStr(drAnzeige.Item("KEY_"))
        Next
    End If

    ' X stays 0 both when the folder is missing and when no file matches the pattern.
    If X = 0 Then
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
        DollarStatus = 0
        Call ASK()
        Me.Close()
    Else
        DD_DV.Appearance.ForeColor = FARBE_ANZ_V
        DD_DV.Appearance.BackColor = FARBE_ANZ_H

        With DD_DV
            'Combo mit Daten füllen
            .DataSource = Me.dtAnzeige

            'Anzeige der Daten im Dropdown-Teil 
            .ValueMember = Me.dtAnzeige.Columns("KEY_").ToString
            ' The user sees KOMM while the control's value is KEY_, so assigning Merker selects
            ' the first template by its file name.
            .DisplayMember = Me.dtAnzeige.Columns("KOMM").Caption.ToString
            DD_DV.Value = Merker
        End With

        ' A missing KAL604.PDF only produces a warning; the form stays open and the template list
        ' stays bound.
        If Not File.Exists(DRUCKVORLAGEN & "\" & "KAL604.PDF") Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Das Formular '" & "KAL604.PDF" & "' fehlt in den Druckvorlagen.")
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
            Call ASK()
        End If
    End If
End Sub

    ''' <summary>
    ''' Every value change toggles the dropdown open or closed, except while StartMerker is set, so
    ''' values assigned during startup do not pop the list open.
    ''' </summary>
    Private Sub DD_DV_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_DV.ValueChanged
        If StartMerker Then
            Exit Sub
        End If
        'Dropdown-Teil der Komponente anzeigen
        DD_DV.ToggleDropdown()
    End Sub

    Private Sub DD_DRV_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
        Try
            Dim Band As UltraGridBand

            With DD_DV
                'Setzt die Vordergrundfarbe der hervorgehobenen Zelle
                .DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                'Setzt die Hintergrundfarbe der hervorgehobenen Zelle
                .DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            End With

            Dim Col As UltraGridColumn

            Band = e.Layout.Bands(0)

            ' Column headers are hidden, so the header appearance set in the loop is not visible
            ' while this stays False.
            Band.ColHeadersVisible = False

            For Each Col In Band.Columns
                Col.Header.Appearance.TextVAlign = VAlign.Middle
                Col.Header.Appearance.BackColor = HeaderFarbe

                'Alle Spalten vertikal zentrieren
                Col.CellAppearance.TextVAlign = VAlign.Middle

                ' Keys are compared in lower case, so "KOMM" matches; every other column (KEY_,
                ' TEXT, PFAD, VERZ) is hidden.
                Select Case Col.Key.ToLower
                    Case "komm"
                        Col.Header.Caption = "Kommentar"
                        Col.Width = 500
                        Col.CellAppearance.TextHAlign = HAlign.Left
                        Col.CellAppearance.ForeColor = FARBE_ANZ_V
                        Col.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        Col.Hidden = True
                End Select
            Next

            ' Ti goes from -1 to 0, which places KOMM first; if KOMM were missing, the lookup
            ' would throw and the Catch would report it.
            Dim Ti As Integer = -1

            Ti = Ti + 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = Ti

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try
    End Sub

''' <summary>
''' ART "AUS" only hides UPB; any other value resets it to 0, sizes it to DD_DRU's width and shows
''' it with Maximum V_MAX and Step 1. UPB_WiN chooses themed fill drawing or the custom UPB_FARBE
''' colours.
''' </summary>
Private Sub L_PB_ANZ(ART As String, V_MAX As Integer)
    If ART = "AUS" Then
        UPB.Hide()
    Else
        UPB.Value = 0
        UPB.Width = DD_DRU.Width
        UPB.Show()
        UPB.Maximum = V_MAX
        If UPB_WiN Then
            UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
        Else
            UPB.FillAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel
            UPB.FillAppearance.ForeColor = UPB_FARBE_V
            UPB.FillAppearance.BackColor = UPB_FARBE_H
        End If
        UPB.Step = 1
    End If
End Sub

''' <summary>
''' Loads the matching KABPOA rows of the current project into a new dtKABPOA. _part is tried both
''' as NUMMER (via iBSInt) and as KURZ, so "12" finds NUMMER 12 or KURZ "12". An empty result simply
''' leaves dtKABPOA empty.
''' </summary>
Private Sub L_LESE_PA(_part As String)
    ' Kostenanschläge
    Dim Befehl As New OdbcCommand

    Try
        With Befehl
            .Connection = cnnPGMKAIBS
            .CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"

            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            .Parameters.Add("NUMMER", OdbcType.Int).Value = iBSInt(_part)
            .Parameters.Add("KURZ", OdbcType.Char).Value = _part
            .CommandType = CommandType.Text
        End With

        daKABPOA.SelectCommand = Befehl
        dtKABPOA = New DataTable

        daKABPOA.Fill(dtKABPOA)

        If dtKABPOA.Rows.Count = 0 Then Exit Sub

    Catch ex As Exception
        Dim st As New StackTrace()
        Dim F As New Fehlermeldung(st, ex, False)
        Exit Sub
    Finally
        If Befehl IsNot Nothing Then Befehl.Dispose()
    End Try
End Sub

''' <summary>
''' Reads the KASSDA rows of table "G", sorted by NUMMER. StammdatenArten receives one "V" for each
''' row whose RART is "V", so three such rows give "VVV"; with no rows at all the user is told and
''' the form closes.
''' </summary>
Private Sub L_HOLE_SA()

    StammdatenArten = ""

    ' Kostenanschläge
    Dim Befehl As New OdbcCommand
    Dim _Temp As String

    Try
        ' The command has just been created, so Clear has nothing to remove here.
        Befehl.Parameters.Clear()

        With Befehl
            .Connection = cnnPGMKAIBS
            .CommandText = "SELECT * FROM KASSDA WHERE FIRMA = ? AND TABELLE = ? ORDER BY NUMMER"

            .Parameters.Add("FIRMA", OdbcType.Int).Value = SD_FIRMA
            .Parameters.Add("TABELLE", OdbcType.Char).Value = "G"
            .CommandType = CommandType.Text
        End With

        daKASSDA.SelectCommand = Befehl
        dtKASSDA = New DataTable

        daKASSDA.Fill(dtKASSDA)

        If dtKASSDA.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Stammdatenart für Vorhaltegeräte vorhanden!")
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
            Call ASK()
            Me.Close()
            Exit Sub

        Else
            For X As Integer = 0 To dtKASSDA.Rows.Count - 1
                If dtKASSDA.Rows(X).Item("RART") = "V" Then
                    StammdatenArten = StammdatenArten & dtKASSDA.Rows(X).Item("RART")
                End If
            Next
        End If

    Catch ex As Exception
        Dim st As New StackTrace()
        Dim F As New Fehlermeldung(st, ex, False)
        Exit Sub
    Finally
        If Befehl IsNot Nothing Then Befehl.Dispose()
    End Try

End Sub

''' <summary>
''' Builds BAUAKTE_PROJEKT from BAUAKTE, the number stored under "BAUAKTE" in DATEN of the first
''' KABPRZ row, and BAUAKTE_PR when that is set. Example: BAUAKTE "X:\Akten", number "2041",
''' BAUAKTE_PR "Plaene" gives X:\Akten\2041\Plaene. An empty BAUAKTE returns before the reset, so
''' the earlier value is kept.
''' </summary>
Private Sub L_HOLE_BA()
    If BAUAKTE = "" Then Exit Sub

    BAUAKTE_PROJEKT = ""
    Dim ProjNr As String = ""
    Dim BefehlV As New OdbcCommand
    BefehlV.Parameters.Clear()

    Try
        With BefehlV
            .Connection = cnnPGMKAIBS
            .CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"

            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            'Statement-Typ setzen
            .CommandType = CommandType.Text
        End With

        daKABPRZ.SelectCommand = BefehlV
        dtKABPRZ = New DataTable

        daKABPRZ.Fill(dtKABPRZ)

        If dtKABPRZ.Rows.Count = 0 Then Exit Sub

        ProjNr = iBSStr(GetItemID(CStr(dtKABPRZ.Rows(0).Item("DATEN")), "BAUAKTE"))

        ' A number shorter than four characters leaves BAUAKTE_PROJEKT empty.
        If ProjNr.Length < 4 Then
            Exit Sub
        End If

        If iBSStr(BAUAKTE_PR).Trim = "" Then
            BAUAKTE_PROJEKT = BAUAKTE & "\" & ProjNr
        Else
            BAUAKTE_PROJEKT = BAUAKTE & "\" & ProjNr & "\" & BAUAKTE_PR
        End If
    Catch ex As Exception
        Dim st As New StackTrace()
        Dim F As New Fehlermeldung(st, ex, False)
        Exit Sub
    Finally
        If BefehlV IsNot Nothing Then BefehlV.Dispose()
    End Try

End Sub

''' <summary>
''' Loads the project row, copies its OZ_* column values into the G_OZ* fields and puts number and
''' KUBEZ1 into the window title. If the project is missing or an error occurs, L_ENDE is called.
''' </summary>
Private Sub L_HOLE_PR()
    Dim T1 As String
    Dim T2 As String
    Dim T3 As String

    Dim Befehl As New OdbcCommand

    Try
        With Befehl
            .Connection = cnnPGMKAIBS
            .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            .Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
            'Statement-Typ setzen
            .CommandType = CommandType.Text
        End With

        daKABPRO.SelectCommand = Befehl
        ' dtKABPRO is not replaced here, so it must already exist; Fill adds to whatever it holds,
        ' and Rows(0) is its first row.
        daKABPRO.Fill(dtKABPRO)

        If dtKABPRO.Rows.Count = 0 Then
            ASKText = ""
            ' The message takes the project number from the first row of dtKAUSER, not from
            ' PROJEKT_NR.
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
            DollarStatus = 0
            Call ASK()
            L_ENDE()
            Exit Sub
        End If

        G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
        G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
        G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
        G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
        G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
        G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
        G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        T1 = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
        T2 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
        T3 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
        Dim t4 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

        ' The title is Me_Text followed by number and KUBEZ1 in brackets, e.g. "... [4711 /
        ' Muster]"; T3 and t4 are read but not shown.
        Me.Text = Me_Text & " [" & T1 & " / " & T2 & "]"
    Catch ex As Exception
        Dim st As New StackTrace()
        Dim F As New Fehlermeldung(st, ex, False)
        L_ENDE()
    Finally
        If Befehl IsNot Nothing Then Befehl.Dispose()
    End Try

End Sub

End Class
