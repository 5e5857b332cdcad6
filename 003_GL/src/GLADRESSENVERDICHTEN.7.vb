' Sets up a read-only grid that lists procedures with their users and companies, and runs the OK
' action that folds the selected addresses into one main address. The OK handler first clears the
' in-memory working tables, then gets the highest sequence numbers and reads the main address's
' bank data. It then loops over the remaining rows of ugVerdichten, recording each one and reading
' or copying its related records into those tables. Which tables take part depends on the MitBV,
' MitGE, MitKA and MitKAB* flags and on the form's checkboxes. All rows reach the database only at
' the end, through UpdateTabellen inside one transaction.
Imports CYLARIA.ENTW.iBS

Partial Public Class GLADRESSENVERDICHTEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Deklarationen"

#End Region

#Region "ugVerfahren_InitializeLayout"

    ''' <summary>
    ''' Lays out ugVerfahren as a grouped, read-only list with a fixed column order. The extra XREST
    ''' column is the last visible column, and ExtendLastColumn lets it absorb the spare width.
    ''' </summary>
    Private Sub ugVerfahren_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugVerfahren.InitializeLayout
        Dim ug As iBSuGrid = CType(sender, iBSuGrid)
        Dim i As Integer

        ' XREST must exist before the column loop and the VisiblePosition assignments below,
        ' because both look it up by key.
        e.Layout.Bands(0).Columns.Add("XREST")

        e.Layout.EmptyRowSettings.ShowEmptyRows = True '<---- Leerzeile fällt immer unten
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem '<---- Leerzeile immmen darstellen
        e.Layout.UseFixedHeaders = True
        ' With XREST set to width 1 and placed last, this stretches only that filler column, and
        ' the real columns keep their set widths.
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None

        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        ' These three settings together with RowSelect make the grid display-only, so a click
        ' selects a whole row and never edits a cell.
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        ' HeaderStyle is assigned again further down, so XPThemed is the style that finally
        ' applies.
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand

        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single

        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        ' The sender is cast to iBSuGrid only so it can be passed to this shared filter-row setup.
        iBSuGrid_InitializeFilterRow(ug)


        e.Layout.Override.AllowGroupBy = Infragistics.Win.DefaultableBoolean.True
        ' OutlookGroupBy with a hidden GroupByBox lets the code group the rows without letting the
        ' user drag columns to regroup.
        e.Layout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        e.Layout.GroupByBox.Hidden = True

        ' The third argument makes VERFAHREN a group-by column, sorted ascending, so rows appear
        ' under one group header per procedure.
        e.Layout.Bands(0).SortedColumns.Add("VERFAHREN", False, True)

        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            ' Keys are lowercased so the match does not depend on the casing of the source column
            ' names. Any column not listed here, such as key fields, falls to Case Else and is
            ' hidden.
            Select Case col.Key.ToLower
                Case "verfahren"
                    col.Header.Caption = "Verfahren"
                    col.Width = 60
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.ToolTipText = "Verfahren"
                Case "benutzer"
                    col.Header.Caption = "Benutzer"
                    col.Width = 80
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.ToolTipText = "Benutzer"
                Case "aduser_name"
                    col.Header.Caption = "Name"
                    col.Width = 150
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.ToolTipText = "Name"
                Case "firma"
                    col.Header.Caption = "Firma"
                    col.Width = 60
                    ' The pattern pads the number to three digits, for example a company value of
                    ' 7 is shown as 007.
                    col.Format = "000"
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    col.Header.ToolTipText = "Firma"
                Case "glfirma_bez1"
                    col.Header.Caption = "Bezeichnung"
                    col.Width = 150
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.ToolTipText = "Bezeichnung"
                Case "xrest"
                    col.Header.Caption = ""
                    col.Width = 1
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                'Key-Felder ausblenden
                Case Else
                    col.Hidden = True
            End Select
        Next

        ' Positions are handed out in sequence from 0 to 5, so the on-screen order follows the
        ' order of these lines, whatever order the columns came in.
        i = 0
        e.Layout.Bands(0).Columns("VERFAHREN").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("BENUTZER").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("ADUSER_NAME").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("FIRMA").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("GLFIRMA_BEZ1").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("XREST").Header.VisiblePosition = i : i += 1

    End Sub

#End Region

#Region "btnOK_Click"

    ''' <summary>
    ''' Runs the whole merge. If a check or step fails, it stops before the transaction starts, so
    ''' the database is written only when every row was read without error.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try

            ' If validation fails, the handler returns before any table is touched. The Finally
            ' block still resets the cursor.
            If Not Pruefungen() Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            ' Lets the wait cursor appear before the long-running reads begin.
            Application.DoEvents()

            '<---- Allgemeine Arbeitsvariablen belegen
            AktZeitMarke = ZeitMarke()

            '<---- Arbeitstabellen leeren
            dtGLADRESSENVERD.Rows.Clear()
            ' Rows left from an earlier run are removed so UpdateTabellen does not write them
            ' again. Optional tables are cleared only when their module flag is set, matching the
            ' tables the loop below fills.
            dtGLADRES.Rows.Clear()
            dtGLADAP.Rows.Clear()
            dtGLBANKVERB.Rows.Clear()
            dtGLFREISTELLUNG.Rows.Clear()
            dtGLBESCHEINIGUNG.Rows.Clear()

            dtFIPERS.Rows.Clear()

            If MitBV Then
                dtBV_AVAL.Rows.Clear()
                dtBV_BUERG.Rows.Clear()
            End If

            If MitGE Then
                dtGETDGDAT.Rows.Clear()
            End If

            If MitKA Then
                dtKABPRO.Rows.Clear()
                If MitKABRKO Then dtKABRKO.Rows.Clear()
                If MitKABBIE Then dtKABBIE.Rows.Clear()
                If MitKABGOZ Then dtKABGOZ.Rows.Clear()
                If MitKABKOS Then dtKABKOS.Rows.Clear()
                If MitKABKTR Then dtKABKTR.Rows.Clear()
                If MitKABLIE Then dtKABLIE.Rows.Clear()
                If MitKABPRI Then dtKABPRI.Rows.Clear()
                If MitKABPRN Then dtKABPRN.Rows.Clear()
                If MitKABRAB Then dtKABRAB.Rows.Clear()
                dtKASGEW.Rows.Clear()
            End If

            '<---- Höchste freie Laufende Nummer GLADAP ermitteln und freie laufende Nummern vorbelegen
            GLADAP_LFDNR_MAX = ErmittleGLADAP_LFDNR_MAX()
            ' A maximum of 9999999999 is treated as no free contact numbers left. The check
            ' matters only when contacts are to be copied, and it aborts before any address data
            ' is read.
            If uchkMitGLADAP.Checked AndAlso GLADAP_LFDNR_MAX = 9999999999 Then
                MessageBox.Show("Die Ansprechpartner können nicht kopiert werden.",
                                Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uchkMitGLADAP.Focus()
                Exit Sub
            End If

            ' The same check for exemptions, here with a limit of 9999.
            GLFREISTELLUNG_LFDNR_MAX = ErmittleGLFREISTELLUNG_LFDNR_MAX()
            If uchkMitGLFREISTELLUNG.Checked AndAlso GLFREISTELLUNG_LFDNR_MAX = 9999 Then
                MessageBox.Show("Die Freistellungen können nicht kopiert werden.",
                                Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uchkMitGLFREISTELLUNG.Focus()
                Exit Sub
            End If

            ' The same check for certificates, also with a limit of 9999.
            GLBESCHEINIGUNG_LFDNR_MAX = ErmittleGLBESCHEINIGUNG_LFDNR_MAX()
            If uchkMitGLBESCHEINIGUNG.Checked AndAlso GLBESCHEINIGUNG_LFDNR_MAX = 9999 Then
                MessageBox.Show("Die Bescheinigungen können nicht kopiert werden.",
                                Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uchkMitGLBESCHEINIGUNG.Focus()
                Exit Sub
            End If


            ' Reads the main address's bank data with the flag True before any other row is
            ' handled, wherever that row sits in the grid. Exit For stops at the first match, and
            ' if no row matches, nothing is read here.
            For Each ugRow As Infragistics.Win.UltraWinGrid.UltraGridRow In ugVerdichten.Rows
                If iBSLng(ugRow.Cells("IDENT").Value) = IDENT_HAUPTADRESSE Then
                    If Not LeseAdressenBankverbindung(iBSLng(ugRow.Cells("IDENT").Value), True) Then Exit Sub
                    Exit For
                End If
            Next

            ' Each helper below returns False to stop the whole run. On that early exit the
            ' working tables keep what was read, but nothing is written, because the transaction
            ' only starts after the loop.
            For Each ugRow As Infragistics.Win.UltraWinGrid.UltraGridRow In ugVerdichten.Rows

                ' Continue For skips the rest of this iteration, so none of the reads and copies
                ' below run for the main address row itself.
                If iBSLng(ugRow.Cells("IDENT").Value) = IDENT_HAUPTADRESSE Then 'Hauptadresse 
                    Continue For
                Else
                    '<---- Höchste freie Laufenden Nummer GLADRESSENVERD ermitteln 
                    GLADRESSENVERD_LFDNR_MAX = ErmittleGLADRESSENVERD_LFDNR_MAX(iBSLng(ugRow.Cells("IDENT").Value))
                    ' The number 99999 is treated as no free merge sequence number for this
                    ' address, and it aborts the entire run rather than only skipping this row.
                    If GLADRESSENVERD_LFDNR_MAX = 99999 Then
                        MessageBox.Show("Die Adresse " & iBSLng(ugRow.Cells("IDENT").Value).ToString & " kann nicht verdichtet werden [GLADRESSENVERD].",
                                        Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' Each address other than the main one gets a merge record here, before its
                    ' related data is read.
                    MacheGLADRESSENVERD(iBSLng(ugRow.Cells("IDENT").Value),
                                        "",
                                        "",
                                        Nothing)

                End If

                '<---- Adressen einlesen
                If Not LeseAdressen(iBSLng(ugRow.Cells("IDENT").Value)) Then Exit Sub

                '<---- Ansprechpartner kopieren
                If uchkMitGLADAP.Checked Then
                    ' Only runs when the contact checkbox is set, which is the same case the
                    ' 9999999999 check above protected.
                    If Not KopiereAnsprechpartner(iBSLng(ugRow.Cells("IDENT").Value)) Then Exit Sub
                End If

                '<---- Bankverbindungen und Mandate anhand der Hauptadresse leeren 
                If Not LeseAdressenBankverbindung(iBSLng(ugRow.Cells("IDENT").Value), False) Then Exit Sub

                '<---- Freistellungen kopieren
                If uchkMitGLFREISTELLUNG.Checked Then
                    ' Only runs when the exemption checkbox is set, which was checked against the
                    ' 9999 limit earlier.
                    If Not KopiereFreistellungen(iBSLng(ugRow.Cells("IDENT").Value)) Then Exit Sub
                End If

                '<---- Bescheinigungen kopieren
                If uchkMitGLBESCHEINIGUNG.Checked Then
                    If Not KopiereBescheinigungen(iBSLng(ugRow.Cells("IDENT").Value)) Then Exit Sub
                End If

                '<---- Finanzbuchhaltung einlesen
                If Not LeseFibu(iBSLng(ugRow.Cells("IDENT").Value)) Then Exit Sub

                '<---- Bausparverträge einlesen
                If MitBV Then
                    If Not LeseBV(iBSLng(ugRow.Cells("IDENT").Value)) Then Exit Sub
                End If

                '<---- Gelanderungen einlesen
                If MitGE Then
                    If Not LeseGela(iBSLng(ugRow.Cells("IDENT").Value)) Then Exit Sub
                End If

                '<---- Kalkulation einlesen
                If MitKA Then
                    If Not LeseKalk(iBSLng(ugRow.Cells("IDENT").Value)) Then Exit Sub
                End If

            Next

            '<---- Transaktion starten
            transPGM = cnnPGM.BeginTransaction

            '<---- Sätze in Tabellen auf der Datenbank logisch wegschreiben
            If UpdateTabellen() Then

                '<---- Datenbankzugriff freigeben (COMMIT)
                transPGM.Commit()

                '<--- Change-Track Route
                LadeGLADRES()

            Else
                '<---- Datenbankzugriff zurücksetzen (ROLLBACK)
                transPGM.Rollback()
            End If


        Catch ex As Exception

            ' On any exception, RejectChanges drops added rows and restores modified rows in each
            ' working table to their last accepted state. The tables are chosen by the same module
            ' flags used when they were cleared.
            dtGLADRES.RejectChanges()
            dtGLADAP.RejectChanges()
            dtGLFREISTELLUNG.RejectChanges()
            dtGLBESCHEINIGUNG.RejectChanges()

            dtFIPERS.RejectChanges()

            If MitBV Then
                dtBV_AVAL.RejectChanges()
                dtBV_BUERG.RejectChanges()
            End If

            If MitGE Then
                dtGETDGDAT.RejectChanges()
            End If

            If MitKA Then
                dtKABPRO.RejectChanges()
                If MitKABRKO Then dtKABRKO.RejectChanges()
                If MitKABBIE Then dtKABBIE.RejectChanges()
                If MitKABGOZ Then dtKABGOZ.RejectChanges()
                If MitKABKOS Then dtKABKOS.RejectChanges()
                If MitKABKTR Then dtKABKTR.RejectChanges()
                If MitKABLIE Then dtKABLIE.RejectChanges()
                If MitKABPRI Then dtKABPRI.RejectChanges()
                If MitKABPRN Then dtKABPRN.RejectChanges()
                If MitKABRAB Then dtKABRAB.RejectChanges()
                dtKASGEW.RejectChanges()
            End If


            '<---- Fehlermeldung ausgeben
            Dim frmFehler As New Fehlermeldung(New StackTrace, ex, False, "")

        Finally
            ' Finally runs on every way out of the Try, including each Exit Sub, so the wait
            ' cursor is always reset.
            Me.Cursor = Cursors.Default '<---- Mauszeiger aktualisieren

        End Try

    End Sub

#End Region

End Class
