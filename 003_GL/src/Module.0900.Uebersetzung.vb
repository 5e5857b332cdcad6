' Translates user-interface texts through rows of the GLTRANSLATE table cached in memory.
' iBSTranslateInit loads the global rows for the current language into a shared DataTable and
' builds a view sorted by EBENE. iBSTranslateInitPROGRAMM appends a form's own rows the first time
' that form is seen. iBSTranslateTEXT looks up one text by filtering that view, and
' iBSTranslateControl walks a control tree, handing each caption, tab, grid header, menu item and
' list entry to it. Init must run before any lookup, because without the view every text comes
' back unchanged. While GLDLLVar.InitUebersetzung is on, texts without a translation are inserted
' into the database.
Imports Infragistics.Win.UltraWinTabControl

Public Module iBSTranslate
    ''' <summary>
    ''' Shared cache of translation rows. Filled by iBSTranslateInit, extended by
    ''' iBSTranslateInitPROGRAMM.
    ''' </summary>
    Private dtGLTRANSLATE As DataTable
    ''' <summary>
    ''' View over the cache. Every lookup overwrites its RowFilter, so a filter never survives from
    ''' one call to the next.
    ''' </summary>
    Private dvGLTRANSLATE As DataView
    Public Sub iBSTranslateInit(ue_SPRACHE As String)
        Dim cnn As Odbc.OdbcConnection = New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)
        Dim cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand
        Dim dta As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
        Try
            ' Clearing rows but keeping the table keeps the columns from the first fill; Fill
            ' would otherwise append to the old rows and double them.
            If dtGLTRANSLATE IsNot Nothing Then
                dtGLTRANSLATE.Rows.Clear()
            Else
                dtGLTRANSLATE = New DataTable
            End If
            If GLDLLVar.Sprache = "" Then GLDLLVar.Sprache = "D"
            cmd.Connection = cnn
            cmd.Connection.Open()
            ' ODBC parameters are positional "?" markers, so the order of Parameters.Add calls
            ' must match the markers; the names given are not used for binding.
            cmd.CommandText = "SELECT * FROM GLTRANSLATE WHERE SPRACHE = ?   AND PROGRAMM = '*'"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Clear()
            cmd.Parameters.Add("SPRACHE", Odbc.OdbcType.VarChar).Value = GLDLLVar.Sprache
            dta.SelectCommand = cmd
            ' On the first load Fill also creates the columns from the SELECT result. Any database
            ' error is swallowed below, which can leave the table without columns.
            dta.Fill(dtGLTRANSLATE)

        Catch ex As Exception

        Finally
            If dta IsNot Nothing Then dta.Dispose()
            If cnn IsNot Nothing Then
                If cnn.State = ConnectionState.Open Then cnn.Close()
                cnn.Dispose()
            End If
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
        ' Falls back to an empty table with the columns the RowFilter expressions name, so later
        ' filters on ART, ID, PROGRAMM and EBENE do not throw. Every lookup then simply returns
        ' its input.
        If dtGLTRANSLATE Is Nothing OrElse
           dtGLTRANSLATE.Columns.Count = 0 Then
            dtGLTRANSLATE = New DataTable
            dtGLTRANSLATE.Columns.Add("ART", GetType(System.String))
            dtGLTRANSLATE.Columns.Add("PROGRAMM", GetType(System.String))
            dtGLTRANSLATE.Columns.Add("ID", GetType(System.String))
            dtGLTRANSLATE.Columns.Add("SPRACHE", GetType(System.String))
            dtGLTRANSLATE.Columns.Add("EBENE", GetType(System.String))
            dtGLTRANSLATE.Columns.Add("WERT", GetType(System.String))
        End If
        dvGLTRANSLATE = New DataView(dtGLTRANSLATE)
        ' When several rows match, the view's first row has the greatest EBENE string. Rows with
        ' EBENE "I" and "A" for the same ID return the "I" row's WERT.
        dvGLTRANSLATE.Sort = "EBENE DESC"
    End Sub
    ''' <summary>
    ''' Event-handler signature for a menu entry; reloads the cache for whatever GLDLLVar.Sprache
    ''' holds at that moment.
    ''' </summary>
    Friend Sub InitSpracheAusMenu(ByVal sender As Object, ByVal e As EventArgs)
        iBSTranslateInit(GLDLLVar.Sprache)
    End Sub
    ''' <summary>
    ''' Flips the menu item's check mark and copies it into GLDLLVar.InitUebersetzung, which makes
    ''' iBSTranslateTEXT record missing texts. If sender is not a ToolStripMenuItem the cast throws
    ''' and nothing changes.
    ''' </summary>
    Friend Sub InitUebersetzungInMenu(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim ctlMenuItem As ToolStripMenuItem = sender
            ctlMenuItem.Checked = Not ctlMenuItem.Checked
            GLDLLVar.InitUebersetzung = ctlMenuItem.Checked
        Catch ex As Exception
        End Try
    End Sub
    Public Sub iBSTranslateInitPROGRAMM(ByVal ue_PROGRAMM As String)
        Dim cnn As Odbc.OdbcConnection = New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)
        Dim cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand
        Dim dta As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
        Try
            ' Without iBSTranslateInit there is no view to extend, so nothing is loaded.
            If dvGLTRANSLATE Is Nothing Then Exit Sub
            dvGLTRANSLATE.RowFilter = "PROGRAMM='" & ue_PROGRAMM.ToUpper & "'"
            ' Rows already present for this program, in upper case, mean it was loaded before.
            ' When the database has no rows for it, the query runs again on every call.
            If dvGLTRANSLATE.Count > 0 Then Exit Sub
            cmd.Connection = cnn
            cmd.Connection.Open()
            cmd.CommandText = "SELECT * FROM GLTRANSLATE WHERE SPRACHE = ?   AND PROGRAMM = ?"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Clear()
            cmd.Parameters.Add("SPRACHE", Odbc.OdbcType.VarChar).Value = GLDLLVar.Sprache
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.VarChar).Value = ue_PROGRAMM.ToUpper
            dta.SelectCommand = cmd
            ' Appends to the same shared table, so the existing view sees the new rows without
            ' being rebuilt.
            dta.Fill(dtGLTRANSLATE)
        Catch ex As Exception

        Finally
            If dta IsNot Nothing Then dta.Dispose()
            If cnn IsNot Nothing Then
                If cnn.State = ConnectionState.Open Then cnn.Close()
                cnn.Dispose()
            End If
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns "" for a blank ID and the ID itself when nothing matches or the cache is missing, so
    ''' callers can always assign the result back to the control.
    ''' </summary>
    Public Function iBSTranslateTEXT(ByVal ue_ID As String) As String
        Try
            If iBSStr(ue_ID).Trim = "" Then Return ""
            If dvGLTRANSLATE Is Nothing Then Return ue_ID
            ' Builds the lookup key: lower case, ampersand mnemonics removed, then trimmed. Single
            ' quotes are doubled only in the filter literal. "&Speichern " becomes "speichern".
            Dim luId As String = Trim(ue_ID.ToLower.Replace("&", ""))
            ' The filter does not restrict PROGRAMM, so global ("*") rows and loaded program rows
            ' for the same ID compete, and the EBENE sort decides which wins.
            dvGLTRANSLATE.RowFilter = "ART='TEXT' AND ID='" & luId.Replace("'", "''") & "'"
            If dvGLTRANSLATE.Count > 0 Then
                Return dvGLTRANSLATE(0).Item("WERT").ToString
            ElseIf GLDLLVar.InitUebersetzung Then
                ' Records the normalised key with the untouched original text as its value; the
                ' caller still gets the original back.
                InitUebersetzungTEXT(luId, ue_ID)
            End If
            Return ue_ID
        Catch ex As Exception
            Return ue_ID
        End Try
    End Function
    Public Sub iBSTranslateControl(ByVal ue_Container As Control)
        Try
            ' A form's Name serves as the PROGRAMM key, so its own rows load before its controls
            ' are translated.
            If TypeOf ue_Container Is Form Then
                iBSTranslateInitPROGRAMM(ue_Container.Name)
            End If
            For Each luctl As Control In ue_Container.Controls
                If TypeOf luctl Is Label Then
                    luctl.Text = iBSTranslateTEXT(luctl.Text)
                ElseIf TypeOf luctl Is Infragistics.Win.Misc.UltraLabel Then
                    luctl.Text = iBSTranslateTEXT(luctl.Text)
                ElseIf TypeOf luctl Is Button Then
                    luctl.Text = iBSTranslateTEXT(luctl.Text)
                ElseIf TypeOf luctl Is Infragistics.Win.Misc.UltraButton Then
                    luctl.Text = iBSTranslateTEXT(luctl.Text)
                ElseIf TypeOf luctl Is Infragistics.Win.UltraWinEditors.UltraCheckEditor Then
                    luctl.Text = iBSTranslateTEXT(luctl.Text)
                ElseIf TypeOf luctl Is ToolStrip Then
                    Dim luToolstrip As ToolStrip = luctl
                    iBSTranslateToolStrip(luToolstrip)
                ElseIf TypeOf luctl Is Infragistics.Win.UltraWinEditors.UltraOptionSet Then
                    Dim luctlOpt As Infragistics.Win.UltraWinEditors.UltraOptionSet = luctl
                    For Each lulistitem As Infragistics.Win.ValueListItem In luctlOpt.ValueList.ValueListItems
                        lulistitem.DisplayText = iBSTranslateTEXT(lulistitem.DisplayText)
                    Next
                ElseIf TypeOf luctl Is Infragistics.Win.UltraWinGrid.UltraGrid Then
                    Dim luGrid As Infragistics.Win.UltraWinGrid.UltraGrid = luctl
                    iBSTranslateGrid(luGrid)
                    ' Skips the recursion below, so controls hosted inside a grid are not walked.
                    Continue For
                ElseIf TypeOf luctl Is Infragistics.Win.UltraWinTabControl.UltraTabControl Then
                    Dim luctlTab As Infragistics.Win.UltraWinTabControl.UltraTabControl = luctl
                    For Each lutab As UltraTab In luctlTab.Tabs
                        lutab.Text = iBSTranslateTEXT(lutab.Text)
                    Next
                ElseIf TypeOf luctl Is TabControl Then
                    Dim luctlTab As TabControl = luctl
                    For Each lutab As TabPage In luctlTab.TabPages
                        lutab.Text = iBSTranslateTEXT(lutab.Text)
                    Next
                ElseIf TypeOf luctl Is CYLARIA.ENTW.iBS.iBSuGroupBox Then
                    Dim luctlGrp As CYLARIA.ENTW.iBS.iBSuGroupBox = luctl
                    luctlGrp.Text = iBSTranslateTEXT(luctlGrp.Text)
                ElseIf TypeOf luctl Is CYLARIA.ENTW.iBS.iBSLinkLabel Then
                    Dim luctlLnk As CYLARIA.ENTW.iBS.iBSLinkLabel = luctl
                    luctlLnk.Text = iBSTranslateTEXT(luctlLnk.Text)
                ElseIf TypeOf luctl Is CheckBox OrElse
                       TypeOf luctl Is CYLARIA.ENTW.iBS.iBSCheckBox Then
                    Dim luctlChk As CheckBox = luctl
                    luctlChk.Text = iBSTranslateTEXT(luctlChk.Text)
                ElseIf TypeOf luctl Is GroupBox Then
                    Dim luctlGrp As GroupBox = luctl
                    luctlGrp.Text = iBSTranslateTEXT(luctlGrp.Text)
                ElseIf TypeOf luctl Is ListView Then
                    Dim luLst As ListView = luctl
                    For lui As Integer = 0 To luLst.Columns.Count - 1
                        luLst.Columns(lui).Text = iBSTranslateTEXT(luLst.Columns(lui).Text)
                    Next
                ElseIf TypeOf luctl Is CheckedListBox Then
                    Dim luLst As CheckedListBox = luctl
                    For lui As Integer = 0 To luLst.Items.Count - 1
                        ' Each item is replaced by its translated string, so the list holds plain
                        ' Strings afterwards even if it held other objects before.
                        luLst.Items(lui) = iBSTranslateTEXT(iBSStr(luLst.Items(lui)))
                    Next
                ElseIf TypeOf luctl Is CYLARIA.ENTW.iBS.iBSRadioButton OrElse
                       TypeOf luctl Is RadioButton Then
                    Dim luctlRad As RadioButton = luctl
                    luctlRad.Text = iBSTranslateTEXT(luctlRad.Text)
                End If
                ' Tests the container, not luctl, so the walk descends into every child; a control
                ' without children just loops zero times. An exception anywhere ends the walk of
                ' the current container silently.
                If ue_Container.HasChildren Then
                    iBSTranslateControl(luctl)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Has no Try of its own, so an exception here propagates to iBSTranslateControl. Each band's
    ''' group headers, column headers and column value-list items are translated.
    ''' </summary>
    Public Sub iBSTranslateGrid(ue_Grid As Infragistics.Win.UltraWinGrid.UltraGrid)
        Dim lund As Infragistics.Win.UltraWinGrid.ColumnEnumerator
        For Each luband As Infragistics.Win.UltraWinGrid.UltraGridBand In ue_Grid.DisplayLayout.Bands
            For Each lugruppe As Infragistics.Win.UltraWinGrid.UltraGridGroup In luband.Groups
                lugruppe.Header.Caption = iBSTranslateTEXT(lugruppe.Header.Caption)
            Next
            lund = luband.Columns.GetEnumerator()
            While lund.MoveNext()
                Dim lucol As Infragistics.Win.UltraWinGrid.UltraGridColumn = lund.Current
                lucol.Header.Caption = iBSTranslateTEXT(lucol.Header.Caption)
                If lucol.ValueList IsNot Nothing Then
                    Dim lu As Infragistics.Win.ValueList = lucol.ValueList
                    For Each lulistitem As Infragistics.Win.ValueListItem In lu.ValueListItems
                        lulistitem.DisplayText = iBSTranslateTEXT(lulistitem.DisplayText)
                    Next
                End If
            End While
        Next
    End Sub
    ''' <summary>
    ''' An empty ToolTipText returns "" at once from the blank check in iBSTranslateTEXT, so items
    ''' without tooltips are left unchanged.
    ''' </summary>
    Public Sub iBSTranslateToolStrip(ue_ToolStrip As ToolStrip)
        Try
            For Each luMenuItem As ToolStripItem In ue_ToolStrip.Items
                luMenuItem.Text = iBSTranslateTEXT(luMenuItem.Text)
                luMenuItem.ToolTipText = iBSTranslateTEXT(luMenuItem.ToolTipText)
                ' Drop-down items own nested items, which are translated to any depth through the
                ' recursion in iBSTranslateToolStripItem.
                If TypeOf luMenuItem Is ToolStripDropDownItem Then
                    Dim lumnuParentItem As ToolStripDropDownItem = luMenuItem
                    iBSTranslateToolStripItem(lumnuParentItem)
                End If
            Next
        Catch ex As Exception
            Dim DebugInfo As New System.Diagnostics.StackTrace
            Dim Fehlermeldung As New Fehlermeldung(DebugInfo, ex, False, "")
        End Try
    End Sub
    Public Sub iBSTranslateToolStripItem(ue_ToolStripDropDownItem As ToolStripDropDownItem)
        Try
            ' The item's own text was already translated by the caller's loop; only its children
            ' are translated here.
            For Each luMenuItem As ToolStripItem In ue_ToolStripDropDownItem.DropDownItems
                luMenuItem.Text = iBSTranslateTEXT(luMenuItem.Text)
                luMenuItem.ToolTipText = iBSTranslateTEXT(luMenuItem.ToolTipText)
                If TypeOf luMenuItem Is ToolStripDropDownItem Then
                    Dim lumnuParentItem As ToolStripDropDownItem = luMenuItem
                    iBSTranslateToolStripItem(lumnuParentItem)
                End If
            Next
        Catch ex As Exception
            Dim DebugInfo As New System.Diagnostics.StackTrace
            Dim Fehlermeldung As New Fehlermeldung(DebugInfo, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Inserts one TEXT row for the current language, except when the language is "D" or empty. The
    ''' row is not added to the cached table, so every later miss for the same key calls this again
    ''' until iBSTranslateInit reloads. Database errors, including a rejected insert, are swallowed.
    ''' </summary>
    Private Sub InitUebersetzungTEXT(ByVal ue_Text4ID As String, ByVal ue_Text4Wert As String)
        Dim cnn As Odbc.OdbcConnection = New Odbc.OdbcConnection(GLDLLVar.cnnStrgDBIBS)
        Dim cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand
        Dim dta As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
        Dim dt As DataTable = New DataTable
        Dim dr As DataRow
        Dim cmdBldr As Odbc.OdbcCommandBuilder
        Try
            If GLDLLVar.Sprache = "" OrElse
               GLDLLVar.Sprache = "D" Then
                Exit Sub
            End If
            cmd.Connection = cnn
            cmd.Connection.Open()
            ' The ART value filter only gives the adapter and command builder the table's columns;
            ' the new row goes in through the generated INSERT.
            cmd.CommandText = "SELECT * FROM GLTRANSLATE WHERE ART = 'HJW'"
            cmd.CommandType = CommandType.Text
            dta.SelectCommand = cmd

            cmdBldr = New Odbc.OdbcCommandBuilder(dta)
            ' Passing True makes the builder name its parameters after the columns. The builder
            ' needs the SelectCommand set first to read the schema.
            dta.InsertCommand = cmdBldr.GetInsertCommand(True)

            dta.Fill(dt)

            dr = dt.NewRow
            dr("ART") = "TEXT"
            dr("PROGRAMM") = "*"
            dr("ID") = ue_Text4ID
            dr("SPRACHE") = GLDLLVar.Sprache
            ' Stores ID as the lower-case key built by iBSTranslateTEXT and WERT as the original
            ' text. For example, "&Speichern " is saved under ID "speichern", ready to be edited
            ' into a translation.
            dr("EBENE") = "I"
            dr("WERT") = ue_Text4Wert
            dr("DAT_ANL") = ZeitMarke()
            dr("USER_ANL") = GLDLLVar.Benutzer
            dr("DAT_AEND") = ZeitMarke()
            dr("USER_AEND") = GLDLLVar.Benutzer
            dt.Rows.Add(dr)
            dta.Update(dt)
        Catch ex As Exception

        Finally
            dt.Dispose()
            dta.Dispose()
            If cnn.State = ConnectionState.Open Then cnn.Close()
            cnn.Dispose()
            cmd.Dispose()
        End Try
    End Sub
End Module
