' Handles input on the position long-text field PO_LANG, the options and info menu items, and
' hover styling for the F7 and F8 buttons. Enter and Leave on PO_LANG set and clear akt_feld, the
' status text and the active or display colours, while KeyDown routes arrow and Enter keys and
' sends key value 127 to F7. The info item reads the global settings row from KAVOR, builds
' PROGRAMM_INFO from it and the form title, and then opens an owned ANZINFO window.
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinCalendarCombo


Partial Public Class KABKR215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' akt_feld holds the name of the focused field and is emptied again in PO_LANG_Leave.
    ''' </summary>
    Private Sub PO_LANG_Enter(sender As Object, e As EventArgs) Handles PO_LANG.Enter
        akt_feld = "PO_LANG"
        iBS_SetStatusText("Langtext der Position")
        PO_LANG.Appearance.ForeColor = FARBE_AKT_V
        PO_LANG.Appearance.BackColor = FARBE_AKT_H
    End Sub

    Private Sub PO_LANG_KeyDown(sender As Object, e As KeyEventArgs) Handles PO_LANG.KeyDown
        ' Down and Enter refocus PO_LANG itself, so focus stays in the field; Right, Left,
        ' PageDown, Home and End are listed only so they do nothing.
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up 'Pfeil Hoch
                Me.PO_TEXT.Focus()
            Case System.Windows.Forms.Keys.Down 'Pfeil Runter
                Me.PO_LANG.Focus()
            Case System.Windows.Forms.Keys.Right 'Pfeil Rechts
            Case System.Windows.Forms.Keys.Left 'Pfeil Links
            Case System.Windows.Forms.Keys.PageDown
            Case System.Windows.Forms.Keys.Home
            Case System.Windows.Forms.Keys.End
            Case System.Windows.Forms.Keys.Enter
                Me.PO_LANG.Focus()
            ' Key value 127 acts like a click on the F7 button.
            Case 127
                Me.F7.PerformClick()
            Case Else
        End Select
    End Sub


    Private Sub PO_LANG_Leave(sender As Object, e As EventArgs) Handles PO_LANG.Leave
        akt_feld = ""
        iBS_SetStatusText("")
        PO_LANG.Appearance.ForeColor = FARBE_ANZ_V
        PO_LANG.Appearance.BackColor = FARBE_ANZ_H
    End Sub

    Private Sub tsm_INFO_Click(sender As System.Object, e As System.EventArgs) Handles tsm_INFO.Click

        Dim cmdKAVOR As New System.Data.Odbc.OdbcCommand()
        Dim DRVOR As String
        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            ' Only the row for program GLOBAL and user ALLE is wanted; dtKAVOR is cleared first so
            ' rows from an earlier fill do not remain.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            DRVOR = ""
            ' With no settings row, ASKText gets the message in T0 and one OK button in B0, ASK
            ' shows it, and the sub ends before any window opens.
            If dtKAVOR.Rows.Count = 0 Then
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
            End If
            ' Only the first row is read; GetItemID takes the INFO entry out of the DRVOR item
            ' string.
            DRVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))

            Dim prov As String()
            ' Only the text before the first "[" is kept, e.g. title "KABKR215 [X]" gives
            ' "KABKR215 ", trimmed to "KABKR215". A title without "[" is used whole.
            prov = Me.Text.Split(New Char() {"["c})
            PROGRAMM_INFO = GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "INFO")).Trim & "\" & GL.GLModule.iBSStr(prov(0)).Trim
        Catch ex As Exception
            ' Any error is reported through Fehlermeldung and ends the sub, so ANZINFO is not
            ' shown.
            Dim FM As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            ' Runs on both Exit Sub paths as well as after success.
            If Not cmdKAVOR Is Nothing Then cmdKAVOR.Dispose()
        End Try

        Dim ANZINFO As ANZINFO
        ANZINFO = New ANZINFO()
        Me.AddOwnedForm(ANZINFO)
        'sie wird als "Kind" zu dieser Form definiert!
        ANZINFO.ShowInTaskbar = True
        ANZINFO.Text = Me.Text

        Try
            ANZINFO.Show()
            ANZINFO.Activate()
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex)
        Finally
        End Try
    End Sub

    Private Sub tsm_FAVI_Click(sender As System.Object, e As System.EventArgs) Handles tsm_FAVI.Click
        Call KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    ''' <summary>
    ''' P_TRE is set to the opposite of the check state, the tree is rebuilt, and the options
    ''' drop-down is reopened so the menu stays visible.
    ''' </summary>
    Private Sub tsm_POLI_Click(sender As System.Object, e As System.EventArgs) Handles tsm_POLI.Click
        If tsm_POLI.Checked = True Then
            P_TRE = False
        Else
            P_TRE = True
        End If
        L_OZ_TREE()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is True, check changes do not rebuild anything or open the menu.
        If StartMerker = True Then
            Exit Sub
        End If
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Each hover font is created on MouseEnter only when absent and disposed on MouseLeave, so
    ''' repeated hovers do not pile up undisposed fonts.
    ''' </summary>
    Private F7HoverFont As System.Drawing.Font
    Private F8HoverFont As System.Drawing.Font

    Private Sub F7_MouseEnter(sender As Object, e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = BAR_Global.FTAbs
        If F7HoverFont Is Nothing Then F7HoverFont = New System.Drawing.Font(BAR_Global.FTAfx, 8, System.Drawing.FontStyle.Bold)
        F7.Font = F7HoverFont
        ' Hovering also moves keyboard focus onto the button.
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = BAR_Global.FTAbi
        ' The shared font is put back before the hover font is disposed, so the button never keeps
        ' a disposed font.
        F7.Font = BAR_Global.FTAf0
        If F7HoverFont IsNot Nothing Then
            F7HoverFont.Dispose()
            F7HoverFont = Nothing
        End If
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = BAR_Global.FTAbs
        If F8HoverFont Is Nothing Then F8HoverFont = New System.Drawing.Font(BAR_Global.FTAfx, 8, System.Drawing.FontStyle.Bold)
        F8.Font = F8HoverFont
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = BAR_Global.FTAbi
        F8.Font = BAR_Global.FTAf0
        If F8HoverFont IsNot Nothing Then
            F8HoverFont.Dispose()
            F8HoverFont = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Forwards to the F7 button's click, the same action as key value 127 in PO_LANG.
    ''' </summary>
    Private Sub tsm_ENDE_Click(sender As System.Object, e As System.EventArgs)
        Me.F7.PerformClick()
    End Sub

End Class
