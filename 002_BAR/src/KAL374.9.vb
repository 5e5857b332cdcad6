' Event handlers for this form's menu items, toolbar buttons, a print-template comment field and
' the F5, F7 and F8 hover effects. The INFO handler reads the global settings row from KAVOR,
' builds PROGRAMM_INFO from it and only then opens an ANZINFO window. Several handlers share
' ASKText and DollarStatus: they fill ASKText with T0–T5 texts and B0–B5 button captions, reset
' DollarStatus to 0, call ASK(), and then read DollarStatus. Toolbar buttons call PerformClick on
' their menu counterparts so each action lives in one handler.
Imports System.Data.Odbc

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Security.Principal
Partial Public Class KAL374
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        Dim CMDO_SELECT = New OdbcCommand()
        CMDO_SELECT.Parameters.Clear()
        Try
            CMDO_SELECT.Connection = cnnPGMKAIBS
            CMDO_SELECT.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            ' The fixed pair "GLOBAL"/"ALLE" selects the settings row that applies to all programs
            ' and users.
            CMDO_SELECT.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            CMDO_SELECT.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            CMDO_SELECT.CommandType = CommandType.Text
            daKAVOR.SelectCommand = CMDO_SELECT
            ' Clearing first keeps rows from earlier fills from piling up, so Rows(0) is always
            ' the row just read.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim XVorgabe As String = ""
            ' With no settings row, an OK-only notice is shown and the handler returns before any
            ' viewer window is created.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                GL.UFModule.PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                GL.UFModule.PutItemID(ASKText, "T1", "")
                GL.UFModule.PutItemID(ASKText, "T2", "")
                GL.UFModule.PutItemID(ASKText, "T3", "")
                GL.UFModule.PutItemID(ASKText, "T4", "")
                GL.UFModule.PutItemID(ASKText, "T5", "")

                GL.UFModule.PutItemID(ASKText, "B0", "OK")
                GL.UFModule.PutItemID(ASKText, "B1", "")
                GL.UFModule.PutItemID(ASKText, "B2", "")
                GL.UFModule.PutItemID(ASKText, "B3", "")
                GL.UFModule.PutItemID(ASKText, "B4", "")
                GL.UFModule.PutItemID(ASKText, "B5", "")

                GL.UFModule.PutItemID(ASKText, "BI", "F")

                DollarStatus = 0
                ASK()
                Exit Sub
            End If
            ' Only the first matching row is used; its DRVOR column holds itemised settings, of
            ' which the INFO item gives the folder.
            XVorgabe = dtKAVOR.Rows(0).Item("DRVOR")

            ' The folder from the INFO item is trimmed, and a backslash and a fixed file name are
            ' appended to form the path kept in PROGRAMM_INFO.
            PROGRAMM_INFO = GL.GLModule.iBSStr(GL.UFModule.GetItemID(XVorgabe, "INFO")).Trim + "\" + "602 Anlage 4.2 DB Angaben zur Preisermittlung "

        Catch ex As Exception
            ' On any database or parsing error the failure is reported and the handler leaves, so
            ' no viewer opens; Finally still disposes the command.
            Dim neu = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        Finally
            If CMDO_SELECT IsNot Nothing Then
                CMDO_SELECT.Dispose()
            End If

        End Try

        Dim XINFO = New ANZINFO()
        ' As an owned form, the viewer stays above this form and is minimised and closed along
        ' with it.
        AddOwnedForm(XINFO)

        XINFO.ShowInTaskbar = True
        XINFO.Text = Me.Text
        Try
            XINFO.Show()
            XINFO.Activate()
        Catch ex As System.Exception
            Dim neu = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_Meldung_Click(sender As Object, e As EventArgs) Handles tsm_Meldung.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        ' Resets to a fixed 761×570 window at the desktop's top-left corner. WindowState is set to
        ' Normal before SetDesktopBounds, so a maximised form is restored before the new bounds
        ' are applied.
        x_pos = 0
        y_pos = 0
        Me.Width = 761
        Me.Height = 570
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is set, changes to the check state run neither L_SCHRIST nor reopen
        ' the options menu.
        If StartMerker Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_KAPELLMANN_Click(sender As Object, e As EventArgs) Handles tsm_KAPELLMANN.Click
        B_KAPELLMANN.PerformClick()
    End Sub
    Private Sub B_KAPELLMANN_Click(sender As Object, e As EventArgs) Handles B_KAPELLMANN.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        Dim myForm As New KAL374K
        myForm.ShowInTaskbar = False

        Try
            ' The form is disabled while the modal dialog runs, and Finally re-enables it even if
            ' the dialog throws.
            Me.Enabled = False
            myForm.ShowDialog()
            myForm.Activate()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' explicitly.
            myForm.Dispose()
        Catch ex As System.Exception
            Dim neu = New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
            Me.Enabled = True
            myForm = Nothing
        End Try

    End Sub
    Private Sub tsm_CENTER_Click(sender As Object, e As EventArgs) Handles tsm_CENTER.Click
        If tsm_CENTER.Checked = True Then
            ' The division yields a Double that is rounded into the Integer property. For example,
            ' a 1040-pixel working height and a 570-pixel form give Top = 235.
            Me.Top = (My.Computer.Screen.WorkingArea.Height - Me.Height) / 2
            Me.Left = (My.Computer.Screen.WorkingArea.Width - Me.Width) / 2

        End If
    End Sub
    Private Sub DRUVOR_KOM_Enter(sender As Object, e As EventArgs) Handles DRUVOR_KOM.Enter
        DRUVOR_KOM.Appearance.ForeColor = FARBE_AKT_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Zusatzkommentar für diese Druckvorlage eingeben, dann mit 'Enter' auslösen.")
        Me.Refresh()
    End Sub


    Private Sub DRUVOR_KOM_KeyDown(sender As Object, e As KeyEventArgs) Handles DRUVOR_KOM.KeyDown
        ' These are Windows key codes: &H26 Up, &H28 Down, &H27 Right, &H25 Left, &H22 PageDown,
        ' &H24 Home, &HD Enter and &H23 End. Up, Down and Enter move focus to F8, which fires
        ' Leave and with it the save prompt; the other listed keys do nothing.
        Select Case e.KeyValue
            Case &H26
                F8.Focus()
            Case &H28
                F8.Focus()
            Case &H27
            Case &H25
            Case &H22
            Case &H24
            Case &HD
                F8.Focus()
            Case &H23 'End
        End Select
    End Sub
    Private Sub DRUVOR_KOM_Leave(sender As Object, e As EventArgs) Handles DRUVOR_KOM.Leave
        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        iBS_Refresh()

        ' The dropdown value has the form "template-->description"; only the part before the first
        ' "-->" is used as the template name.
        Dim ARY As String() = CStr(DD_DV.Value).Split(New String() {"-->"}, StringSplitOptions.None)   'XXXX-->YYYYYYY
        'ARY(0) Druckvorlage
        'ARY(1) Bezeichnung
        ASKText = ""

        GL.UFModule.PutItemID(ASKText, "T0", "Soll der eingegebene Kommentar")
        GL.UFModule.PutItemID(ASKText, "T1", "'" + DRUVOR_KOM.Text + "'")
        GL.UFModule.PutItemID(ASKText, "T2", "in der Druckvorlage")
        GL.UFModule.PutItemID(ASKText, "T3", "'" + ARY(0) + "'")
        GL.UFModule.PutItemID(ASKText, "T4", "übernommen werden?")
        GL.UFModule.PutItemID(ASKText, "T5", "")

        GL.UFModule.PutItemID(ASKText, "B0", "OK")
        GL.UFModule.PutItemID(ASKText, "B1", "Nein")
        GL.UFModule.PutItemID(ASKText, "B2", "")
        GL.UFModule.PutItemID(ASKText, "B3", "")
        GL.UFModule.PutItemID(ASKText, "B4", "")
        GL.UFModule.PutItemID(ASKText, "B5", "")

        GL.UFModule.PutItemID(ASKText, "BI", "?")
        DollarStatus = 0

        ASK()
        ' The comment is written only when ASK() leaves DollarStatus at 1 (the OK button); any
        ' other value ends the handler.
        If DollarStatus = 1 Then
            'Ok
        Else
            Exit Sub
        End If


        Dim XLST As New GL.LLKommentar

        Dim XDRUL As String = ""

        ' Writes the entered text into the .LST file named after the template inside the
        ' DRUCKVORLAGEN folder. XDRUL is passed as an empty string.
        XLST.SchreibeKommentar(DRUCKVORLAGEN + "\" + ARY(0) + ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, XDRUL)

    End Sub

    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
        ' On hover, the button gets the highlight colour and a bold size-8 font and takes focus;
        ' MouseLeave restores FTAbi and FTAf0.
        F5.ForeColor = FTAbs
        F5.Font = New Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F5.Focus()
    End Sub
    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub


    ''' <summary>
    ''' Paints the status text set just before at once.
    ''' </summary>
    Private Sub iBS_Refresh()
        ' Repainting the status strip at once shows the cleared status text immediately rather
        ' than after pending messages are processed.
        iBS_StatusStrip.Refresh()
    End Sub
End Class
