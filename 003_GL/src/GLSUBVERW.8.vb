' Saves two kinds of exemption record for the current address and pushes validity summaries into
' an external SDS address-supplement store. It also filters the address list, runs the F2
' tax-office lookup and handles a bulk tick from a grid header checkbox. SpeichernFS and
' SpeichernUST1TG only act at iBSEbene 2, run their Pruefungen check first and write inside
' transPGM on cnnPGMDBIBS. They then update the in-memory table dtHIFREISTELLUNG, reload the panel
' and return the form to level 1. The SDS pushes use GLDLLVar.SDSHandle and commit or roll back
' each write on that handle, separately from the database transaction.
Imports System
Imports CYLARIA.ENTW.iBS
Imports System.Data
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports Infragistics.Win
Imports System.Drawing
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports sev.DTA
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinStatusBar
Imports System.DirectoryServices.AccountManagement
Imports System.Text.RegularExpressions
Partial Public Class GLSUBVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Hilfsfunktionen Teil1"

    ''' <summary>
    ''' Pushes a one-line summary of the newest GLBESCHEINIGUNG of the given kind for one address
    ''' into the SDS store. It uses the supplement number that GLBESCHART holds for that kind.
    ''' Errors are reported through Fehlermeldung, so the caller gets neither a result nor an
    ''' exception.
    ''' </summary>
    Private Sub SpeichernSB_ID_ZUSATZ(ue_IDENT As Long, ue_ART As String)

        '----------------------------------------------------------------------------------------------------
        'Qualifizierten Datensatz lesen
        '----------------------------------------------------------------------------------------------------

        Dim cmdSDSLESEN As OdbcCommand = Nothing
        Dim rdrSDSLESEN As OdbcDataReader = Nothing
        ' SDS_IDENT and SDS_ART start at -1 and a tab, so the key comparison below treats the
        ' first row read as a new key.
        Dim SDS_IDENT As Long = -1
        Dim SDS_ART As String = vbTab
        Dim SDS_ID_ZUSATZ As String = ""

        Try
            cmdSDSLESEN = New OdbcCommand
            cmdSDSLESEN.Connection = cnnPGMDBIBS
            ' The WHERE conditions on GLADRES and GLBESCHART drop rows without a match there, so
            ' both left joins act as inner joins, and only kinds with a positive SDS_ID_ZUSATZ
            ' qualify. Sorting GUELTIG_BIS descending puts the certificate with the latest end
            ' first.
            cmdSDSLESEN.CommandText = "SELECT GLBESCHEINIGUNG.*, GLADRES.LOCK_ID AS GLADRES_LOCK_ID, GLBESCHART.SDS_ID_ZUSATZ AS GLBESCHART_SDS_ID_ZUSATZ " &
                                      "FROM GLBESCHEINIGUNG LEFT JOIN GLADRES ON GLADRES.IDENT = GLBESCHEINIGUNG.IDENT LEFT JOIN GLBESCHART ON GLBESCHART.ART = GLBESCHEINIGUNG.ART " &
                                      "WHERE GLBESCHEINIGUNG.IDENT = ? " &
                                      "  AND GLBESCHEINIGUNG.ART = ? " &
                                      "  AND GLADRES.LOCK_ID = 836883 " &
                                      "  AND GLBESCHART.SDS_ID_ZUSATZ > 0 " &
                                      "ORDER BY GLBESCHEINIGUNG.IDENT ASC, GLBESCHEINIGUNG.ART ASC, GLBESCHEINIGUNG.GUELTIG_BIS DESC"
            cmdSDSLESEN.CommandType = CommandType.Text

            ' ODBC parameters are positional, so they must be added in the order of the ? markers:
            ' IDENT, then ART.
            cmdSDSLESEN.Parameters.Add("IDENT", OdbcType.Numeric).Value = ue_IDENT
            cmdSDSLESEN.Parameters.Add("ART", OdbcType.VarChar).Value = ue_ART

            rdrSDSLESEN = cmdSDSLESEN.ExecuteReader
            ' Only the first row is read, which is the newest certificate. When no row qualifies,
            ' nothing is pushed.
            If rdrSDSLESEN.Read = True Then
                If SDS_IDENT <> iBSLng(rdrSDSLESEN("IDENT")) OrElse SDS_ART <> iBSStr(rdrSDSLESEN("ART")) Then
                    ' 2. Neuer Schlüssel

                    SDS_IDENT = iBSLng(rdrSDSLESEN("IDENT"))
                    SDS_ART = iBSStr(rdrSDSLESEN("ART"))
                    ' The text has the form "dd.MM.yyyy-dd.MM.yyyy: <KTEXT>, erhalten am:
                    ' dd.MM.yyyy", built from GUELTIG_VON, GUELTIG_BIS, KTEXT and ERHALTEN_AM.
                    SDS_ID_ZUSATZ = iBSDate(rdrSDSLESEN("GUELTIG_VON")).ToString("dd.MM.yyyy") & "-" & iBSDate(rdrSDSLESEN("GUELTIG_BIS")).ToString("dd.MM.yyyy") & ": "
                    SDS_ID_ZUSATZ = SDS_ID_ZUSATZ & iBSStr(rdrSDSLESEN("KTEXT")) & ", erhalten am: " & iBSDate(rdrSDSLESEN("ERHALTEN_AM")).ToString("dd.MM.yyyy")

                    ' The IDENT is passed as text, and a return code of 0 is taken as success.
                    Dim i_rc As Integer = SDSModule.TELLERIO_SDSPutAdressZusatz(GLDLLVar.SDSHandle, SDS_IDENT.ToString, iBSInt(rdrSDSLESEN("GLBESCHART_SDS_ID_ZUSATZ")), SDS_ID_ZUSATZ)
                    ' Each push is committed or rolled back on its own on the SDS handle,
                    ' independent of transPGM.
                    If i_rc = 0 Then
                        ' SDS_ID_ZUSATZ eingefügt
                        GL.SDSModule.TELLERIO_SDSCommit(GLDLLVar.SDSHandle)
                    Else
                        ' Eintrag bereits vorhanden oder fehlerhaft? -> keine Meldung
                        GL.SDSModule.TELLERIO_SDSRollback(GLDLLVar.SDSHandle)
                    End If
                End If
            End If
        Catch ex As Exception
            Dim FM = New Fehlermeldung(New StackTrace, ex, False)
        Finally
            ' Closing in Finally releases the reader on cnnPGMDBIBS even when the query or the
            ' push throws.
            If Not rdrSDSLESEN Is Nothing Then
                If Not rdrSDSLESEN.IsClosed Then rdrSDSLESEN.Close()
                rdrSDSLESEN = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Saves the exemption edited in the FS panel. At any level other than 2 it does nothing and
    ''' returns True. It returns False when validation fails, when the write fails or when an
    ''' exception is reported.
    ''' </summary>
    Private Function SpeichernFS() As Boolean

        Dim drNEU As DataRow = Nothing
        Dim blnErfolg As Boolean = True
        Dim NavRow As Integer = 0

        Try
            Me.Cursor = Cursors.WaitCursor

            If iBSEbene = 2 Then
                ' -> Speichermodus

                If iBSVariante = iBSEnumVariante.NEU OrElse iBSVariante = iBSEnumVariante.AENDERUNG Then
                    ' Soweit alles OK

                    If PruefungenFS() = False Then
                        ' Returning here leaves the form at edit level so the input can be
                        ' corrected; Finally still resets the cursor.
                        Return False
                    End If

                    transPGM = cnnPGMDBIBS.BeginTransaction

                    ' The write runs inside transPGM, and only the commit below makes it persist.
                    blnErfolg = SchreibeGLFREISTELLUNG(iBSInt(uneFS_LFDNR.Value))

                    If blnErfolg = True Then
                        transPGM.Commit()
                        ' This runs only after the commit. For kind "J" with PAR_FS2KTO set, it
                        ' passes "FS2KTO=<AktIDENT>" to myRufeFunktion; for example, AktIDENT 4711
                        ' gives "FS2KTO=4711".
                        If PAR_FS2KTO = True AndAlso iBSStr(uosFS_ART.Value) = "J" Then
                            myRufeFunktion("FS2KTO=" & AktIDENT.ToString)
                        End If
                    Else
                        ' After a rollback the form stays at edit level with focus on the kind
                        ' option, so the save can be repeated.
                        transPGM.Rollback()
                        uosFS_ART.Focus()
                        Return False
                    End If

                    If blnErfolg = True Then

                        ' Keeps dtHIFREISTELLUNG in step without re-reading it: a new record adds
                        ' a row, and a change reuses the row whose LFDNR matches the panel.
                        If iBSVariante = iBSEnumVariante.NEU Then
                            drNEU = dtHIFREISTELLUNG.NewRow
                            drNEU("IDENT") = AktIDENT
                            drNEU("LFDNR") = iBSInt(dtGLFREISTELLUNG.Rows(0)("IDENT"))
                            dtHIFREISTELLUNG.Rows.Add(drNEU)
                        ElseIf iBSVariante = iBSEnumVariante.AENDERUNG Then
                            ' If no row matches, drNEU stays Nothing and the copy loop below
                            ' throws. The Catch then reports it and returns False, although the
                            ' commit has already happened.
                            For lauf As Integer = 0 To dtHIFREISTELLUNG.Rows.Count - 1
                                If iBSInt(dtHIFREISTELLUNG.Rows(lauf)("LFDNR")) = iBSInt(uneFS_LFDNR.Value) Then
                                    drNEU = dtHIFREISTELLUNG.Rows(lauf)
                                    Exit For
                                End If
                            Next
                        End If

                        ' Copies every column that dtHIFREISTELLUNG shares by name with the first
                        ' row of dtGLFREISTELLUNG, overwriting IDENT and LFDNR set above where
                        ' those columns are shared. FIFIAMT_FINANZAMT, matched ignoring case,
                        ' takes the tax-office name shown in the panel instead.
                        For Each col As DataColumn In dtHIFREISTELLUNG.Columns
                            If dtGLFREISTELLUNG.Columns.Contains(col.ColumnName) = True Then
                                drNEU(col.ColumnName) = dtGLFREISTELLUNG.Rows(0).Item(col.ColumnName)
                            Else
                                If col.ColumnName.ToUpper = "FIFIAMT_FINANZAMT" Then
                                    drNEU("FIFIAMT_FINANZAMT") = uteFS_T_FIN_NR.Text
                                End If
                            End If
                        Next

                        If iBSVariante = iBSEnumVariante.NEU Then
                            For NavRow = 0 To ugFS.Rows.Count - 1
                                If iBSInt(ugFS.Rows(NavRow).Cells("LFDNR").Value) = iBSInt(uneFS_LFDNR.Value) Then
                                    Exit For
                                End If
                            Next NavRow
                        ElseIf iBSVariante = iBSEnumVariante.AENDERUNG Then
                            NavRow = ugFS.ActiveRow.Index
                        End If

                        ' The SDS push runs only when licensed and only after the commit, so its
                        ' outcome never affects the saved record.
                        If LizenzOK("GLSUBVERW", "SDS", True) = True Then

                            ' The address key is read from uneIDENT, not from AktIDENT.
                            SpeichernFS_ID_ZUSATZ(iBSLng(uneIDENT.Value))

                        End If

                    Else
                        MessageBox.Show("Der Satz wurde nicht gespeichert. Bitte wiederholen Sie den Vorgang", Me.Text, MessageBoxButtons.OK)
                    End If
                Else
                    ' nur 2 Modi möglich Neu und Änderung
                    MessageBox.Show("Ungültige Funktion", Me.Text, MessageBoxButtons.OK)
                End If

                ' alle selektieren GRID aufheben
                For intI As Integer = Me.ugFS.Selected.Rows.Count - 1 To 0 Step -1
                    ' Counting down keeps the indices valid, because unselecting a row removes it
                    ' from Selected.Rows; counting up would skip rows.
                    ugFS.Selected.Rows(intI).Selected = False
                Next intI

                If iBSVariante = iBSEnumVariante.AENDERUNG OrElse iBSVariante = iBSEnumVariante.NEU Then
                    ' Reloads the saved record so the panel shows the stored values.
                    LeseGLFREISTELLUNG(iBSInt(uneFS_LFDNR.Value))
                End If
                ' Switching back to level 1 and calling Ebene() puts the controls into browse
                ' state.
                iBSEbene = 1
                Ebene()
                uosFS_ART.Select()
            End If

            ' True is also returned when the variant was neither NEU nor AENDERUNG, after the
            ' message.
            Return True
        Catch ex As Exception
            Dim FM = New Fehlermeldung(New StackTrace, ex, False)
            Return False
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Pushes a summary of the newest kind "J" exemption for the address into the SDS store under
    ''' supplement number PAR_SDS_ID_ZUSATZ. When that parameter is 0 or less, it skips everything.
    ''' Errors are reported, not thrown.
    ''' </summary>
    Private Sub SpeichernFS_ID_ZUSATZ(ue_IDENT As Long)

        '----------------------------------------------------------------------------------------------------
        'Qualifizierten Datensatz lesen
        '----------------------------------------------------------------------------------------------------

        Dim cmdSDSLESEN As OdbcCommand = Nothing
        Dim rdrSDSLESEN As OdbcDataReader = Nothing
        Dim SDS_IDENT As Long = -1
        Dim SDS_ART As String = vbTab
        Dim SDS_ID_ZUSATZ As String = ""

        Try
            If PAR_SDS_ID_ZUSATZ > 0 Then

                cmdSDSLESEN = New OdbcCommand
                cmdSDSLESEN.Connection = cnnPGMDBIBS
                ' Same address condition and ordering as the certificate query, so the exemption
                ' with the latest GUELTIG_BIS comes first.
                cmdSDSLESEN.CommandText = "SELECT GLFREISTELLUNG.*, GLADRES.LOCK_ID AS GLADRES_LOCK_ID " &
                                          "FROM GLFREISTELLUNG LEFT JOIN GLADRES ON GLADRES.IDENT = GLFREISTELLUNG.IDENT " &
                                          "WHERE GLFREISTELLUNG.IDENT = ? " &
                                          "  AND GLADRES.LOCK_ID = 836883 " &
                                          "  AND GLFREISTELLUNG.ART = 'J' " &
                                          "ORDER BY GLFREISTELLUNG.IDENT ASC, GLFREISTELLUNG.GUELTIG_BIS DESC"
                cmdSDSLESEN.CommandType = CommandType.Text

                cmdSDSLESEN.Parameters.Add("IDENT", OdbcType.Numeric).Value = ue_IDENT

                rdrSDSLESEN = cmdSDSLESEN.ExecuteReader
                If rdrSDSLESEN.Read = True Then
                    If SDS_IDENT <> iBSLng(rdrSDSLESEN("IDENT")) Then
                        ' 2. Neuer Schlüssel

                        SDS_IDENT = iBSLng(rdrSDSLESEN("IDENT"))
                        ' The text has the form "dd.MM.yyyy-dd.MM.yyyy: Steuer-Nr. <STEUER_NR>,
                        ' Sicherheits-Nr. <SICHERHEITS_NR>".
                        SDS_ID_ZUSATZ = iBSDate(rdrSDSLESEN("GUELTIG_VON")).ToString("dd.MM.yyyy") & "-" & iBSDate(rdrSDSLESEN("GUELTIG_BIS")).ToString("dd.MM.yyyy") & ": " &
                            "Steuer-Nr. " & iBSStr(rdrSDSLESEN("STEUER_NR")) & ", Sicherheits-Nr. " & iBSStr(rdrSDSLESEN("SICHERHEITS_NR"))

                        Dim i_rc As Integer = SDSModule.TELLERIO_SDSPutAdressZusatz(GLDLLVar.SDSHandle, SDS_IDENT.ToString, PAR_SDS_ID_ZUSATZ, SDS_ID_ZUSATZ)
                        If i_rc = 0 Then
                            ' SDS_ID_ZUSATZ eingefügt
                            GL.SDSModule.TELLERIO_SDSCommit(GLDLLVar.SDSHandle)
                        Else
                            ' Eintrag bereits vorhanden oder fehlerhaft

                            GL.SDSModule.TELLERIO_SDSRollback(GLDLLVar.SDSHandle)
                        End If
                    End If
                End If

            End If

        Catch ex As Exception
            Dim FM = New Fehlermeldung(New StackTrace, ex, False)
        Finally
            If Not rdrSDSLESEN Is Nothing Then
                If Not rdrSDSLESEN.IsClosed Then rdrSDSLESEN.Close()
                rdrSDSLESEN = Nothing
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Saves the UST1TG panel in the same steps as SpeichernFS, but writes through
    ''' SchreibeGLFREISTELLUNG_UST1TG. It makes no FS2KTO call and no SDS push.
    ''' </summary>
    Private Function SpeichernUST1TG() As Boolean

        Dim drNEU As DataRow = Nothing
        Dim blnErfolg As Boolean = True
        Dim NavRow As Integer = 0

        Try
            Me.Cursor = Cursors.WaitCursor

            If iBSEbene = 2 Then
                ' -> Speichermodus

                If iBSVariante = iBSEnumVariante.NEU OrElse iBSVariante = iBSEnumVariante.AENDERUNG Then
                    ' Soweit alles OK

                    If PruefungenUST1TG() = False Then
                        Return False
                    End If

                    transPGM = cnnPGMDBIBS.BeginTransaction

                    blnErfolg = SchreibeGLFREISTELLUNG_UST1TG(iBSInt(uneUST1TG_LFDNR.Value))

                    If blnErfolg = True Then
                        transPGM.Commit()
                    Else
                        transPGM.Rollback()
                        udteUST1TG_GUELTIG_VON.Focus()
                        Return False
                    End If

                    If blnErfolg = True Then

                        ' Both panels update the same dtHIFREISTELLUNG table, matched by LFDNR
                        ' from the UST1TG panel.
                        If iBSVariante = iBSEnumVariante.NEU Then
                            drNEU = dtHIFREISTELLUNG.NewRow
                            drNEU("IDENT") = AktIDENT
                            drNEU("LFDNR") = iBSInt(dtGLFREISTELLUNG.Rows(0)("IDENT"))
                            dtHIFREISTELLUNG.Rows.Add(drNEU)
                        ElseIf iBSVariante = iBSEnumVariante.AENDERUNG Then
                            For lauf As Integer = 0 To dtHIFREISTELLUNG.Rows.Count - 1
                                If iBSInt(dtHIFREISTELLUNG.Rows(lauf)("LFDNR")) = iBSInt(uneUST1TG_LFDNR.Value) Then
                                    drNEU = dtHIFREISTELLUNG.Rows(lauf)
                                    Exit For
                                End If
                            Next
                        End If

                        For Each col As DataColumn In dtHIFREISTELLUNG.Columns
                            If dtGLFREISTELLUNG.Columns.Contains(col.ColumnName) = True Then
                                drNEU(col.ColumnName) = dtGLFREISTELLUNG.Rows(0).Item(col.ColumnName)
                            Else
                                If col.ColumnName.ToUpper = "FIFIAMT_FINANZAMT" Then
                                    drNEU("FIFIAMT_FINANZAMT") = uteUST1TG_T_FIN_NR.Text
                                End If
                            End If
                        Next

                        If iBSVariante = iBSEnumVariante.NEU Then
                            For NavRow = 0 To ugUST1TG.Rows.Count - 1
                                If iBSInt(ugUST1TG.Rows(NavRow).Cells("LFDNR").Value) = iBSInt(uneUST1TG_LFDNR.Value) Then
                                    Exit For
                                End If
                            Next NavRow
                        ElseIf iBSVariante = iBSEnumVariante.AENDERUNG Then
                            NavRow = ugUST1TG.ActiveRow.Index
                        End If

                    Else
                        MessageBox.Show("Der Satz wurde nicht gespeichert. Bitte wiederholen Sie den Vorgang", Me.Text, MessageBoxButtons.OK)
                    End If
                Else
                    ' nur 2 Modi möglich Neu und Änderung
                    MessageBox.Show("Ungültige Funktion", Me.Text, MessageBoxButtons.OK)
                End If

                ' alle selektieren GRID aufheben
                For intI As Integer = Me.ugUST1TG.Selected.Rows.Count - 1 To 0 Step -1
                    ugUST1TG.Selected.Rows(intI).Selected = False
                Next intI

                If iBSVariante = iBSEnumVariante.AENDERUNG OrElse iBSVariante = iBSEnumVariante.NEU Then
                    LeseUST1TG(iBSInt(uneUST1TG_LFDNR.Value))
                End If
                iBSEbene = 1
                Ebene()
                udteUST1TG_GUELTIG_VON.Select()
            End If

            Return True
        Catch ex As Exception
            Dim FM = New Fehlermeldung(New StackTrace, ex, False)
            Return False
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Filters dtAdressen so that every word of the search text must appear in XALLES, in any
    ''' order.
    ''' </summary>
    Private Sub Suchen()

        Dim strFilter As String = ""

        Try

            ' --------------------> Suche vorbereiten
            Dim strSearch As String = txtSuchtext.Text.Trim
            ' -----------------------------------------
            If strSearch <> "" Then
                ' Collapses runs of spaces so Split yields no empty words; for example, "a   b"
                ' becomes "a b".
                Do
                    strSearch = strSearch.Replace("  ", " ")
                Loop Until InStr(strSearch, "  ") = 0
                Dim stringSeparators() As Char = {" "c}
                Dim aSearch() As String = strSearch.Split(stringSeparators)
                ' -----------------------------------------
                For lauf As Integer = 0 To aSearch.Length - 1 Step 1
                    ' Doubles single quotes and wraps [, ], * and % in brackets so they match
                    ' literally in the DataView LIKE expression; for example, "50%" becomes
                    ' "50[%]".
                    Dim strWort As String = Regex.Replace(aSearch(lauf).Replace("'", "''"), "[\[\]\*%]", "[$0]")
                    If lauf = 0 Then
                        ' For example, "rot haus" gives "XALLES like '%rot%' and XALLES like
                        ' '%haus%'".
                        strFilter = "XALLES like '%" & strWort & "%'"
                    Else
                        strFilter = strFilter & " and XALLES like '%" & strWort & "%'"
                    End If
                Next
            End If
        Catch ex As Exception
            Dim FM = New Fehlermeldung(New StackTrace, ex, False)
        Finally
            ' The filter is set in Finally, so an empty search clears it and shows all rows. After
            ' an exception, the part built so far is applied.
            dtAdressen.DefaultView.RowFilter = strFilter
        End Try
    End Sub
    ''' <summary>
    ''' On F2, opens the tax-office list modally and copies the chosen office's number, name and
    ''' state into the FS panel.
    ''' </summary>
    Private Sub TasteF2()

        Dim FinanzamtListe As GLAWFIAMT = Nothing

        Try
            FinanzamtListe = New GLAWFIAMT
            FinanzamtListe.EingangsDaten("D", "")

            FinanzamtListe.ShowDialog()

            ' A u_NR of 0 or less counts as no selection, and the panel stays unchanged.
            If FinanzamtListe.u_NR > 0 Then
                uneFS_FIN_NR.Value = FinanzamtListe.u_NR
                uteFS_T_FIN_NR.Text = FinanzamtListe.u_FINANZAMT
                ' Matches the state by display name, ignoring case, and stores its BUNDESLAND
                ' number. If nothing matches, the combo keeps its value.
                For Each r As UltraGridRow In ucboFS_BUNDESLAND.Rows
                    If r.Cells("T_BUNDESLAND").Value.ToString.ToLower = FinanzamtListe.u_Bundesland.ToLower Then
                        ucboFS_BUNDESLAND.Value = iBSInt(r.Cells("BUNDESLAND").Value)
                        Exit For
                    End If
                Next
            End If


        Catch ex As Exception
            Dim FM = New Fehlermeldung(New StackTrace, ex, False)
        Finally
            ' The dialog is closed and disposed in Finally, even when it throws.
            If Not FinanzamtListe Is Nothing Then
                FinanzamtListe.Close()
                FinanzamtListe.Dispose()
            End If
        End Try

    End Sub

#End Region

#Region "ugSBdruckenSB_ART_CheckBoxOnHeader_CreationFilter_HeaderCheckBoxClicked"

    ''' <summary>
    ''' When the header checkbox of a Boolean column in ugSBdruckenSB_ART is clicked, sets that
    ''' column in every row not hidden by a filter to the header's state. Clicks on columns of other
    ''' types are ignored.
    ''' </summary>
    Private Sub ugSBdruckenSB_ART_CheckBoxOnHeader_CreationFilter_HeaderCheckBoxClicked(sender As Object, e As clsCheckBoxOnHeader_CreationFilter.clsHeaderCheckBoxEventArgs) Handles ugSBdruckenSB_ART_CheckBoxOnHeader_CreationFilter.HeaderCheckBoxClicked
        Try
            ' "Row" selektieren
            If e.Header.Column.DataType Is GetType(Boolean) Then
                Dim eRow As UltraGridRow
                For Each eRow In e.Rows
                    ' Rows hidden by a filter are skipped, so they keep their value.
                    If eRow.IsFilteredOut Then
                    Else
                        eRow.Cells(e.Header.Column.Index).Value = e.CheckState.Equals(System.Windows.Forms.CheckState.Checked)
                        ' Update writes the cell to the bound data row, and ExitEditMode leaves no
                        ' cell in edit mode.
                        eRow.Update()
                        ugSBdruckenSB_ART.PerformAction(UltraGridAction.ExitEditMode)
                    End If
                Next
            End If
        Catch ex As Exception
            Dim FM = New Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub

#End Region

End Class
