' Event handlers for part of the KABEU111 form cover its toolbar and menu, the META and NEU input
' fields, and the EXANZ grid. Every message box goes through the shared ASKText and DollarStatus
' pair: ASKText is filled with keyed entries through PutItemID, ASK is called, and DollarStatus is
' then read for the chosen button. Input fields share one pattern: Enter sets the FARBE_AKT
' colours and a status text, Leave restores the FARBE_ANZ colours and clears it, and KeyDown moves
' focus by key value. The NEU_DIREKT handler slides the GB_NEU panel in or out, and the EXANZ grid
' takes the freed space when the panel is hidden.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Security.AccessControl
Imports GL

Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Toolbar"
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        ' Turns the tooltip component on or off to match the menu item, then reopens the options
        ' dropdown so the menu stays open after the click.
        If tsm_TT.Checked = True Then UTOOLTIP.Enabled = True Else UTOOLTIP.Enabled = False
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Dim AB_Info As ANZINFO
        ' Exit Sub inside this Try still runs Finally, so the command is disposed on the warning
        ' path too. If the query throws, the error is reported and the window below is not
        ' opened.
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            ' Reads the global settings row shared by all users, from which the folder for the
            ' info files is taken.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            ' Clearing first keeps rows from an earlier fill from mixing with this result, so
            ' Rows(0) is always the row just read.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim drvorSTR As String = ""
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                ' Slots T0 to T5 hold the text lines and B0 to B5 the buttons; empty values leave
                ' a slot unused, and BI selects the icon code.
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Exit Sub
            Else
                drvorSTR = dtKAVOR.Rows(0).Item("DRVOR")
                ' The INFO entry is read from the keyed DRVOR string with GetItemID and trimmed
                ' before the subfolder is appended; for example, an INFO value of "C:\Info " gives
                ' "C:\Info\Datenimport Excel".
                PROGRAMM_INFO = iBSStr(GetItemID(drvorSTR, "INFO")).Trim & "\Datenimport Excel"
            End If
        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim FM As New Fehlermeldung(stacktrace, ex)
            Exit Sub

        Finally
            If cmdKAVOR IsNot Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try

        AB_Info = New ANZINFO
        ' Making the info window an owned form keeps it tied to this form, while ShowInTaskbar
        ' still gives it its own taskbar entry.
        Me.AddOwnedForm(AB_Info)
        AB_Info.ShowInTaskbar = True
        AB_Info.Text = "Datenimport Excel"

        Try
            ' Show is modeless, so this handler returns while the info window stays open.
            AB_Info.Show()
            AB_Info.Activate()
        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim FM As New Fehlermeldung(stacktrace, ex)
        Finally

        End Try

    End Sub
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click
        ' The toolbar button reuses the menu item's handler, so both paths behave the same.
        tsm_QUICKY.PerformClick()
    End Sub
    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click
        Dim QUICKY_FORM As New QUICKY
        QUICKY_FORM.QUICKY_NAM = Me.Name
        QUICKY_FORM.QUICKY_BEZ = "722" & vbCrLf & "D a t e n i m p o r t  E x c e l"
        QUICKY_FORM.ShowInTaskbar = False
        Try
            ' This form is disabled while the modal dialog is open, and Finally enables it again
            ' even when the dialog throws.
            Me.Enabled = False
            QUICKY_FORM.AutoScroll = True
            QUICKY_FORM.ShowInTaskbar = False
            QUICKY_FORM.ShowDialog()
            QUICKY_FORM.Dispose()
        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim FM As New Fehlermeldung(stacktrace, ex)
        Finally
            Me.Enabled = True
        End Try
        ' After the dialog closes, focus goes to F8 when FolgeProgramm is empty; otherwise F7 is
        ' clicked.
        If FolgeProgramm = "" Then F8.Focus() Else F7.PerformClick()
    End Sub
#End Region

#Region "META_ST"
    Private Sub META_ST_Enter(sender As Object, e As EventArgs) Handles META_ST.Enter
        META_ST.Appearance.ForeColor = FARBE_AKT_V
        META_ST.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Diese Stufennummer wird 'vor' die eigentlichen Ordnungszahl gesetzt!")
        Me.Refresh()
    End Sub
    Private Sub META_ST_KeyDown(sender As Object, e As KeyEventArgs) Handles META_ST.KeyDown
        ' Only key values 38, 40, 13 and 127 act; the other listed values are matched and ignored,
        ' and any unlisted key falls through.
        Select Case e.KeyValue
            Case 38 : EIN_BIS.Focus()
            Case 40 : META_KT.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 : META_KT.Focus()
            Case 127 : F7.PerformClick()
            Case 35
        End Select
    End Sub
    Private Sub META_ST_Leave(sender As Object, e As EventArgs) Handles META_ST.Leave
        ' Removes every underscore from the entered stage number, for example "12__" becomes "12";
        ' an empty value is left alone.
        If META_ST.Value <> Nothing Then META_ST.Value = META_ST.Value.replace("_", "")
        META_ST.Appearance.ForeColor = FARBE_ANZ_V
        META_ST.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub META_KT_Enter(sender As Object, e As EventArgs) Handles META_KT.Enter
        META_KT.Appearance.ForeColor = FARBE_AKT_V
        META_KT.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Bezeichnung der Metastufe")
        Me.Refresh()
    End Sub
    Private Sub META_KT_KeyDown(sender As Object, e As KeyEventArgs) Handles META_KT.KeyDown
        Select Case e.KeyValue
            Case 38 : META_ST.Focus()
            Case 40 : F8.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 : F8.Focus()
            Case 127 : F7.PerformClick()
            Case 35
        End Select
    End Sub
    Private Sub META_KT_Leave(sender As Object, e As EventArgs) Handles META_KT.Leave
        META_KT.Appearance.ForeColor = FARBE_ANZ_V
        META_KT.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

#End Region

    Private Sub tsm_LOE_OZ_Click(sender As Object, e As EventArgs) Handles tsm_LOE_OZ.Click
        ' The column name in the question matches the code passed to L_LOE_SPALTE below; the five
        ' handlers that follow share this pattern and differ only in text and code.
        ASKText = "" : PutItemID(ASKText, "T0", "Soll die Spalte 'OZ' [=Ordnungszahlen] gelöscht werden?") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "Abbruch") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' ASK reports the pressed button in DollarStatus; 2 is the second button, Abbruch, and any
        ' other value goes on to clear the column.
        If DollarStatus = 2 Then Exit Sub         ' ABBRUCH
        L_LOE_SPALTE("OZ")
    End Sub
    Private Sub tsm_LOE_LV_Click(sender As Object, e As EventArgs) Handles tsm_LOE_LV.Click
        ASKText = "" : PutItemID(ASKText, "T0", "Soll die Spalte 'Menge' gelöscht werden?") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "Abbruch") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        If DollarStatus = 2 Then Exit Sub         ' ABBRUCH
        L_LOE_SPALTE("LV")
    End Sub
    Private Sub tsm_LOE_ME_Click(sender As Object, e As EventArgs) Handles tsm_LOE_ME.Click
        ASKText = "" : PutItemID(ASKText, "T0", "Soll die Spalte 'ME' [=Mengeneinheit] gelöscht werden?") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "Abbruch") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        If DollarStatus = 2 Then Exit Sub         ' ABBRUCH
        L_LOE_SPALTE("ME")

    End Sub
    Private Sub tsm_LOE_KT_Click(sender As Object, e As EventArgs) Handles tsm_LOE_KT.Click
        ASKText = "" : PutItemID(ASKText, "T0", "Soll die Spalte 'Kurztext' gelöscht werden?") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "Abbruch") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        If DollarStatus = 2 Then Exit Sub         ' ABBRUCH
        L_LOE_SPALTE("KT")
    End Sub
    Private Sub tsm_LOE_LT_Click(sender As Object, e As EventArgs) Handles tsm_LOE_LT.Click
        ASKText = "" : PutItemID(ASKText, "T0", "Soll die Spalte 'Langtext' gelöscht werden?") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "Abbruch") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        If DollarStatus = 2 Then Exit Sub         ' ABBRUCH
        L_LOE_SPALTE("LT")
    End Sub
    Private Sub tsm_LOE_EP_Click(sender As Object, e As EventArgs) Handles tsm_LOE_EP.Click
        ASKText = "" : PutItemID(ASKText, "T0", "Soll die Spalte 'EP' [=Einheitspreis] gelöscht werden?") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "Abbruch") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        If DollarStatus = 2 Then Exit Sub         ' ABBRUCH
        L_LOE_SPALTE("EP")
    End Sub
    Private Sub tsm_LOE_DO_Click(sender As Object, e As EventArgs) Handles tsm_LOE_DO.Click
        ASKText = "" : PutItemID(ASKText, "T0", "Soll die Spalte 'Druck OZ' gelöscht werden?") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "Abbruch") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        If DollarStatus = 2 Then Exit Sub         ' ABBRUCH
        L_LOE_SPALTE("DO")

    End Sub

    ''' <summary>
    ''' Blanks one column in every row of the EXANZ grid; _art names the cell key, and a code
    ''' outside the seven checked values changes nothing. Each row checks all seven codes, but at
    ''' most one of them can match.
    ''' </summary>
    Private Sub L_LOE_SPALTE(_art As String)
        For Each TMPROW As UltraWinGrid.UltraGridRow In EXANZ.Rows
            If _art = "OZ" Then TMPROW.Cells("OZ").Value = ""
            If _art = "LV" Then TMPROW.Cells("LV").Value = ""
            If _art = "ME" Then TMPROW.Cells("ME").Value = ""
            If _art = "KT" Then TMPROW.Cells("KT").Value = ""
            If _art = "LT" Then TMPROW.Cells("LT").Value = ""
            If _art = "EP" Then TMPROW.Cells("EP").Value = ""
            If _art = "DO" Then TMPROW.Cells("DO").Value = ""
        Next
    End Sub

    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Applies only when the form is shown modally; otherwise minimizing is allowed.
        If Me.Modal = False Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then
            ASKText = "" : PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            ' Restoring to Normal raises SizeChanged again, but the state is then no longer
            ' Minimized, so the warning is not repeated.
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is True, check changes are ignored, so L_SCHRIST runs only for changes
        ' after that flag is cleared.
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub B_DELCB_Click(sender As Object, e As EventArgs) Handles B_DELCB.Click
        Try
            ' A failure to clear the clipboard is reported through Fehlermeldung, and the
            ' confirmation below is still shown.
            System.Windows.Forms.Clipboard.Clear()
        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim FM As New Fehlermeldung(stacktrace, ex)
        End Try
        ASKText = "" : PutItemID(ASKText, "T0", "Die Zwischenablage wurde gelöscht.") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()
    End Sub

    Private Sub NEU_AB_Click(sender As Object, e As EventArgs) Handles NEU_AB.Click
        ' When Import_aktiv is set, one click only resets the flag and leaves the panel as it is;
        ' the next click toggles it.
        If Import_aktiv = True Then
            Import_aktiv = False
            Exit Sub
        End If
        NEU_DIREKT.PerformClick()
    End Sub
    Private Sub tsm_DIREKT_Click(sender As Object, e As EventArgs) Handles tsm_DIREKT.Click
        NEU_DIREKT.PerformClick()
    End Sub
    Private Sub NEU_DIREKT_Click(sender As Object, e As EventArgs) Handles NEU_DIREKT.Click
        'GB_NEU
        If GB_NEU.Visible Then
            ' The panel must be undocked before its Location can be changed for the slide
            ' animation.
            GB_NEU.Dock = DockStyle.None : Dim VFF As Integer = 0
            ' Moves the panel down in 10-pixel steps from Y = 0 to Y = 300, which is 31 positions,
            ' with a Refresh each time so every step is painted.
            Do : GB_NEU.Location = New Point(0, VFF) : Me.Refresh() : VFF = VFF + 10 : Loop While VFF <= 300
            ' Docking to the bottom before hiding means the panel is already at the bottom the
            ' next time it is shown.
            GB_NEU.Dock = DockStyle.Bottom

            GB_NEU.Visible = False
            EXANZ.Visible = True
            ' The grid fills the space the hidden panel leaves free.
            EXANZ.Dock = DockStyle.Fill
            NEU_DIREKT.Checked = False
        Else
            GB_NEU.Dock = DockStyle.None
            GB_NEU.Visible = True
            GB_Calvavel.Visible = False
            Dim VFF As Integer
            ' Slides the panel up in 10-pixel steps from its current Y; a start of 25 visits 25,
            ' 15 and 5 and stops there, and the Dock = Top below snaps it to the top edge.
            For VFF = GB_NEU.Location.Y To 0 Step -10 : GB_NEU.Location = New Point(0, VFF) : Me.Refresh() : Next
            GB_NEU.Dock = DockStyle.Top
            NEU_DIREKT.Checked = True
            NEU_EIN.Focus()
            ' Each opening resets the start row and number fields to "1" and hides UPB.
            NEU_ZVON.Value = "1"
            NEU_NR.Value = "1"
            UPB.Visible = False
        End If
    End Sub
    Private Sub NEU_B_EIN_Click(sender As Object, e As EventArgs) Handles NEU_B_EIN.Click
        ' The dialog opens at the file name already entered, and only a confirmed choice
        ' overwrites the field.
        OFD.Filter = "Alle Dateien(*.*)|*.*"
        OFD.FileName = NEU_EIN.Value
        If OFD.ShowDialog() = DialogResult.OK Then NEU_EIN.Value = OFD.FileName
    End Sub
    Private Sub NEU_EIN_Enter(sender As Object, e As EventArgs) Handles NEU_EIN.Enter
        NEU_EIN.Appearance.ForeColor = FARBE_AKT_V
        NEU_EIN.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Dateiname des Arbeitsblatttes (Excelsheets).")
        Me.Refresh()
    End Sub
    Private Sub NEU_EIN_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_EIN.KeyDown
        Select Case e.KeyValue
            ' NEU_EIN is the first field here, so key value 38 keeps focus on it.
            Case 38 : NEU_EIN.Focus()
            Case 40 : NEU_ZVON.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 : NEU_ZVON.Focus()
            ' Key value 127 acts like pressing F7, the same as in the other fields.
            Case 127 : F7.PerformClick()
            Case 35
        End Select
    End Sub
    Private Sub NEU_EIN_Leave(sender As Object, e As EventArgs) Handles NEU_EIN.Leave
        NEU_EIN.Appearance.ForeColor = FARBE_ANZ_V
        NEU_EIN.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub NEU_ZVON_Enter(sender As Object, e As EventArgs) Handles NEU_ZVON.Enter
        NEU_ZVON.Appearance.ForeColor = FARBE_AKT_V
        NEU_ZVON.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Ab dieser Zeilennummer des Excelsheets wird eingelesen.")
        Me.Refresh()
    End Sub
    Private Sub NEU_ZVON_KeyDown(sender As Object, e As KeyEventArgs) Handles NEU_ZVON.KeyDown
        Select Case e.KeyValue
            Case 38 : NEU_EIN.Focus()
            ' Both key value 40 and Enter move focus on to the NEU_ZBIS field.
            Case 40 : NEU_ZBIS.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13 : NEU_ZBIS.Focus()
            Case 127 : F7.PerformClick()
            Case 35
        End Select
    End Sub

End Class
