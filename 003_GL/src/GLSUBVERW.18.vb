' Event handlers for a form that lists addresses and their certificates: they print selected
' certificate types through a template dialog and a print object, archive or view files in an
' external archive through SDSModule, and write summary texts of certificates into address entries
' there. Printing starts in btnSBdrucken_MouseDown, which sets LLDesignerAufrufen before calling
' PerformClick, and the click handler reads that flag. The click handler stores the template path,
' output format, print-management choice and a fresh iBSDruck in form fields, then runs
' Mache_LLdsDRUCK, InitDrucken, Drucken_SB and EndeDrucken in that order. Every handler catches
' its exceptions and passes them to Fehlermeldung instead of letting them escape the event.
Imports iBSWindowsControls2
Imports System.Data.Odbc
Imports System.ComponentModel

Partial Public Class GLSUBVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Checks the input, lets the user pick a template unless the designer flag is set, creates the
    ''' print object, registers a print file if print management is on, and then prints.
    ''' </summary>
    Private Sub btnSBdrucken_Click(sender As Object, e As EventArgs) Handles btnSBdrucken.Click

        Dim VorlagenAuswahl As DRLLVorlage = Nothing
        Dim Ergebni As DialogResult
        Dim AusgabeFormat As DRLLVorlage.PGMAusgabeFormat

        Try
            ' At least one row of dtSB_ART must have XAW set to True, or nothing is printed and
            ' focus moves to the type grid.
            If dtSB_ART.Select("XAW=True").Length = 0 Then
                MessageBox.Show("Welche Bescheinigungsarten sollen gedruckt werden?", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ugSBdruckenSB_ART.Focus()
                Exit Sub
            End If

            ' Only the "ENDE" option needs a period, and both dates must be filled. For any other
            ' option uosSBdruckenWie_ValueChanged has already cleared and locked the date fields.
            If iBSStr(uosSBdruckenWie.Value) = "ENDE" Then
                If udteSBdruckenRZvon.Value Is Nothing Then
                    MessageBox.Show("Bitte den Beginn des Zeitraums eingeben.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    udteSBdruckenRZvon.Focus()
                    Exit Sub
                ElseIf udteSBdruckenRZbis.Value Is Nothing Then
                    MessageBox.Show("Bitte das Ende des Zeitraums eingeben.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    udteSBdruckenRZbis.Focus()
                    Exit Sub
                End If
            End If

            ' SPNR is reset for each run before it is passed to DruckDateiNeu.
            SPNR = 0
            ' When the designer flag is set, the dialog is skipped and PfadLLVorlage,
            ' AusgabeFormat and MitDruckVerw keep the values from the previous run.
            If Not LLDesignerAufrufen Then
                VorlagenAuswahl = New DRLLVorlage

                ' The preset format is preview, or PDF when VoreinPDF is set. The user can still
                ' change it in the dialog, and RueckAusgabeFormat returns the final choice.
                AusgabeFormat = DRLLVorlage.PGMAusgabeFormat.Vorschau

                If iBSVariable.GLDLLVar.VoreinPDF Then
                    AusgabeFormat = DRLLVorlage.PGMAusgabeFormat.PDF
                End If

                VorlagenAuswahl.MitAuswahlDruVerw(False)

                ' The key "GLSUBVERW_SB" selects this form's list templates and is used again for
                ' DruckDateiNeu, so both refer to the same print job.
                VorlagenAuswahl.VorlagenAuswahl(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.PfadLLVorlagen, iBSVariable.GLDLLVar.VERFAHREN, iBSVariable.GLDLLVar.Firma, 0, "GLSUBVERW_SB", combit.Reporting.LlProject.List, AusgabeFormat)

                Ergebni = VorlagenAuswahl.ShowDialog()

                If Ergebni = System.Windows.Forms.DialogResult.OK Then
                    Me.PfadLLVorlage = VorlagenAuswahl.RueckLLPfad
                    ' Only the file name is kept, so a path ending in \SB.lst gives "SB.lst".
                    Me.LL_LSTName = System.IO.Path.GetFileName(PfadLLVorlage)
                    Me.AusgabeFormat = VorlagenAuswahl.RueckAusgabeFormat
                    Me.MitDruckVerw = VorlagenAuswahl.RueckMitDruVerw
                Else
                    ' On cancel nothing is printed. The Finally block still closes and disposes
                    ' the dialog.
                    Exit Sub
                End If
            End If

            ' A new print object is created on every click, so no state from an earlier run is
            ' reused.
            iBSDruck = New telleRioDruck(iBSVariable.GLDLLVar.cnnStrgDBIBS, iBSVariable.GLDLLVar.PfadDruckDir, iBSVariable.GLDLLVar.Firma, iBSVariable.GLDLLVar.VERFAHREN, iBSVariable.GLDLLVar.Benutzer)

            Mache_LLdsDRUCK()


            ' A print file is registered only when print management was chosen. If registration
            ' fails, printing is cancelled.
            If Me.MitDruckVerw Then
                If Not iBSDruck.DruckDateiNeu(SPNR, telleRioDruck.enumDruckTyp.Index, "GLSUBVERW_SB", "", "") Then
                    MessageBox.Show("Druckdatei kann nicht abgestellt werden.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' DoEvents lets the wait cursor appear before the long print steps block the UI
            ' thread.
            Application.DoEvents()

            ' Drucken_SB and EndeDrucken run only if InitDrucken reports success.
            If InitDrucken() Then
                Drucken_SB()
                EndeDrucken()
            End If

        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            ' This runs on every exit, including the early Exit Sub paths, so the cursor, status
            ' text and dialog are always restored or released.
            Me.Cursor = System.Windows.Forms.Cursors.Default

            iBS_SetStatusText("")

            If Not VorlagenAuswahl Is Nothing Then
                VorlagenAuswahl.Close()
                VorlagenAuswahl.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' A right click starts printing with the designer flag set, but only when MitDesigner is
    ''' enabled. A left click clears the flag, so a normal template selection follows.
    ''' </summary>
    Private Sub btnSBdrucken_MouseDown(sender As Object, e As MouseEventArgs) Handles btnSBdrucken.MouseDown
        Try
            Select Case e.Button
                Case System.Windows.Forms.MouseButtons.Right
                    If iBSVariable.GLDLLVar.MitDesigner Then
                        LLDesignerAufrufen = True
                        btnSBdrucken.PerformClick()
                    End If

                Case System.Windows.Forms.MouseButtons.Left
                    LLDesignerAufrufen = False
                    btnSBdrucken.PerformClick()

            End Select

        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' The parameter dialog opens only at iBSEbene 1. Afterwards the certificate types are read
    ''' again so that edits show up in the print selection.
    ''' </summary>
    Private Sub tsmiPAR_GLBESCHART_Click(sender As Object, e As EventArgs) Handles tsmiPAR_GLBESCHART.Click
        Dim PAR_GLBESCHART As PAR_GLBESCHART = Nothing
        Try
            If iBSEbene <> 1 Then
                Exit Sub
            End If

            PAR_GLBESCHART = New PAR_GLBESCHART

            PAR_GLBESCHART.ShowDialog()

            LeseBescheinigungsarten()

        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not PAR_GLBESCHART Is Nothing Then
                PAR_GLBESCHART.Close()
                PAR_GLBESCHART.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Opens the archive viewer for the archive ident in the first row of dtGLBESCHEINIGUNG. The
    ''' filter uses the SB keyword and the pattern "IBS-SB%". If the table has no rows, the
    ''' resulting exception is reported.
    ''' </summary>
    Private Sub btnArchivZuordnenSB_Click(sender As Object, e As EventArgs) Handles btnArchivZuordnenSB.Click
        Dim Filter As Integer
        Dim strDummy As String

        Try
            Filter = SDSModule.TELLERIO_SetViewerFilter(iBSVariable.GLDLLVar.SDSHandle, Nothing, Nothing, Nothing, iBSVariable.GLDLLVar.SDS_SB_KENNWORT, Nothing, Nothing, "IBS-SB%")

            ' The current viewer handle is passed in and the returned handle is stored, so later
            ' calls work on that viewer.
            SDSViewer_Handle = SDSModule.TELLERIO_OpenViewer(iBSVariable.GLDLLVar.SDSHandle, SDSViewer_Handle, iBSStr(dtGLBESCHEINIGUNG.Rows(0)("IDENT_ARCHIV")), Filter, 0, 1, 1)

            strDummy = "Neue Zuordnung (" & iBSStr(dtGLBESCHEINIGUNG.Rows(0)("IDENT_ARCHIV")) & ")"
            SDSModule.TELLERIO_SetViewerTitle(iBSVariable.GLDLLVar.SDSHandle, SDSViewer_Handle, strDummy)

        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a key/value table of archive attributes, asks for a file and hands both to
    ''' SDS_Archivieren. The local SDSModule instance hides the type name within this method.
    ''' </summary>
    Private Sub btnArchivierenSB_Click(sender As Object, e As EventArgs) Handles btnArchivierenSB.Click
        Dim SDSModule As SDSModule = New SDSModule
        Dim OpenFileDialog As OpenFileDialog = Nothing
        Dim dtSDS As DataTable

        Try
            dtSDS = SDSModule.SDS_Mache_Archiv_Tabelle()

            ' The address ident is added only for a positive value, so an empty or zero field
            ' archives without an address link.
            If iBSLng(uneIDENT.Value) > 0 Then
                dtSDS.Rows.Add(SDSModule.enumSDS_ARCHIV.ADRESSEIDENT, DBNull.Value, iBSLng(uneIDENT.Value))
            End If

            dtSDS.Rows.Add(SDSModule.enumSDS_ARCHIV.KURZTEXT, DBNull.Value, "Sonstige Bescheinigung")
            dtSDS.Rows.Add(SDSModule.enumSDS_ARCHIV.PERSON, DBNull.Value, iBSVariable.GLDLLVar.Benutzer)
            dtSDS.Rows.Add(SDSModule.enumSDS_ARCHIV.KENNWORT, DBNull.Value, iBSVariable.GLDLLVar.SDS_SB_KENNWORT)

            OpenFileDialog = New OpenFileDialog
            OpenFileDialog.Title = "Sonstige Bescheinigung"
            OpenFileDialog.Filter = "PDF-Dateien (*.pdf)|*.pdf|Alle Dateien (*.*)|*.*"

            ' Cancelling the file dialog leaves before anything is archived.
            If OpenFileDialog.ShowDialog = DialogResult.OK Then
                dtSDS.Rows.Add(SDSModule.enumSDS_ARCHIV.ANLAGE, DBNull.Value, OpenFileDialog.FileName)
            Else
                Exit Sub
            End If

            ' The archive ident comes from the first certificate row, which is the same ident the
            ' viewer in btnArchivZuordnenSB_Click opens.
            dtSDS.Rows.Add(SDSModule.enumSDS_ARCHIV.IDENT, DBNull.Value, iBSStr(dtGLBESCHEINIGUNG.Rows(0)("IDENT_ARCHIV")))

            SDSModule.SDS_Archivieren(iBSVariable.GLDLLVar.SDSHandle, dtSDS)

        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not OpenFileDialog Is Nothing Then
                OpenFileDialog.Dispose()
            End If
        End Try
    End Sub

    Private Sub ugAdressen_KeyDown(sender As Object, e As KeyEventArgs) Handles ugAdressen.KeyDown

        Try

            ' In the filter row, Tab is marked as handled, so it does not move on or leave the
            ' grid. Any other key, or Tab in a data row, keeps its normal behaviour.
            If ugAdressen.ActiveRow.IsFilterRow Then
                If e.KeyData = Keys.Tab Then
                    e.Handled = True
                End If
            End If

        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub

    Private Sub tsmiAnzeigeInaktiv_Click(sender As Object, e As EventArgs) Handles tsmiAnzeigeInaktiv.Click
        Try
            ' Toggles the option and reloads the address list, so the shown addresses follow the
            ' new setting.
            tsmiAnzeigeInaktiv.Checked = Not tsmiAnzeigeInaktiv.Checked
            LadeAdressen()

        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub uosSBdruckenWie_ValueChanged(sender As Object, e As EventArgs) Handles uosSBdruckenWie.ValueChanged
        Dim Value As String
        Try
            Value = iBSStr(uosSBdruckenWie.Value)

            ' "ENDE" drops through to the code that unlocks both date fields. Any other value
            ' clears and locks them and leaves early.
            Select Case Value
                Case "ENDE"
                Case Else
                    udteSBdruckenRZvon.Value = Nothing
                    udteSBdruckenRZvon.ReadOnly = True
                    udteSBdruckenRZvon.TabStop = False
                    udteSBdruckenRZbis.Value = Nothing
                    udteSBdruckenRZbis.ReadOnly = True
                    udteSBdruckenRZbis.TabStop = False
                    Exit Sub

            End Select

            udteSBdruckenRZvon.ReadOnly = False
            udteSBdruckenRZvon.TabStop = True
            udteSBdruckenRZbis.ReadOnly = False
            udteSBdruckenRZbis.TabStop = True

        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation (default No), writes summary texts into address entries in the archive,
    ''' in two passes over addresses with the fixed LOCK_ID.
    ''' </summary>
    Private Sub tsmiInitSDS_Click(sender As Object, e As EventArgs) Handles tsmiInitSDS.Click
        Dim odbcCmd As OdbcCommand = Nothing
        Dim odbcDtr As OdbcDataReader = Nothing

        Dim Ergebni As Integer
        ' These start values make the first row read count as a new group, unless its IDENT is -1
        ' or its ART is a tab.
        Dim strGLFRESTELLUNG_IDENT As Long = -1
        Dim strGLBESCHART_ART As String = vbTab
        Dim strText As String = ""

        Try
            If MessageBox.Show("Soll die Initialisierung wirklich durchgeführt werden?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then

                Exit Sub
            End If

            ' The exemption pass runs only when a target entry id is configured. It reads ART 'J'
            ' rows, sorted by IDENT and then by GUELTIG_BIS descending.
            If PAR_SDS_ID_ZUSATZ > 0 Then
                odbcCmd = New OdbcCommand
                odbcCmd.Connection = cnnPGMDBIBS

                odbcCmd.CommandText = "SELECT GLFREISTELLUNG.*, GLADRES.LOCK_ID AS GLADRES_LOCK_ID FROM GLFREISTELLUNG LEFT JOIN GLADRES ON GLADRES.IDENT = GLFREISTELLUNG.IDENT WHERE GLADRES.LOCK_ID = 836883   AND GLFREISTELLUNG.ART = 'J' ORDER BY GLFREISTELLUNG.IDENT ASC, GLFREISTELLUNG.GUELTIG_BIS DESC"

                odbcCmd.CommandType = CommandType.Text

                odbcDtr = odbcCmd.ExecuteReader()

                While odbcDtr.Read
                    ' Only the first row of each IDENT is written, which is the one with the
                    ' latest GUELTIG_BIS. For example, the IDENT sequence 5, 5, 7 writes entries
                    ' for the first 5 and for 7.
                    If strGLFRESTELLUNG_IDENT <> iBSLng(odbcDtr("IDENT")) Then
                        strGLFRESTELLUNG_IDENT = iBSLng(odbcDtr("IDENT"))

                        ' Produces text shaped like "dd.MM.yyyy-dd.MM.yyyy: Steuer-Nr. X,
                        ' Sicherheits-Nr. Y".
                        strText = iBSDate(odbcDtr("GUELTIG_VON")).ToString("dd.MM.yyyy") & "-" & iBSDate(odbcDtr("GUELTIG_BIS")).ToString("dd.MM.yyyy") & ": "

                        strText = strText & "Steuer-Nr. " & iBSStr(odbcDtr("STEUER_NR")) & ", Sicherheits-Nr. " & iBSStr(odbcDtr("SICHERHEITS_NR"))

                        Ergebni = SDSModule.TELLERIO_SDSPutAdressZusatz(iBSVariable.GLDLLVar.SDSHandle, strGLFRESTELLUNG_IDENT.ToString(), PAR_SDS_ID_ZUSATZ, strText)

                        ' Each entry is committed or rolled back on its own: result 0 commits,
                        ' anything else rolls back, and the loop continues either way.
                        If Ergebni = 0 Then
                            SDSModule.TELLERIO_SDSCommit(iBSVariable.GLDLLVar.SDSHandle)
                        Else
                            SDSModule.TELLERIO_SDSRollback(iBSVariable.GLDLLVar.SDSHandle)
                        End If

                    End If
                End While

                odbcDtr.Close()
                odbcDtr = Nothing

                odbcCmd.Dispose()
            End If

            odbcCmd = New OdbcCommand
            odbcCmd.Connection = cnnPGMDBIBS

            ' Second pass: certificates whose type has an SDS_ID_ZUSATZ above 0. The target entry
            ' id for each row comes from that type.
            odbcCmd.CommandText = "SELECT GLBESCHEINIGUNG.*, GLADRES.LOCK_ID AS GLADRES_LOCK_ID, GLBESCHART.SDS_ID_ZUSATZ AS GLBESCHART_SDS_ID_ZUSATZ FROM GLBESCHEINIGUNG LEFT JOIN GLADRES ON GLADRES.IDENT = GLBESCHEINIGUNG.IDENT LEFT JOIN GLBESCHART ON GLBESCHART.ART = GLBESCHEINIGUNG.ART WHERE GLADRES.LOCK_ID = 836883   AND GLBESCHART.SDS_ID_ZUSATZ > 0 ORDER BY GLBESCHEINIGUNG.IDENT ASC, GLBESCHEINIGUNG.ART ASC, GLBESCHEINIGUNG.GUELTIG_BIS DESC"

            odbcCmd.CommandType = CommandType.Text

            odbcDtr = odbcCmd.ExecuteReader()

            While odbcDtr.Read
                ' Groups by both IDENT and ART, so each address gets one text per certificate
                ' type, taken from its row with the latest GUELTIG_BIS.
                If strGLFRESTELLUNG_IDENT <> iBSLng(odbcDtr("IDENT")) OrElse strGLBESCHART_ART <> iBSStr(odbcDtr("ART")) Then
                    strGLFRESTELLUNG_IDENT = iBSLng(odbcDtr("IDENT"))
                    strGLBESCHART_ART = iBSStr(odbcDtr("ART"))

                    strText = iBSDate(odbcDtr("GUELTIG_VON")).ToString("dd.MM.yyyy") & "-" & iBSDate(odbcDtr("GUELTIG_BIS")).ToString("dd.MM.yyyy") & ": "

                    strText = strText & iBSStr(odbcDtr("KTEXT")) & ", erhalten am: " & iBSDate(odbcDtr("ERHALTEN_AM")).ToString("dd.MM.yyyy")

                    Ergebni = SDSModule.TELLERIO_SDSPutAdressZusatz(iBSVariable.GLDLLVar.SDSHandle, strGLFRESTELLUNG_IDENT.ToString(), iBSInt(odbcDtr("GLBESCHART_SDS_ID_ZUSATZ")), strText)

                    If Ergebni = 0 Then
                        SDSModule.TELLERIO_SDSCommit(iBSVariable.GLDLLVar.SDSHandle)
                    Else
                        SDSModule.TELLERIO_SDSRollback(iBSVariable.GLDLLVar.SDSHandle)
                    End If

                End If
            End While

            ' The message appears even when some entries were rolled back.
            MessageBox.Show("Funktion beendet!", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            ' Closes a reader left open by an exception and disposes the last command.
            If Not odbcDtr Is Nothing Then
                If Not odbcDtr.IsClosed Then
                    odbcDtr.Close()
                End If

                odbcDtr = Nothing
            End If

            If Not odbcCmd Is Nothing Then
                odbcCmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' When E_MAIL1 is empty, the XE_MAIL1 cell of that row only gets the Edit style, overriding
    ''' the column's style.
    ''' </summary>
    Private Sub ugAdressen_InitializeRow(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugAdressen.InitializeRow
        Try
            If iBSStr(e.Row.Cells("E_MAIL1").Value) = "" Then
                e.Row.Cells("XE_MAIL1").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
            End If

        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

End Class
