' Finds the MA020*.LST print templates in the print-template directory, lists them in the DD_DV
' dropdown, and opens the ListLabel designer on a chosen template with LLDRUCK as its data source.
' L_HOLE_DV builds the dtAnzeige table, whose KEY_ column is the dropdown value and whose KOMM
' column is the visible text. The InitializeLayout handlers hide every column except the one to
' display, for DD_DV and for the DD_KA cost-type dropdown. Errors are reported either through
' Fehlermeldung or by filling BAR_Global.ASKText with text and button slots and then calling ASK.
Imports System.IO
Imports combit.Reporting
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Imports CYLARIA.ENTW.iBS

Imports GL
Imports GL.iBSVariable

Partial Friend Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opens the designer directly on the template file _vorlage as a list project, with the KOPF
    ''' member of LLDRUCK as the root data. The Finally block disposes the ListLabel object whenever
    ''' one was created.
    ''' </summary>
    Private Sub L_LLDESIGNER(ByVal ue_WOHER As String,
                             ByVal _vorlage As String)

        Dim _LL As ListLabel = Nothing

        Try

            ' A failure to create or license ListLabel is logged and ends the method. If
            ' construction succeeded but setting the license failed, _LL is not Nothing, so the
            ' outer Finally still disposes it.
            Try
                _LL = New ListLabel
                _LL.LicensingInfo = GLDLLVar.LL_LicensingInfo
            Catch ex As Exception
                Dim st As New StackTrace
                Dim _fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try

            _LL.CompressStorage = True
            _LL.DataSource = LLDRUCK
            _LL.DataMember = "KOPF"

            _LL.AutoMasterMode = LlAutoMasterMode.AsFields
            _LL.AutoDialogTitle = "Vorlagen-Name: MA020..."
            _LL.AutoProjectType = LlProject.List
            _LL.AutoProjectFile = _vorlage
            ' With the file-selection dialog switched off, the designer loads _vorlage immediately
            ' rather than offering a chooser first.
            _LL.AutoShowSelectFile = False

            _LL.Design()

        Catch ex As Exception

            ' ASKText is rebuilt from empty. T0 carries the exception message, B0 is the only
            ' button (OK), and every other text and button slot is blank. DollarStatus is reset
            ' before ASK shows the prompt.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Designer. [" & ex.Message & "]")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            ASK()

        Finally
            If _LL IsNot Nothing Then _LL.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds dtAnzeige from scratch on each call, so no rows from an earlier scan remain. For
    ''' example, the files MA020.LST and MA020A.LST give two rows, with KEY_ values MA020 and
    ''' MA020A.
    ''' </summary>
    Private Sub L_HOLE_DV()

        Dim _MERKER As String = ""

        dtAnzeige = New DataTable

        dtAnzeige.Columns.Add("KEY_", GetType(String))
        dtAnzeige.Columns.Add("TEXT", GetType(String))
        dtAnzeige.Columns.Add("PFAD", GetType(String))
        dtAnzeige.Columns.Add("VERZ", GetType(String))
        dtAnzeige.Columns.Add("KOMM", GetType(String))


        Dim _VORLAGE As String = ""
        Dim _NORM As String = ""
        Dim _KOMM As String = ""
        Dim i As Integer = 0
        Dim _LL_KOMM As New GL.LLKommentar
        ' If the directory is missing, the loop is skipped and i stays 0, which leads to the
        ' no-template prompt below.
        If My.Computer.FileSystem.DirectoryExists(BAR_Global.DRUCKVORLAGEN) = True Then
            For Each _VORLAGE In My.Computer.FileSystem.GetFiles(BAR_Global.DRUCKVORLAGEN,
                                                                 FileIO.SearchOption.SearchTopLevelOnly,
                                                                 "MA020*.LST")

                drAnzeige = dtAnzeige.NewRow
                drAnzeige.Item("KEY_") = GLModule.iBSStr(Path.GetFileNameWithoutExtension(_VORLAGE)).Trim
                drAnzeige.Item("TEXT") = "Drucken der Materialdaten"
                drAnzeige.Item("PFAD") = GLModule.iBSStr(_VORLAGE).Trim
                drAnzeige.Item("VERZ") = Path.GetDirectoryName(_VORLAGE)
                If GLModule.iBSStr(_KOMM).Trim = "" Then
                    drAnzeige.Item("KOMM") = GLModule.iBSStr(Path.GetFileNameWithoutExtension(_VORLAGE)).Trim
                Else
                    drAnzeige.Item("KOMM") = GLModule.iBSStr(Path.GetFileNameWithoutExtension(_VORLAGE)).Trim & "-->" & GLModule.iBSStr(_KOMM).Trim
                End If
                dtAnzeige.Rows.Add(drAnzeige)

                i += 1
                ' _MERKER keeps the KOMM text of the first template found. It serves as the
                ' default selection when the dropdown has no value.
                If _MERKER = "" Then
                    _MERKER = drAnzeige.Item("KOMM")
                End If
                ' The status text is updated and the form repainted for each file, so progress
                ' shows while the directory is read.
                Me.iBS_SetStatusText("Lesen der Druckvorlagen...(" & GLModule.iBSStr(_VORLAGE).Trim & ")")
                Refresh()
            Next
        End If
        ' i counts the rows added. Zero means either that the directory does not exist or that no
        ' MA020*.LST file is in it.
        If i = 0 Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Für dieses Programm existiert 'noch' keine Druckvorlage!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "Benötigte Druckvorlage: 'MA020.LST'")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            ASK()
        Else
            ' Das Display vorbereiten
            DD_DV.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            DD_DV.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
            DD_DV.DataSource = dtAnzeige
            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"
            ' The default is applied only when nothing is selected, so a value already chosen
            ' survives a reload of the list.
            If DD_DV.Value = "" Then
                DD_DV.Value = _MERKER
            End If
            MA_VON.Focus()
        End If

    End Sub

    Private Sub DD_DV_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_DV.ValueChanged

        ' While StartMerker is set, value changes (such as the default set by L_HOLE_DV) do not
        ' toggle the dropdown. Otherwise each change opens or closes it.
        If StartMerker = True Then Exit Sub
        DD_DV.ToggleDropdown()

    End Sub

    Private Sub DD_DV_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
        Try

            ' dtAnzeige is a flat table, so the layout has only band 0.
            Dim _Band As UltraGridBand = e.Layout.Bands(0)

            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            _Band.ColHeadersVisible = False

            For Each _Column As UltraGridColumn In _Band.Columns

                _Column.Header.Appearance.TextVAlign = VAlign.Middle
                _Column.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                _Column.CellAppearance.TextVAlign = VAlign.Middle
                ' Keys are compared in lower case, so the column KOMM matches "komm". KEY_, TEXT,
                ' PFAD and VERZ are hidden, which leaves only the 500-wide comment column visible.
                Select Case _Column.Key.ToLower
                    Case "komm"
                        _Column.Header.Caption = "Kommentar"
                        _Column.Width = 500
                        _Column.CellAppearance.TextHAlign = HAlign.Left
                        _Column.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        _Column.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H

                    Case Else
                        _Column.Hidden = True
                End Select
            Next

            ' _Index starts at -1 and is incremented before use, so KOMM gets visible position 0.
            Dim _Index As Integer = -1

            _Index += 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = _Index


        Catch ex As Exception

            ' Layout errors are logged and swallowed, so the dropdown may be left with only part
            ' of its layout applied.
            Dim st As New StackTrace
            Dim _Fehler As New Fehlermeldung(st, ex, False, "")

        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as DD_DV, but only BEZ stays visible, at width 478, with no
    ''' hot-track colours or header background.
    ''' </summary>
    Private Sub DD_KA_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA.InitializeLayout
        Try

            Dim _Band As UltraGridBand = e.Layout.Bands(0)

            _Band.ColHeadersVisible = False

            For Each _Column As UltraGridColumn In _Band.Columns

                _Column.Header.Appearance.TextVAlign = VAlign.Middle

                _Column.CellAppearance.TextVAlign = VAlign.Middle
                Select Case _Column.Key.ToLower
                    Case "bez"
                        _Column.Header.Caption = "Kostenart"
                        _Column.Width = 478
                        _Column.CellAppearance.TextHAlign = HAlign.Left
                        _Column.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        _Column.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H

                    Case Else
                        _Column.Hidden = True
                End Select
            Next

            Dim _Index As Integer = -1

            _Index += 1
            ' BEZ is placed first, at visible position 0.
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = _Index


        Catch ex As Exception

            Dim st As New StackTrace
            Dim _Fehler As New Fehlermeldung(st, ex, False, "")

        End Try
    End Sub

End Class
