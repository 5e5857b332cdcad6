' Handles the search, menu and toolbar events of the KABEX215 form, and fills and marks a grid of
' positions. B_SUCH_Click checks the search term, keeps it in the SUEIN history and rebuilds the
' list. tsm_PRSUCH_Click takes a project number from a modal dialog through the shared PROZUF_NR
' and PROJEKT_REF, then rebuilds references, display and tree in that order. tsm_INFO_Click reads
' the INFO directory from the global KAVOR settings before it opens ANZINFO. L_OZ_LIST turns
' KABPOS rows into dtPOS for OZANZ, whose key and click handlers keep the MARK cell and row
' selection together.
Imports GL
Imports GL.GLModule
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Rejects an empty term or one shorter than three characters with a warning dialog and puts
    ''' focus back in SUEIN. Otherwise the term is added to the dropdown history once, and L_RO_LIST
    ''' runs.
    ''' </summary>
    Private Sub B_SUCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_SUCH.Click

        Dim _SUCH As String = SUEIN.Value
        Dim _SCHON As Boolean = False
        Dim _ANZMARK As Integer = 0

        If _SUCH = "" Then
            'Es wurde kein Suchbegriff eingegeben!
            ASKText = ""
            ' The dialog is built in ASKText as keyed items: T0-T5 are text lines and B0-B5 are
            ' buttons, with BI set to W. ASKText is reset first so no items are left from an
            ' earlier dialog.
            PutItemID(ASKText, "T0", "Sie haben keinen Suchbegriff eingegeben!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            SUEIN.Focus()
            Exit Sub
        End If

        ' "AB" is rejected here, while "ABC" passes to the history check.
        If _SUCH.Length < 3 Then
            'Es sind mindestens '3' Zeichen einzugeben!
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie müßen mindestens '3' Zeichen eingeben!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            SUEIN.Focus()
            Exit Sub
        End If

        ' Each item's ToString is compared with the term, and the first equal item stops the scan,
        ' so a repeated search adds no duplicate to the list.
        For i As Integer = 0 To SUEIN.Items.Count - 1
            If SUEIN.Items.All(i).ToString = _SUCH Then
                _SCHON = True
                Exit For
            End If
        Next
        If _SCHON = False Then
            SUEIN.Items.Add(_SUCH)
        End If

        L_RO_LIST()         'Anzeige Grid Aufträge

    End Sub
    ''' <summary>
    ''' Searches the child bands depth-first and activates the first descendant row whose TX cell
    ''' contains the term. When it has child bands, the row's own TX is not checked. A row without
    ''' children is checked against its own TX and activated on a match.
    ''' </summary>
    Private Function L_HOLE_OZ(ByRef udr As UltraGridRow, ByVal _such As String) As Boolean
        'OZ aus Grid holen

        If udr.HasChild Then
            For Each usb As UltraGridChildBand In udr.ChildBands
                For Each urw As UltraGridRow In usb.Rows
                    ' String.IndexOf is a case-sensitive substring test, so "ABC" matches "XABCY"
                    ' but not "abc".
                    If iBSStr(urw.Cells("TX").Value).IndexOf(_such) >= 0 Then
                        urw.Activated = True
                        Return True
                    End If
                    ' The search goes into a row's children before its next sibling, so the first
                    ' match in tree order wins and stops the whole search.
                    If L_HOLE_OZ(urw, _such) Then Return True
                Next
            Next
        Else
            If iBSStr(udr.Cells("TX").Value).IndexOf(_such) >= 0 Then
                udr.Activated = True
            End If
        End If

        Return False
    End Function
    ''' <summary>
    ''' The toolbar button reuses the menu item's handler, so both take the same path.
    ''' </summary>
    Private Sub tsb_PRSUCH_Click(sender As Object, e As EventArgs) Handles tsb_PRSUCH.Click

        tsm_PRSUCH.PerformClick()

    End Sub
    Private Sub tsm_PRSUCH_Click(sender As Object, e As EventArgs) Handles tsm_PRSUCH.Click

        ' PROZUF_NR is preset to a marker before the dialog. Whatever it holds after the dialog
        ' closes becomes PROJEKT_REF.
        Dim _frm As New PRSUCH
        _frm.ShowInTaskbar = False
        PROZUF_NR = "PROZUF_NR"

        Try
            ' The form stays disabled while the modal dialog is open. Finally enables it again
            ' even when an exception occurs, and in that case the rebuild below is skipped.
            Me.Enabled = False
            _frm.ShowDialog()
            _frm.Dispose()
        Catch ex As Exception
            Dim _Err = New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        PROJEKT_REF = PROZUF_NR

        '----------------------------------------------
        'neu aufbauen
        L_HOLE_REF()        'Referenzen holen
        ' References are loaded before the display and the tree are built, because the new
        ' PROJEKT_REF must be in place first.
        L_ZEIGE_RLV()       'Anzeige erstellen

        L_RO_TREE()          'Tree Aufträge laden

        'Den Eintrag aufsuchen der die Projekt_nr trägt
        For Each rwPR As UltraGridRow In PRANZ.Rows
            ' Errors for a single row are swallowed so the search goes on to the next row. Only
            ' the first row whose POV equals PROJEKT_REF is activated.
            Try
                If rwPR.Cells("POV").Value = PROJEKT_REF Then
                    rwPR.Activated = True
                    Exit For
                End If
            Catch ex As Exception

            End Try
        Next

    End Sub
    ''' <summary>
    ''' The tooltip follows the checked state. Reopening the options dropdown keeps the menu open
    ''' after a click, as the other option items below also do.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Reads the KAVOR row for PROGRAMM GLOBAL and BENUTZER ALLE. The INFO item is taken from its
    ''' keyed DRVOR value, and "\Teilleistungsexplorer" is appended to give PROGRAMM_INFO. If there
    ''' is no row or DRVOR is blank, a warning is shown and no info form opens.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        Dim _cmdKAVOR As New OdbcCommand
        _cmdKAVOR.Parameters.Clear()

        Try
            _cmdKAVOR.Connection = cnnPGMKAIBS
            _cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            _cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            _cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            _cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = _cmdKAVOR
            ' Fill appends to rows already in the table, so clearing first keeps Rows(0) from
            ' being an old row.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim _VERZ As String = ""
            If dtKAVOR.Rows.Count = 0 OrElse iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim = "" Then
                'Es fehlen die Verzeichnisse in den globalen Einstellungen!
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Exit Sub
            Else
                _VERZ = dtKAVOR.Rows(0).Item("DRVOR")
                PROGRAMM_INFO = iBSStr(GetItemID(_VERZ, "INFO")).Trim & "\Teilleistungsexplorer"
            End If
        Catch ex As Exception
            Dim _Err = New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If _cmdKAVOR IsNot Nothing Then
                _cmdKAVOR.Dispose()
            End If
        End Try

        Dim _frmANZINFO As New ANZINFO
        ' ANZINFO opens modeless as an owned form, so WinForms hides it when the owner is
        ' minimized and closes it with the owner.
        AddOwnedForm(_frmANZINFO)
        _frmANZINFO.ShowInTaskbar = True
        _frmANZINFO.Text = Me.Text

        Try
            _frmANZINFO.Show()
            _frmANZINFO.Activate()
        Catch ex As Exception
            Dim _Err = New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
        End Try

    End Sub
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
    Private Sub tsm_VERDI_Click(sender As Object, e As EventArgs) Handles tsm_VERDI.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_SYNC_Click(sender As Object, e As EventArgs) Handles tsm_SYNC.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_KOA_Click(sender As Object, e As EventArgs) Handles tsm_KOA.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_HT_Click(sender As Object, e As EventArgs) Handles tsm_HT.Click
        'Hide technischer Text
        L_RO_TREE()
        ' The tree is reloaded so the changed tsm_HT state takes effect at once. L_OZ_LIST also
        ' reads tsm_HT.Checked.
        tsm_OPTIONEN.ShowDropDown()

    End Sub
    Private Sub tsm_NOTIZ_Click(sender As Object, e As EventArgs) Handles tsm_NOTIZ.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_NFE_Click(sender As Object, e As EventArgs) Handles tsm_NFE.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_PROREF_Click(sender As Object, e As EventArgs) Handles tsm_PROREF.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_REF_Click(sender As Object, e As EventArgs) Handles tsm_REF.Click
        PRANZ.Focus()
    End Sub
    Private Sub tsm_POS_Click(sender As Object, e As EventArgs) Handles tsm_POS.Click
        ROANZ.Focus()
    End Sub
    Private Sub tsm_TL__Click(sender As Object, e As EventArgs) Handles tsm_TL_.Click
        TLEKT.Focus()
    End Sub
    Private Sub tsm_AUF_PRANZ_Click(sender As Object, e As EventArgs) Handles tsm_AUF_PRANZ.Click

        ' The two AUF items act as a pair. If this one is unchecked, it is checked. Otherwise the
        ' other is unchecked and the menu is reopened.
        If Not tsm_AUF_PRANZ.Checked Then
            tsm_AUF_PRANZ.Checked = True
        Else
            tsm_AUF_ROANZ.Checked = False
            tsm_AUF.ShowDropDown()
        End If

    End Sub
    Private Sub tsm_AUF_ROANZ_Click(sender As Object, e As EventArgs) Handles tsm_AUF_ROANZ.Click

        If Not tsm_AUF_ROANZ.Checked Then
            tsm_AUF_ROANZ.Checked = True
        Else
            tsm_AUF_PRANZ.Checked = False
            tsm_AUF.ShowDropDown()
        End If

    End Sub
    Private Sub F3_GotFocus(sender As Object, e As EventArgs) Handles F3.GotFocus


        ' Focus that reaches F3 is passed to PRANZ or ROANZ, depending on the AUF choice.
        If tsm_AUF_PRANZ.Checked Then
            PRANZ.Focus()
        Else
            ROANZ.Focus()
        End If

    End Sub
    Private Sub tsm_SUEIN_Click(sender As Object, e As EventArgs) Handles tsm_SUEIN.Click

        SUEIN.Focus()

    End Sub
    Private Sub tsb_XMAL_Click(sender As Object, e As EventArgs) Handles tsb_XMAL.Click

        ' The button caption also serves as the state, so the caption text must match this literal
        ' exactly, or the toggle always takes the Else branch.
        If tsb_XMAL.Text = "Mehrfachkopien" Then
            'OZ's zeigen
            OZANZ.Show()
            TLEKT.Hide()
            tsb_XMAL.Text = "TL anzeigen"
            OZANZ.Dock = DockStyle.Fill
            OZANZ.Focus()
        Else
            OZANZ.Hide()
            TLEKT.Show()
            tsb_XMAL.Text = "Mehrfachkopien"
        End If

    End Sub
    ''' <summary>
    ''' Loads the KABPOS rows for the current firm and project, ordered by OZ. When tsm_HT is
    ''' checked, OZ values containing HT are left out. On a query error, it exits without rebuilding
    ''' dtPOS or the grid.
    ''' </summary>
    Private Sub L_OZ_LIST()

        Cursor.Current = Cursors.WaitCursor
        Dim _cmdKABPOS As New OdbcCommand
        _cmdKABPOS.Parameters.Clear()

        Try
            _cmdKABPOS.Connection = cnnPGMKAIBS

            'Technischer Text ausblenden
            If tsm_HT.Checked Then
                _cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND OZ NOT LIKE '%HT%' ORDER BY OZ"
            Else
                _cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
            End If

            _cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            _cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            ' Only OZ values that sort above this blank segment pattern are returned.
            _cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :   "
            _cmdKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = _cmdKABPOS
            ' A new table is made on each call, so no rows from earlier loads are left.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

        Catch ex As Exception
            Dim _Err = New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If _cmdKABPOS IsNot Nothing Then
                _cmdKABPOS.Dispose()
            End If
        End Try

        'posdummy erstellen als DataTable
        dtPOS = New DataTable("POS")
        dtPOS.Columns.Add("MARK", GetType(Boolean))
        dtPOS.Columns.Add("DROZ", GetType(String))
        dtPOS.Columns.Add("LVM_", GetType(String))
        dtPOS.Columns.Add("DIM_", GetType(String))
        dtPOS.Columns.Add("KURZ", GetType(String))
        dtPOS.Columns.Add("OZ__", GetType(String))

        Dim _cnt As Integer = 0
        For i As Integer = 0 To dtKABPOS.Rows.Count - 1

            ' The progress bar moves once for each KABPOS row, including the rows that are skipped
            ' below.
            UPB.PerformStep()

            ' Fills the shared G_ variables from this row's OZ. Only G_POS and G_DROZ are read
            ' here.
            Call KAS113.KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                                                    G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            'Nur Positionen aufnehmen
            If G_POS = "" Or iBSBool(dtKABPOS.Rows(i).Item("KZ_STUFE")) = True Then Continue For

            ' Rows with an empty G_POS or a set KZ_STUFE have already been skipped, so dtPOS holds
            ' only positions, each starting unmarked.
            drPOS = dtPOS.NewRow
            drPOS.Item("MARK") = False
            drPOS.Item("DROZ") = G_DROZ
            drPOS.Item("OZ__") = dtKABPOS.Rows(i).Item("OZ")
            drPOS.Item("KURZ") = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim
            ' The quantity is formatted with three decimals and group separators from the current
            ' culture, so under en-US, 1234.5 becomes "1,234.500".
            drPOS.Item("LVM_") = iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000")
            drPOS.Item("DIM_") = iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim
            dtPOS.Rows.Add(drPOS)

        Next i

        OZANZ.DataSource = dtPOS

    End Sub

    Private Sub OZANZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles OZANZ.KeyDown

        ' Enter only toggles the row selection. Space also flips MARK, so MARK and the selection
        ' stay together if they were together before.
        Select Case e.KeyValue

            Case Keys.Enter
                OZANZ.PerformAction(UltraGridAction.ToggleRowSel, False, False)
                e.Handled = True

            Case Keys.Space
                ' With no active row, Space still toggles the selection but leaves MARK alone.
                If OZANZ.ActiveRow IsNot Nothing Then
                    If OZANZ.ActiveRow.Cells("MARK").Value = True Then
                        OZANZ.ActiveRow.Cells("MARK").Value = False
                    Else
                        OZANZ.ActiveRow.Cells("MARK").Value = True
                    End If
                End If

                OZANZ.PerformAction(UltraGridAction.ToggleRowSel, False, False)
                e.Handled = True

        End Select

    End Sub

    Private Sub OZANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles OZANZ.ClickCell

        ' Flips MARK and sets Selected to the new value. Errors, such as when there is no active
        ' row, are swallowed.
        Try
            If OZANZ.ActiveRow.Cells("MARK").Value = True Then
                OZANZ.ActiveRow.Cells("MARK").Value = False
                OZANZ.ActiveRow.Selected = False
            Else
                OZANZ.ActiveRow.Cells("MARK").Value = True
                OZANZ.ActiveRow.Selected = True
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
