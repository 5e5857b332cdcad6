' Fills the DD_DV combo with the print templates found for this program and sets how that combo
' looks and reacts. L_HOLE_DV scans the DRUCKVORLAGEN folder and stores one row per template in
' dtAnzeige. It binds that table with KEY_ as the value and KOMM as the shown text, then
' preselects the first entry, or shows a notice when nothing is found. The layout handler hides
' every column except KOMM, and the value handler opens the list on a value change unless
' StartMerker is set.
Imports System.IO
Imports GL
Imports Infragistics.Win

Partial Friend Class KASLO024
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Lese Druckvorlagen und schicke diese in die Combobox DD_DV
    ''' </summary>
    ''' <remarks>
    ''' Variablen:
    ''' LLP     = Pfadname der Liste (Druckvorlage)
    ''' LLK     = Kommentar zur Druckvorlage
    ''' </remarks>

    Private Sub L_HOLE_DV()

        Dim SV As String = ""


        ' The table is rebuilt on every call, so earlier rows are dropped; its column names must
        ' match ValueMember, DisplayMember and the KOMM key used in the layout handler.
        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("KEY_", GetType(String))
        dtAnzeige.Columns.Add("TEXT", GetType(String))
        dtAnzeige.Columns.Add("PFAD", GetType(String))
        dtAnzeige.Columns.Add("VERZ", GetType(String))
        dtAnzeige.Columns.Add("KOMM", GetType(String))

        Dim LLS As String = "", LLP As String = "", LLK As String = ""
        Dim X As Integer = 0
        Dim dv As New LLKommentar

        If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) Then
            ' Only the top folder is searched, and the pattern also matches a plain LO024.LST; for
            ' example, LO024A.LST gives KEY_ "LO024A".
            For Each LLP In My.Computer.FileSystem.GetFiles(DRUCKVORLAGEN, FileIO.SearchOption.SearchTopLevelOnly, "LO024*.LST")
                drAnzeige = dtAnzeige.NewRow

                drAnzeige.Item("KEY_") = iBSStr(Path.GetFileNameWithoutExtension(LLP)).Trim
                drAnzeige.Item("TEXT") = "Drucken der Lohngruppen"
                drAnzeige.Item("PFAD") = iBSStr(LLP).Trim
                drAnzeige.Item("VERZ") = Path.GetDirectoryName(LLP)

                ' Without a comment the shown text is just the file name; with one it becomes for
                ' example "LO024A-->comment".
                If iBSStr(LLK).Trim = "" Then
                    drAnzeige.Item("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(LLP)).Trim
                Else
                    drAnzeige.Item("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(LLP)).Trim & "-->" & iBSStr(LLK).Trim
                End If
                dtAnzeige.Rows.Add(drAnzeige)


                X += 1
                ' SV keeps the first row's KOMM as the default; when that row has no comment it
                ' equals the row's KEY_, which is what the value member expects.
                If SV = "" Then SV = drAnzeige.Item("KOMM")
                ' Status text and Refresh run per file, so the screen updates while the folder is
                ' being read.
                MyBase.iBS_SetStatusText("Lesen der Druckvorlagen...(" & iBSStr(LLP).Trim & ")")
                Refresh()

            Next LLP
        End If
        ' X counts the added rows; zero means the folder is missing or has no matching file.
        If X = 0 Then
            ' ASKText is cleared first, so only the keyed entries set below build the dialog.
            ASKText = ""
            PutItemID(ASKText, "T0", "Für dieses Programm existiert 'noch' keine Druckvorlage!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Benötigte Druckvorlage: 'LO024.LST'")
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
            DD_DV.Appearance.ForeColor = FARBE_ANZ_V
            DD_DV.Appearance.BackColor = FARBE_ANZ_H

            DD_DV.DataSource = dtAnzeige
            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"

            ' An existing selection is kept; only an empty value is replaced by the default.
            If DD_DV.Value = "" Then
                DD_DV.Value = SV
            End If

            ' Focus moves to LO_VON only when at least one template was found.
            LO_VON.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Klappt die Combo bei einer Wertänderung auf,
    ''' solange StartMerker nicht gesetzt ist.
    ''' </summary>

    Private Sub DD_DV_ValueChanged(sender As Object, e As EventArgs) Handles DD_DV.ValueChanged
        ' L_HOLE_DV assigns DD_DV.Value itself, so StartMerker also decides whether that
        ' assignment opens the list.
        If StartMerker Then Exit Sub

        DD_DV.ToggleDropdown()
    End Sub

    ''' <summary>
    ''' Initialisiere Spalten für die Darstellung
    ''' Alle Spalten außer KOMM werden unsichtbar gelegt.
    ''' Spalte KOMM wird angezeigt und in die
    ''' erste Position verschoben.
    ''' </summary>
    ''' <remarks>
    ''' ColHeadersVisible auf False: kein Spaltenkopf!
    ''' </remarks>

    Private Sub DD_DV_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
        Try
            Dim bandit As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            bandit.ColHeadersVisible = False
            Dim TB As String = ""

            For Each c As Infragistics.Win.UltraWinGrid.UltraGridColumn In bandit.Columns
                c.Header.Appearance.TextVAlign = VAlign.Middle
                c.Header.Appearance.BackColor = HeaderFarbe
                c.CellAppearance.TextVAlign = VAlign.Middle
                ' The key is lowered, so the match against "komm" ignores case.
                TB = c.Key.ToLower
                Select Case TB
                    Case "komm"
                        c.Header.Caption = "Kommentar"
                        c.Width = 500
                        c.CellAppearance.TextHAlign = HAlign.Left
                        c.CellAppearance.ForeColor = FARBE_ANZ_V
                        c.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        c.Hidden = True
                End Select
            Next

            Dim i As Integer = -1

            ' i goes from -1 to 0, so KOMM becomes the first visible column.
            i += 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = i
        Catch ex As Exception
            ' Errors are not rethrown; Fehlermeldung receives the current stack trace and the
            ' exception.
            Dim FM As New GL.Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub


End Class
