' Part of the KAL350 form. It builds the payment-deduction section of the List & Label print data,
' stores header texts taken from the ZTANZ grid, lays out that grid and moves focus from the
' CB_QUER box. L_GRANL_FIBU walks the marked rows of dtFIA, with dtFIF supplying document numbers
' at the same row index, and appends rows to LLDRUCK's POSITION table. These are one 620 heading,
' then per payment a 622 text row and a 624 amounts row with an optional 625 discount row, and
' finally a 629 totals row. The VAT split uses mwst_satz_projekt, and the menu items tsm_P13 and
' tsm_BRUAB change which amounts go into which columns. L_CALVAVEL_ZT writes the first three ZTANZ
' texts into the KABPRO project record and keeps the next two in form fields.
#Region "Imports"
Option Explicit On
Option Strict Off

Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.App
Imports GL.GLModule
Imports GL.SQL
Imports GL
Imports GL.iBSVariable.GLDLLVar

Imports CYLARIA.ENTW.l00
Imports CYLARIA.ENTW.l01
Imports CYLARIA.ENTW.l02
Imports CYLARIA.ENTW.l08
Imports CYLARIA.ENTW.l09

Imports BAR.BAR_Subs
Imports BAR.BAR_Global


Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Excel
Imports Infragistics.Documents.Report
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents

Imports System.Drawing

Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Linq
Imports System.Diagnostics

Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders

#End Region

Partial Public Class KAL350

	Inherits CYLARIA.ENTW.iBS.iBSForm

    '---------------------------------------------------------------------------------------------------------
    '   In die List & Label-Tabelle übertragen 
    '	Gruppe 620 - Fibu - Abzüge 
    '---------------------------------------------------------------------------------------------------------
    Private Sub L_GRANL_FIBU()

        ' Only art codes A, T and S produce this section; for A, SB_ARNR = 1 produces nothing
        ' either.
        If DD_ART.Value <> "A" And DD_ART.Value <> "T" And DD_ART.Value <> "S" Then Exit Sub
        If SB_ARNR.Value = 1 And DD_ART.Value = "A" Then Exit Sub

        ' The flag is set before the pre-pass below, so it stays "J" even when that pass ends the
        ' method early.
        dtKOPF.Rows(0)("KZ_Anlage") = "J"

        Dim Netto_A1_EU As Decimal = 0
        Dim Netto_EU As Decimal = 0
        Dim MWST_EU As Decimal = 0
        Dim Skonto_EU As Decimal = 0
        Dim Skonto_EU_Summe As Decimal = 0

        Dim Kostenstelle As String = CStr(DD_KTR.Value) 'V1.10 
        If Kostenstelle = "" Then Kostenstelle = "0" 'V1.10
        Dim Brutto_EU_ABS As Decimal = 0
        Dim Netto_EU_ABS As Decimal = 0
        Dim Brutto_EU_Summe As Decimal = 0
        Dim Netto_EU_Summe As Decimal = 0


        Dim drTMP As DataRow
        Dim Brutto_Summe, Netto_Summe As Decimal

		' Pre-pass over the marked payments: if converting any ANZ_EU value throws, the whole
		' method ends before any POSITION row is written.
		For i = 0 To (dtFIA.Rows.Count) - 1
			If dtFIA.Rows(i).Item("MARK__") = True Then
				Try
                    Brutto_EU_Summe = Brutto_EU_Summe + iBSDec(dtFIA.Rows(i).Item("ANZ_EU"))
                Catch ex As Exception
                    Exit Sub
                End Try
			End If
		Next

        ' The Then branch is empty, so L_GR999 runs only when the lower-cased customer
        ' abbreviation does not contain the checked text.
        If Not (GLDLLVar.KundenKuerzel.ToLower.IndexOf("valmetra") < 0) Then
        Else
			L_GR999()
		End If

        ' The 620 heading row is written even when no payment is marked.
        drTMP = LLDRUCK.Tables("POSITION").NewRow
		drTMP.Item("Verbindung") = Verbindung
		drTMP.Item("Verteiler") = verteiler_nr
		drTMP.Item("GRUPPE") = "620"
		drTMP.Item("OZ") = ""
		drTMP.Item("KURZTEXT") = "Abzüge aus Erhaltenen Zahlungen [FIBU]"
		LLDRUCK.Tables("POSITION").Rows.Add(drTMP)

		Brutto_Summe = 0
        Netto_Summe = 0
        Try
            ' Each marked payment yields a 622 text row, then a 624 amount row. A 625 row follows
            ' when BRUAB is on and the payment has a discount. Unmarked rows are skipped.
            For i = 0 To (dtFIA.Rows.Count) - 1 'V1.10
                If dtFIA.Rows(i).Item("MARK__") = False Then Continue For
                drTMP = LLDRUCK.Tables("POSITION").NewRow
                drTMP.Item("Verbindung") = Verbindung
                drTMP.Item("Verteiler") = verteiler_nr
                drTMP.Item("GRUPPE") = "622"
                ' dtFIF is read at the same index i as dtFIA, so the two tables are expected to
                ' line up row by row. If that read throws, the document number falls back to
                ' dtFIA's own BEL_NR.
                Try
                    drTMP.Item("KURZTEXT") = iBSStr(dtFIA.Rows(i).Item("ANF_NR")).Trim & ". AR [" & iBSStr(dtFIF.Rows(i).Item("BEL_NR")).Trim & "] vom " & (iBSDate(dtFIA.Rows(i).Item("BEL_DA"))) & " [Rechnungssumme: " & iBSDec(dtFIA.Rows(i).Item("ANZ_EU")).ToString("###,###,##0.00") & " €]"
                    drTMP.Item("XGruppe622_Belegnummer") = iBSStr(dtFIF.Rows(i).Item("BEL_NR")).Trim
                Catch ex As Exception
                    drTMP.Item("KURZTEXT") = iBSStr(dtFIA.Rows(i).Item("ANF_NR")).Trim & ". AR [" & iBSStr(dtFIA.Rows(i).Item("BEL_NR")).Trim & "] vom " & (iBSDate(dtFIA.Rows(i).Item("BEL_DA"))) & " [Rechnungssumme: " & iBSDec(dtFIA.Rows(i).Item("ANZ_EU")).ToString("###,###,##0.00") & " €]"
                    drTMP.Item("XGruppe622_Belegnummer") = iBSStr(dtFIA.Rows(i).Item("BEL_NR")).Trim
                End Try
                drTMP.Item("XGruppe622_Abschlagnummer") = iBSStr(dtFIA.Rows(i).Item("ANF_NR")).Trim
				' The date text is the first ten characters of the current culture's default
				' date-time string. If that fails, the field stays empty and the row is still
				' added.
				Try
					Dim dtmp As Date = iBSDate(dtFIA.Rows(i).Item("BEL_DA"))
					drTMP.Item("XGruppe622_AZ_Datum") = dtmp.ToString.Substring(0, 10)
				Catch ex As Exception
				End Try
				LLDRUCK.Tables("POSITION").Rows.Add(drTMP)

				' Netto_A1_EU holds the gross of the current payment. Netto_EU and
				' MWST_EU below are derived from that gross, minus the
				' current row's discount.
				Netto_A1_EU = iBSDec(dtFIA.Rows(i).Item("ANZ_EU"))
                Dim tmpa1date As Date = iBSDate(dtFIA.Rows(i).Item("BEL_DA"))
                Skonto_EU = iBSDec(dtFIA.Rows(i).Item("SKO_EU"))
                ' Example at 19 %: gross 1190.00 with discount 119.00 gives (1190 - 119) / 1.19 =
                ' 900.00 net and 1190 - 900 - 119 = 171.00 VAT.
                Netto_EU = Math.Round((Netto_A1_EU - Skonto_EU) / (1 + (mwst_satz_projekt / 100)), 2, MidpointRounding.AwayFromZero)
                MWST_EU = Netto_A1_EU - Netto_EU - Skonto_EU
                Skonto_EU_Summe = Skonto_EU_Summe + Skonto_EU

                ' Netto_EU_ABS uses the same formula as Netto_EU but is not touched by the P13
                ' override below, so EP and S1 keep the VAT-split net in both branches.
                Brutto_EU_ABS = iBSDec(dtFIA.Rows(i).Item("ANZ_EU"))
                Netto_EU_ABS = Math.Round((Brutto_EU_ABS - Skonto_EU) / (1 + (mwst_satz_projekt / 100)), 2, MidpointRounding.AwayFromZero)
                ' These are the running totals for the 629 row. The net total excludes the
                ' discount, so gross minus net holds VAT plus discount.
                Brutto_Summe = Brutto_Summe + Brutto_EU_ABS
                Netto_Summe = Netto_Summe + Netto_EU_ABS

                ' The 624 row is built here but is added to POSITION only inside the BRUAB
                ' branches below, each of which adds it exactly once.
                drTMP = LLDRUCK.Tables("POSITION").NewRow
                drTMP.Item("Verbindung") = Verbindung
                drTMP.Item("Verteiler") = verteiler_nr
                drTMP.Item("GRUPPE") = "624"
                drTMP.Item("NR") = "1"

                ' Only a zero project rate is labelled 0,00 %; any other rate is labelled 19,00 %,
                ' while the amounts are computed from mwst_satz_projekt itself.
                If mwst_satz_projekt = 0 Then
                    drTMP.Item("KURZTEXT") = "[0,00 % / " & iBSDate(tmpa1date) & "]"
                    drTMP.Item("NL") = "0,00 %"
                    drTMP.Item("XGruppe624_Mwst_Prozent") = "0,00 %"
                Else
                    drTMP.Item("KURZTEXT") = "[19,00 % / " & iBSDate(tmpa1date) & "]"
                    drTMP.Item("NL") = "19,00 %"
                    drTMP.Item("XGruppe624_Mwst_Prozent") = "19,00 %"

                End If

                drTMP.Item("XGruppe624_Mwst_Betrag") = MWST_EU.ToString("###,###,##0.00") & " €"
                Try
                    drTMP.Item("XGruppe624_Belegnummer") = iBSStr(dtFIF.Rows(i).Item("BEL_NR")).Trim
                Catch ex As Exception
                    drTMP.Item("XGruppe624_Belegnummer") = iBSStr(dtFIA.Rows(i).Item("BEL_NR")).Trim
                End Try
                drTMP.Item("XGruppe624_Abschlagnummer") = iBSStr(dtFIA.Rows(i).Item("ANF_NR")).Trim
				Try
                    Dim dtmp As Date = iBSDate(dtFIA.Rows(i).Item("BEL_DA"))
                    drTMP.Item("XGruppe624_AZ_Datum") = dtmp.ToString.Substring(0, 10)
                Catch ex As Exception
                End Try
                drTMP.Item("XGruppe624_Netto") = Netto_EU
                drTMP.Item("XGruppe624_MWST") = MWST_EU
                drTMP.Item("XGruppe624_Skonto") = Skonto_EU
                ' This reassembles the gross: 900.00 + 171.00 + 119.00 = 1190.00 in the example
                ' above.
                drTMP.Item("XGruppe624_Brutto") = Netto_EU + MWST_EU + Skonto_EU

                ' This runs after the 624 net and VAT fields are set, so those fields keep the
                ' computed values. Only the fields written below see zero VAT and a net equal to
                ' the payment's gross.
                If tsm_P13.Checked = True Then
                    MWST_EU = 0
                    Netto_EU = Netto_A1_EU
                End If

                ' With BRUAB on, EP shows the gross and S1 the net, and S2 is gross minus net
                ' minus discount. Otherwise EP and S1 are swapped and S2 takes MWST_EU, which is
                ' zero under P13.
                If tsm_BRUAB.Checked Then
                    drTMP.Item("EP") = Brutto_EU_ABS.ToString("###,###,##0.00")
                    drTMP.Item("S1") = Netto_EU_ABS.ToString("###,###,##0.00") & " €"
                    drTMP.Item("S2") = ((Brutto_EU_ABS - Netto_EU_ABS) - Skonto_EU).ToString("###,###,##0.00") & " €"
                    drTMP.Item("SK") = Skonto_EU.ToString("###,###,##0.00") & " €"
                    drTMP.Item("XAnlage_Brutto") = Netto_A1_EU.ToString("###,###,##0.00")
                    drTMP.Item("XAnlage_Netto") = Netto_EU.ToString("###,###,##0.00")
                    drTMP.Item("XAnlage_Mwst") = MWST_EU.ToString("###,###,##0.00")
                    drTMP.Item("XAnlage_Brutto_ohne_Skonto") = (Netto_A1_EU - Skonto_EU).ToString("###,###,##0.00")
                    ' Uses the project rate mwst_satz_projekt.
                    drTMP.Item("XAnlage_Netto_ohne_Skonto") = Math.Round((Netto_A1_EU - Skonto_EU) / (1 + (mwst_satz_projekt / 100)), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    drTMP.Item("XAnlage_Mwst_ohne_Skonto") = (MWST_EU - iBSDec(drTMP.Item("XAnlage_Skonto_Mwst"))).ToString("###,###,##0.00")
                    LLDRUCK.Tables("POSITION").Rows.Add(drTMP)

                    ' A separate 625 discount row follows only when the payment's discount is
                    ' nonzero.
                    If Skonto_EU = 0 Then
                    Else
                        drTMP = LLDRUCK.Tables("POSITION").NewRow
                        drTMP.Item("Verbindung") = Verbindung
                        drTMP.Item("Verteiler") = verteiler_nr
                        drTMP.Item("GRUPPE") = "625"
                        drTMP.Item("XAnlage_Skonto_Brutto") = Skonto_EU.ToString("###,###,##0.00")
                        ' The discount is split at the project rate. For example, 119.00 at 19 %
                        ' gives 100.00 net, and reading that formatted net back gives 19.00 VAT.
                        drTMP.Item("XAnlage_Skonto_Netto") = Math.Round(Skonto_EU / (1 + (mwst_satz_projekt / 100)), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        drTMP.Item("XAnlage_Skonto_Mwst") = (Skonto_EU - iBSDec(drTMP.Item("XAnlage_Skonto_Netto"))).ToString("###,###,##0.00")
                        LLDRUCK.Tables("POSITION").Rows.Add(drTMP)
                    End If
                Else
                    drTMP.Item("EP") = Netto_EU_ABS.ToString("###,###,##0.00")
                    drTMP.Item("S1") = Brutto_EU_ABS.ToString("###,###,##0.00") & " €"
                    drTMP.Item("S2") = MWST_EU.ToString("###,###,##0.00") & " €"
                    drTMP.Item("SK") = Skonto_EU.ToString("###,###,##0.00") & " €"
                    drTMP.Item("XAnlage_Brutto") = Netto_A1_EU.ToString("###,###,##0.00")
                    drTMP.Item("XAnlage_Netto") = Netto_EU.ToString("###,###,##0.00")
                    drTMP.Item("XAnlage_Mwst") = MWST_EU.ToString("###,###,##0.00")
                    drTMP.Item("XAnlage_Skonto_Brutto") = Skonto_EU.ToString("###,###,##0.00")
                    LLDRUCK.Tables("POSITION").Rows.Add(drTMP)
                End If
            Next
        Catch ex As Exception
            ' Any failure inside the loop is reported through Fehlermeldung and ends the method.
            ' Rows already added stay in POSITION, and no 629 total is written.
            Dim errstack As New StackTrace
            Dim Fehler As Fehlermeldung = New Fehlermeldung(errstack, ex, False)
            Exit Sub
        Finally
        End Try

        drTMP = LLDRUCK.Tables("POSITION").NewRow
        drTMP.Item("Verbindung") = Verbindung
        drTMP.Item("Verteiler") = verteiler_nr
        drTMP.Item("GRUPPE") = "629"
        drTMP.Item("OZ") = ""
        drTMP.Item("KURZTEXT") = "Summe der erhaltenen Zahlungen"
        drTMP.Item("GP") = Brutto_Summe.ToString("###,###,##0.00")
        ' Under P13 the net total equals the gross total, so the 629 VAT is zero. Without P13, the
        ' example gives 1190.00 - 900.00 = 290.00, which is VAT 171.00 plus discount 119.00.
        If tsm_P13.Checked Then Netto_Summe = Brutto_Summe
        drTMP.Item("XGruppe629_Netto") = Netto_Summe
        drTMP.Item("XGruppe629_MWST") = Brutto_Summe - Netto_Summe
        ' The summed discount is stored on its own so the discount share of that difference can be
        ' shown.
        drTMP.Item("XGruppe629_Skonto") = Skonto_EU_Summe
        drTMP.Item("XGruppe629_Netto_A") = Netto_Summe.ToString("###,###,##0.00")
        drTMP.Item("XGruppe629_Mwst_A") = (Brutto_Summe - Netto_Summe).ToString("###,###,##0.00")
        drTMP.Item("XGruppe629_Brutto_A") = Brutto_Summe.ToString("###,###,##0.00")
        LLDRUCK.Tables("POSITION").Rows.Add(drTMP)

        ' With Anlage_1 set, all rows of groups 600 to 639 and 999 are removed again, including
        ' every row written above.
        If Anlage_1 Then
            Dim i As Integer
            ' Walking backwards keeps the remaining indices valid when Delete drops a newly added
            ' row out of the collection.
            For i = LLDRUCK.Tables("POSITION").Rows.Count - 1 To 0 Step -1
                Try
                    ' GRUPPE is compared as text, which orders three-digit codes correctly. A row
                    ' that throws on access or on deletion is skipped.
                    If (LLDRUCK.Tables("POSITION").Rows(i)("GRUPPE") >= "600" And LLDRUCK.Tables("POSITION").Rows(i)("GRUPPE") < "640") Or LLDRUCK.Tables("POSITION").Rows(i)("GRUPPE") = "999" Then
                        Try
                            LLDRUCK.Tables("POSITION").Rows(i).Delete()
                        Catch ex As Exception
                        End Try
                    End If
                Catch ex As Exception
                End Try
            Next
        End If

        If CB_AOZ.Checked Then
        Else
            Exit Sub
        End If

    End Sub

	'----------------------------------------------------------------------------------------------------------
	'	Texte in Projektkopf eintragen  
	'----------------------------------------------------------------------------------------------------------
	Private Sub L_CALVAVEL_ZT()

		Dim cmd As New Odbc.OdbcCommand

		Try

			cmd.Parameters.Clear()
			cmd.Connection = cnnPGMKAIBS

			cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

			' ODBC binds the ? placeholders by position, so FIRMA must be added before NUMMER to
			' match the WHERE clause.
			cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
			cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_AKT

			cmd.CommandType = System.Data.CommandType.Text

			daKABPRO.SelectCommand = cmd
			' A fresh table is filled on each call, so only the current project's KABPRO row is
			' edited and written back.
			dtKABPRO = New DataTable
			daKABPRO.Fill(dtKABPRO)

			' Grid rows 0 to 2 go into the project record. If the project has no KABPRO row or the
			' grid has fewer than three rows, the outer catch ends the method silently and nothing
			' is written.
			dtKABPRO.Rows(0)("AD_TEXT1") = iBSStr(ZTANZ.Rows(0).Cells("TX").Value).Trim
			dtKABPRO.Rows(0)("AD_TEXT2") = iBSStr(ZTANZ.Rows(1).Cells("TX").Value).Trim
			dtKABPRO.Rows(0)("AD_TEXT3") = iBSStr(ZTANZ.Rows(2).Cells("TX").Value).Trim

			Try
				' A failed write is reported, but the method still goes on to read texts 4 and 5.
				daKABPRO.Update(dtKABPRO)		' ...dann Tabelle schreiben
			Catch ex As Exception
				Dim errstack As New StackTrace
				Dim Fehler As Fehlermeldung = New Fehlermeldung(errstack, ex, False)
			End Try
			Try
				' Texts 4 and 5 are kept only in form fields. With exactly four grid rows,
				' ad_text4 is set while ad_text5 keeps its previous value.
				ad_text4 = iBSStr(ZTANZ.Rows(3).Cells("TX").Value).Trim
				ad_text5 = iBSStr(ZTANZ.Rows(4).Cells("TX").Value).Trim
			Catch ex As Exception
			End Try

		Catch ex As Exception
		Finally

			' The command is disposed on every path, including after a swallowed error.
			If cmd IsNot Nothing Then cmd.Dispose()

		End Try

	End Sub

	'---------------------------------------------------------------------------------------------------------
	' Initialisieren der Anzeigegrids   
	'---------------------------------------------------------------------------------------------------------
	Private Sub ZTANZ_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ZTANZ.InitializeLayout

		' Zebra mode applies the shared row colours. Otherwise cells get dotted borders and
		' top-aligned text.
		If ZEBRA_EIN = True Then
			iBSuGrid_InitFarben(ZTANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
		Else
			ZTANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Dotted
			ZTANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Dotted
			ZTANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Top
		End If

		Dim band As UltraGridBand
		Dim col0 As UltraGridColumn
		Dim vp As Int32

		Try

			band = e.Layout.Bands(0)

			' All columns go into the single group T1 on one level, so each record shows as one
			' grid line.
			band.LevelCount = 1					' Ebene 1

			'V1.37
            band.Groups.Clear()						' Hierarchie-Spalten löschen
            band.GroupHeadersVisible = False		' Column-Header für Hierarchie ausblenden
            band.Groups.Add("T1")					' Zeile 1

            e.Layout.GroupByBox.Hidden = True								' GroupBy-Spalten ausblenden
            e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn ' fehlende Spaltenbreite verteilen
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            'V1.53
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton

            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable

            ZTANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            ZTANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            ZTANZ.DisplayLayout.Override.DefaultRowHeight = 25

            For Each col0 In band.Columns

                ' Every column starts editable, and TX is then set to NoEdit, so NR is the only
                ' visible column the user can edit.
                col0.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                col0.Group = band.Groups("T1")
                ' Keys are matched in lower case. Any column other than nr and tx is hidden and
                ' kept out of the column chooser.
                Select Case col0.Key.ToLower
                    Case "nr"
                        col0.Header.Caption = "Nr."
                        col0.Width = 20
                        col0.Header.Appearance.TextHAlign = HAlign.Left
                        col0.Header.Appearance.BackColor = HeaderFarbe
                        col0.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            col0.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col0.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col0.AllowRowFiltering = DefaultableBoolean.False
                        col0.Level = 0
                    Case "tx"
                        col0.Header.Caption = "Bezeichnung"
                        col0.Width = 200
                        col0.Header.Appearance.TextHAlign = HAlign.Left
                        col0.Header.Appearance.BackColor = HeaderFarbe
                        col0.CellAppearance.TextHAlign = HAlign.Left
                        col0.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        If Not ZEBRA_EIN Then
                            col0.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col0.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        col0.AllowRowFiltering = DefaultableBoolean.False
                        col0.Level = 0
                    Case Else
                        col0.Hidden = True
                        col0.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
			Next

			vp = 0
            ' This fixes NR first and TX second. If either column is missing, the lookup throws,
            ' the error is reported and the zebra active-row colours below are not applied.
            e.Layout.Bands(0).Columns("NR").Header.VisiblePosition = vp : vp += 1
            e.Layout.Bands(0).Columns("TX").Header.VisiblePosition = vp : vp += 1

        Catch ex As Exception
            Dim errstack As New StackTrace
            Dim Fehler As Fehlermeldung = New Fehlermeldung(errstack, ex, False)
            Exit Sub
        End Try

        '-----------------------------------------------------
        'FORMATIERUNG GRID               
        '-----------------------------------------------------

        If ZEBRA_EIN Then

            Try

                Dim band1 As UltraGridBand
                ' Active-row colours are set on every band, only in zebra mode, and errors here
                ' are ignored.
                For Each band1 In ZTANZ.DisplayLayout.Bands

                    With band1.Override

                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H

                    End With
                Next

			Catch ex As Exception
			End Try

		End If

	End Sub

	Private Sub CB_QUER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_QUER.Enter

		' On focus, L_SCHALTEN runs before the status hint is shown and the box is highlighted.
		L_SCHALTEN()
		iBS_SetStatusText("Aktiviert: Die Ausgabe kann sowohl Hoch- als auch und Querformat enthalten.")

		CB_QUER.BackColor = BAR_Global.FARBE_AKT_H

	End Sub

	Private Sub CB_QUER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_QUER.KeyDown

		' Up returns to CB_GRAFIK, and Down, Tab and Enter move on to F8. The other listed keys,
		' including Delete (127), do nothing.
		Select Case e.KeyValue
			Case Keys.Up	' Cursor nach oben
				CB_GRAFIK.Focus()

			Case Keys.Down	' Cursor nach unten
				F8.Focus()
			Case Keys.Right	' Cursor nach rechts
			Case Keys.Left	' Cursor nach links
			Case Keys.PageDown	' Cursor PageDown
			Case Keys.Home	' Cursor Pos 1
			Case Keys.End	' Cursor Ende
			Case Keys.Tab
				F8.Focus()
			Case Keys.Enter
				F8.Focus()
			Case 127	' Entf

		End Select

	End Sub

	Private Sub CB_QUER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_QUER.Leave

		iBS_SetStatusText("")
		' This restores an opaque light grey background (red, green and blue all 240), undoing the
		' highlight set on Enter.
		CB_QUER.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
	End Sub


End Class
