' Event handlers for a maintenance form that shows records in the grid ugAnzeige. Two dropdown
' grids get their layout set and all columns hidden except those meant for display. New grid rows
' get zero defaults, and the grid can be exported to a temporary Excel file. Seven account number
' editors share an Enter, KeyDown and Leave trio: Enter calls iBS_F2TasteEin, F2 opens the
' FIAWSACHKTO lookup dialog, and Leave calls iBS_F2TasteAus. Every handler that catches exceptions
' passes them to Fehlermeldung instead of rethrowing them.
Imports CYLARIA.ENTW.forms
Imports CYLARIA.ENTW.business
Imports CYLARIA.ENTW.iBS.EXT

Partial Public Class FISTEUERSCHLUESSEL
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Shows only the RNG column of this dropdown, without headers, and attaches a value list so
    ''' the stored numeric codes 0 to 3 appear as their text labels.
    ''' </summary>
    Private Sub ucboRNG_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboRNG.InitializeLayout
        ' ScrollToLastItem lets the list scroll until the last row is visible, and
        ' ExtendLastColumn stretches the last visible column over the remaining width.
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        'Spaltenheader 
        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        ' Each item pairs a stored value (0 to 3) with the label shown in the cell, so a row
        ' holding 2 is displayed with the third label.
        Dim Vl As New Infragistics.Win.ValueList
        Vl.ValueListItems.Add(0, "im Hundert")
        Vl.ValueListItems.Add(1, "vom Hundert")
        Vl.ValueListItems.Add(2, "direkt gebuchte Steuer")
        Vl.ValueListItems.Add(3, "gemischter Steuersatz")

        'Spalten formatieren
        Dim Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn
        ' Keys are upper-cased before matching, so a column named "rng" or "Rng" is treated the
        ' same as "RNG".
        For Each Spalte In e.Layout.Bands(0).Columns
            Select Case Spalte.Key.ToUpper
                Case "RNG"
                    'Sichtbare Spalten formatieren
                    Spalte.Width = 1
                    Spalte.ValueList = Vl
                    Spalte.PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows)
                    Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case Else
                    'Nicht sichtbare Spalten verstecken
                    Spalte.Hidden = True
            End Select
        Next
        'Headerposition festlegen
        Dim HeaderPosition As Integer = 0
        'Spaltenköpfe 

        e.Layout.Bands(0).Columns("RNG").Header.VisiblePosition = HeaderPosition
        HeaderPosition += 1
    End Sub

    ''' <summary>
    ''' Clears ReadOnly on one of two numeric editors, but only after PW_OK returns True. A failed
    ''' password check leaves both editors unchanged.
    ''' </summary>
    Private Sub tsmiEntsperren_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiEntsperren.Click
        Try
            If PW_OK() = False Then Exit Sub

            ' The menu item acts on whichever editor has focus at the moment. If neither
            ' unePROZ_AB nor uneSATZ has focus, nothing is unlocked.
            If unePROZ_AB.Focused Then
                'VP 5742 FI_TITEL 854 - unePROZ_AB schreibgeschützt
                unePROZ_AB.ReadOnly = False
            ElseIf uneSATZ.Focused Then
                'VP 5742 FI_TITEL 854 - uneSATZ schreibgeschützt
                uneSATZ.ReadOnly = False
            End If
        Catch ex As System.Exception
            ' The Fehlermeldung instance is created only for its side effect of handling the
            ' exception, and the local variable is not used afterwards.
            Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs as each grid row is initialized and replaces DBNull in SATZ, KZ_VOR_ST and KZ_ERKL_ST
    ''' with 0, so new records never hold nulls in these three fields.
    ''' </summary>
    Private Sub ugAnzeige_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugAnzeige.InitializeRow
        Try
            'Bei neu hinzugefügten Datensätzen Satz auf 0 schreiben
            If e.Row.Cells("SATZ").Value Is DBNull.Value Then e.Row.Cells("SATZ").Value = 0
            If e.Row.Cells("KZ_VOR_ST").Value Is DBNull.Value Then e.Row.Cells("KZ_VOR_ST").Value = 0
            If e.Row.Cells("KZ_ERKL_ST").Value Is DBNull.Value Then e.Row.Cells("KZ_ERKL_ST").Value = 0
            ' Update commits the changed cell values to the grid's underlying data row.
            e.Row.Update()
        Catch ex As System.Exception
            Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub tsmiAusgabeExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiAusgabeExcel.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ' GetTempFileName creates an empty file with a unique name. That file is deleted at
            ' once, and only its folder and base name are reused to build the .XLS path.
            Dim sXLSDatei As String = My.Computer.FileSystem.GetTempFileName
            System.IO.File.Delete(sXLSDatei)
            sXLSDatei = IO.Path.GetDirectoryName(sXLSDatei) & "\" & IO.Path.GetFileNameWithoutExtension(sXLSDatei) & ".XLS"

            ' The export writes the grid ugAnzeige into the new file through the xlsAusgabe
            ' exporter.
            xlsAusgabe.Export(ugAnzeige, sXLSDatei)

            ' Process.Start opens the file with whatever program is associated with the .XLS
            ' extension.
            System.Diagnostics.Process.Start(sXLSDatei)
        Catch ex As System.Exception
            Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' In Finally, so the wait cursor is reset even when the export or the open fails.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' One shared Enter handler for all seven account editors. It is paired with the Leave handler
    ''' below, which calls iBS_F2TasteAus when the editor loses focus.
    ''' </summary>
    Private Sub uneSACHKTO_Felder_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneKTO_ANZ.Enter, _
                                                                                                     uneKTO_ANF.Enter, _
                                                                                                    uneKTO_WERW_EUST.Enter, _
                                                                                                      uneNUM4.Enter, _
                                                                                                       uneKTO_SKONTO.Enter, _
                                                                                                        uneKTO_AB.Enter, _
                                                                                                      uneKTO_STEUER.Enter
        Me.iBS_F2TasteEin()
    End Sub

    ''' <summary>
    ''' Reacts only to F2. It opens the FIAWSACHKTO dialog as a search mask and writes the chosen
    ''' account back into the editor that raised the event.
    ''' </summary>
    Private Sub uneSACHKTO_Felder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles uneKTO_ANZ.KeyDown, _
                                                                                                                        uneKTO_ANF.KeyDown, _
                                                                                                                        uneKTO_WERW_EUST.KeyDown, _
                                                                                                                          uneNUM4.KeyDown, _
                                                                                                                           uneKTO_SKONTO.KeyDown, _
                                                                                                                            uneKTO_AB.KeyDown, _
                                                                                                                          uneKTO_STEUER.KeyDown
        Dim frmSachKto As FIAWSACHKTO = Nothing
        Dim ucontrol As CYLARIA.ENTW.iBS.iBSuNumericEditor = Nothing
        Dim suche As String

        Try
            'initialisieren
            If e.KeyCode = Keys.F2 Then
                ' Assigning sender to the editor type throws if sender has a different type. That
                ' exception is caught below and passed to Fehlermeldung.
                ucontrol = sender

                'Suchmaske aufrufen und versorgen
                frmSachKto = New FIAWSACHKTO

                suche = ""
                ' The current value is used as the search seed only when it is positive. For
                ' example, 4711 gives the search text "4711", while 0 or an empty value gives an
                ' empty search.
                If iBSLng(ucontrol.Value) > 0 Then
                    suche = iBSStr(ucontrol.Value)
                End If

                ' The dialog receives its grid colours, dataset, database type, connection string,
                ' home path and Firma from the shared iBSVariable settings. Firma is passed in two
                ' argument positions.
                frmSachKto.EingangsDaten(iBSVariable.GLDLLFarben.dgvZL1HG, iBSVariable.GLDLLFarben.dgvZL1VG, iBSVariable.GLDLLFarben.dgvZL2HG, iBSVariable.GLDLLFarben.dgvZL2VG, _
                                         iBSVariable.GLDLLVar.dsIBS, iBSVariable.GLDLLVar.DBIBS_DBTYP, iBSVariable.GLDLLVar.cnnStrgDBIBS, iBSVariable.GLDLLVar.Verfahren_HOME, iBSVariable.GLDLLVar.Firma, Nothing, suche, iBSVariable.GLDLLVar.Firma)
                frmSachKto.ShowDialog()

                ' An empty u_Kto means no account was chosen, so the editor keeps its previous
                ' value. Otherwise the text is converted with iBSLng.
                If frmSachKto.u_Kto <> "" Then
                    ucontrol.Value = iBSLng(frmSachKto.u_Kto)
                End If
            End If
        Catch ex As System.Exception
            Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' In Finally, so the dialog is disposed whether the lookup succeeded, was cancelled or
            ' threw.
            If frmSachKto IsNot Nothing Then frmSachKto.Dispose()
        End Try
    End Sub

    Private Sub uneSACHKTO_Felder_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneKTO_ANZ.Leave, _
                                                                                                     uneKTO_ANF.Leave, _
                                                                                                    uneKTO_WERW_EUST.Leave, _
                                                                                                      uneNUM4.Leave, _
                                                                                                       uneKTO_SKONTO.Leave, _
                                                                                                        uneKTO_AB.Leave, _
                                                                                                      uneKTO_STEUER.Leave
        Me.iBS_F2TasteAus()
    End Sub


    ''' <summary>
    ''' Grid im Kopf Initialisieren
    ''' </summary>
    Private Sub ucboZM_UMSATZART_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboZM_UMSATZART.InitializeLayout
        ' Sets up the dropdown with two visible columns: the code column ZM_UMSATZART ("Art",
        ' width 20) and TEXT ("Bezeichnung"). All other columns are hidden.
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        'Spaltenheader 
        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        'Spalten formatieren
        Dim Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each Spalte In e.Layout.Bands(0).Columns
            Select Case Spalte.Key.ToUpper
                Case "ZM_UMSATZART"
                    Spalte.Header.Caption = "Art"
                    Spalte.Width = 20
                    Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case "TEXT"
                    Spalte.Header.Caption = "Bezeichnung"
                    ' TEXT is given width 1 because it is placed last, so ExtendLastColumn
                    ' stretches it over all the space left after the code column.
                    Spalte.Width = 1
                    Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case Else
                    'Nicht sichtbare Spalten verstecken
                    Spalte.Hidden = True
            End Select
        Next
        'Headerposition festlegen
        Dim HeaderPosition As Integer = 0
        'Spaltenköpfe 

        e.Layout.Bands(0).Columns("ZM_UMSATZART").Header.VisiblePosition = HeaderPosition
        HeaderPosition += 1
        ' Puts TEXT to the right of the code column, at visible position 1, which makes it the
        ' last column and the one that gets extended.
        e.Layout.Bands(0).Columns("TEXT").Header.VisiblePosition = HeaderPosition
        HeaderPosition += 1

    End Sub

    ''' <summary>
    ''' Neue Suche starten
    ''' </summary>
    Private Sub tsmiMaskeMaskeNeueSuche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeMaskeNeueSuche.Click
        'Suchbutton betätigen
        Me.tsbSuchen.PerformClick()
    End Sub

    ''' <summary>
    ''' Opens the FISteuerschluesselKopieren dialog modally. The form does nothing with the dialog's
    ''' result.
    ''' </summary>
    Private Sub tsmiFKTFISteuerschluesselKopieren_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiFKTFISteuerschluesselKopieren.Click
        Dim FISK As FISteuerschluesselKopieren = Nothing
        Try
            FISK = New FISteuerschluesselKopieren
            FISK.ShowDialog()
        Catch ex As System.Exception
            Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' The dialog is closed and then disposed in Finally, so it is released even if
            ' ShowDialog throws.
            If FISK IsNot Nothing Then
                FISK.Close()
                FISK.Dispose()
            End If
        End Try
    End Sub

End Class
