Imports CtlDB.DBModul
Imports GL
Imports CYLARIA.ENTW.iBS
Imports VS.CadProbe
Imports Infragistics.Win
Imports Infragistics
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports System.Math
Imports combit.Reporting


Partial Public Class KAL600
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opens the designer directly on the template file _vorlage instead of offering a file
    ''' selection, because AutoShowSelectFile is off and AutoProjectFile is set.
    ''' </summary>
    Private Sub L_LLDESIGNER(ByVal ue_WOHER As String, ByVal _vorlage As String)
        Try
            ' The Using block disposes the ListLabel object even when Design or the licensing step
            ' fails.
            Using LLDesign As New ListLabel
                Try
                    LLDesign.LicensingInfo = GLDLLVar.LL_LicensingInfo
                Catch ex As Exception
                    Dim oFehler As New Fehlermeldung(New StackTrace(), ex, False)
                    ' A licensing failure is logged and the designer is not opened; the outer
                    ' handler and its dialog are not reached.
                    Exit Sub
                End Try
                LLDesign.CompressStorage = True
                LLDesign.DataSource = LLDRUCK
                LLDesign.DataMember = "KOPF"
                ' direkte Vorlagenauswahl
                LLDesign.AutoMasterMode = LlAutoMasterMode.AsFields
                LLDesign.AutoDialogTitle = "Vorlagen-Name: KAL600..."
                LLDesign.AutoProjectType = LlProject.List
                LLDesign.AutoProjectFile = _vorlage
                LLDesign.AutoShowSelectFile = False

                LLDesign.Design()
            End Using

        Catch ex As Exception
            ' ASKText is cleared so no entries from an earlier dialog remain; only T0 and the OK
            ' button B0 carry text, and all other slots are set to empty.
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
    End Sub

    ''' <summary>
    ''' Builds the template list shown in DD_DV; if there is no template, it tells the user and
    ''' closes the form.
    ''' </summary>
    Private Sub L_HOLE_DV()
        Dim _key As String = ""

        ' Each call builds a new table, so repeated calls never add duplicate rows.
        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("KEY_", System.Type.GetType("System.String"))
        dtAnzeige.Columns.Add("TEXT", System.Type.GetType("System.String"))
        dtAnzeige.Columns.Add("PFAD", System.Type.GetType("System.String"))
        dtAnzeige.Columns.Add("VERZ", System.Type.GetType("System.String"))
        dtAnzeige.Columns.Add("KOMM", System.Type.GetType("System.String"))

        Dim dateiname As String = ""
        Dim bezeichnung As String = ""
        Dim kommentar As String = ""
        Dim anzl As Integer = 0
        Dim oKommentar As New LLKommentar


        If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) Then
            ' Only the top level of DRUCKVORLAGEN is searched, so templates in subfolders are not
            ' listed.
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(DRUCKVORLAGEN, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "KAL600*.LST")
                dateiname = foundFile
                drAnzeige = dtAnzeige.NewRow
                ' KEY_ is the file name without folder or extension, e.g. "KAL600A" for a file
                ' KAL600A.LST.
                drAnzeige("KEY_") = iBSStr(IO.Path.GetFileNameWithoutExtension(dateiname)).Trim
                drAnzeige("TEXT") = "Drucken von LV Positionen"
                drAnzeige("PFAD") = iBSStr(dateiname).Trim
                drAnzeige("VERZ") = IO.Path.GetDirectoryName(dateiname) '   Verzeichnis
                ' With an empty kommentar the display text KOMM equals KEY_; otherwise it becomes
                ' name-->comment, e.g. "KAL600A-->text".
                If iBSStr(kommentar).Trim = "" Then
                    drAnzeige("KOMM") = iBSStr(IO.Path.GetFileNameWithoutExtension(dateiname)).Trim
                Else
                    drAnzeige("KOMM") = iBSStr(IO.Path.GetFileNameWithoutExtension(dateiname)).Trim & "-->" &
                                        iBSStr(kommentar).Trim
                End If
                dtAnzeige.Rows.Add(drAnzeige)
                anzl = anzl + 1
                ' Only the first row found sets _key, so the dropdown starts on that template.
                If _key = "" Then _key = drAnzeige("KOMM")   '   lade die erste Datei
            Next
        End If

        ' anzl counts the rows added; zero also covers a missing DRUCKVORLAGEN folder.
        If anzl = 0 Then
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
            ASK()
            ' The form is closed after the message, because there is nothing to print or design.
            Me.Close()
        Else
            DD_DV.Appearance.ForeColor = FARBE_ANZ_V
            DD_DV.Appearance.BackColor = FARBE_ANZ_H
            DD_DV.DataSource = dtAnzeige
            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"

            ' With kommentar empty, KOMM and KEY_ hold the same text, so this value matches the
            ' first row's key.
            DD_DV.Value = _key   '   lade die erste Datei

            ' teste vorhandensein der Vorlage KAL600
            If Not IO.File.Exists(DRUCKVORLAGEN & "\KAL600.PDF") Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Formular 'KAL600.PDF' fehlt in den Druckvorlagen.")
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
            End If
        End If

    End Sub
    Private Sub DD_DV_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
Handles DD_DV.ValueChanged
        ' Skips the toggle while StartMerker is set, so value assignments made then don't open or
        ' close the list.
        If StartMerker Then Exit Sub
        DD_DV.ToggleDropdown()
    End Sub

    ''' <summary>
    ''' Hides every column except KOMM and shows KOMM without a header, 500 wide, in the list
    ''' colours.
    ''' </summary>
    Private Sub DD_DRV_InitializeLayout(ByVal sender As Object,
  ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) _
  Handles DD_DV.InitializeLayout
        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = False
            Dim spalte As UltraGridColumn
            For Each spalte In band.Columns
                spalte.Header.Appearance.TextVAlign = VAlign.Middle
                spalte.Header.Appearance.BackColor = HeaderFarbe
                spalte.CellAppearance.TextVAlign = VAlign.Middle
                Select Case spalte.Key.ToLower
                    Case "komm" '               Kommentar
                        spalte.Header.Caption = "Kommentar"
                        spalte.Width = 500
                        spalte.CellAppearance.TextHAlign = HAlign.Left
                        spalte.CellAppearance.ForeColor = FARBE_ANZ_V
                        spalte.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        spalte.Hidden = True
                End Select
            Next

            ' The counter starts at -1 and is raised once, so KOMM gets position 0 and stands
            ' first.
            Dim visiblePosition As Integer = -1

            visiblePosition += 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = visiblePosition
        Catch ex As Exception
            Dim oFehler As New Fehlermeldung(New StackTrace(), ex, False)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' ART "AUS" hides the bar; any other value resets it to 0, sets V_MAX as the maximum and shows
    ''' it with a step of 1, e.g. V_MAX 20 gives 20 steps to full.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
        Else

            UPB.Value = 0
            ' The bar takes the width of DD_DRU so that it lines up with that control.
            UPB.Width = DD_DRU.Width
            UPB.Show()
            UPB.Maximum = V_MAX
            ' With UPB_WiN the themed fill is used; otherwise the theme alpha is made transparent
            ' so that the custom colours UPB_FARBE_V and UPB_FARBE_H show.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub

    ''' <summary>
    ''' Leaves BAUAKTE_PROJEKT empty whenever BAUAKTE is empty, the project has no KABPRZ row, the
    ''' stored value is shorter than 4 characters, or an error occurs.
    ''' </summary>
    Private Sub L_HOLE_BA()
        ' Baustellenskizze --> globale variable BAUAKTE
        ' Baustellenskizze --> globale variable BAUAKTE_PR
        If BAUAKTE = "" Then Exit Sub

        ' The reset comes before the query, so every early exit below leaves the path empty rather
        ' than stale.
        BAUAKTE_PROJEKT = ""
        Dim PROJEKT_BA As String = ""

        Dim cmd = New System.Data.Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            With cmd
                .Connection = cnnPGMKAIBS
                ' ODBC binds the ? markers by position, so the parameters must be added in the
                ' order FIRMA, then PROJEKT.
                .CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"

                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR

                .CommandType = CommandType.Text
            End With
            daKABPRZ.SelectCommand = cmd
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
            If dtKABPRZ.Rows.Count = 0 Then Exit Sub

            ' Only the first matching row is read; its DATEN field holds keyed items, and the
            ' BAUAKTE item names the project folder.
            PROJEKT_BA = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE"))
            If PROJEKT_BA.Length < 4 Then Exit Sub

            If iBSStr(BAUAKTE_PR).Trim = "" Then
                ' E.g. BAUAKTE "D:\Akten", PROJEKT_BA "P1234" and BAUAKTE_PR "Skizzen" give
                ' "D:\Akten\P1234\Skizzen"; without BAUAKTE_PR the path ends at "P1234".
                BAUAKTE_PROJEKT = BAUAKTE & "\" & PROJEKT_BA
            Else
                BAUAKTE_PROJEKT = BAUAKTE & "\" & PROJEKT_BA & "\" & BAUAKTE_PR
            End If

        Catch ex As Exception
            Dim oFehler As New Fehlermeldung(New StackTrace(), ex, False)
            Exit Sub
        Finally
            ' Finally disposes the command on every path, including the early Exit Sub statements
            ' inside the Try.
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

End Class
