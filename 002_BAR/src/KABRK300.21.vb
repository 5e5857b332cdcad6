' Drives field-by-field entry in the RDANZ grid each time one of its cells becomes active. The
' handler first blocks all entry when the form's KZ marks the report as booked or cancelled ("B"
' or "S"). Otherwise it switches on the active column's key. The row's own KZ_ marker decides
' whether a field is skipped by tabbing onward or offered for input. For fields offered for input,
' it shows the matching lookup grid beside RDANZ, filters it through SUCHEN, sets a status-bar
' hint and leaves edit mode. The flags StartMerker and KeineEvents, shared with the rest of the
' class, let other code silence the handler.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports GL
Imports CYLARIA.ENTW
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Because most branches move the active cell themselves through PerformAction, one activation
    ''' can raise this event again for the next cell, so a single keystroke may cascade across
    ''' several skipped fields until one is offered for input.
    ''' </summary>
    Private Sub RDANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles RDANZ.AfterCellActivate
        Try
            ' StartMerker blocks the handler for as long as it is set; KeineEvents is a one-shot
            ' switch that swallows exactly one activation and then clears itself, so code that
            ' sets it must expect only the next event to be ignored.
            If StartMerker Then Exit Sub
            If KeineEvents Then
                KeineEvents = False
                Exit Sub
            End If
            Dim ZeilenKZ As String
            ' The lock uses the form-level KZ, not the row marker; booked or cancelled reports
            ' reject every cell, whatever the column.
            If KZ.Value = "B" Or KZ.Value = "S" Then
                ' Keine Änderungen mehr erlaubt
                ASKText = ""
                ' The ASK dialog is assembled in ASKText by key: T0–T5 carry text lines and B0–B5
                ' button captions, with blanks left unused; BI is set to "!".
                PutItemID(ASKText, "T0", "Gebuchte oder stornierte Berichtsdaten können nicht mehr erfasst oder geändert werden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "OK (und Kopie in Zwischenablage)")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")
                ' DollarStatus is reset before ASK so a stale result cannot trigger the copy; a
                ' result of 2 copies the active cell's text to the clipboard, and clipboard
                ' failures are ignored.
                DollarStatus = 0
                ASK()
                If DollarStatus = 2 Then
                    Try
                        Clipboard.SetText(RDANZ.ActiveCell.Text)
                    Catch ex As Exception
                    End Try
                End If
                ' Deactivating the cell and moving focus to H_RNR keeps the locked grid from
                ' entering edit mode.
                RDANZ.ActiveCell.Selected = False
                RDANZ.ActiveCell.Activated = False
                H_RNR.Focus()
                Exit Sub
            End If
            ' While ebene is 1, the first cell activation raises it to 3 and calls L_SCHALTEN;
            ' later activations skip this as long as ebene is no longer 1.
            If ebene = 1 Then
                ebene = 3
                L_SCHALTEN()
            End If
            Try
                ' In Visual Basic a string compared with Nothing using = also matches "", so an
                ' empty key exits too; a missing active cell throws and exits through the Catch.
                If RDANZ.ActiveCell.Column.Key = Nothing Then
                    Exit Sub
                End If
            Catch ex As Exception
                Exit Sub
            Finally
            End Try
            ZeilenKZ = ""
            Try
                ' CStr throws on a DBNull cell, so an unset marker falls back to "", and ""
                ' matches none of the skip lists below.
                ZeilenKZ = CStr(RDANZ.ActiveRow.Cells("KZ_").Value)
            Catch ex As Exception
                ZeilenKZ = ""
            End Try
            ' These are the defaults for every column: only BEZ re-enables tsm_TEXT, and only UST
            ' swaps RKANZ for MWANZ.
            tsm_TEXT.Enabled = False
            RKANZ.Show()
            MWANZ.Hide()

            Select Case RDANZ.ActiveCell.Column.Key
                Case "KZ_"
                    MyBase.iBS_SetStatusText("Kennzeichen der Zeile (siehe Anzeige rechts). Hinweis: Mit der Taste 'Einfg' kann an dieser Stelle eine neue Zeile eingefügt werden!")
                    RDANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                    KZANZ.Show()
                    MAANZ.Hide()
                    OZANZ.Hide()
                    KSANZ.Hide()
                    GWANZ.Hide()
                    MBANZ.Hide()
                    Try
                        ' When the marker cell is empty and tsm_LEKZ is checked, the row inherits
                        ' LetztesKZ; any failure of the comparison or assignment is silently
                        ' ignored.
                        If RDANZ.ActiveRow.Cells("KZ_").Value = "" Then
                            If tsm_LEKZ.Checked = True Then
                                RDANZ.ActiveRow.Cells("KZ_").Value = LetztesKZ
                            End If
                        End If
                    Catch ex As Exception
                    End Try

                Case "BNR"
                    ' Rows marked "*", "#", "R", "Z" or "S" never take a report number; the tab
                    ' moves on and re-enters this handler for the next column.
                    If ZeilenKZ = "*" Or ZeilenKZ = "#" Or ZeilenKZ = "R" Or ZeilenKZ = "Z" Or ZeilenKZ = "S" Then
                        ' BDA in Ifort
                        RDANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                    Else
                        MyBase.iBS_SetStatusText("Berichtsnummer. [Enter·Pfeil↓·Tab=Nächstes Feld | Pfeil↑=Voriges Feld · Bild↓=Neue Zeile | Bild↑=Vorige Zeile]")
                        RDANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                    End If

                Case "BDA"
                    ' KATALOG takes priority: the article grid MAANZ is shown whenever a catalogue
                    ' is set, and OZANZ only for a project without a catalogue. The same pattern
                    ' repeats for MEN, ME_ and BEZ.
                    If KATALOG.Value <> "" Then
                        MAANZ.Show()
                        tsm_NAV.Enabled = True
                    End If
                    If PROJEKT.Value <> "" And KATALOG.Value = "" Then
                        OZANZ.Show()
                        tsm_NAV.Enabled = True
                    End If
                    ' Only markers "L", "B" and "D" accept a date; every other marker, including
                    ' an empty one, tabs onward and ends the handler immediately.
                    If ZeilenKZ = "L" Or ZeilenKZ = "B" Or ZeilenKZ = "D" Then
                        MyBase.iBS_SetStatusText("Berichts- oder Lieferdatum [Enter·Pfeil↓·Tab=Nächstes Feld | Pfeil↑=Voriges Feld · Bild↓=Neue Zeile | Bild↑=Vorige Zeile]")
                        ' Nächste Zeile
                        RDANZ.DisplayLayout.ActiveRow.Cells("BDA").EditorComponent = UDT_BDA
                        RDANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                    Else
                        RDANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                        Exit Sub
                    End If

                Case "ANR"
                    ' The article or position field is skipped when neither a catalogue nor a
                    ' project is set, or when the row is a calculation ("R").
                    If (KATALOG.Value = "" And PROJEKT.Value = "") Or ZeilenKZ = "R" Then
                        ' ANR in Ifort
                        RDANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                    Else
                        If KATALOG.Value <> "" Then
                            MAANZ.Show()
                            SUCHEN(dvKASMAT, "", False)
                            MyBase.iBS_SetStatusText("Artikelnummer [Enter·Pfeil↓·Tab=Nächstes Feld | Pfeil↑=Voriges Feld · Bild↓=Neue Zeile | Bild↑=Vorige Zeile]")
                            ' With a catalogue, an existing article number preselects the first
                            ' MAANZ row whose trimmed OZ equals the trimmed cell value; a failed
                            ' lookup is ignored and leaves the grid unselected.
                            If iBSStr(RDANZ.ActiveCell.Value).Trim <> "" Then
                                ' Suchen, um Zeile der Maske zu SUCHEN!
                                Try
                                    For I As Integer = 0 To MAANZ.Rows.Count - 1
                                        If iBSStr(MAANZ.Rows(I).Cells("OZ").Value).Trim = iBSStr(RDANZ.ActiveCell.Value).Trim Then
                                            ' Zeile gefunden
                                            MAANZ.Rows(I).Cells("OZ").Activated = True
                                            MAANZ.Rows(I).Cells("OZ").Selected = True
                                            Exit For
                                        End If
                                    Next
                                Catch ex As Exception
                                End Try
                            End If
                        Else
                            ' Without a catalogue but with a project, the position grid OZANZ is
                            ' filtered instead, and no row is preselected.
                            OZANZ.Show()
                            SUCHEN(dvKABPOS, "", False)
                            MyBase.iBS_SetStatusText("Positionsnummer [',' wird automatisch in '.' umgewandelt!] [Enter·Pfeil↓·Tab=Nächstes Feld | Pfeil↑=Voriges Feld · Bild↓=Neue Zeile | Bild↑=Vorige Zeile]")
                        End If
                    End If
                    ' Merken, wie sie ursprünglich im Positionsfeld stand. Wird von MET_OZ geprüft!
                    anr_org = iBSStr(RDANZ.ActiveRow.Cells("ANR").Value).Trim
                    ' Nächste Zeile
                    RDANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)

                Case "MEN"
                    If KATALOG.Value <> "" Then
                        MAANZ.Show()
                        tsm_NAV.Enabled = True
                    End If
                    If PROJEKT.Value <> "" And KATALOG.Value = "" Then
                        OZANZ.Show()
                        tsm_NAV.Enabled = True
                    End If
                    ' Quantity follows the same skip list as BNR, after the lookup grid has been
                    ' chosen.
                    If ZeilenKZ = "*" Or ZeilenKZ = "#" Or ZeilenKZ = "R" Or ZeilenKZ = "Z" Or ZeilenKZ = "S" Then
                        ' MEN in Ifort
                        RDANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                    Else
                        MyBase.iBS_SetStatusText("Menge [Enter·Pfeil↓·Tab=Nächstes Feld | Pfeil↑=Voriges Feld · Bild↓=Neue Zeile | Bild↑=Vorige Zeile]")
                        RDANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                    End If

                Case "ME_"
                    If KATALOG.Value <> "" Then
                        MAANZ.Show()
                        tsm_NAV.Enabled = True
                    End If
                    If PROJEKT.Value <> "" And KATALOG.Value = "" Then
                        OZANZ.Show()
                        tsm_NAV.Enabled = True
                    End If
                    ' The unit field uses the same skip list as the quantity field.
                    If ZeilenKZ = "*" Or ZeilenKZ = "#" Or ZeilenKZ = "R" Or ZeilenKZ = "Z" Or ZeilenKZ = "S" Then
                        ' ME_ in Ifort
                        RDANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                    Else
                        MyBase.iBS_SetStatusText("Mengeneinheit [Enter·Pfeil↓·Tab=Nächstes Feld | Pfeil↑=Voriges Feld · Bild↓=Neue Zeile | Bild↑=Vorige Zeile]")
                        ' Wenn ME stat MEN, dann muss wohl eine Fehlermeldung bzgl. ungültiger ME kommen oder doch neue eingeben!
                        RDANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                    End If

                Case "BEZ"
                    If KATALOG.Value <> "" Then
                        MAANZ.Show()
                        tsm_NAV.Enabled = True
                    End If
                    If PROJEKT.Value <> "" And KATALOG.Value = "" Then
                        OZANZ.Show()
                        tsm_NAV.Enabled = True
                    End If
                    ' BEZ is the only column that enables tsm_TEXT, and it always stays editable
                    ' whatever the marker.
                    tsm_TEXT.Enabled = True
                    MyBase.iBS_SetStatusText("Bezeichnung der Leistung oder Rechenansatz [Eingabe: #Suchtext sucht im LV oder Artikelstamm]. [Enter·Pfeil↓·Tab=Nächstes Feld | Pfeil↑=Voriges Feld · Bild↓=Neue Zeile | Bild↑=Vorige Zeile]")
                    RDANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                    ' RD_TEXT mirrors the trimmed description so the text panel shows it.
                    RD_TEXT.Value = iBSStr(RDANZ.ActiveRow.Cells("BEZ").Value).Trim
                    Try
                        ' For calculation rows the text is split at the first "=". Example: "A*B =
                        ' 12.5 m" gives WA_BEZ {"12.5","m"} and WA_PARA {"A*B "," 12.5 m"}, so
                        ' RD_TEXT becomes "A*B " + " " + "m".
                        If RDANZ.ActiveRow.Cells("KZ_").Value = "R" And RD_TEXT.Value <> "" Then
                            Dim WA_BEZ As String() = RD_TEXT.Value.Substring(RD_TEXT.Value.IndexOf("="c) + 1).Trim().Split(" "c)
                            Dim WA_PARA As String() = RD_TEXT.Value.Split("="c)
                            Try
                                ' With no "=", WA_PARA has one element and AndAlso stops before
                                ' WA_BEZ(1) is read, leaving RD_TEXT unchanged. "A*B = 12.5"
                                ' leaves WA_BEZ with a single element, so WA_BEZ(1) throws and the
                                ' Catch keeps only WA_PARA(0), "A*B ".
                                If WA_PARA.Length > 1 AndAlso WA_BEZ(1) <> "" Then
                                    ' Rechnung: Hier liegt ein numerischer Wert hinter dem Rechenansatz als Bezeichnung, Dieses steht doch hier als Wert im Parameterfeld und wird NICHT in der Bezeichnung gebraucht (D-A-Doppelbez....)
                                    RD_TEXT.Value = WA_PARA(0) + " " + WA_BEZ(1)
                                End If
                            Catch ex As Exception
                                ' Die Info steht anscheinend doch nur im Parameterfeld nach der Bezeichnung. D-A-Doppelbez....
                                RD_TEXT.Value = WA_PARA(0)
                            End Try
                        End If
                    Catch ex As Exception
                    End Try

                Case "FAK"
                    ' For "*" and "R" rows, factor or amount is the last field: the grid moves to
                    ' the next row and activates its KZ_ cell, which re-enters this handler at the
                    ' marker column. A subtotal ("Z") only tabs on and leaves edit mode.
                    If ZeilenKZ = "*" Or ZeilenKZ = "R" Then
                        RDANZ.PerformAction(UltraGridAction.NextRowByTab, False, False)
                        RDANZ.ActiveRow.Cells("KZ_").Activated = True
                    ElseIf ZeilenKZ = "Z" Then
                        ' Springen von Zwischensumme und noch leerer Zeile auf letzte Zeile
                        RDANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                        RDANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                    Else
                        MyBase.iBS_SetStatusText("Faktor bzw. Betrag. [Enter·Pfeil↓·Tab=Nächstes Feld | Pfeil↑=Voriges Feld · Bild↓=Neue Zeile | Bild↑=Vorige Zeile]")
                        RDANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                    End If

                Case "UST"
                    ' The tax-key filter runs before the marker check, so it is applied even when
                    ' the field is skipped.
                    SUCHEN(dvGLSL_UST, "", False)
                    If ZeilenKZ = "*" Or ZeilenKZ = "R" Or ZeilenKZ = "Z" Or ZeilenKZ = "S" Then
                        ' UST in Ifort
                        RDANZ.PerformAction(UltraGridAction.NextRowByTab, False, False)
                        RDANZ.ActiveRow.Cells("KZ_").Activated = True
                    Else
                        RKANZ.Hide()
                        MWANZ.Show()
                        ' The tax grid fills the space right of the splitter; for example a
                        ' splitter 1200 wide with SplitterDistance 800 gives MWANZ a width of 400.
                        ' FSANZ and KSANZ are sized the same way.
                        MWANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
                        MyBase.iBS_SetStatusText("Umsatzsteuerschlüssel [Enter·Pfeil↓·Tab=Nächstes Feld | Pfeil↑=Voriges Feld · Bild↓=Neue Zeile | Bild↑=Vorige Zeile]")
                        RDANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                    End If

                Case "USB"
                    ' USB is never entered directly; activation always tabs past it, as with ERG
                    ' below.
                    RDANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)

                Case "PRO"
                    If ZeilenKZ = "*" Or ZeilenKZ = "R" Then
                        RDANZ.PerformAction(UltraGridAction.NextRowByTab, False, False)
                        RDANZ.ActiveRow.Cells("KZ_").Activated = True
                    Else
                        MyBase.iBS_SetStatusText("Prozentualer Nachlaß [Enter·Pfeil↓·Tab=Nächstes Feld | Pfeil↑=Voriges Feld · Bild↓=Neue Zeile | Bild↑=Vorige Zeile]")
                        ' Folgezeile
                        RDANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                    End If

                Case "ERG"
                    RDANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)

                Case "SAK"
                    ' Marked rows end at the ledger account and continue on the next row's marker
                    ' cell.
                    If ZeilenKZ = "*" Or ZeilenKZ = "#" Or ZeilenKZ = "R" Or ZeilenKZ = "Z" Or ZeilenKZ = "S" Then
                        RDANZ.PerformAction(UltraGridAction.NextRowByTab, False, False)
                        RDANZ.ActiveRow.Cells("KZ_").Activated = True
                    Else
                        ' Mit UST zusammen!
                        SUCHEN(dvFISACH, "", False)
                        FSANZ.Show()
                        FSANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
                        KSANZ.Hide()
                        GWANZ.Hide()
                        MyBase.iBS_SetStatusText("Sachkonto [Enter·Pfeil↓·Tab=Nächstes Feld | Pfeil↑=Voriges Feld · Bild↓=Neue Zeile | Bild↑=Vorige Zeile]")
                        RDANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)

                        ' An empty or zero account takes sak_vorgabe when that default is
                        ' positive, but a default written this way does not preselect an FSANZ row
                        ' because the search sits in the Else branch.
                        If iBSInt(RDANZ.ActiveCell.Value) = 0 Then
                            If sak_vorgabe > 0 Then
                                ' Wert eintragen
                                RDANZ.ActiveCell.Value = sak_vorgabe
                            End If
                        Else
                            ' An existing account preselects the first FSANZ row whose KTO equals
                            ' the integer value.
                            For Each R As UltraGridRow In FSANZ.Rows
                                If R.Cells("KTO").Value = iBSInt(RDANZ.ActiveCell.Value) Then
                                    R.Activated = True
                                    R.Selected = True
                                    Exit For
                                End If
                            Next
                        End If
                        ' Weiter...
                    End If

                Case "KST"
                    ' Cost centres are also skipped when B_KOST is disabled, not only for the
                    ' marked rows.
                    If ZeilenKZ = "*" Or ZeilenKZ = "#" Or ZeilenKZ = "R" Or ZeilenKZ = "Z" Or ZeilenKZ = "S" Or Not B_KOST.Enabled Then
                        ' Folgezeile
                        RDANZ.PerformAction(UltraGridAction.NextRowByTab, False, False)
                        RDANZ.ActiveRow.Cells("KZ_").Activated = True
                    Else
                        SUCHEN(dvBBKSTK, "", False)
                        KSANZ.Show()
                        FSANZ.Hide()
                        GWANZ.Hide()
                        KSANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
                        tsm_NAV.Enabled = True
                        MyBase.iBS_SetStatusText("Kostenstelle [Enter·Pfeil↓·Tab=Nächstes Feld | Pfeil↑=Voriges Feld · Bild↓=Neue Zeile | Bild↑=Vorige Zeile]")
                        RDANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)

                        SUCHEN(dvBBKSTK, "", False)
                        ' Unlike the ledger account, the two checks here are separate Ifs, so a
                        ' kst_vorgabe written into an empty cell is then matched against KNR and
                        ' preselected in KSANZ.
                        If iBSInt(RDANZ.ActiveCell.Value) = 0 And kst_vorgabe > 0 Then
                            ' Wert eintragen
                            RDANZ.ActiveCell.Value = kst_vorgabe
                        End If
                        If iBSInt(RDANZ.ActiveCell.Value) > 0 Then
                            For Each R As UltraGridRow In KSANZ.Rows
                                If R.Cells("KNR").Value = iBSInt(RDANZ.ActiveCell.Value) Then
                                    R.Activated = True
                                    R.Selected = True
                                    Exit For
                                End If
                            Next
                        End If
                        ' Weiter...
                    End If

                Case "KTR"
                    ' The cost unit is the final column handled: marked rows wrap to the next
                    ' row's marker cell, and all others simply leave edit mode with no lookup
                    ' grid.
                    If ZeilenKZ = "*" Or ZeilenKZ = "#" Or ZeilenKZ = "R" Or ZeilenKZ = "Z" Or ZeilenKZ = "S" Then
                        ' Folgezeile
                        RDANZ.PerformAction(UltraGridAction.NextRowByTab, False, False)
                        RDANZ.ActiveRow.Cells("KZ_").Activated = True
                    Else
                        MyBase.iBS_SetStatusText("Kostenträger [Enter·Pfeil↓·Tab=Nächstes Feld | Pfeil↑=Voriges Feld · Bild↓=Neue Zeile | Bild↑=Vorige Zeile]")
                        RDANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                    End If

            End Select


        Catch ex As Exception
            ' Any unhandled error produces a generic message box, and a Fehlermeldung is created
            ' from a fresh stack trace and the caught exception; the handler then ends without
            ' rethrowing.
            MessageBox.Show("Exception in AfterCellActivate:", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Dim RE As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub

End Class
