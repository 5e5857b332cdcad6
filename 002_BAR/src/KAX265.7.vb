' Part of form KAX265 that handles its menu and toolbar actions: opening the program info window,
' starting the fast viewer client, resetting size and position, centering, rebinding the display
' grid and highlighting F7 and F8 on hover. The info action reads a directory from the global
' KAVOR settings row and fills PROGRAMM_INFO before it opens ANZINFO. Handlers that reopen the
' options menu keep it open after a click. The F7 and F8 handlers share one cached bold font.
Imports GL

Partial Public Class KAX265
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Dim "

    ''' <summary>
    ''' Created on first use by FettFont and then reused by both F7 and F8.
    ''' </summary>
    Private _FTAfett As Font

#End Region


#Region " Info "
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs)


        Dim cm As New Odbc.OdbcCommand
        Try

            ' Rebuilt for each click; the command is disposed in Finally on every exit path.
            cm.Parameters.Clear()

            cnnPGMKAIBS = BAR_Subs.BAR_Connect("PGMKAIBS")

            cm.Connection = cnnPGMKAIBS

            cm.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            ' ODBC binds ? placeholders by position, so PROGRAMM must be added before BENUTZER.
            cm.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"

            cm.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

            cm.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cm
            ' Fill appends rows, so the table is cleared first to keep results from an earlier
            ' click from staying in row 0.
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            Dim KAVOR As String = ""

            ' No row, a null DRVOR or a blank DRVOR all count as missing. Only T0 and B0 carry
            ' text, and the other slots are blanked.
            If dtKAVOR.Rows.Count = 0 OrElse IsDBNull(dtKAVOR.Rows(0)("DRVOR")) OrElse CStr(dtKAVOR.Rows(0)("DRVOR")).Trim = "" Then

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

                ' Leaves before PROGRAMM_INFO is set, so the info window does not open.
                Exit Sub

            Else
                KAVOR = dtKAVOR.Rows(0)("DRVOR")
            End If


            ' The INFO item of DRVOR is trimmed and joined with the form text. For example,
            ' D:\Info gives D:\Info\ followed by Me_Text.
            PROGRAMM_INFO = GetItemID(KAVOR, "INFO").Trim & "\" & Me_Text

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            cm.Dispose()
        End Try


        ' Errors in the lookup above are reported and end the handler, so this window only
        ' opens with a freshly read PROGRAMM_INFO.
        Dim frm As New ANZINFO
        ' As an owned form, the info window stays above this form and closes with it.
        AddOwnedForm(frm)

        frm.ShowInTaskbar = True
        frm.Text = Text


        Try

            frm.Show()
            frm.Activate()

        Catch ex As Exception


            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally

        End Try

    End Sub
#End Region


#Region " FAVI "
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click

        KAS111_FASTVIEWER_CLIENT()


    End Sub
#End Region

#Region " NORM"
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click

        ' The toolbar button reuses the menu handler, so both run the same reset.
        tsm_NORM.PerformClick()


    End Sub
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        x_pos = 0
        y_pos = 0

        Width = 1110
        Height = 780

        SPLITTER_VER.SplitterDistance = 860

        ' Normal is set before SetDesktopBounds so the reset places the visible window, not only
        ' its restore bounds.
        WindowState = FormWindowState.Normal
        SetDesktopBounds(x_pos, y_pos, Width, Height)

    End Sub
#End Region


#Region " SCHRIST "
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        If StartMerker Then
            'nix machen, wir sind in den Einstellungen beim einlesen
        Else
            L_SCHRIST()

            ' Reopens the options menu that the click closed.
            tsm_OPTIONEN.ShowDropDown()
        End If

    End Sub

#End Region

#Region " CENTER "
    Private Sub tsm_CENTER_Click(sender As Object, e As EventArgs) Handles tsm_CENTER.Click

        If tsm_CENTER.Checked Then

            ' With a working area of 1920×1040 and the 1110×780 size, Top becomes 130 and Left
            ' becomes 405.
            Top = CInt((My.Computer.Screen.WorkingArea.Height - Height) / 2)

            Left = CInt((My.Computer.Screen.WorkingArea.Width - Width) / 2)

        End If

    End Sub
#End Region

#Region " Anzeige Bereich auswählen "
    Private Sub tsm_ZEINUM_Click(sender As Object, e As EventArgs) Handles tsm_ZEINUM.Click

        tsm_OPTIONEN.ShowDropDown()

        ' Clearing DataSource first forces the grid to rebind to dtEX.
        EXANZ.DataSource = Nothing
        EXANZ.DataSource = dtEX

    End Sub
#End Region

#Region " F7+F8 enter and leave "

    Private Function FettFont() As Font
        ' 8 point bold in the FTAfx family, built only once.
        If _FTAfett Is Nothing Then _FTAfett = New Font(FTAfx, 8, FontStyle.Bold)
        Return _FTAfett
    End Function

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter

        F7.ForeColor = FTAbs
        F7.Font = FettFont()
        ' Hovering also moves keyboard focus to the control.
        F7.Focus()

    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave

        F7.ForeColor = FTAbi
        ' Restores FTAf0 and keeps the cached bold font for the next hover.
        F7.Font = FTAf0

    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter

        F8.ForeColor = FTAbs
        F8.Font = FettFont()
        F8.Focus()

    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave

        F8.ForeColor = FTAbi
        F8.Font = FTAf0

    End Sub
#End Region

End Class
