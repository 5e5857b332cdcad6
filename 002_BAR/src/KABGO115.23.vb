' Sets up the DRANZ grid for the "BIL" display mode, opens the QUICKY dialog, keeps the option
' menus open after clicks, and runs the price-entry panel for one bidder. Price entry starts in
' L_PREIN, which shows PREIN_Panel, then calls L_PREIN_ANZ and L_PREIN_RECHNEN in that order, and
' then puts the first row's EP1 cell into edit mode. L_PREIN_ANZ reads the bidder's KABGOZ rows
' over ODBC into dtKABGOZ and turns them into a table of formatted strings, BP, that is bound to
' PREIN. PREIN_AB_Click closes the panel and uses PREIN_Anzahl and the ASK dialog with
' DollarStatus to decide what happens to unsaved prices.
Option Explicit On

Imports System.Data.Odbc

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Runtime.InteropServices
Imports GL
Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Anzeige:Daten"
    '
    Private Sub DRANZ_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout
        '    
        '* Farben setzen
        If ZEBRA_EIN = True Then
            ' With zebra striping on, colours come from iBSuGrid_InitFarben. Otherwise only solid
            ' borders and middle vertical alignment are set here, and the BIL branch below gives
            ' each column its own fore and back colours.
            iBSuGrid_InitFarben(DRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            DRANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If
        '
        iBS_SetStatusText("")
        ' The form is repainted after the status text is cleared and before the layout work
        ' starts.
        Refresh()
        '
        '* variablen Aufbau
        If DRANZ_ART = "PRO" Then
        ElseIf DRANZ_ART = "BIL" Then
            ' Only the "BIL" value builds a column layout here. For any other DRANZ_ART, band 0
            ' keeps the columns as bound, and only the active-row colours and the translation
            ' below are applied.
            Try

                With e.Layout.Bands(0)
                    '
                    '* LAYOUT-DEFINITION
                    .Override.HeaderClickAction = HeaderClickAction.ExternalSortSingle
                    .Override.HeaderAppearance.FontData.Bold = DefaultableBoolean.True
                    ' One level and one hidden group, T1, put every column on a single row; each
                    ' visible column below is assigned to T1 at level 0.
                    .LevelCount = 1
                    ' Clearing the groups first means a repeated layout pass starts with no groups
                    ' and adds T1 only once.
                    .Groups.Clear()
                    .GroupHeadersVisible = False
                    .Groups.Add("T1")
                    '
                    e.Layout.GroupByBox.Hidden = True
                    '
                    '* Grid-Einrichten
                    e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                    '    
                    e.Layout.EmptyRowSettings.ShowEmptyRows = True
                    '
                    '* Zeilentitel
                    e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
                    e.Layout.Override.RowSelectors = DefaultableBoolean.True
                    ' The row selectors show the row index, and the selector header shows the
                    ' docs_32 image on a silver selector column.
                    e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                    e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                    e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                    e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                    '* aktive Zeile
                    e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                    e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                    e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                    e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                    '*
                    e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable
                    ' Synchronized row sizing means resizing one row resizes all of them; together
                    ' with multi-line cells, longer text can wrap inside the taller rows.
                    e.Layout.Override.RowSizing = RowSizing.Sychronized
                    e.Layout.Override.CellMultiLine = DefaultableBoolean.True
                    '* Hot Track Celle
                    DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                    DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                    '* Zeilenhöhe
                    DRANZ.DisplayLayout.Override.DefaultRowHeight = dranz_zh
                    '* Schrifthöhe
                    If tsm_09.Checked = True Then
                        DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
                    ElseIf tsm_10.Checked = True Then
                        DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
                    ElseIf tsm_11.Checked = True Then
                        DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
                    ElseIf tsm_12.Checked = True Then
                        DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
                    Else
                        DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
                    End If
                    '    
                    '    
                    For Each col As UltraGridColumn In .Columns
                        ' Every column is disabled, so the grid only displays data and no cell can
                        ' be activated or edited.
                        col.CellActivation = Activation.Disabled
                        col.Group = .Groups("T1")
                        ' Keys are lower-cased before the match. Any column whose key is not one
                        ' of the six listed is hidden.
                        Select Case col.Key.ToLower
                            Case "bez"
                                ' The caption is built from the A_PROJEKT value and the trade
                                ' number and name as they stand when the layout is initialised.
                                col.Header.Caption = A_PROJEKT.Value & "  Gewerk: " & GEWERK_NR & " - " & GEWERK_BZ
                                col.Width = 200
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Left
                                ' Without zebra striping, each visible column takes the
                                ' TLANZ_FARBE_V and TLANZ_FARBE_H colours. With striping on, it
                                ' keeps the colours set by iBSuGrid_InitFarben.
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False
                                col.Level = 0
                            Case "tel"
                                col.Header.Caption = "Telefon"
                                col.Width = 80
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False
                                col.Level = 0
                            Case "mai"
                                col.Header.Caption = "Mail"
                                col.Width = 150
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False
                                col.Level = 0
                            Case "ein"
                                col.Header.Caption = "Eingang"
                                col.Width = 80
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False
                                col.Level = 0
                            Case "aus"
                                col.Header.Caption = "Ausgang"
                                col.Width = 80
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False
                                col.Level = 0
                            Case "tex"
                                col.Header.Caption = "Kommentar"
                                col.Width = 200
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = HeaderFarbe
                                col.CellAppearance.TextHAlign = HAlign.Left
                                If ZEBRA_EIN = False Then
                                    col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                    col.CellAppearance.BackColor = TLANZ_FARBE_H
                                End If
                                col.AllowRowFiltering = DefaultableBoolean.False
                                col.Level = 0
                            Case Else
                                col.Hidden = True
                        End Select
                    Next
                    '
                    '* Spalten-Positionieren
                    Try
                        ' Visible positions 0 to 5 are handed out in the order BEZ, TEL, MAI, EIN,
                        ' AUS, TEX. If a key lookup throws, the empty Catch leaves the remaining
                        ' columns at their current positions.
                        Dim pos As Integer = 0
                        e.Layout.Bands(0).Columns.Item("BEZ").Header.VisiblePosition = pos : pos = pos + 1
                        e.Layout.Bands(0).Columns.Item("TEL").Header.VisiblePosition = pos : pos = pos + 1
                        e.Layout.Bands(0).Columns.Item("MAI").Header.VisiblePosition = pos : pos = pos + 1
                        e.Layout.Bands(0).Columns.Item("EIN").Header.VisiblePosition = pos : pos = pos + 1
                        e.Layout.Bands(0).Columns.Item("AUS").Header.VisiblePosition = pos : pos = pos + 1
                        e.Layout.Bands(0).Columns.Item("TEX").Header.VisiblePosition = pos : pos = pos + 1
                    Catch ex As Exception
                    End Try
                End With
            Catch ex As Exception
                ' A failure anywhere in the BIL layout leaves the handler before the active-row
                ' colours and the translation are applied.
                Exit Sub
            End Try
        End If
        Try
            ' Active-row colours are set on every band, whatever DRANZ_ART is.
            For Each bnd As UltraGridBand In DRANZ.DisplayLayout.Bands
                With bnd.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next
        Catch ex As Exception
            Exit Sub
        End Try
        ' Translation runs last, so it works on the captions that were set above.
        iBSTranslate.iBSTranslateGrid(DRANZ)
    End Sub
    Private Sub tsb_QUICKY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_QUICKY.Click
        ' The toolbar button raises the menu item's click, so both share one handler.
        tsm_QUICKY.PerformClick()
    End Sub

    Private Sub tsm_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUICKY.Click
        ' The dialog receives this form's name and a two-line title: "115" on the first line and
        ' the spaced text on the second.
        Dim Frm As New QUICKY
        Frm.QUICKY_NAM = Me.Name
        Frm.QUICKY_BEZ = "115" & vbCrLf & "A u s s c h r e i b u n g"
        CType(Frm, Form).ShowInTaskbar = False
        Try
            ' The form is disabled while the modal dialog is open. The Finally block re-enables it
            ' even when an error is reported and the Exit Sub skips the focus step below.
            Me.Enabled = False
            CType(Frm, Form).AutoScroll = True
            CType(Frm, Form).ShowInTaskbar = False
            CType(Frm, Form).ShowDialog()
            Frm.Dispose()
        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        '
        If FolgeProgramm = "" Then
            GOANZ.Focus()
        Else
            F7.PerformClick()
        End If
    End Sub
    '
    '
#End Region 'Anzeige:Daten
#Region "EXART"
    '
    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        ' The parent drop-down is reopened first and then the EXART submenu, so the menu stays
        ' open at the same place after the click.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub
    Private Sub tsm_QUER_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub
#End Region 'EXART
#Region "OPTIONEN"
    '
    Private Sub tsm_FAUTO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FAUTO.Click
        ' Reopening the options drop-down keeps the menu open after this item is toggled.
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_BIEUEB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_BIEUEB.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_BIEUEB_KOMPLETT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_BIEUEB_KOMPLETT.Click
        ' Both the options menu and the BIEUEB submenu are reopened, parent first.
        tsm_OPTIONEN.ShowDropDown()
        tsm_BIEUEB.ShowDropDown()
    End Sub
#Region "Preise"
    Private Sub tsm_PREIN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_PREIN.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub L_PREIN()
        ' The panel fills the form, and the group box is sized to the panel minus a 30-pixel strip
        ' at the bottom.
        PREIN_Panel.Visible = True
        PREIN_Panel.Dock = DockStyle.Fill
        PREIN_GB.Width = PREIN_Panel.Width
        PREIN_GB.Height = PREIN_Panel.Height - 30
        PREIN_GB.Text = "Preiserfassung: " & bieter_bz
        PREIN_GB.ForeColor = Color.AliceBlue
        ' The F8 caption changes while the panel is open; PREIN_AB_Click sets it back to "F8:
        ' Zuordnen".
        F8.Text = "F8:OK"
        '
        Call L_PREIN_ANZ()
        Call L_PREIN_RECHNEN()
        ' When PREIN has no rows, for example after the no-positions exit in L_PREIN_ANZ, Rows(0)
        ' throws and the empty Catch skips the cell activation.
        Try
            PREIN.Focus()
            PREIN.Rows(0).Cells("EP1").Activated = True
            PREIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub L_PREIN_ANZ()
        iBS_SetStatusText("Einlesen der Bieterpositionen aktiv...")
        ' The binding and the entered-price counter are reset before the query, so an early exit
        ' leaves an empty grid and a count of zero.
        PREIN.DataSource = Nothing
        PREIN_Anzahl = 0
        '
        '* Kommando definieren
        Dim daKABGOZ_Command As New OdbcCommand
        Try
            With daKABGOZ_Command
                .Connection = cnnPGMKAIBS
                ' ODBC binds the "?" placeholders by position, so the four Parameters.Add calls
                ' must stay in the order FIRMA, PROJEKT, GEWERK, SUB.
                .CommandText = _
                 "SELECT * " & _
                 "FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB = ? " & _
                 "ORDER BY OZ"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("GEWERK", OdbcType.Char).Value = GEWERK_NR
                .Parameters.Add("SUB", OdbcType.Int).Value = bieter_nr
                .CommandType = CommandType.Text
            End With
            '  
            '... und an Adapter binden
            If daKABGOZ.SelectCommand IsNot Nothing Then daKABGOZ.SelectCommand.Dispose()
            daKABGOZ.SelectCommand = daKABGOZ_Command
            ' A new table is created for each load, so rows from an earlier bidder do not
            ' accumulate.
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
            ' With no rows, a one-button "OK" message names the bidder, the status text is
            ' cleared, and PREIN stays without a data source.
            If dtKABGOZ.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Für den Bieter '" & bieter_bz & "' sind noch keine Positionen zugeordnet.")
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
                iBS_SetStatusText("")
                '      
                Exit Sub
            End If
            ' BP holds only strings. The 13 columns are filled positionally by the Rows.Add call
            ' below, so the two lists must keep the same order.
            Dim BP As New DataTable
            With BP
                .TableName = "BP"
                .Columns.Add("OZ_", GetType(String))
                .Columns.Add("DOZ", GetType(String))
                .Columns.Add("LVM", GetType(String))
                .Columns.Add("DIM", GetType(String))
                .Columns.Add("TEX", GetType(String))
                .Columns.Add("EP1", GetType(String))
                .Columns.Add("PRO", GetType(String))
                .Columns.Add("EP2", GetType(String))
                .Columns.Add("GP_", GetType(String))
                .Columns.Add("SSU", GetType(String))
                .Columns.Add("POA", GetType(String))
                .Columns.Add("KOM", GetType(String))
                .Columns.Add("STU", GetType(String))
            End With
            Try
                ' sub_ok_ holds the previous row's group key and sub_ok_betrag holds the running
                ' total of that group.
                Dim oz As String = ""
                Dim doz As String = ""
                Dim lvm As String = ""
                Dim dim_ As String = ""
                Dim tex As String = ""
                Dim ep As String = ""
                Dim nl_p As String = ""
                Dim pro As String = ""
                Dim epb As String = ""
                Dim stu As String = ""
                Dim kom As String = ""
                Dim sub_ok As String = ""
                Dim sub_ok_ As String = ""
                Dim sub_ok_betrag As Decimal = 0
                For i As Integer = 0 To dtKABGOZ.Rows.Count - 1
                    oz = iBSStr(dtKABGOZ.Rows(i).Item("OZ"))
                    kom = iBSStr(dtKABGOZ.Rows(i).Item("KOM"))
                    '    
                    '* Lesen und prüfen AB-Positions-OZ
                    Call L_LESE_OZ(oz, doz, lvm, dim_, tex, sub_ok, stu)
                    ' Rows whose stu is "Text" or "Fiktiv" get no row in BP and do not touch the
                    ' running total.
                    If stu = "Text" Or stu = "Fiktiv" Then
                        Continue For
                    End If
                    '    
                    '* Positionswerte ermitteln
                    ep = iBSDec(dtKABGOZ.Rows(i).Item("EP")).ToString("###,###,##0.00")
                    nl_p = iBSDec(dtKABGOZ.Rows(i).Item("NL_P")).ToString("###,###,##0.00")
                    pro = Math.Round((iBSDec(ep) - (iBSDec(ep) * iBSDec(nl_p) / 100)), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    ' A zero EP blanks both the price and the reduced price in the display.
                    If iBSDec(ep) = 0 Then
                        ep = ""
                        pro = ""
                    End If
                    '* Für Bieterpositionen
                    If stu = "" Then
                        epb = Math.Round((iBSDec(pro) * iBSDec(lvm)), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        If sub_ok = sub_ok_ Then
                            sub_ok_betrag = sub_ok_betrag + iBSDec(epb)
                        Else
                            sub_ok_betrag = iBSDec(epb)
                            sub_ok_ = sub_ok
                        End If
                    Else
                        ' Rows with a non-empty stu get no total price, and their SSU repeats the
                        ' current running total unchanged.
                        epb = ""
                    End If
                    '    
                    '* Ausgeben
                    BP.Rows.Add(oz, doz, lvm, dim_, tex, ep, nl_p, pro, epb, sub_ok_betrag.ToString("###,###,##0.00"), stu, _
                                kom, sub_ok)
                Next
            Catch ex As Exception
                ' An error inside the loop is reported, and the rows added before it are still
                ' bound on the next line.
                Dim Fehler As New Fehlermeldung(New StackTrace, ex)
            End Try
            ' Binding BP raises PREIN's layout initialisation, so the grid columns follow the BP
            ' column keys.
            PREIN.DataSource = BP
        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex)
        Finally
        End Try
    End Sub
    Private Sub PREIN_AB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PREIN_AB.Click
        ' PREIN_Anzahl is the number of prices entered since the last load. Only a non-zero count
        ' triggers the three-button question.
        If PREIN_Anzahl > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben '" & CStr(PREIN_Anzahl) & "' Preise erfasst!")
            PutItemID(ASKText, "T1", "Diese aber noch nicht gespeichert!")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK, Jetzt Speichern")
            PutItemID(ASKText, "B1", "Ende ohne Speichern")
            PutItemID(ASKText, "B2", "Abbruch")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' The branches treat 1, 2 and 3 as the first, second and third button. 1 hands over to
            ' PREIN_OK without closing the panel here. 2 drops the count and closes the panel. 3
            ' leaves the panel open.
            If DollarStatus = 1 Then
                PREIN_OK.PerformClick()
                Exit Sub
            ElseIf DollarStatus = 2 Then
                PREIN_Anzahl = 0
                PREIN_Panel.Visible = False
                F8.Text = "F8: Zuordnen"
                Exit Sub
            ElseIf DollarStatus = 3 Then
                Exit Sub
            End If
        End If
        ' This line is reached with a zero count, or when DollarStatus is none of 1 to 3; the
        ' panel closes and the F8 caption is restored.
        PREIN_Panel.Visible = False
        F8.Text = "F8: Zuordnen"
    End Sub
#End Region 'Preise
#End Region 'OPTIONEN
End Class
