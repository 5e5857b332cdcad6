' Handles the INFO, FastViewer and window-size menu and toolbar entries of KAL600, plus hover
' effects on the F5, F7 and F8 controls. The INFO entry reads the global KAVOR settings row,
' builds a file path from its INFO item into PROGRAMM_INFO, then opens an owned ANZINFO window.
' The size entries restore the form to 1200 by 930 at the desktop origin. The fntF fields carry
' each hover font from MouseEnter to MouseLeave so it can be disposed there.
Imports System.Data.Odbc
Imports System.Data
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports GL
Partial Public Class KAL600
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Each field holds the bold font created on MouseEnter of the matching control, and is Nothing
    ''' while the pointer is not over it.
    ''' </summary>
    Private fntF5, fntF7, fntF8 As Font

    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) _
    Handles tsm_INFO.Click
        Dim cmdKAVOR As OdbcCommand = New OdbcCommand()
        cmdKAVOR.Parameters.Clear()
        Using cmdKAVOR
            Try
                cmdKAVOR.Connection = cnnPGMKAIBS
                ' ODBC binds the ? placeholders by position, so the parameters must be added in
                ' the order PROGRAMM, then BENUTZER.
                cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE " &
                                        "PROGRAMM = ? and " &
                                        "BENUTZER = ?"
                cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                cmdKAVOR.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdKAVOR
                ' The table is cleared first so that Rows(0) cannot be a row left over from an
                ' earlier fill.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim drvor As String = ""
                ' With no global row, a single OK message is shown through ASK and no info window
                ' opens.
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
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If
                ' Only the first matching row is used; the INFO item taken from DRVOR gives the
                ' directory, and the fixed file name is appended to it.
                drvor = dtKAVOR.Rows(0).Item("DRVOR")
                PROGRAMM_INFO = iBSStr(GetItemID(drvor, "INFO")).Trim & "\600 Anlage 4.4 DB Kalkulationsmittellohn"
            Catch ex As Exception
                ' On any failure the error is reported through Fehlermeldung, and the sub exits
                ' before the window is created.
                Dim st As StackTrace = New StackTrace()
                Dim ffff As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End Using

        ' The window is owned by this form, so it closes with the form, yet it keeps its own
        ' taskbar button and this form's caption.
        Dim Info As New ANZINFO
        Me.AddOwnedForm(Info)
        Info.ShowInTaskbar = True
        Info.Text = Me.Text
        With Info
            Try
                .Show()
                .Activate()
            Catch ex As Exception
                Dim st As StackTrace = New StackTrace()
                Dim ffff As New Fehlermeldung(st, ex, False, "")
            End Try
        End With
    End Sub


    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        ' The toolbar button simply reuses the menu handler.
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        x_pos = 0
        y_pos = 0
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, 1200, 930)
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is set, a check change does not resize the form or call L_SCHRIST.
        If StartMerker Then Exit Sub
        Me.Width = 1200
        Me.Height = 930
        Me.SetDesktopBounds(0, 0, Me.Width, Me.Height)
        L_SCHRIST()
        ' The Optionen drop-down is reopened after the change.
        tsm_OPTIONEN.ShowDropDown()
    End Sub


    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        ' A new font is created on every entry; if two enters came without a leave, the earlier
        ' font would be overwritten without being disposed.
        fntF5 = New Font(FTAfx, 8, FontStyle.Bold)
        F5.Font = fntF5
        F5.Focus()
    End Sub


    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        ' FTAf0 is assigned before the disposal, so the control never holds a disposed font.
        F5.Font = FTAf0
        If fntF5 IsNot Nothing Then fntF5.Dispose()
        fntF5 = Nothing
    End Sub


    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        ' Same enter pattern as F5, using fntF7.
        fntF7 = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Font = fntF7
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
        If fntF7 IsNot Nothing Then fntF7.Dispose()
        fntF7 = Nothing
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        ' Same enter pattern as F5, using fntF8.
        fntF8 = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Font = fntF8
        F8.Focus()
    End Sub


    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
        If fntF8 IsNot Nothing Then fntF8.Dispose()
        fntF8 = Nothing
    End Sub

End Class
