' Handles the address form's field, menu and grid events. Entering or leaving the postcode/street
' and town fields switches the F2 helper on or off. The toolbar and grid handlers delete the
' active address through a confirmation dialog and load contact persons into the grid's child band
' only when a parent row is expanded. A cell button opens the contact-person dialog. Row
' activation reads the chosen address with LeseGLADRES and resets iBSEbene to 1 before calling
' Ebene, while most menu items forward to toolbar buttons via PerformClick. Exceptions are passed
' to Fehlermeldung instead of being rethrown.
Imports GL
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Data.OleDb
Imports Infragistics.Win

Partial Public Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Globale Variablen

    Private Sub uteF2Felder_Enter(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles utePLZ_STR.Enter, uteORT.Enter

        ' When iBSEbene is 99 the F2 helper is not switched on for these fields.
        If iBSEbene = 99 Then Exit Sub

        iBS_F2TasteEin("F2")


    End Sub

    Private Sub uteF2Felder_Leave(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles utePLZ_STR.Leave, uteORT.Leave

        ' Leave switches the helper off unconditionally, including after an Enter that skipped
        ' switching it on at level 99.
        iBS_F2TasteAus()

    End Sub


    ''' <summary>
    ''' Only top-band (band 0) address rows can be deleted, and never while NurAnzeigen is set. The
    ''' dialog GLADRESSENLOESCHEN receives IDENT and NAME1 and reports through RueckGeloescht
    ''' whether it deleted the record; only then is the local view adjusted.
    ''' </summary>
    Private Sub tsbLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLoeschen.Click

        Dim frmGLADRESSENLOESCHEN As GLADRESSENLOESCHEN = Nothing
        Dim lngIDENT As Long = 0
        Try
            If IsNothing(ugAnzeige.ActiveRow) Then Exit Sub
            If NurAnzeigen = True Then Exit Sub
            If ugAnzeige.ActiveRow.Band.Index = 0 Then
                lngIDENT = ugAnzeige.ActiveRow.Cells("IDENT").Value

                frmGLADRESSENLOESCHEN = New GLADRESSENLOESCHEN
                frmGLADRESSENLOESCHEN.EinIDENT = lngIDENT
                frmGLADRESSENLOESCHEN.EinNAME1 = ugAnzeige.ActiveRow.Cells("NAME1").Value.ToString

                If frmGLADRESSENLOESCHEN.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If frmGLADRESSENLOESCHEN.RueckGeloescht Then
                        ' The index is taken before Ebene rebuilds the grid, so that a
                        ' neighbouring row can be activated afterwards.
                        Dim intZeile As Integer = ugAnzeige.ActiveRow.Index

                        'Zeile im Dataview löschen
                        For ix As Integer = 0 To dvHIADRES.Count - 1
                            ' Only the first view row with the deleted IDENT is removed, which
                            ' takes it out of the grid without querying the database again.
                            If CLng(dvHIADRES(ix)("IDENT")) = lngIDENT Then
                                dvHIADRES(ix).Delete()
                                Exit For
                            End If
                        Next

                        'Klappt alles nicht im Grid -> neuer Start
                        iBSEbene = 1
                        Ebene()

                        ' The index of the deleted row decides what is selected next. With 5 rows
                        ' and index 4 deleted, 4 rows remain and Count equals 4, so index 3, the
                        ' new last row, is activated. With index 2 deleted, index 2 now holds the
                        ' former next row. With index 0 deleted, the first remaining row is
                        ' activated. If no rows remain, LeseGLADRES is called with 0.
                        If (intZeile > 0 And ugAnzeige.Rows.Count = intZeile) Then
                            ugAnzeige.Rows(intZeile - 1).Activated = True
                            lngIDENT = ugAnzeige.ActiveRow.Cells("IDENT").Value
                        ElseIf intZeile > 0 Then
                            ugAnzeige.Rows(intZeile).Activated = True
                            lngIDENT = ugAnzeige.ActiveRow.Cells("IDENT").Value
                        ElseIf intZeile = 0 And dvHIADRES.Count > 0 Then
                            ugAnzeige.Rows(intZeile).Activated = True
                            lngIDENT = ugAnzeige.ActiveRow.Cells("IDENT").Value
                        Else
                            LeseGLADRES(0)
                        End If


                        ' The statistics are recomputed because the row count has changed.
                        MacheStatistik()

                        uteNAME1.Select()

                    End If


                End If
            End If
        Catch ex As Exception
            Dim Fehler As New [Fehlermeldung](New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            ' Runs on every path, including the early Exit Sub and exceptions, so the dialog is
            ' always closed and disposed.
            If IsNothing(frmGLADRESSENLOESCHEN) = False Then
                frmGLADRESSENLOESCHEN.Close()
                frmGLADRESSENLOESCHEN.Dispose()
            End If
        End Try
    End Sub

    Private Sub tsmiFZHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFZHilfe.Click
        ' F1drücken um Hilfe zu starten
        SendKeys.Send("{F1}")
    End Sub

    Private Sub tsmiDateiNeuerSatz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeNeuerSatz.Click
        'Neuer Satz
        btnNeu.PerformClick()
    End Sub

    Private Sub tsmiMaskeSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeSuchen.Click
        tsbSuchen.PerformClick()
    End Sub

    Private Sub tsmiMaskeSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub

    Private Sub tsmiMaskeLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeLoeschen.Click
        tsbLoeschen.PerformClick()
    End Sub

    Private Sub tsmiMaskeMaskeNeueSuche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiMaskeMaskeNeueSuche.Click
        tsbSuchen.PerformClick()
    End Sub

    ''' <summary>
    ''' Nothing happens while iBSEbene is above 1 or when the filter row is activated.
    ''' </summary>
    Private Sub ugAnzeige_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugAnzeige.AfterRowActivate
        If iBSEbene > 1 Then Exit Sub
        If ugAnzeige.ActiveRow.IsFilterRow Then Exit Sub
        Try
            If ugAnzeige.ActiveRow.Band.Index = 0 Then
                If tsmiAnzeigeADAPnichtAutomatisch.Checked Then
                    'nichts
                Else
                    ' With the one-parent option checked, all other rows are collapsed first so
                    ' that only this address shows its contacts. Expanding the row raises
                    ' BeforeRowExpanded, which loads the contacts.
                    If tsmiAnzeigeNur1ADAP.Checked Then ugAnzeige.Rows.CollapseAll(False)
                    ugAnzeige.ActiveRow.Expanded = True
                End If
            End If
            ' This runs for child rows too, reading the address by the IDENT column that child
            ' rows also carry.
            LeseGLADRES(ugAnzeige.ActiveRow.Cells("IDENT").Value)
            iBSEbene = 1
            Ebene()

        Catch ex As Exception
            Dim Fehler As New [Fehlermeldung](New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub ugAnzeige_BeforeColumnChooserDisplayed(sender As Object, e As BeforeColumnChooserDisplayedEventArgs) Handles ugAnzeige.BeforeColumnChooserDisplayed

        Try
            ' The built-in column chooser is cancelled and Loesche_alle_Filter is constructed on
            ' the grid instead; any exception here is ignored.
            Dim cFilter As Loesche_alle_Filter = New Loesche_alle_Filter(ugAnzeige)
            e.Cancel = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ugAnzeige_BeforeRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs) Handles ugAnzeige.BeforeRowExpanded
        Dim cmdIBS As OdbcCommand = Nothing
        Dim dadIBS As OdbcDataAdapter = Nothing
        Try
            If tsmiAnzeigeNur1ADAP.Checked Then ugAnzeige.Rows.CollapseAll(False)
            ' Contacts are queried only when the child band is still empty, so re-expanding a row
            ' does not load them twice. A CommandTimeout of 0 means the command waits without
            ' limit.
            If e.Row.ChildBands(0).Rows.Count = 0 Then
                cmdIBS = New OdbcCommand
                cmdIBS.Connection = cnnPGMDBIBS
                cmdIBS.CommandTimeout = 0
                cmdIBS.CommandText = "SELECT * FROM GLADAP WHERE IDENT = ?"
                cmdIBS.CommandType = CommandType.Text
                ' The value fills the positional ? placeholder.
                cmdIBS.Parameters.Add("IDENT", OdbcType.Numeric).Value = iBSInt(e.Row.Cells("IDENT").Value)
                dadIBS = New OdbcDataAdapter(cmdIBS)
                ' Fill appends the GLADAP rows for this IDENT to dtHIADAP.
                dadIBS.Fill(dtHIADAP)
            End If
        Catch ex As Exception
            Dim Fehler As New [Fehlermeldung](New StackTrace, ex, False, "")
        Finally
            If IsNothing(dadIBS) = False Then dadIBS.Dispose()
            If IsNothing(cmdIBS) = False Then cmdIBS.Dispose()
        End Try
    End Sub

    Private Sub ugAnzeige_Click(sender As Object, e As EventArgs) Handles ugAnzeige.Click
        Try
            If IsNothing(ugAnzeige.ActiveCell) Then Exit Sub
            If ugAnzeige.ActiveRow.Band.Index = 0 Then
            ElseIf ugAnzeige.ActiveRow.Band.Index = 1 Then
                ' Only a non-blank EMAIL1 cell in a child row starts Rufe_MailTo, and the active
                ' cell is cleared after every child-band click.
                Select Case ugAnzeige.ActiveCell.Column.Key.ToUpper
                    Case "EMAIL1"
                        If ugAnzeige.ActiveCell.Value.ToString.Trim <> "" Then
                            Rufe_MailTo(ugAnzeige.ActiveCell.Value.ToString.Trim, "", "")
                        End If
                End Select
                ugAnzeige.ActiveCell = Nothing
            End If

        Catch ex As Exception
            Dim Fehler As New [Fehlermeldung](New StackTrace, ex, False, "")
        End Try

    End Sub

    Private Sub ugAnzeige_ClickCellButton(sender As Object, e As CellEventArgs) Handles ugAnzeige.ClickCellButton
        Dim frmGLANSPRECHPARTNER As GLANSPRECHPARTNER = Nothing
        Dim uraZeile As UltraGridRow = Nothing

        Try
            ' The XADAP button edits contacts: on a parent row it creates a new one, and on a
            ' child row it opens the existing one by LFDNR.
            If e.Cell.Column.Key.ToUpper = "XADAP" Then
                frmGLANSPRECHPARTNER = New GLANSPRECHPARTNER
                frmGLANSPRECHPARTNER.EinIDENT = e.Cell.Row.Cells("IDENT").Value
                frmGLANSPRECHPARTNER.EindtLKZ = dtLKZ
                frmGLANSPRECHPARTNER.EinAPanSDS = uchkSDS_ADRESSE.Checked
                frmGLANSPRECHPARTNER.EindtANREDE = dtANREDE
                ' The group tables are passed as DataTable copies, so the dialog works on its own
                ' copies of the rows.
                frmGLANSPRECHPARTNER.EindtGruppen = dtGruppen.Copy()
                frmGLANSPRECHPARTNER.EindtGruppenInhalt = dtGruppenInhalt.Copy()
                frmGLANSPRECHPARTNER.EinPrgEinst = m_PrgEinst

                If e.Cell.Row.Band.Index = 0 Then
                    ' Exit Sub still passes through Finally, which disposes the dialog that was
                    ' already created.
                    If NurAnzeigen = True Then Exit Sub
                    frmGLANSPRECHPARTNER.EinNeuerAP = True
                    uraZeile = e.Cell.Row
                ElseIf e.Cell.Row.Band.Index = 1 Then
                    frmGLANSPRECHPARTNER.EinNeuerAP = False
                    frmGLANSPRECHPARTNER.EinLFDNR = iBSInt(e.Cell.Row.Cells("LFDNR").Value)
                    uraZeile = e.Cell.Row.ParentRow
                End If

                frmGLANSPRECHPARTNER.ShowDialog()

                ' uraZeile stays Nothing for a row outside bands 0 and 1, and then no refresh
                ' happens.
                If Not uraZeile Is Nothing Then
                    ' Child rows are deleted without a prompt and from the end, so the remaining
                    ' indices stay valid. Collapsing and re-expanding then finds the band empty,
                    ' so BeforeRowExpanded reloads the current contacts from GLADAP.
                    For ix As Integer = uraZeile.ChildBands(0).Rows.Count - 1 To 0 Step -1
                        uraZeile.ChildBands(0).Rows(ix).Delete(False)
                    Next
                    uraZeile.Expanded = False
                    uraZeile.Expanded = True
                    uraZeile.Activated = True

                    ugAnzeige.ActiveRow.Selected = True
                End If

            End If
        Catch ex As Exception
            Dim Fehler As New [Fehlermeldung](New StackTrace, ex, False, "")
        Finally
            ' The contact dialog is always closed and disposed, whether it was shown or not.
            If IsNothing(frmGLANSPRECHPARTNER) = False Then
                frmGLANSPRECHPARTNER.Close()
                frmGLANSPRECHPARTNER.Dispose()
            End If
        End Try

    End Sub


End Class
