' Event handlers for a form's function keys, menu and toolbar items, and a group of output
' checkboxes. The checkboxes act as a one-of-five choice: a click can never leave the clicked box
' unchecked, and each checked box clears the other four and sets whether CB_BA may be used. The
' info menu reads a global settings row from KAVOR, builds PROGRAMM_INFO from it, and then opens
' an ANZINFO window owned by this form. The F5, F7 and F8 buttons get a bold, recoloured font
' while the mouse is over them.
Imports BAR
Imports System.Data.Odbc

Partial Public Class KAL603
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' A right click sets LLDesignerAufrufen to True and clicks F5 instead of F8. A left click
    ''' falls through to clear the flag and click F8. Any other mouse button does nothing. The flag
    ''' is set before each PerformClick so that the click handler sees the value for this press.
    ''' </summary>
    Private Sub F8_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles F8.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                F5.Enabled = True
                LLDesignerAufrufen = True
                F5.PerformClick()
                Exit Sub
            Case Windows.Forms.MouseButtons.Left
                'kleinen Trick mit einhalten
            Case Else
                Exit Sub
        End Select
        LLDesignerAufrufen = False
        F8.PerformClick()
    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        L_ENDE()
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub CB_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_PDF.Click
        ' Checked already holds the new state when Click runs, so False means the user tried to
        ' uncheck the box. It is checked again, which keeps exactly one output box selected.
        If CB_PDF.Checked = False Then
            CB_PDF.Checked = True
        Else
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            ' With an empty BAUAKTE, CB_BA keeps whatever enabled state it had. Otherwise only
            ' this box enables it.
            If BAUAKTE = "" Then Exit Sub
            If CB_PDF.Checked = True Then
                CB_BA.Enabled = True
            Else
                CB_BA.Enabled = False
            End If
        End If
    End Sub

    Private Sub CB_VOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_VOR.Click
        If CB_VOR.Checked = False Then
            CB_VOR.Checked = True
        Else
            CB_PDF.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_EXL.Checked = False
            ' As in CB_PDF_Click, an empty BAUAKTE leaves CB_BA untouched. Otherwise it is
            ' disabled.
            If BAUAKTE = "" Then Exit Sub
            Me.CB_BA.Enabled = False
        End If
    End Sub

    Private Sub CB_DRD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_DRD.Click
        If CB_DRD.Checked = False Then
            CB_DRD.Checked = True
        Else
            CB_DRW.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            ' Unlike CB_PDF and CB_VOR, this box disables CB_BA whatever BAUAKTE holds, and so do
            ' CB_DRW and CB_EXL.
            CB_BA.Enabled = False
        End If
    End Sub

    Private Sub CB_DRW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_DRW.Click
        If CB_DRW.Checked = False Then
            CB_DRW.Checked = True
        Else
            CB_DRD.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            CB_BA.Enabled = False
        End If
    End Sub

    Private Sub CB_EXL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_EXL.Click
        If CB_EXL.Checked = False Then
            CB_EXL.Checked = True
        Else
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_BA.Enabled = False
        End If
    End Sub

    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        Dim cmDB As New OdbcCommand
        Dim strDRVOR As String

        'Pfadinformation holen
        cmDB.Parameters.Clear()
        Try
            cmDB.Connection = cnnPGMKAIBS
            ' The settings row is looked up under the fixed keys GLOBAL and ALLE rather than this
            ' program and user.
            cmDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmDB.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmDB.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmDB
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            strDRVOR = ""
            If dtKAVOR.Rows.Count = 0 Then
                ' Builds a message for ASK with one "OK" button and empty text and button slots.
                ' DollarStatus is reset before ASK is called. Exit Sub still runs the Finally
                ' block, so the command is disposed.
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
                PutItemID(ASKText, "BI", "F") '1.Button ist Default
                DollarStatus = 0

                ASK()

                Exit Sub
            Else
                strDRVOR = dtKAVOR.Rows(0)("DRVOR")
                ' Takes the INFO item from the DRVOR column, trims it and appends a fixed file
                ' name after a backslash.
                PROGRAMM_INFO = iBSStr(GetItemID(strDRVOR, "INFO")).Trim + "\602 Anlage 4.2 DB Angaben zur Preisermittlung "
            End If
        Catch ex As Exception
        Finally
            If Not cmDB Is Nothing Then cmDB.Dispose()
        End Try

        Dim DF As New ANZINFO

        ' Making ANZINFO an owned form keeps it above this form and closes it together with this
        ' form.
        AddOwnedForm(DF)

        DF.ShowInTaskbar = True
        DF.Text = Me.Text
        Try
            DF.Show()
            DF.Activate()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim ofehler As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_Meldung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_Meldung.Click
        tsm_OPTIONEN.ShowDropDown() 'ein 'hängendes' Menue bleibt offen'
    End Sub

    Private Sub tsb_NORM_Click(sender As System.Object, e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As System.Object, e As System.EventArgs) Handles tsm_NORM.Click
        ' The window state is set to Normal before SetDesktopBounds, so the top-left position and
        ' the 761 x 570 size take effect even when the form was maximized.
        x_pos = 0
        y_pos = 0
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, 761, 570)
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is True, changes to the check state are ignored, so setting it in code
        ' then does not run L_SCHRIST.
        If StartMerker Then
            Exit Sub
        End If
        L_SCHRIST()
        ' Reopens the options menu so it stays visible after the toggle.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        ' A new bold font in FTAfx at size 8 is created on each mouse enter. MouseLeave goes back
        ' to the shared FTAf0 font and the FTAbi colour.
        F5.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

End Class
