' Holds one in-memory translation table for the current language and uses it to replace texts on
' Windows Forms controls, Infragistics grids and tool strips. BAR_TranslateInit must run first: it
' loads the global rows (PROGRAMM '*') into the module table and builds the sorted view that every
' lookup goes through. BAR_TranslateControl then adds the rows for a form's own name through
' BAR_TranslateInitPROGRAMM and walks the control tree, sending each text through
' BAR_TranslateTEXT. BAR_TranslateTEXT returns the stored WERT, or the input unchanged. Most
' database and lookup failures are caught without a message, so untranslated text is shown rather
' than an error.
Option Explicit On
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid

Public Module BAR_Translate

    ''' <summary>
    ''' Rows of GLTRANSLATE for the current language: global rows from BAR_TranslateInit plus
    ''' per-program rows appended by BAR_TranslateInitPROGRAMM.
    ''' </summary>
    Private dtGLTRANSLATE As DataTable
    ''' <summary>
    ''' Single shared view over dtGLTRANSLATE; each caller sets its own RowFilter before reading, so
    ''' no call relies on the filter left by another.
    ''' </summary>
    Private dvGLTRANSLATE As DataView

    ''' <summary>
    ''' Loads into a fresh table and swaps it in only after Fill succeeds; the query's language is
    ''' taken from GLDLLVar.Sprache.
    ''' </summary>
    Sub BAR_TranslateInit(ByVal ue_SPRACHE As String)

        Dim cnnStrgDBIBS As New Odbc.OdbcConnection(GL.iBSVariable.GLDLLVar.cnnStrgDBIBS)
        Dim dcmd As New Odbc.OdbcCommand
        Dim daGLTRANSLATE As New Odbc.OdbcDataAdapter
        Try

            ' A successful reload replaces all texts, including program-specific ones,
            ' which are fetched again on next use. A failed reload keeps the current table.
            Dim dtNeu As New DataTable


            ' An unset language falls back to "D" and is written back to the shared variable, so
            ' later program loads and InitUebersetzungTEXT see the same value.
            If GL.iBSVariable.GLDLLVar.Sprache = "" Then
                GL.iBSVariable.GLDLLVar.Sprache = "D"
            End If

            dcmd.Connection = cnnStrgDBIBS
            dcmd.Connection.Open()

            dcmd.CommandText = "SELECT * FROM GLTRANSLATE WHERE SPRACHE = ?   AND PROGRAMM = '*'"
            dcmd.CommandType = CommandType.Text
            dcmd.Parameters.Clear()
            dcmd.Parameters.Add("SPRACHE", Odbc.OdbcType.VarChar).Value = GL.iBSVariable.GLDLLVar.Sprache
            daGLTRANSLATE.SelectCommand = dcmd
            daGLTRANSLATE.Fill(dtNeu)
            dtGLTRANSLATE = dtNeu

        Catch ex As Exception
        Finally
            daGLTRANSLATE.Dispose()
            If cnnStrgDBIBS IsNot Nothing Then
                If cnnStrgDBIBS.State = ConnectionState.Open Then cnnStrgDBIBS.Close()
                cnnStrgDBIBS.Dispose()
            End If

            dcmd.Dispose()
        End Try

        ' When the first load fails there is no table yet; an empty one with the columns the
        ' filters and sort name keeps RowFilter and Sort from throwing, and lookups then return
        ' their input.
        If dtGLTRANSLATE Is Nothing OrElse dtGLTRANSLATE.Columns.Count = 0 Then
            dtGLTRANSLATE = New DataTable
            dtGLTRANSLATE.Columns.Add("ART", GetType(String))
            dtGLTRANSLATE.Columns.Add("PROGRAMM", GetType(String))
            dtGLTRANSLATE.Columns.Add("ID", GetType(String))
            dtGLTRANSLATE.Columns.Add("SPRACHE", GetType(String))
            dtGLTRANSLATE.Columns.Add("EBENE", GetType(String))
            dtGLTRANSLATE.Columns.Add("WERT", GetType(String))
        End If
        dvGLTRANSLATE = New DataView(dtGLTRANSLATE)
        ' Descending EBENE order makes row 0 of any filter the match with the highest EBENE
        ' string, which BAR_TranslateTEXT returns; with matches at EBENE 'A' and 'I', the 'I' row
        ' wins.
        dvGLTRANSLATE.Sort = "EBENE DESC"

    End Sub

    ''' <summary>
    ''' Menu event handler that reloads for the language now held in GLDLLVar.Sprache.
    ''' </summary>
    Friend Sub InitSpracheAusMenu(sender As Object, e As EventArgs)
        BAR_TranslateInit(GL.iBSVariable.GLDLLVar.Sprache)
    End Sub
    ''' <summary>
    ''' Flips the check mark of the clicked menu item; a sender of any other type fails the cast and
    ''' the click has no effect.
    ''' </summary>
    Friend Sub InitUebersetzungInMenu(sender As Object, e As EventArgs)
        Try
            Dim toolStripMenuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            toolStripMenuItem.Checked = Not toolStripMenuItem.Checked
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Appends the rows for one program to dtGLTRANSLATE, once per program name; does nothing
    ''' before BAR_TranslateInit has built the view.
    ''' </summary>
    Sub BAR_TranslateInitPROGRAMM(ByVal ue_PROGRAMM As String)

        Dim cnnStrgDBIBS As New Odbc.OdbcConnection(GL.iBSVariable.GLDLLVar.cnnStrgDBIBS)
        Dim dcmd As New Odbc.OdbcCommand
        Dim daGLTRANSLATE As New Odbc.OdbcDataAdapter
        Try
            If dvGLTRANSLATE Is Nothing Then
                Exit Sub
            End If

            ' Any row already present for this upper-cased name means the program was loaded
            ' earlier; a program with no rows in the database is queried again on each call
            ' because the count stays zero.
            dvGLTRANSLATE.RowFilter = "PROGRAMM='" & ue_PROGRAMM.ToUpper & "'"

            If dvGLTRANSLATE.Count > 0 Then
                Exit Sub
            End If


            dcmd.Connection = cnnStrgDBIBS
            dcmd.Connection.Open()

            dcmd.CommandText = "SELECT * FROM GLTRANSLATE WHERE SPRACHE = ?   AND PROGRAMM = ?"
            dcmd.CommandType = CommandType.Text
            dcmd.Parameters.Clear()
            dcmd.Parameters.Add("SPRACHE", Odbc.OdbcType.VarChar).Value = GL.iBSVariable.GLDLLVar.Sprache
            dcmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.VarChar).Value = ue_PROGRAMM.ToUpper
            daGLTRANSLATE.SelectCommand = dcmd
            ' Fill appends to the live table, so the view sees the new rows at once, and TEXT
            ' lookups, which do not filter on PROGRAMM, weigh them against the global rows by
            ' EBENE.
            daGLTRANSLATE.Fill(dtGLTRANSLATE)

        Catch ex As Exception
        Finally
            daGLTRANSLATE.Dispose()
            If cnnStrgDBIBS IsNot Nothing Then
                If cnnStrgDBIBS.State = ConnectionState.Open Then cnnStrgDBIBS.Close()
                cnnStrgDBIBS.Dispose()
            End If

            dcmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Returns the WERT stored for a text ID, or the ID itself when the view is missing, nothing
    ''' matches or the lookup throws; a blank ID gives an empty string.
    ''' </summary>
    Function BAR_TranslateTEXT(ByVal ue_ID As String) As String
        Try
            If GL.GLModule.iBSStr(ue_ID).Trim = "" Then
                BAR_TranslateTEXT = ""
                Exit Function
            End If

            If dvGLTRANSLATE Is Nothing Then
                BAR_TranslateTEXT = ue_ID
                Exit Function
            End If

            ' Key normalisation: lower case, accelerator ampersands removed, apostrophes doubled
            ' for the filter literal, then trimmed; '&Speichern ' becomes 'speichern', and Kunde's
            ' becomes kunde''s.
            Dim SearchText As String = ue_ID.ToLower.Replace("&", "")
            SearchText = SearchText.Replace("'", "''")

            dvGLTRANSLATE.RowFilter = "ART='TEXT' AND ID='" & Trim(SearchText) & "'"

            If dvGLTRANSLATE.Count > 0 Then
                Return dvGLTRANSLATE(0)("WERT").ToString
            End If

            BAR_TranslateTEXT = ue_ID
        Catch ex As Exception
            BAR_TranslateTEXT = ue_ID
        End Try
    End Function

    ''' <summary>
    ''' Translates a control tree in place; a form first gets its program rows loaded, keyed by the
    ''' form's Name.
    ''' </summary>
    Sub BAR_TranslateControl(ue_Container As Windows.Forms.Control)
        Try
            If TypeOf (ue_Container) Is Windows.Forms.Form Then
                BAR_TranslateInitPROGRAMM(ue_Container.Name)
            End If


            For Each oWinElement As Windows.Forms.Control In ue_Container.Controls
                If TypeOf (oWinElement) Is Windows.Forms.Label Then

                    CType(oWinElement, Windows.Forms.Label).Text = BAR_TranslateTEXT(oWinElement.Text)


                ElseIf TypeOf (oWinElement) Is Windows.Forms.Button Then

                    oWinElement.Text = BAR_TranslateTEXT(oWinElement.Text)

                ElseIf TypeOf (oWinElement) Is Windows.Forms.ToolStrip Then

                    Dim oWinToolStrip As Windows.Forms.ToolStrip = oWinElement
                    BAR_TranslateToolStrip(oWinToolStrip)

                ElseIf TypeOf (oWinElement) Is UltraGrid Then

                    Dim oWinGrid As UltraGrid = oWinElement
                    BAR_TranslateGrid(oWinGrid)
                    ' Grids are handled whole by BAR_TranslateGrid, so the recursion below is
                    ' skipped for them.
                    Continue For

                ElseIf TypeOf (oWinElement) Is CYLARIA.ENTW.iBS.iBSuGroupBox Then

                    Dim oWinElementUltraGroupBox As CYLARIA.ENTW.iBS.iBSuGroupBox = oWinElement

                    oWinElementUltraGroupBox.Text = BAR_TranslateTEXT(oWinElementUltraGroupBox.Text)


                ElseIf TypeOf (oWinElement) Is Windows.Forms.CheckedListBox Then

                    Dim oWinChB As Windows.Forms.CheckedListBox = oWinElement
                    For ii As Integer = 0 To oWinChB.Items.Count - 1
                        ' Each item is replaced by its translated string, so items held as other
                        ' objects become plain strings.
                        oWinChB.Items.Item(ii) = BAR_TranslateTEXT(GL.GLModule.iBSStr(oWinChB.Items.Item(ii)))
                    Next
                Else
                End If

                ' The test is on the container, so every direct child is visited recursively,
                ' including leaf controls; an exception anywhere ends the rest of the walk without
                ' a message.
                If ue_Container.HasChildren Then
                    BAR_TranslateControl(oWinElement)
                End If

            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Translates group captions, column captions and value-list display texts in every band; it
    ''' has no handler of its own, so when called from BAR_TranslateControl a failure ends in that
    ''' method's catch.
    ''' </summary>
    Sub BAR_TranslateGrid(ue_Grid As UltraGrid)

        For Each eband As UltraGridBand In ue_Grid.DisplayLayout.Bands

            For Each oGroup As UltraGridGroup In eband.Groups
                oGroup.Header.Caption = BAR_TranslateTEXT(oGroup.Header.Caption)
            Next
            For Each oGridColumnheader As UltraGridColumn In eband.Columns
                oGridColumnheader.Header.Caption = BAR_TranslateTEXT(oGridColumnheader.Header.Caption)

                If oGridColumnheader.ValueList IsNot Nothing Then
                    Dim oValueList As ValueList = oGridColumnheader.ValueList
                    For Each oItem As ValueListItem In oValueList.ValueListItems
                        oItem.DisplayText = BAR_TranslateTEXT(oItem.DisplayText)
                    Next
                End If
            Next


        Next
    End Sub
    ''' <summary>
    ''' Translates the top-level items, then one level of drop-down entries per item; deeper
    ''' submenus are not visited, and errors go to GL.Fehlermeldung.
    ''' </summary>
    Sub BAR_TranslateToolStrip(ue_ToolStrip As Windows.Forms.ToolStrip)
        Try
            For Each i As ToolStripItem In ue_ToolStrip.Items
                i.Text = BAR_TranslateTEXT(i.Text)

                If TypeOf (i) Is ToolStripDropDownItem Then
                    Dim oToolStripDropDownItem As ToolStripDropDownItem = i
                    BAR_TranslateToolStripItem(oToolStripDropDownItem)
                End If
            Next
        Catch ex As Exception
            Dim FF As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub
    Sub BAR_TranslateToolStripItem(ue_ToolStripDropDownItem As ToolStripDropDownItem)
        Try
            ue_ToolStripDropDownItem.Text = BAR_TranslateTEXT(ue_ToolStripDropDownItem.Text)
            For Each i As ToolStripItem In ue_ToolStripDropDownItem.DropDownItems
                i.Text = BAR_TranslateTEXT(i.Text)
            Next

        Catch ex As Exception
            Dim FF As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Writes one new global TEXT row for the current language with EBENE 'I'; skipped for "D" or
    ''' an unset language, and any database failure is dropped.
    ''' </summary>
    Private Sub InitUebersetzungTEXT(ue_Text4ID As String, ue_Text4Wert As String)

        Dim cnnStrgDBIBS As New Odbc.OdbcConnection(GL.iBSVariable.GLDLLVar.cnnStrgDBIBS)
        Dim dcmd As New Odbc.OdbcCommand
        Dim daGLTRANSLATE As New Odbc.OdbcDataAdapter
        Dim bdLL As New DataTable


        Try

            If GL.iBSVariable.GLDLLVar.Sprache = "" OrElse GL.iBSVariable.GLDLLVar.Sprache = "D" Then
                Exit Sub
            End If

            dcmd.Connection = cnnStrgDBIBS
            dcmd.Connection.Open()

            ' The ART = 'HJW' select gives the adapter and bdLL the table's full column set, so
            ' NewRow has the audit columns and the command builder can derive the INSERT.
            dcmd.CommandText = "SELECT * FROM GLTRANSLATE WHERE ART = 'HJW'"
            dcmd.CommandType = CommandType.Text

            daGLTRANSLATE.SelectCommand = dcmd

            Dim cb As New Odbc.OdbcCommandBuilder(daGLTRANSLATE)
            daGLTRANSLATE.InsertCommand = cb.GetInsertCommand(True)


            daGLTRANSLATE.Fill(bdLL)

            Dim drINSERT As DataRow = bdLL.NewRow()
            drINSERT("ART") = "TEXT"
            drINSERT("PROGRAMM") = "*"
            drINSERT("ID") = ue_Text4ID
            drINSERT("SPRACHE") = GL.iBSVariable.GLDLLVar.Sprache
            drINSERT("EBENE") = "I"
            drINSERT("WERT") = ue_Text4Wert
            drINSERT("DAT_ANL") = GL.GLModule.ZeitMarke
            drINSERT("USER_ANL") = GL.iBSVariable.GLDLLVar.Benutzer
            drINSERT("DAT_AEND") = GL.GLModule.ZeitMarke
            drINSERT("USER_AEND") = GL.iBSVariable.GLDLLVar.Benutzer
            bdLL.Rows.Add(drINSERT)
            ' Rows returned by Fill are unchanged, so Update sends only the added row as an
            ' INSERT; dtGLTRANSLATE is not touched, so the new text appears only after the next
            ' BAR_TranslateInit.
            daGLTRANSLATE.Update(bdLL)

        Catch ex As Exception

        Finally
            bdLL.Dispose()
            daGLTRANSLATE.Dispose()
            If cnnStrgDBIBS.State = ConnectionState.Open Then cnnStrgDBIBS.Close()
            cnnStrgDBIBS.Dispose()
            dcmd.Dispose()
        End Try
    End Sub

End Module
