' Manages archive document links for the rows of three grids, one on each of the FS, UST1TG and SB
' tabs, plus a few supporting dialogs and layout handlers. The InitializeRow handlers fill each
' row's XIDENT_ARCHIV display cell from the archive system chosen in GLDLLVar. The archive button
' collects the document's properties into a table from SDSModule and archives a PDF the user
' picks. The context menu either links the active row to an ELO object, stored in IDENT_ARCHIV as
' "DMS-" plus its ID, or clears that link, writing to GLFREISTELLUNG or GLBESCHEINIGUNG over
' cnnPGMDBIBS. The menu's Opening handler picks the single visible menu item, and each click
' handler checks the active tab and row again before doing anything.
Option Explicit On

Imports iBSDatumZeit
Imports iBSWindowsControls
Imports iBSTextformat
Imports iBSumrechnen
Imports iBSPrint
Imports sev.PGM
Imports sev.mbh.SEVDBMODULESAccess
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Documents.Excel
Imports SIS.CA
Imports SIS.CA.Enumerationen
Imports SIS.CA.Fehlermeldungen
Imports System.Net.Mail
Imports Vst = SIS.CA.Status.VorgangStatus
Imports VsID = SIS.CA.Status.VorgangStatusID
Imports sev.mbh
Imports System.ComponentModel
Imports SIS.DMS.DMSALL
Imports SIS.CRM
Imports CYLARIA.ENTW.iBS
Imports UltraWinDataSource
Imports System.Security.Cryptography
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinCalcManager
Imports system.Diagnostics
Imports SIS.EL
Imports iBSLibMain
Imports sev.gl
Imports combit.ListLabel27
Imports System.Windows.Forms
Imports System.Web

Partial Public Class GLSUBVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Sets the XIDENT_ARCHIV marker of an FS row to "ja" or DBNull, testing the branches in order
    ''' so the first match wins. An SDS viewer connection returning 0 counts as found first. Under
    ''' ELO with ELO_mitSDS, only IDs not starting with "DMS-" are tried in SDS. Otherwise
    ''' DMSDokumentDa decides. For example, ELO with SDS and ID "DMS-17" skips the SDS test and is
    ''' marked only if DMSDokumentDa finds it. Under Starke, IDs beginning with "IBS" are cleared
    ''' and all others marked without a lookup.
    ''' </summary>
    Private Sub ugFS_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugFS.InitializeRow

        Try

            If GLDLLVar.SDSArchiv = "JA" AndAlso SDSModule.TELLERIO_GetViewerConnection(GLDLLVar.SDSHandle, e.Row.Cells("IDENT_ARCHIV").Value.ToString) = 0 Then
                e.Row.Cells("XIDENT_ARCHIV").Value = "ja"

            ElseIf GLDLLVar.Archivsystem = enumArchivsystem.ELO AndAlso GLDLLVar.ELO_mitSDS AndAlso Not iBSStr(e.Row.Cells("IDENT_ARCHIV").Value).StartsWith("DMS-") AndAlso
                SDSModule.TELLERIO_GetViewerConnection(GLDLLVar.SDSHandle, e.Row.Cells("IDENT_ARCHIV").Value.ToString) = 0 Then
                e.Row.Cells("XIDENT_ARCHIV").Value = "ja"

            ElseIf GLDLLVar.Archivsystem = enumArchivsystem.ELO AndAlso DMSAllgemein.DMSDokumentDa(iBSStr(e.Row.Cells("IDENT_ARCHIV").Value)) Then
                e.Row.Cells("XIDENT_ARCHIV").Value = "ja"

            ElseIf GLDLLVar.Archivsystem = enumArchivsystem.Starke AndAlso Not iBSStr(e.Row.Cells("IDENT_ARCHIV").Value).StartsWith("IBS") Then
                e.Row.Cells("XIDENT_ARCHIV").Value = "ja"

            ElseIf GLDLLVar.Archivsystem = enumArchivsystem.Starke AndAlso iBSStr(e.Row.Cells("IDENT_ARCHIV").Value).StartsWith("IBS") Then
                e.Row.Cells("XIDENT_ARCHIV").Value = DBNull.Value

            Else
                e.Row.Cells("XIDENT_ARCHIV").Value = DBNull.Value

            End If

            ' The exemption amount is only shown for rows of ART "N"; for any other type the cell
            ' is blanked in the grid.
            If e.Row.Cells("ART").Value.ToString <> "N" Then
                e.Row.Cells("FREIBETRAG").Value = DBNull.Value
            End If

            ' A company number of 0 is shown as an empty cell rather than as zero.
            If iBSInt(e.Row.Cells("FIRMA").Value) = 0 Then
                e.Row.Cells("FIRMA").Value = DBNull.Value
            End If

            ' Commits the changed cells to the bound row. Any exception above is handed to
            ' Fehlermeldung, leaving the row with whatever cells were already set.
            e.Row.Update()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace(), ex, False)
        End Try

    End Sub

    ''' <summary>
    ''' Same marker logic for the UST1TG grid, but with only two checks: the SDS viewer connection,
    ''' then, under ELO, a DocuWare lookup through DMSDOCUWARE. There is no Starke or "DMS-" prefix
    ''' handling here.
    ''' </summary>
    Private Sub ugUST1TG_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugUST1TG.InitializeRow

        Try

            If GLDLLVar.SDSArchiv = "JA" AndAlso SDSModule.TELLERIO_GetViewerConnection(GLDLLVar.SDSHandle, e.Row.Cells("IDENT_ARCHIV").Value.ToString) = 0 Then
                e.Row.Cells("XIDENT_ARCHIV").Value = "ja"

            ElseIf GLDLLVar.Archivsystem = enumArchivsystem.ELO AndAlso DMSDOCUWARE.DocuWareDokumentDa(iBSStr(e.Row.Cells("IDENT_ARCHIV").Value)) Then
                e.Row.Cells("XIDENT_ARCHIV").Value = "ja"

            Else
                e.Row.Cells("XIDENT_ARCHIV").Value = DBNull.Value

            End If

            e.Row.Update()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace(), ex, False)
        End Try

    End Sub

    ''' <summary>
    ''' Archives a PDF for the current record through SDS. Each row of the archive table is a
    ''' property key from enumSDS_ARCHIV, a DBNull second column and the value. The address ident is
    ''' only added when uneIDENT is positive. The short text joins the tax and security numbers with
    ''' their trailing blanks trimmed.
    ''' </summary>
    Private Sub btnArchivieren_Click(sender As System.Object, e As System.EventArgs) Handles btnArchivieren.Click

        Dim SDS As New SDSModule
        Dim OpenFile As OpenFileDialog = Nothing

        Try

            Dim dtArchiv As System.Data.DataTable = SDS.SDS_Mache_Archiv_Tabelle

            If iBSLng(uneIDENT.Value) > 0 Then dtArchiv.Rows.Add(SDSModule.enumSDS_ARCHIV.ADRESSEIDENT, DBNull.Value, iBSLng(uneIDENT.Value))
            dtArchiv.Rows.Add(SDSModule.enumSDS_ARCHIV.KURZTEXT, DBNull.Value, "Steuer-Nr. " + uteFS_STEUER_NR.Text.TrimEnd + " - Sicherheits-Nr. " + uteFS_SICHERHEITS_NR.Text.TrimEnd)
            dtArchiv.Rows.Add(SDSModule.enumSDS_ARCHIV.PERSON, DBNull.Value, GLDLLVar.Benutzer)
            dtArchiv.Rows.Add(SDSModule.enumSDS_ARCHIV.KENNWORT, DBNull.Value, GLDLLVar.SDS_FSB_KENNWORT)

            OpenFile = New OpenFileDialog
            With OpenFile
                .Title = "Freistellungs-Bescheinigung"
                .Filter = "PDF-Dateien (*.pdf)|*.pdf|Alle Dateien (*.*)|*.*"
                ' Cancelling the file dialog leaves the sub before SDS_Archivieren is called. The
                ' Finally block still disposes the dialog.
                If .ShowDialog() = DialogResult.OK Then
                    dtArchiv.Rows.Add(SDSModule.enumSDS_ARCHIV.ANLAGE, DBNull.Value, .FileName)
                Else
                    Exit Sub
                End If
            End With

            ' The archive ident comes from the first row of dtGLFREISTELLUNG, so that table must
            ' hold at least one row. If it is empty, the exception is caught and nothing is
            ' archived.
            dtArchiv.Rows.Add(SDSModule.enumSDS_ARCHIV.IDENT, DBNull.Value, dtGLFREISTELLUNG.Rows(0).Item("IDENT_ARCHIV").ToString)

            SDS.SDS_Archivieren(GLDLLVar.SDSHandle, dtArchiv)

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace(), ex, False)
        Finally
            If OpenFile IsNot Nothing Then OpenFile.Dispose() : OpenFile = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Opens the SDS viewer to give the current archive ident a new document. The filter uses the
    ''' FSB keyword and the pattern "IBS-FSB%", and its return value is passed on to OpenViewer. The
    ''' handle is kept in SDSViewer_Handle and passed back in on the next call.
    ''' </summary>
    Private Sub btnArchivZuordnen_Click(sender As System.Object, e As System.EventArgs) Handles btnArchivZuordnen.Click

        Try

            Dim iReturn As Integer = SDSModule.TELLERIO_SetViewerFilter(GLDLLVar.SDSHandle, Nothing, Nothing, Nothing, GLDLLVar.SDS_FSB_KENNWORT, Nothing, Nothing, "IBS-FSB%")
            SDSViewer_Handle = SDSModule.TELLERIO_OpenViewer(GLDLLVar.SDSHandle, SDSViewer_Handle, dtGLFREISTELLUNG.Rows(0).Item("IDENT_ARCHIV").ToString, iReturn, 0, 1, 1)
            SDSModule.TELLERIO_SetViewerTitle(GLDLLVar.SDSHandle, SDSViewer_Handle, "Neue Zuordnung (" + dtGLFREISTELLUNG.Rows(0).Item("IDENT_ARCHIV").ToString + ")")

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace(), ex, False)
        End Try


    End Sub

    ''' <summary>
    ''' Shows GLAbfrageEIBE modally in Bisher mode for the current IDENT. The Finally block closes
    ''' and disposes it even if showing the dialog throws.
    ''' </summary>
    Private Sub tsmiEIBEbisher_Click(sender As System.Object, e As System.EventArgs) Handles tsmiEIBEbisher.Click

        Dim frmSub As GLAbfrageEIBE = Nothing

        Try
            frmSub = New GLAbfrageEIBE
            frmSub.EinAufrufArt = GLAbfrageEIBE.enumAufurfArt.Bisher
            frmSub.EinIDENT = iBSLng(uneIDENT.Value)
            frmSub.ShowDialog()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace(), ex, False)
        Finally
            If Not frmSub Is Nothing Then frmSub.Close() : frmSub.Dispose() : frmSub = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Shapes the ucboSB_ART drop-down so that only T_ART is visible, without headers, sized to the
    ''' combo's width and sorted ascending (False means not descending).
    ''' </summary>
    Private Sub ucboSB_ART_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboSB_ART.InitializeLayout

        Dim colEnum As Infragistics.Win.UltraWinGrid.ColumnEnumerator
        Dim intVisPos As Integer

        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).HeaderVisible = False
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        e.Layout.Bands(0).SortedColumns.Add("T_ART", False)

        ' Nicht sichtbare Spalten ausblenden
        colEnum = e.Layout.Bands(0).Columns.GetEnumerator
        Do While colEnum.MoveNext
            With CType(colEnum.Current, UltraGridColumn)
                Select Case .Key.ToUpper
                    Case "T_ART"
                        .Width = ucboSB_ART.Width
                        .CellAppearance.TextHAlign = HAlign.Left
                        .Header.Appearance.TextHAlign = HAlign.Left
                    Case Else
                        .Hidden = True
                End Select
            End With
        Loop

        ' Spaltenreinfolge festlegen
        intVisPos = 0
        ' T_ART gets visible position 0. The counter is incremented so that further columns could
        ' follow in order.
        e.Layout.Bands(0).Columns("T_ART").Header.VisiblePosition = intVisPos : intVisPos += 1

    End Sub

    ''' <summary>
    ''' Decides before the archive context menu appears whether it may open and which item it shows.
    ''' The tab key selects the grid, and any other tab is left without cancelling.
    ''' </summary>
    Private Sub cmnuArchiv_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuArchiv.Opening

        Dim uGrid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing

        Try

            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case "FS"
                    uGrid = ugFS
                Case "UST1TG"
                    uGrid = ugUST1TG
                Case "SB"
                    uGrid = ugSB
                Case Else
                    Exit Sub
            End Select

            ' The menu is cancelled when no row is active. On the SB tab it is also cancelled
            ' unless the active row is in child band 1, because only those rows carry an archive
            ' link.
            If uGrid.ActiveRow Is Nothing OrElse (utcPGM.ActiveTab.Key.ToUpper = "SB" AndAlso uGrid.ActiveRow.Band.Index <> 1) Then
                e.Cancel = True
            Else
                ' Exactly one item is shown: Lösen for rows already linked with a "DMS-" ident,
                ' Zuordnen for all others.
                If iBSStr(uGrid.ActiveRow.Cells("IDENT_ARCHIV").Value).StartsWith("DMS-") Then
                    tsmiArchivZuordnen.Visible = False
                    tsmiArchivLoesen.Visible = True
                Else
                    tsmiArchivZuordnen.Visible = True
                    tsmiArchivLoesen.Visible = False
                End If
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace(), ex, False)
        End Try


    End Sub


    ''' <summary>
    ''' Clears the archive link of the active row after the user confirms. The same tab and row
    ''' checks as in cmnuArchiv_Opening are repeated because the click handler runs on its own.
    ''' </summary>
    Private Sub tsmiArchivLoesen_Click(sender As Object, e As EventArgs) Handles tsmiArchivLoesen.Click

        Dim ODBC_CMD As OdbcCommand = Nothing
        Dim uGrid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing

        Try
            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case "FS"
                    uGrid = ugFS
                Case "UST1TG"
                    uGrid = ugUST1TG
                Case "SB"
                    uGrid = ugSB
                Case Else
                    Exit Sub
            End Select

            If uGrid.ActiveRow Is Nothing OrElse (utcPGM.ActiveTab.Key.ToUpper = "SB" AndAlso uGrid.ActiveRow.Band.Index <> 1) Then
                Exit Sub
            End If

            ' The confirmation defaults to No (Button2), so pressing Enter does not unlink
            ' anything.
            If MessageBox.Show("Soll das Dokument wirklich gelöst werden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Select Case utcPGM.ActiveTab.Key.ToUpper
                    ' FS and UST1TG rows are both stored in GLFREISTELLUNG, keyed by AktIDENT and
                    ' the row's LFDNR. The ODBC parameters are positional and must stay in the
                    ' order of the question marks.
                    Case "FS", "UST1TG"
                        ODBC_CMD = New OdbcCommand
                        With ODBC_CMD
                            .Connection = cnnPGMDBIBS
                            .CommandText = "UPDATE GLFREISTELLUNG SET IDENT_ARCHIV = NULL " +
                                           "WHERE IDENT = ? " +
                                           "  AND LFDNR = ?"
                            .CommandType = CommandType.Text

                            .Parameters.Add("IDENT", OdbcType.Numeric).Value = AktIDENT
                            .Parameters.Add("LFDNR", OdbcType.Int).Value = iBSLng(uGrid.ActiveRow.Cells("LFDNR").Value)
                        End With

                        ' The grid cell is only cleared when the update touched at least one row,
                        ' so the display stays in step with the database.
                        If iBSInt(ODBC_CMD.ExecuteNonQuery) > 0 Then
                            uGrid.ActiveRow.Cells("IDENT_ARCHIV").Value = DBNull.Value
                            uGrid.Update()
                        End If

                    ' SB rows live in GLBESCHEINIGUNG. Only child-band rows reach this point, so
                    ' their LFDNR is read from the band-1 row.
                    Case "SB"
                        ODBC_CMD = New OdbcCommand
                        With ODBC_CMD
                            .Connection = cnnPGMDBIBS
                            .CommandText = "UPDATE GLBESCHEINIGUNG SET IDENT_ARCHIV = NULL " +
                                           "WHERE IDENT = ? " +
                                           "  AND LFDNR = ?"
                            .CommandType = CommandType.Text

                            .Parameters.Add("IDENT", OdbcType.Numeric).Value = AktIDENT
                            .Parameters.Add("LFDNR", OdbcType.Int).Value = iBSLng(uGrid.ActiveRow.Cells("LFDNR").Value)
                        End With

                        If iBSInt(ODBC_CMD.ExecuteNonQuery) > 0 Then
                            uGrid.ActiveRow.Cells("IDENT_ARCHIV").Value = DBNull.Value
                            uGrid.Update()
                        End If

                End Select
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace(), ex, False)
        Finally
            If Not ODBC_CMD Is Nothing Then ODBC_CMD.Dispose() : ODBC_CMD = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Links the active row to an ELO object chosen through DMSELO.EloHoleObjectID. It runs the
    ''' same tab and row checks and writes to the same tables as tsmiArchivLoesen_Click.
    ''' </summary>
    Private Sub tsmiArchivZuordnen_Click(sender As Object, e As EventArgs) Handles tsmiArchivZuordnen.Click

        Dim ODBC_CMD As OdbcCommand = Nothing
        Dim uGrid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing

        Try
            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case "FS"
                    uGrid = ugFS
                Case "UST1TG"
                    uGrid = ugUST1TG
                Case "SB"
                    uGrid = ugSB
                Case Else
                    Exit Sub
            End Select

            If uGrid.ActiveRow Is Nothing OrElse (utcPGM.ActiveTab.Key.ToUpper = "SB" AndAlso uGrid.ActiveRow.Band.Index <> 1) Then
                Exit Sub
            End If

            Dim lDMSObjektID As Integer = DMSELO.EloHoleObjectID()
            ' An object ID of 0 or less aborts before any database write, leaving the existing
            ' link unchanged.
            If lDMSObjektID <= 0 Then Exit Sub

            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case "FS", "UST1TG"
                    ODBC_CMD = New OdbcCommand
                    With ODBC_CMD
                        .Connection = cnnPGMDBIBS
                        .CommandText = "UPDATE GLFREISTELLUNG SET IDENT_ARCHIV = ? " +
                                       "WHERE IDENT = ? " +
                                       "  AND LFDNR = ?"
                        .CommandType = CommandType.Text

                        ' The link is stored as "DMS-" plus the object ID, for example 4711
                        ' becomes "DMS-4711". That prefix later makes cmnuArchiv show the Lösen
                        ' item and makes ugFS skip the SDS lookup.
                        .Parameters.Add("IDENT_ARCHIV", OdbcType.Char).Value = "DMS-" + lDMSObjektID.ToString
                        .Parameters.Add("IDENT", OdbcType.Numeric).Value = AktIDENT
                        .Parameters.Add("LFDNR", OdbcType.Int).Value = iBSLng(uGrid.ActiveRow.Cells("LFDNR").Value)
                    End With

                    ' The grid cell is only set to the new ident when the database update changed
                    ' at least one row.
                    If iBSInt(ODBC_CMD.ExecuteNonQuery) > 0 Then
                        uGrid.ActiveRow.Cells("IDENT_ARCHIV").Value = "DMS-" + lDMSObjektID.ToString
                        uGrid.Update()
                    End If

                Case "SB"
                    ODBC_CMD = New OdbcCommand
                    With ODBC_CMD
                        .Connection = cnnPGMDBIBS
                        .CommandText = "UPDATE GLBESCHEINIGUNG SET IDENT_ARCHIV = ? " +
                                       "WHERE IDENT = ? " +
                                       "  AND LFDNR = ?"
                        .CommandType = CommandType.Text

                        .Parameters.Add("IDENT_ARCHIV", OdbcType.Char).Value = "DMS-" + lDMSObjektID.ToString
                        .Parameters.Add("IDENT", OdbcType.Numeric).Value = AktIDENT
                        .Parameters.Add("LFDNR", OdbcType.Int).Value = iBSLng(uGrid.ActiveRow.Cells("LFDNR").Value)
                    End With

                    ' Same as the FS branch: the cell shows the new "DMS-" ident only after a
                    ' successful update of GLBESCHEINIGUNG.
                    If iBSInt(ODBC_CMD.ExecuteNonQuery) > 0 Then
                        uGrid.ActiveRow.Cells("IDENT_ARCHIV").Value = "DMS-" + lDMSObjektID.ToString
                        uGrid.Update()
                    End If

            End Select

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace(), ex, False)
        Finally
            If Not ODBC_CMD Is Nothing Then ODBC_CMD.Dispose() : ODBC_CMD = Nothing
        End Try

    End Sub

End Class
