' Handles layout and navigation events for a form that manages addresses together with their
' Freistellung, USt1TG and Bescheinigung records. The address grid gets its columns set up once
' during InitializeLayout. Its row-selector header button clears filters instead of opening a
' column chooser. Every tab change unbinds the detail grids and may open the SDS viewer. The newly
' active tab then rebinds its own grid, resets its input fields and reloads its history. The FS,
' UST1TG and SB tabs all need an active row in ugAdressen, and they share iBSEbene/Ebene() and the
' dtHIFREISTELLUNG table.
Imports iBS
Imports iBSWindowsControls2
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports System.Array
Imports System.Drawing.Color
Imports System.Drawing
Imports System.Resources
Imports System.Data.DataTable
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Security.Permissions
Imports sev.Mapping
Imports sev.Schema
Imports sev.DTA
Imports sev.util
Imports sev
Imports VS.SEV
Imports VS.SEV.Interfaces
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW
Imports VS

Partial Public Class GLSUBVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Events - GL"

    ''' <summary>
    ''' Runs in four stages: band-wide settings, then per-column setup chosen by lowercase key, then
    ''' a fixed visible order, then stored layout and translation. If anything throws, the error
    ''' goes to Fehlermeldung and the method exits with the layout only partly applied.
    ''' </summary>
    Private Sub ugAdressen_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAdressen.InitializeLayout
        Try
            With e.Layout
                ' Empty rows combined with ScrollToFill keep the grid area filled even when only a
                ' few addresses are loaded.
                .EmptyRowSettings.ShowEmptyRows = True
                .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
                .UseFixedHeaders = True
                .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

                'Alle anderen aktivieren
                .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                ' Filtering applies to all rows of the band; the filter row itself is set up
                ' further down by iBSuGrid_InitializeFilterRow.
                .Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
                .Override.HeaderClickAction = UltraWinGrid.HeaderClickAction.SortSingle
                .Override.FixedHeaderIndicator = UltraWinGrid.FixedHeaderIndicator.None

                .Override.CellAppearance.BorderColor = Color.Silver
                .Override.RowAppearance.BorderColor = Color.Silver

                .Override.AllowAddNew = AllowAddNew.Yes
                .Override.AllowDelete = DefaultableBoolean.False
                .Override.CellAppearance.TextVAlign = VAlign.Middle

                .Override.CellClickAction = CellClickAction.EditAndSelectText
                .Override.RowSelectors = DefaultableBoolean.True
                .Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                ' The image marks this header button as a filter switch.
                ' BeforeColumnChooserDisplayed cancels the chooser, so clicking the button clears
                ' the filters instead.
                .Override.RowSelectorHeaderAppearance.Image = My.Resources.Filter_Aus_16
                .Override.SelectTypeCell = SelectType.Single
                .Override.SelectTypeCol = SelectType.None
                .Override.SelectTypeRow = SelectType.Single

                .Override.HeaderStyle = HeaderStyle.Standard

                'Zeilenfilter aktivieren
                Call iBSuGrid_InitializeFilterRow(ugAdressen)

                Dim vpos As Integer


                ' XE_MAIL1 is an unbound column added here only to carry the mail button. It must
                ' exist before the loop styles it and before the positioning block below looks it
                ' up by key.
                .Bands(0).Columns.Add("XE_MAIL1")

                ' The grid starts sorted by IDENT ascending (False means not descending), and
                ' IDENT is shown as the scroll tip.
                .Bands(0).SortedColumns.Add("IDENT", False)
                .Bands(0).ScrollTipField = "IDENT"

                For Each oGridColumn As UltraGridColumn In .Bands(0).Columns
                    With oGridColumn
                        ' Every column starts read-only and out of the tab order. The cases below
                        ' only change captions, widths, styles and visibility. Case Else hides any
                        ' column not listed, so a new data column stays invisible until it gets
                        ' its own case.
                        .CellActivation = Activation.NoEdit
                        .CellClickAction = CellClickAction.EditAndSelectText
                        .AllowRowFiltering = DefaultableBoolean.True
                        .TabStop = False
                        ' Keys are matched in lowercase, so the casing delivered by the data
                        ' source does not matter. The positioning block below looks columns up
                        ' with uppercase keys instead.
                        Select Case .Key.ToLower
                            Case "ident" : .Header.Caption = "Adr.Nr." : .Width = 60 : .Format = "0" : .CellAppearance.TextHAlign = HAlign.Left : .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left : .Header.ToolTipText = "Adress-Nr."
                            Case "xanz_glfreistellung" : .Header.Caption = "FS" : .Style = UltraWinGrid.ColumnStyle.Button : .ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always : .Width = 60 : .CellAppearance.TextHAlign = HAlign.Center : .Header.Appearance.TextHAlign = HAlign.Center : .Header.ToolTipText = "Freistellung"
                            ' Only the Hidden assignment depends on MitUST1TG. The statements on
                            ' the next line run in either case, so the column is styled even when
                            ' hidden. The SB case works the same way with MitSB.
                            Case "xanz_ust1tg" : If MitUST1TG = False Then .Hidden = True
                                .Header.Caption = "USt1TG" : .Style = UltraWinGrid.ColumnStyle.Button : .ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always : .Width = 60 : .CellAppearance.TextHAlign = HAlign.Center : .Header.Appearance.TextHAlign = HAlign.Center : .Header.ToolTipText = "USt 1 TG"
                            Case "xanz_glbescheinigung" : If MitSB = False Then .Hidden = True
                                .Header.Caption = "SB" : .Style = UltraWinGrid.ColumnStyle.Button : .ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always : .Width = 60 : .CellAppearance.TextHAlign = HAlign.Center : .Header.Appearance.TextHAlign = HAlign.Center : .Header.ToolTipText = "Sonstige Bescheinigungen"
                            Case "name1" : .Header.Caption = "Name1" : .Width = 180 : .CellAppearance.TextHAlign = HAlign.Left : .Header.Appearance.TextHAlign = HAlign.Left : .Header.ToolTipText = "Name1"
                            Case "name2" : .Header.Caption = "Name2" : .Width = 150 : .CellAppearance.TextHAlign = HAlign.Left : .Header.Appearance.TextHAlign = HAlign.Left : .Header.ToolTipText = "Name2"
                            Case "str" : .Header.Caption = "Straße" : .Width = 180 : .CellAppearance.TextHAlign = HAlign.Left : .Header.Appearance.TextHAlign = HAlign.Left : .Header.ToolTipText = "Straße"
                            Case "lkz" : .Header.Caption = "Land" : .Width = 50 : .CellAppearance.TextHAlign = HAlign.Left : .Header.Appearance.TextHAlign = HAlign.Left : .Header.ToolTipText = "Land" : .ValueList = LadeVL_LKZ()
                            ' PLZ_STR gets no tooltip, unlike the other visible text columns.
                            Case "plz_str" : .Header.Caption = "PLZ" : .Width = 70 : .CellAppearance.TextHAlign = HAlign.Left : .Header.Appearance.TextHAlign = HAlign.Left : .TabStop = False
                            Case "ort" : .Header.Caption = "Ort" : .Width = 180 : .CellAppearance.TextHAlign = HAlign.Left : .Header.Appearance.TextHAlign = HAlign.Left : .Header.ToolTipText = "Ort"
                            Case "mc" : .Header.Caption = "Matchcode" : .Width = 200 : .CellAppearance.TextHAlign = HAlign.Left : .Header.Appearance.TextHAlign = HAlign.Left : .Header.ToolTipText = "Matchcode"
                            ' The caption is only 25 pixels wide because the column shows just the
                            ' Mail_16 image, centred on an always-visible button.
                            Case "xe_mail1" : .Header.Caption = "MailTo" : .Style = UltraWinGrid.ColumnStyle.Button : .CellButtonAppearance.Image = My.Resources.Mail_16 : .ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always : .Width = 25
                                .CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center : .Header.Appearance.TextHAlign = HAlign.Center : .Header.ToolTipText = "MailTo"
                            Case "e_mail1" : .Header.Caption = "Email" : .Width = 200 : .ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always : .CellAppearance.TextHAlign = HAlign.Left : .Header.Appearance.TextHAlign = HAlign.Left : .Header.ToolTipText = "Email"
                            Case Else : .Hidden = True
                        End Select
                    End With
                Next

                'Spaltenanordnung
                vpos = 0
                ' vpos hands out consecutive positions 0 through 12 in the listed order. Hidden
                ' columns such as XANZ_UST1TG with MitUST1TG off still use up a position. All
                ' thirteen keys must exist in band 0 for this block to complete.
                .Bands(0).Columns.Item("IDENT").Header.VisiblePosition = vpos : vpos = vpos + 1
                .Bands(0).Columns.Item("XANZ_GLFREISTELLUNG").Header.VisiblePosition = vpos : vpos = vpos + 1
                .Bands(0).Columns.Item("XANZ_UST1TG").Header.VisiblePosition = vpos : vpos = vpos + 1
                .Bands(0).Columns.Item("XANZ_GLBESCHEINIGUNG").Header.VisiblePosition = vpos : vpos = vpos + 1
                .Bands(0).Columns.Item("NAME1").Header.VisiblePosition = vpos : vpos = vpos + 1
                .Bands(0).Columns.Item("NAME2").Header.VisiblePosition = vpos : vpos = vpos + 1
                .Bands(0).Columns.Item("STR").Header.VisiblePosition = vpos : vpos = vpos + 1
                .Bands(0).Columns.Item("LKZ").Header.VisiblePosition = vpos : vpos = vpos + 1
                .Bands(0).Columns.Item("PLZ_STR").Header.VisiblePosition = vpos : vpos = vpos + 1
                .Bands(0).Columns.Item("ORT").Header.VisiblePosition = vpos : vpos = vpos + 1
                .Bands(0).Columns.Item("MC").Header.VisiblePosition = vpos : vpos = vpos + 1
                .Bands(0).Columns.Item("XE_MAIL1").Header.VisiblePosition = vpos : vpos = vpos + 1
                .Bands(0).Columns.Item("E_MAIL1").Header.VisiblePosition = vpos : vpos = vpos + 1
            End With

            'vorhandene Spaltenbreiten laden
            If ugAdressen.iBSLayoutVerwalten = True Then ugAdressen.iBSLayoutLaden()

            ' Translation runs last so that it sees the captions set above.
            Call iBSTranslateGrid(ugAdressen)

        Catch ex As Exception
            Dim st As New StackTrace()
            ' The Fehlermeldung object is built from the current stack trace and the exception and
            ' is not used afterwards.
            Dim objFehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the column chooser with a reset: constructing Loesche_alle_Filter on ugAdressen
    ''' removes its filters. Cancel is also set in the Catch block, so the chooser stays closed even
    ''' if the reset throws.
    ''' </summary>
    Private Sub ugAdressen_BeforeColumnChooserDisplayed(sender As Object, e As BeforeColumnChooserDisplayedEventArgs) Handles ugAdressen.BeforeColumnChooserDisplayed
        Try
            'Spaltenfilter entfernen falls vorhanden
            Dim objLA As New Loesche_alle_Filter(ugAdressen)
            'Column Chooser ausblenden
            e.Cancel = True
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim objFehler As New Fehlermeldung(st, ex, False, "")
            e.Cancel = True
            Exit Sub
        End Try
    End Sub

    Private Sub utcPGM_ActiveTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs) Handles utcPGM.ActiveTabChanged
        Try

            ' All three detail grids are unbound first. Only the tab being activated rebinds its
            ' own grid, so every other tab's grid stays empty.
            ugFS.DataSource = Nothing
            ugUST1TG.DataSource = Nothing
            ugSBdruckenSB_ART.DataSource = Nothing

            ' Both menu items default to disabled; only the ADRESSEN case turns them back on.
            tsmiAnzeige.Enabled = False
            tsmiInitSDS.Enabled = False

            ' When SDSArchiv is "JA", every tab change passes SDSViewer_Handle to
            ' TELLERIO_OpenViewer and stores the handle it returns back into the same field.
            If iBSVariable.GLDLLVar.SDSArchiv = "JA" Then
                'SDS Kontext anmelden wenn AKV
                SDSViewer_Handle = SDSModule.TELLERIO_OpenViewer(iBSVariable.GLDLLVar.SDSHandle, SDSViewer_Handle, "", 0, 0, 0, 0)
                'Titel setzen (öffnet dann SDSServer)
                Call SDSModule.TELLERIO_SetViewerTitle(iBSVariable.GLDLLVar.SDSHandle, SDSViewer_Handle, "")
            End If

            ' The tab key is upper-cased, so tab keys match regardless of their casing.
            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case "ADRESSEN"
                    iBSEbene = 1
                    Call Ebene()
                    tsmiAnzeige.Enabled = True
                    tsmiEIBEbisher.Enabled = False
                    tsmiInitSDS.Enabled = True
                    ' The count is refreshed only when an address row is active; with no active
                    ' row this step is skipped.
                    If ugAdressen.ActiveRow Is Nothing = False Then
                        Call AktualisiereAnzahl(ugAdressen.ActiveRow)
                    End If
                Case "FS"
                    ' The grid is bound before the address check. If no address is active, the
                    ' handler switches back to ADRESSEN and shows a message. It then keeps going:
                    ' it still clears the fields and calls LadeHIFREISTELLUNG.
                    ugFS.DataSource = dtHIFREISTELLUNG
                    If ugAdressen.ActiveRow Is Nothing = True Then
                        utcPGM.Tabs("ADRESSEN").Active = True
                        utcPGM.ActiveTab.Selected = True
                        MessageBox.Show("Bitte eine Adresse auswählen", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    iBSEbene = 1
                    Call Ebene()
                    uneFS_LFDNR.Value = Nothing
                    udteFS_GUELTIG_VON.Value = Nothing
                    udteFS_GUELTIG_BIS.Value = Nothing
                    uneFS_FIN_NR.Value = Nothing
                    uteFS_T_FIN_NR.Text = ""
                    ucboFS_BUNDESLAND.Value = Nothing
                    uteFS_STEUER_NR.Text = ""
                    uteFS_SICHERHEITS_NR.Text = ""
                    ' The FIRMA combo is reset to 0 rather than to Nothing like the other inputs.
                    ucboFS_FIRMA.Value = 0
                    ucboFS_FREIBETRAG.Value = Nothing
                    uneR_BETRAG.Value = Nothing
                    uneZ_BETRAG.Value = Nothing
                    uneAB_STEUER.Value = Nothing
                    Call LadeHIFREISTELLUNG()
                    ' Activates and selects the last row. For example, with 3 rows, index 2
                    ' becomes active.
                    If ugFS.Rows.Count > 0 Then
                        ugFS.Rows(ugFS.Rows.Count - 1).Activated = True
                        ugFS.ActiveRow.Selected = True
                    End If
                    tsmiEIBEbisher.Enabled = True
                Case "FSDRUCKEN"
                    ' The print selection is preset to "PERSKTO" on every visit to this tab.
                    uosFSdrucken.Value = "PERSKTO"
                Case "UST1TG"
                    ' ugUST1TG is bound to the same dtHIFREISTELLUNG table as ugFS. As in the FS
                    ' case, the address check does not stop the reset and load that follow.
                    ugUST1TG.DataSource = dtHIFREISTELLUNG
                    If ugAdressen.ActiveRow Is Nothing = True Then
                        utcPGM.Tabs("ADRESSEN").Active = True
                        utcPGM.ActiveTab.Selected = True
                        MessageBox.Show("Bitte eine Adresse auswählen", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    iBSEbene = 1
                    Call Ebene()
                    uneUST1TG_LFDNR.Value = Nothing
                    udteUST1TG_GUELTIG_VON.Value = Nothing
                    udteUST1TG_GUELTIG_BIS.Value = Nothing
                    uneUST1TG_FIN_NR.Value = Nothing
                    uteUST1TG_T_FIN_NR.Text = ""
                    ucboUST1TG_BUNDESLAND.Value = Nothing
                    uteUST1TG_STEUER_NR.Text = ""
                    Call LadeHIUST1TG()
                    If ugUST1TG.Rows.Count > 0 Then
                        ugUST1TG.Rows(ugUST1TG.Rows.Count - 1).Activated = True
                        ugUST1TG.ActiveRow.Selected = True
                    End If
                    ' tsmiEIBEbisher is disabled on this tab, while the FS and SB tabs enable it.
                    tsmiEIBEbisher.Enabled = False
                Case "SB"
                    If ugAdressen.ActiveRow Is Nothing = True Then
                        utcPGM.Tabs("ADRESSEN").Active = True
                        utcPGM.ActiveTab.Selected = True
                        MessageBox.Show("Bitte eine Adresse auswählen", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    iBSEbene = 1
                    Call Ebene()
                    uneSB_LFDNR.Value = Nothing
                    udteSB_GUELTIG_VON.Value = Nothing
                    udteSB_GUELTIG_BIS.Value = Nothing
                    uteSB_KTEXT.Text = ""
                    uneSB_BETRAG1.Value = Nothing
                    udteSB_DAT_WIEDERVORLAGE.Value = Nothing
                    uteSB_BEANTRAGT_VON.Text = ""
                    udteSB_BEANTRAGT_AM.Value = Nothing
                    udteSB_ERHALTEN_AM.Value = Nothing
                    uteSB_LTEXT.Text = ""
                    Call LadeHIBESCHEINIGUNG()
                    ' After loading, the SB grid is collapsed and no row is activated, unlike the
                    ' FS and UST1TG tabs.
                    ugSB.Rows.CollapseAll(False)
                    tsmiEIBEbisher.Enabled = True
                Case "SBDRUCKEN"

                    ' Every XAW flag in dtSB_ART is reset to False before rebinding, so selections
                    ' from a previous visit are cleared each time the tab opens.
                    For Each oRow As Data.DataRow In dtSB_ART.Rows
                        oRow.Item("XAW") = False
                    Next
                    ugSBdruckenSB_ART.DataSource = dtSB_ART
            End Select



        Catch ex As Exception
            Dim st As New StackTrace()
            ' Errors are reported through Fehlermeldung and the handler exits. Any grids already
            ' unbound stay unbound, and menu items already disabled stay disabled.
            Dim objFehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try
    End Sub


#End Region

End Class
