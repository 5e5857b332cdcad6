' Switches the form's controls between a grid level and a mask level for the FS, UST1TG and SB
' tabs, and gives each grid a common look and behaviour. Ebene reads the inherited iBSEbene and
' the active tab key of utcPGM. From these it sets which New, Save and Delete commands are enabled
' (each exists as menu item, toolbar button and, for New and Save, button), the captions of
' btnEnde and btnSpeichern, the archive buttons and which tabs can be selected. At level 2 every
' non-LEER tab other than the active one is disabled, so the user stays on the record being
' edited, and level 1 enables them again. InitGrids works on one iBSuGrid at a time.
Imports GL
Imports System.Windows.Forms
Imports System.Drawing
Imports Infragistics
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.iBSStructure
Imports CYLARIA.ENTW.iBS.iBSEnum

Partial Public Class GLSUBVERW
    Inherits iBSForm


    ''' <summary>
    ''' Levels other than 1 and 2, and tab keys not listed, leave every control unchanged. The key
    ''' is upper-cased before matching, so "fs" and "FS" take the same branch. Any exception, such
    ''' as the one raised when utcPGM has no active tab, goes to Fehlermeldung and is not rethrown.
    ''' </summary>
    Private Sub Ebene()

#Region "int. Variablen"
        ''Zur internen Verwendung 
#End Region 'int. Variablen

        Try
            Select Case MyBase.iBSEbene
                Case 1 'Adressen->Grid
                    Select Case utcPGM.ActiveTab.Key.ToUpper
                        Case "ADRESSEN" 'Adressen
                            ' The ADRESSEN branch only disables New, Save and Delete. Here btnEnde
                            ' reads "Ende" whatever Modal is, and neither the variant nor the tabs
                            ' are touched.
                            btnEnde.Text = "Ende"
                            tsmiMaskeNeuerSatz.Enabled = False
                            tsbNeu.Enabled = False
                            btnNeu.Enabled = False

                            tsmiMaskeSpeichern.Enabled = False
                            tsbSpeichern.Enabled = False
                            btnSpeichern.Enabled = False

                            tsmiMaskeLoeschen.Enabled = False
                            tsbLoeschen.Enabled = False

                        Case "FS"
                            ' Anzeige marks the grid as browse-only. The level-2 branches test for
                            ' this value to decide whether to switch to Bearbeiten.
                            MyBase.iBSVariante = iBSForm.iBSEnumVariante.Anzeige
                            ugFS.Enabled = True 'Grid Fremdsystem
                            tsmiMaskeNeuerSatz.Enabled = True
                            tsbNeu.Enabled = True
                            btnNeu.Enabled = True

                            ' Save stays off at grid level because no record is open in the mask.
                            ' Only the level-2 branches enable it again.
                            tsmiMaskeSpeichern.Enabled = False
                            tsbSpeichern.Enabled = False
                            btnSpeichern.Enabled = False

                            tsbLoeschen.Enabled = True
                            tsmiMaskeLoeschen.Enabled = True

                            'Archivierung
                            If Not ugFS.ActiveRow Is Nothing AndAlso iBSStr(ugFS.ActiveRow.Cells("IDENT_ARCHIV").Value) <> "" Then
                                ' Both archive buttons need an active row whose IDENT_ARCHIV is
                                ' non-empty after iBSStr. With no active row, AndAlso stops before
                                ' Cells is read and both buttons are disabled.
                                btnArchivieren.Enabled = True
                                btnArchivZuordnen.Enabled = True
                            Else
                                btnArchivieren.Enabled = False
                                btnArchivZuordnen.Enabled = False
                            End If

                            ' Shown modally the button reads "Ende", otherwise "zurück".
                            If Modal = True Then
                                btnEnde.Text = "Ende"
                            Else
                                btnEnde.Text = "zurück"
                            End If
                            btnSpeichern.Text = "OK"

                            ' Enables every tab whose key does not start with "LEER"
                            ' (case-sensitive), undoing the lock set at level 2. Tabs with a LEER
                            ' key are never changed by either loop.
                            For Each iBSUTab As Infragistics.Win.UltraWinTabControl.UltraTab In utcPGM.Tabs
                                If Not iBSUTab.Key.StartsWith("LEER") Then
                                    iBSUTab.Enabled = True
                                End If
                            Next

                        ' Follows the FS branch step for step, but this tab has no archive buttons
                        ' to update.
                        Case "UST1TG" 'Umsatzsteuersätze
                            MyBase.iBSVariante = iBSForm.iBSEnumVariante.Anzeige
                            ugUST1TG.Enabled = True 'Grid Umsatzsteuersätze
                            tsmiMaskeNeuerSatz.Enabled = True
                            tsbNeu.Enabled = True
                            btnNeu.Enabled = True

                            tsmiMaskeSpeichern.Enabled = False
                            tsbSpeichern.Enabled = False
                            btnSpeichern.Enabled = False

                            tsbLoeschen.Enabled = True
                            tsmiMaskeLoeschen.Enabled = True

                            If Modal = True Then
                                btnEnde.Text = "Ende"
                            Else
                                btnEnde.Text = "zurück"
                            End If
                            btnSpeichern.Text = "OK"

                            For Each iBSUTab As Infragistics.Win.UltraWinTabControl.UltraTab In utcPGM.Tabs
                                If Not iBSUTab.Key.StartsWith("LEER") Then
                                    iBSUTab.Enabled = True
                                End If
                            Next

                        Case "SB" 'Serviebelege
                            MyBase.iBSVariante = iBSForm.iBSEnumVariante.Anzeige
                            ugSB.Enabled = True 'Grid Serviebelege
                            tsmiMaskeNeuerSatz.Enabled = True
                            tsbNeu.Enabled = True
                            btnNeu.Enabled = True

                            tsmiMaskeSpeichern.Enabled = False
                            tsbSpeichern.Enabled = False
                            btnSpeichern.Enabled = False

                            tsbLoeschen.Enabled = True
                            tsmiMaskeLoeschen.Enabled = True

                            'Archivierung
                            If Not ugSB.ActiveRow Is Nothing AndAlso ugSB.ActiveRow.Band.Index = 1 AndAlso iBSStr(ugSB.ActiveRow.Cells("IDENT_ARCHIV").Value) <> "" Then
                                ' The SB archive buttons also require Band.Index = 1. A band 0 row
                                ' leaves both disabled even if it has an IDENT_ARCHIV column with
                                ' a value, because that cell is never read.
                                btnArchivierenSB.Enabled = True
                                btnArchivZuordnenSB.Enabled = True
                            Else
                                btnArchivierenSB.Enabled = False
                                btnArchivZuordnenSB.Enabled = False
                            End If

                            If Modal = True Then
                                btnEnde.Text = "Ende"
                            Else
                                btnEnde.Text = "zurück"
                            End If
                            btnSpeichern.Text = "OK"

                            For Each iBSUTab As Infragistics.Win.UltraWinTabControl.UltraTab In utcPGM.Tabs
                                If Not iBSUTab.Key.StartsWith("LEER") Then
                                    iBSUTab.Enabled = True
                                End If
                            Next
                    End Select

                Case 2 'Adressen->Maske
                    Select Case utcPGM.ActiveTab.Key.ToUpper
                        Case "FS"
                            'Maske Fremdsystem
                            If MyBase.iBSVariante = iBSForm.iBSEnumVariante.Anzeige Then MyBase.iBSVariante = iBSForm.iBSEnumVariante.Bearbeiten
                            ' An Anzeige variant from the grid level becomes Bearbeiten. Any other
                            ' variant, such as Korrekturmodus, is kept so the check below can
                            ' still see it. The grid is disabled so its active row cannot change
                            ' while the mask shows it.
                            ugFS.Enabled = False 'Grid Fremdsystem

                            tsmiMaskeNeuerSatz.Enabled = False
                            tsbNeu.Enabled = False
                            btnNeu.Enabled = False

                            tsmiMaskeSpeichern.Enabled = True
                            tsbSpeichern.Enabled = True
                            btnSpeichern.Enabled = True

                            ' At level 2 btnEnde always reads "Abbruch", independent of Modal.
                            btnEnde.Text = "Abbruch"
                            btnSpeichern.Text = "OK"

                            'Archivierung
                            btnArchivieren.Enabled = False
                            ' Archiving is unavailable while the mask is open. It is re-evaluated
                            ' from the active row when the form returns to level 1.
                            btnArchivZuordnen.Enabled = False

                            ' In Korrekturmodus Delete is disabled and focus goes to uosFS_ART. In
                            ' every other variant Delete stays enabled for the record in the mask.
                            If MyBase.iBSVariante = iBSEnumVariante.Korrekturmodus Then '= bei Neuanlage (Insert)
                                tsbLoeschen.Enabled = False
                                tsmiMaskeLoeschen.Enabled = False
                                uosFS_ART.Focus()
                            Else '= bei Korrektur (Update)
                                tsbLoeschen.Enabled = True
                                tsmiMaskeLoeschen.Enabled = True
                            End If

                            ' Disables every non-LEER tab except the active one, so switching tabs
                            ' is impossible until level 1 re-enables them.
                            For Each iBSUTab As Infragistics.Win.UltraWinTabControl.UltraTab In utcPGM.Tabs
                                If Not iBSUTab.Key.StartsWith("LEER") Then
                                    If Not iBSUTab Is utcPGM.ActiveTab Then
                                        iBSUTab.Enabled = False
                                    End If
                                End If
                            Next
                        ' Same sequence as FS, without archive buttons. In Korrekturmodus focus
                        ' goes to uneUST1TG_FIN_NR.
                        Case "UST1TG"
                            'Maske Umsatzsteuersatz
                            If MyBase.iBSVariante = iBSForm.iBSEnumVariante.Anzeige Then MyBase.iBSVariante = iBSForm.iBSEnumVariante.Bearbeiten
                            ugUST1TG.Enabled = False 'Grid Umsatzsteuersätze

                            tsmiMaskeNeuerSatz.Enabled = False
                            tsbNeu.Enabled = False
                            btnNeu.Enabled = False

                            tsmiMaskeSpeichern.Enabled = True
                            tsbSpeichern.Enabled = True
                            btnSpeichern.Enabled = True

                            btnEnde.Text = "Abbruch"
                            btnSpeichern.Text = "OK"

                            If MyBase.iBSVariante = iBSEnumVariante.Korrekturmodus Then '= bei Neuanlage (Insert)
                                tsbLoeschen.Enabled = False 'Löschen bei Umsatzsteuersätze verbieten
                                tsmiMaskeLoeschen.Enabled = False
                                uneUST1TG_FIN_NR.Focus()
                            Else '= bei Korrektur (Update)
                                tsbLoeschen.Enabled = True
                                tsmiMaskeLoeschen.Enabled = True
                            End If

                            For Each iBSUTab As Infragistics.Win.UltraWinTabControl.UltraTab In utcPGM.Tabs
                                If Not iBSUTab.Key.StartsWith("LEER") Then
                                    If Not iBSUTab Is utcPGM.ActiveTab Then
                                        iBSUTab.Enabled = False
                                    End If
                                End If
                            Next

                        ' Same sequence as FS, using the SB archive buttons. In Korrekturmodus
                        ' focus goes to ucboSB_ART.
                        Case "SB"
                            'Maske Serviebelege
                            If MyBase.iBSVariante = iBSForm.iBSEnumVariante.Anzeige Then MyBase.iBSVariante = iBSForm.iBSEnumVariante.Bearbeiten
                            ugSB.Enabled = False 'Grid Serviebelege

                            tsmiMaskeNeuerSatz.Enabled = False
                            tsbNeu.Enabled = False
                            btnNeu.Enabled = False

                            tsmiMaskeSpeichern.Enabled = True
                            tsbSpeichern.Enabled = True
                            btnSpeichern.Enabled = True

                            btnEnde.Text = "Abbruch"
                            btnSpeichern.Text = "OK"

                            'Archivierung
                            btnArchivierenSB.Enabled = False
                            btnArchivZuordnenSB.Enabled = False

                            If MyBase.iBSVariante = iBSEnumVariante.Korrekturmodus Then '= bei Neuanlage (Insert)
                                tsbLoeschen.Enabled = False
                                tsmiMaskeLoeschen.Enabled = False
                                ucboSB_ART.Focus()
                            Else '= bei Korrektur (Update)
                                tsbLoeschen.Enabled = True
                                tsmiMaskeLoeschen.Enabled = True
                            End If

                            For Each iBSUTab As Infragistics.Win.UltraWinTabControl.UltraTab In utcPGM.Tabs
                                If Not iBSUTab.Key.StartsWith("LEER") Then
                                    If Not iBSUTab Is utcPGM.ActiveTab Then
                                        iBSUTab.Enabled = False
                                    End If
                                End If
                            Next
                    End Select

            End Select
        Catch ex As Exception
            ' The Fehlermeldung object is not kept and the method returns normally. Controls
            ' changed before the failure keep their new state.
            Dim ffm As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Unterprozedur (Initialisierung der Grids)
    ''' </summary>
    ''' <param name="ue_uGrid"></param>
    ''' <remarks></remarks>
    Private Sub InitGrids(ByRef ue_uGrid As iBSuGrid)

        ' Most settings go to DisplayLayout.Override, which bands use unless a band sets its own
        ' value.
        Try
            ' When a row update is cancelled, the entered cell data and the row's activation are
            ' kept rather than reset.
            ue_uGrid.RowUpdateCancelAction = Infragistics.Win.UltraWinGrid.RowUpdateCancelAction.RetainDataAndActivation
            'Text im Grid zurücksetzen, sonst wird Text angezeigt solange Daten ergänzt werden --> was häßlich aussieht
            ue_uGrid.DisplayLayout.Grid.Text = ""
            ' The last column stretches to fill whatever width the other columns leave.
            ue_uGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            ue_uGrid.DisplayLayout.UseFixedHeaders = False
            ue_uGrid.DisplayLayout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
            ue_uGrid.DisplayLayout.Override.RowAppearance.BorderColor = Color.Silver
            ue_uGrid.DisplayLayout.Override.CellAppearance.BorderColor = Color.Silver
            ue_uGrid.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            ' Empty rows are drawn below the data, so a short list still fills the grid area.
            ue_uGrid.DisplayLayout.EmptyRowSettings.ShowEmptyRows = True
            ' Scrolling stops once the last row is in view instead of scrolling it to the top.
            ue_uGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            ue_uGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            ' Only one row at a time can be selected; cells and columns cannot be. With RowSelect,
            ' a click on any cell selects its whole row.
            ue_uGrid.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            ue_uGrid.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
            ue_uGrid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            ue_uGrid.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            ' Clicking a header sorts by that column, and further columns can be added to the
            ' sort.
            ue_uGrid.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
            ' This later assignment is the one in effect, so row selectors are shown. Their header
            ' holds a fixed-size column chooser button.
            ue_uGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            ue_uGrid.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize

            ' The row selector header shows the filter_aus_16 image from the project resources.
            ue_uGrid.DisplayLayout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

            ' Filter row setup is handed to iBSuGrid_InitializeFilterRow after the layout settings
            ' above are in place.
            iBSuGrid_InitializeFilterRow(ue_uGrid)

            Dim uga_UltraGridBand = ue_uGrid.DisplayLayout.Bands(0)

            Dim uga_UltraGridOverride = uga_UltraGridBand.Override

        Catch ex1 As Exception
            ' As in Ebene, the exception goes to Fehlermeldung and the grid keeps every setting
            ' applied before the failure.
            Dim ffm As New Fehlermeldung(New StackTrace, ex1, False, "")
        Finally

        End Try

    End Sub

End Class
