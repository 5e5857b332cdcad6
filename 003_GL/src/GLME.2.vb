' Maintains units of measure and their conversions, stored in the GLME and GLMEZO tables over
' ODBC. Key handling maps keys onto the form's buttons. Ebene enables controls according to the
' level held in iBSEbene: 1 for browsing the grid, 2 for editing a new or existing unit, and 99
' for entering search criteria. InitPGM prepares the adapters and lookup lists once. LadeHIME
' fills dtHIME from the criteria, and EndeSuchen then either stays in search or returns to level
' 1. daGLME's SelectCommand and the dvHIME view are replaced by several methods, so they reflect
' whichever method ran last.
Imports System.ComponentModel
Imports System.Data.Odbc
Imports System.Runtime.InteropServices
Imports CYLARIA.ENTW.iBS

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

Partial Public Class GLME
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Deklarationen"

#End Region

#Region "Steuerung"

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Ctrl+F starts a search only at level 1; at other levels the key falls through to the
        ' base handling.
        If keyData = (Keys.Control Or Keys.F) Then

            If iBSEbene = 1 Then
                tsbSuchen.PerformClick()
                Return True
            End If

        ElseIf keyData = Keys.F1 Then                   ' Hilfe
            Dim oGLBase As New telleRioGlobal
            oGLBase.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Name)
            Return True

        ElseIf keyData = Keys.F2 Then

            ' No Return here, so after TasteF2 the key still goes on to MyBase.ProcessDialogKey.
            TasteF2()

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then                   'Escape-Taste entspricht dem Drücken von btnEnde
            btnEnde.PerformClick() 'Ich verwende dies, weil nur bei Aufruf btnEnde_Click die Abfrage InputBOx Eingabe übernehmen? aufgerufen wird.
            Return True

        ElseIf keyData = Keys.F8 Then                   'F8-Taste entspricht dem Drücken von btnSpeichern
            If iBSEbene = 2 Then
                ' At level 2, moving focus to Save first makes the control being edited leave and
                ' validate before the click reads its value. At level 99 the click happens without
                ' the focus change.
                btnSpeichern.Focus()
                btnSpeichern.PerformClick()
                Return True

            ElseIf iBSEbene = 99 Then
                btnSpeichern.PerformClick()
                Return True
            End If
        End If


        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Process command keys here before system handles them.

        If keyData = (Keys.Enter) Then
            ' Only an Enter whose LParam equals this exact value is turned into a Tab. Every other
            ' Enter goes to the base handler unchanged.
            If msg.LParam = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If

        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Applies the enable, read-only and caption state for the current iBSEbene. Callers set
    ''' iBSEbene first and then call this. Levels other than 1, 2 and 99 change nothing.
    ''' </summary>
    Private Sub Ebene()

        Try
            If iBSEbene = 1 Then

                ' Returning to browse clears the variant, so the next level-2 entry starts from a
                ' reset state.
                iBSVariante = 0
                udgAnzeige.Enabled = True
                btnNeu.Enabled = True
                tsbNeu.Enabled = True
                tsmiMaskeNeuerSatz.Enabled = True

                tsbLoeschen.Enabled = True
                tsmiMaskeLoeschen.Enabled = True

                btnSpeichern.Enabled = False
                tsbSpeichern.Enabled = False
                tsmiMaskeSpeichern.Enabled = False

                uteME.ReadOnly = True
                uteME.TabStop = False
                uneKZ_ME.Focus()
                btnEnde.Text = "Ende"

                btnSpeichern.Text = "OK"

            ElseIf iBSEbene = 2 Then

                If iBSVariante = iBSEnumVariante.So = True Then
                    iBSVariante = iBSEnumVariante.Ae
                End If

                btnNeu.Enabled = False
                tsbNeu.Enabled = False
                tsmiMaskeNeuerSatz.Enabled = False
                udgAnzeige.Enabled = False

                btnSpeichern.Enabled = True
                tsbSpeichern.Enabled = True
                tsmiMaskeSpeichern.Enabled = True

                btnEnde.Text = "Abbruch"
                btnSpeichern.Text = "OK"

                ' A new unit is the only case where the ME key field can be typed and assignment
                ' (ubtnZuordnen) is unavailable. An existing record keeps its ME fixed.
                If iBSVariante = iBSEnumVariante.Ne Then
                    'Neue Maßeinheit
                    tsbLoeschen.Enabled = False
                    tsmiMaskeLoeschen.Enabled = False

                    ubtnZuordnen.Enabled = False
                    uteME.ReadOnly = False
                    uteME.TabStop = True
                    uteME.Focus()
                Else
                    'Ändern vorhandener Satz
                    tsbLoeschen.Enabled = True
                    tsmiMaskeLoeschen.Enabled = True
                    ubtnZuordnen.Enabled = True
                    uteME.ReadOnly = True
                    uteME.TabStop = False

                End If

            ElseIf iBSEbene = 99 Then
                iBSVariante = iBSEnumVariante.Be

                udgAnzeige.Enabled = False

                btnNeu.Enabled = False
                tsbNeu.Enabled = False
                tsmiMaskeNeuerSatz.Enabled = False

                tsbSpeichern.Enabled = False
                tsmiMaskeSpeichern.Enabled = False

                btnSpeichern.Enabled = True
                ' At level 99 the OK button is relabelled to run the search, so F8 and the button
                ' share one path.
                btnSpeichern.Text = "Suchen"

                tsbLoeschen.Enabled = False
                tsmiMaskeLoeschen.Enabled = False

                btnEnde.Text = "Abbruch"

                uteME.ReadOnly = False

                ' When KeineEvents is True the focus is left where it is. Only the control state
                ' is switched.
                If KeineEvents = True Then
                Else
                    uteME.Focus()


                End If
            End If

        Catch ex As Exception
            Dim fMeldung As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Must run after LadeHIME, because it checks the freshly filled dtHIME. With no rows it stays
    ''' at the search level. It re-clicks tsbSuchen only when ue_SucheEinstellen is True.
    ''' </summary>
    Private Sub EndeSuchen(ByVal ue_SucheEinstellen As Boolean)

        Try

            If dtHIME.Rows.Count = 0 Then
                '20150608 Keine Zeilen gefunden. Diese Lösung wird bis zur neuen Version verwendet.
                If ue_SucheEinstellen = True Then
                    tsbSuchen.PerformClick()
                Else

                End If
                Exit Sub
            End If


            ' Any argument other than "SUCHEN" restores the normal window colour on the search
            ' groups.
            InitSuchen("ABBRUCH")

            iBSEbene = 1
            Ebene()

            ' The grid may be empty even when dtHIME was not, so row 0 is touched only after this
            ' check.
            If udgAnzeige.Rows.Count > 0 Then
                udgAnzeige.DisplayLayout.Bands(0).SortedColumns.RefreshSort(True)
                udgAnzeige.Rows.CollapseAll(False)
                udgAnzeige.Rows(0).Activated = True
                udgAnzeige.ActiveRow.Selected = True
            End If

            MacheStatistik()


        Catch ex As Exception
            Dim fMeldung As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub


    ''' <summary>
    ''' Returns False after reporting any exception, so callers can tell that setup failed.
    ''' </summary>
    Private Function InitPGM() As Boolean


        Dim cmdBestehend As OdbcCommand = Nothing
        Try

            ' Builds the fixed category list 1 to 6 in memory for the combo. KATEGORIE is the
            ' stored value and BEZ is the text shown.
            Dim dt As New DataTable
            dt.Columns.Add("KATEGORIE", GetType(Integer))
            dt.Columns.Add("BEZ", GetType(String))
            dt.Rows.Add(New Object() {1, "Einzelne Elemente"})
            dt.Rows.Add(New Object() {2, "Längenmaße"})
            dt.Rows.Add(New Object() {3, "Flächenmaße"})
            dt.Rows.Add(New Object() {4, "Kubische Maße einschl. Hohlmaße"})
            dt.Rows.Add(New Object() {5, "Gewichte"})
            dt.Rows.Add(New Object() {6, "Zeitmaße"})

            ucboKATEGORIE.DataSource = dt
            ucboKATEGORIE.ValueMember = "KATEGORIE"
            ucboKATEGORIE.DisplayMember = "BEZ"

            'Ermitteln vorhandene ME
            cmdBestehend = New OdbcCommand
            cmdBestehend.Connection = cnnPGMDBIBS
            ' This select supplies the GLME column layout to OdbcCommandBuilder. The filter FIRMA
            ' = -1 limits which rows end up in dtGLME.
            cmdBestehend.CommandText = "SELECT * FROM GLME WHERE FIRMA = -1"

            cmdBestehend.CommandType = CommandType.Text
            daGLME.SelectCommand = cmdBestehend
            Dim cmdBuilder As New OdbcCommandBuilder(daGLME)
            ' The insert, update and delete commands are taken from the builder now, while daGLME
            ' still holds the GLME select. Later methods replace only SelectCommand.
            daGLME.InsertCommand = cmdBuilder.GetInsertCommand(True)
            daGLME.UpdateCommand = cmdBuilder.GetUpdateCommand(True)
            daGLME.DeleteCommand = cmdBuilder.GetDeleteCommand(True)

            daGLME.Fill(dtGLME)
            dvHIME = New DataView(dtGLME)
            dvHIME.Sort = dvHIME_Sort

            udgAnzeige.DataSource = dvHIME

            ' Must follow the daGLME setup, because it reuses daGLME with its own select.
            LeseDtMEAlle()

            'Ermitteln vorhandene MEZO
            cmdBestehend = New OdbcCommand
            cmdBestehend.Connection = cnnPGMDBIBS
            cmdBestehend.CommandText = "SELECT * FROM GLMEZO WHERE FIRMA = -1"

            cmdBestehend.CommandType = CommandType.Text
            daGLMEZO.SelectCommand = cmdBestehend
            Dim cmdBuilderZO As New OdbcCommandBuilder(daGLMEZO)
            daGLMEZO.InsertCommand = cmdBuilderZO.GetInsertCommand(True)
            daGLMEZO.UpdateCommand = cmdBuilderZO.GetUpdateCommand(True)
            daGLMEZO.DeleteCommand = cmdBuilderZO.GetDeleteCommand(True)

            ' Loads the conversion rows through a separate adapter, so daGLMEZO keeps the command
            ' set up just above.
            LeseGLMEZO()

            Return True


        Catch ex As Exception
            Dim fMeldung As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        Finally
            If cmdBestehend IsNot Nothing Then
                cmdBestehend.Dispose()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Reads every unit with FIRMA = 0 into dtAlleME. It then offers only those with ART = 'G' in
    ''' the base-unit combo, sorted by ME, showing TEXT and storing ME.
    ''' </summary>
    Private Function LeseDtMEAlle() As Boolean

        Dim cmdB4Read As New OdbcCommand

        Try
            cmdB4Read.Connection = cnnPGMDBIBS
            cmdB4Read.CommandText = dvHIME_Select & _
                              " WHERE FIRMA = 0 " '20190808 ME
            cmdB4Read.CommandType = CommandType.Text
            daGLME.SelectCommand = cmdB4Read

            dtAlleME = New DataTable
            daGLME.Fill(dtAlleME)


            Dim dvAlleME As New DataView(dtAlleME)

            dvAlleME.Sort = "ME"
            dvAlleME.RowFilter = " ART = 'G' "


            ' The data source is cleared before rebinding so the combo drops its old bindings on a
            ' repeat call.
            ucboGRUND_ME_Text.DataSource = Nothing
            ucboGRUND_ME_Text.DataSource = dvAlleME

            ucboGRUND_ME_Text.DisplayMember = "TEXT"
            ucboGRUND_ME_Text.ValueMember = "ME"
            Return True

        Catch ex As Exception
            Dim fMeldung As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        Finally
            If cmdB4Read IsNot Nothing Then
                cmdB4Read.Dispose()
            End If

        End Try

    End Function
    Private Function LeseGLMEZO() As Boolean

        Dim cmdB4Read As New OdbcCommand

        Try
            cmdB4Read.Connection = cnnPGMDBIBS
            ' The constant columns EIN and ENT put each conversion row in the order "1 QUELL_ME =
            ' FAKTOR ZIEL_ME".
            cmdB4Read.CommandText = "SELECT '1' as EIN, QUELL_ME, '=' as ENT, FAKTOR , ZIEL_ME FROM GLMEZO" & _
                              " WHERE FIRMA = 0 " '20190808 ME
            cmdB4Read.CommandType = CommandType.Text
            Dim daZO As New OdbcDataAdapter
            daZO.SelectCommand = cmdB4Read

            dtGLMEZO = New DataTable
            daZO.Fill(dtGLMEZO)
            Return True

        Catch ex As Exception
            Dim fMeldung As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        Finally
            If cmdB4Read IsNot Nothing Then
                cmdB4Read.Dispose()
            End If

        End Try

    End Function


    ''' <summary>
    ''' "SUCHEN" colours both search groups yellow. Any other value sets them to the system window
    ''' colour.
    ''' </summary>
    Private Sub InitSuchen(ByVal ue_Funktion As String)

        Try


            Dim color1 As Color

            If ue_Funktion = "SUCHEN" Then
                color1 = Color.FromName("Yellow")
            Else
                color1 = Color.FromKnownColor(KnownColor.Window)
            End If

            Farbe_ModAllg(ugrpKey, color1)
            Farbe_ModAllg(ugrpArtZuord, color1)


        Catch ex As Exception
            Dim fMeldung As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Builds a filtered select from the criteria fields that are not blank. It replaces dtHIME and
    ''' dvHIME and rebinds the grid. With no criteria filled in, the plain dvHIME_Select runs
    ''' without a WHERE clause.
    ''' </summary>
    Private Sub LadeHIME()

        Dim cmdSuchen As OdbcCommand = Nothing

        Dim sSelect As String = ""
        Dim sWHERE As String = ""

        Try


            cmdSuchen = New OdbcCommand
            cmdSuchen.Connection = cnnPGMDBIBS

            sSelect = dvHIME_Select
            If uteME.Text.Trim <> "" Then
                ' ODBC parameters are positional, so each Parameters.Add must stay in the same
                ' order as its "?" placeholder.
                sWHERE &= " AND UPPER(ME) LIKE ? "
                ' Upper-casing both the column and the value makes the LIKE match independent of
                ' case.
                cmdSuchen.Parameters.Add("ME", OdbcType.Char).Value = LikeWert(UCase(uteME.Value.ToString.TrimEnd()))
            End If

            If uneKZ_ME.Text.Trim <> "" Then
                sWHERE &= " AND KZ_ME = ? "
                cmdSuchen.Parameters.Add("KZ_ME", OdbcType.Int).Value = iBSInt(uneKZ_ME.Value)
            End If

            If uteTEXT.Text.Trim <> "" Then
                sWHERE &= " AND UPPER(TEXT) LIKE ? "
                cmdSuchen.Parameters.Add("TEXT", OdbcType.Char).Value = LikeWert(UCase(uteTEXT.Value.ToString.TrimEnd()))
            End If

            If uosArt.Text.Trim <> "" Then
                sWHERE &= " AND ART = ? "
                cmdSuchen.Parameters.Add("ART", OdbcType.Char).Value = iBSStr(uosArt.Value).TrimEnd
            End If

            If ucboKATEGORIE.Text.Trim <> "" Then
                sWHERE &= " AND UPPER(KATEGORIE) = ? "
                cmdSuchen.Parameters.Add("KATEGORIE", OdbcType.Int).Value = iBSInt(ucboKATEGORIE.Value)
            End If

            If uteGRUND_ME.Text.Trim <> "" Then
                sWHERE &= " AND GRUND_ME = ? "
                cmdSuchen.Parameters.Add("GRUND_ME", OdbcType.Char).Value = iBSStr(ucboGRUND_ME_Text.Value)
            End If

            If sWHERE.Trim <> "" Then

                ' Every condition starts with " AND". Mid from position 5 drops that leading word.
                ' For example, " AND KZ_ME = ? " becomes " KZ_ME = ? ", giving "... WHERE  KZ_ME =
                ' ? ".
                sSelect &= " WHERE " & Mid(sWHERE, 5)

            End If

            cmdSuchen.CommandText = sSelect
            cmdSuchen.CommandType = CommandType.Text
            daGLME.SelectCommand = cmdSuchen

            dtHIME = New DataTable
            daGLME.Fill(dtHIME)

            dvHIME = New DataView(dtHIME)

            dvHIME.Sort = dvHIME_Sort

            ' The data source is set to Nothing before the new view is assigned, so the grid
            ' rebuilds its rows from the new view.
            udgAnzeige.DataSource = Nothing
            udgAnzeige.DataSource = dvHIME

        Catch ex As Exception
            Dim fMeldung As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

#End Region


End Class
