' Edits one user's e-mail sender settings (name, address, SMTP host and port, login, text, phone,
' fax, authentication flag) and keeps them, together with the window position, as keyed items
' inside the DRVOR text of a single KAVOR row selected by PROGRAMM "EMAIL" and BENUTZER =
' EMAIL_USER. Load runs L_START, which opens two ODBC connections and then L_HOLE_VG, which reads
' or first creates that row, fills the fields and positions the window. F8 writes the fields back
' through L_SETZE_VG and closes; F7, Escape or the menu close without saving. EMAIL_USER must be
' set before the form loads, because it keys the row and the title.
Imports CYLARIA.ENTW.iBS
Imports GL

Public Class EMAIL
    Inherits iBSForm

    ''' <summary>
    ''' Base window title; L_HOLE_VG resets the title to it and L_START then appends ": " and
    ''' EMAIL_USER.
    ''' </summary>
    Private Me_Text As String = "eMail Einstellungen [19.11.2020]"
    ''' <summary>
    ''' Set by the caller before Load; it is the BENUTZER key of the KAVOR row, so two forms with
    ''' the same value read and write the same row.
    ''' </summary>
    Public EMAIL_USER As String = ""

    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben

    ''' <summary>
    ''' Opened together with cnnPGMKAIBS in L_START and disposed in EMAIL_FormClosed; the KAVOR
    ''' queries run on cnnPGMKAIBS.
    ''' </summary>
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Shared by L_HOLE_VG and L_SETZE_VG; each call replaces the select command, refills the table
    ''' and rebuilds the insert, update and delete commands.
    ''' </summary>
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    ''' <summary>
    ''' Last stored window location; an x of 0 makes the form open centered.
    ''' </summary>
    Private x_pos As Integer
    Private y_pos As Integer
    ''' <summary>
    ''' True only after L_SETZE_VG has written the row; F8_Click clears it first and checks it
    ''' afterwards.
    ''' </summary>
    Private vg_gespeichert As Boolean
    ''' <summary>
    ''' Created on the first hover over F7 or F8 and then reused by both buttons.
    ''' </summary>
    Private FTAfHover As Font

    ''' <summary>
    ''' Startup order: ini, fonts, palette, tooltips, then the connections; the row is loaded only
    ''' when both connections open.
    ''' </summary>
    Sub L_START()
        KASOUT.START_INI()
        Call L_SCHRIST()
        Call PALAB(Me)
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            ' A failed open sets DollarStatus to -999, shows the error box and returns, so no
            ' settings are loaded and the title stays as designed.
            DollarStatus = -999
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim ebox_return As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False)
            Return
        End Try

        ' L_HOLE_VG sets the plain title itself; the next line overwrites it with the user suffix.
        Call L_HOLE_VG()

        ' EMAIL User
        Me.Text = Me_Text & ": " & EMAIL_USER

        ' Focus setzen 1
        ABSENDER_NAME.Focus()
    End Sub

    ''' <summary>
    ''' Any other SCHRIST value keeps the designer fonts; the loop covers only the direct children
    ''' in Me.Controls, not controls nested inside containers.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each crl As Control In Me.Controls
                crl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next crl
        ElseIf SCHRIST = "Regular" Then
            For Each crl As Control In Me.Controls
                crl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next crl
        End If
    End Sub

    Private Sub L_HOLE_VG()
        Me.Text = Me_Text
        ' Status und Hauptfarben
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' Wert aus der KAVOR holen
        Dim cmdKAVOR As New Odbc.OdbcCommand
        Dim cmbKAVOR As Odbc.OdbcCommandBuilder
        cmdKAVOR.Parameters.Clear()

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, so the two parameters must be added in
            ' this order.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "EMAIL"
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = EMAIL_USER
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR

            ' Cleared first so a repeated Fill does not pile up rows from earlier loads.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives insert, update and delete from this SELECT; Update on
            ' the row needs a key the builder can find in KAVOR.
            cmbKAVOR = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmbKAVOR.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            ' No row yet: defaults are collected in DRVOR and saved at once, so L_SETZE_VG later
            ' finds Rows(0).
            If dtKAVOR.Rows.Count = 0 Then
                ' Neuanlage
                Dim drKAVOR As DataRow = dtKAVOR.NewRow
                Call PutItemID(DRVOR, "ABSENDER_NAME", AppVar.BENUTZERNAME)
                Call PutItemID(DRVOR, "ABSENDER_ADRESSE", "info@firma.example")
                Call PutItemID(DRVOR, "ABSENDER_SMTP", "auth.smtp.Kundenserver.de")
                Call PutItemID(DRVOR, "ABSENDER_PORT", "25")
                Call PutItemID(DRVOR, "ABSENDER_AUTH", "T")
                Call PutItemID(DRVOR, "ABSENDER_BENUTZER", "")
                Call PutItemID(DRVOR, "ABSENDER_PASSWORT", "")
                Call PutItemID(DRVOR, "ABSENDER_TEXT", "")
                ' X_POS 0 in the defaults makes the first opening centered.
                Call PutItemID(DRVOR, "X_POS", "0")
                Call PutItemID(DRVOR, "Y_POS", "0")

                drKAVOR.Item("DRVOR") = DRVOR
                drKAVOR.Item("PROGRAMM") = "EMAIL"
                drKAVOR.Item("BENUTZER") = EMAIL_USER
                dtKAVOR.Rows.Add(drKAVOR)
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' These positions feed the start placement and the on-screen check below.
            x_pos = iBSInt(GetItemID(DRVOR, "X_POS"))
            y_pos = iBSInt(GetItemID(DRVOR, "Y_POS"))

            ' Only x decides: stored X 0 and Y 300 still opens centered and ignores Y.
            If x_pos = 0 Then
                Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If
            ' The loop stops at the first screen whose right and bottom edges are at or beyond the
            ' stored point; e.g. x 2500, y 100 with one 1920x1080 screen leaves dsp_anzahl False.
            Dim screens As Screen() = Screen.AllScreens
            Dim dsp_anzahl As Boolean = False
            Dim dsp_bez As String = ""
            Dim dsp_width As Integer
            Dim dsp_height As Integer

            For Each scr As Screen In screens
                dsp_bez &= scr.DeviceName
                dsp_width = scr.Bounds.Width
                dsp_height = scr.Bounds.Height

                If x_pos <= scr.Bounds.Right AndAlso y_pos <= scr.Bounds.Bottom Then
                    dsp_anzahl = True
                    Exit For
                End If
            Next

            ' Hole Werte der KAVOR
            ABSENDER_NAME.Value = iBSStr(GetItemID(DRVOR, "ABSENDER_NAME")).Trim
            ' Each field gets its stored value trimmed, plus the common display colors.
            ABSENDER_NAME.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            ABSENDER_NAME.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

            ABSENDER_ADRESSE.Value = iBSStr(GetItemID(DRVOR, "ABSENDER_ADRESSE")).Trim
            ABSENDER_ADRESSE.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            ABSENDER_ADRESSE.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

            ABSENDER_SMTP.Value = iBSStr(GetItemID(DRVOR, "ABSENDER_SMTP")).Trim
            ABSENDER_SMTP.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            ABSENDER_SMTP.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

            ABSENDER_PORT.Value = iBSStr(GetItemID(DRVOR, "ABSENDER_PORT")).Trim
            ABSENDER_PORT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            ABSENDER_PORT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

            ABSENDER_BENUTZER.Value = iBSStr(GetItemID(DRVOR, "ABSENDER_BENUTZER")).Trim
            ABSENDER_BENUTZER.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            ABSENDER_BENUTZER.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

            ABSENDER_PASSWORT.Value = iBSStr(GetItemID(DRVOR, "ABSENDER_PASSWORT")).Trim
            ABSENDER_PASSWORT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            ABSENDER_PASSWORT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

            ABSENDER_TEXT.Value = iBSStr(GetItemID(DRVOR, "ABSENDER_TEXT")).Trim
            ABSENDER_TEXT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            ABSENDER_TEXT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

            ' Phone and fax are not among the defaults written for a new row; they are first
            ' stored when L_SETZE_VG saves.
            ABSENDER_TELEFON.Value = iBSStr(GetItemID(DRVOR, "ABSENDER_TELEFON")).Trim
            ABSENDER_TELEFON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            ABSENDER_TELEFON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

            ABSENDER_TELEFAX.Value = iBSStr(GetItemID(DRVOR, "ABSENDER_TELEFAX")).Trim
            ABSENDER_TELEFAX.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            ABSENDER_TELEFAX.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

            ' An empty value or "T" checks the box; any other value, such as the "F" written by
            ' L_SETZE_VG, leaves it unchecked.
            If iBSStr(GetItemID(DRVOR, "ABSENDER_AUTH")).Trim = "" Then
                CB_AUTH.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "ABSENDER_AUTH")).Trim = "T" Then
                    CB_AUTH.Checked = True
                Else
                    CB_AUTH.Checked = False
                End If
            End If

            ' Runs after the fields are filled: tsm_NORM_Click moves the form to 0,0 and saves the
            ' row through L_SETZE_VG.
            If dsp_anzahl = False Then
                tsm_NORM.PerformClick()
            End If
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim ebox_return As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False)
            ' Returning here leaves the F7 and F8 colors unset; the Finally block still disposes
            ' the command.
            Return
        Finally
            If Not cmdKAVOR Is Nothing Then cmdKAVOR.Dispose()
        End Try

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
    End Sub

    ''' <summary>
    ''' Re-reads the row and merges the current field values and the window location into its
    ''' existing DRVOR, then writes it back; it expects the row created or found by L_HOLE_VG.
    ''' </summary>
    Private Sub L_SETZE_VG()
        ' Wert aus der KAVOR holen
        Dim cmdKAVOR As New Odbc.OdbcCommand
        Dim cmbKAVOR As Odbc.OdbcCommandBuilder
        cmdKAVOR.Parameters.Clear()

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "EMAIL"
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = EMAIL_USER
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            cmbKAVOR = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmbKAVOR.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            ' Merging into the stored DRVOR keeps any keys not rewritten below.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            With dtKAVOR.Rows(0)
                PutItemID(DRVOR, "ABSENDER_NAME", ABSENDER_NAME.Value)
                PutItemID(DRVOR, "ABSENDER_ADRESSE", ABSENDER_ADRESSE.Value)
                PutItemID(DRVOR, "ABSENDER_SMTP", ABSENDER_SMTP.Value)
                PutItemID(DRVOR, "ABSENDER_PORT", ABSENDER_PORT.Value)
                PutItemID(DRVOR, "ABSENDER_BENUTZER", ABSENDER_BENUTZER.Value)
                PutItemID(DRVOR, "ABSENDER_PASSWORT", ABSENDER_PASSWORT.Value)
                PutItemID(DRVOR, "ABSENDER_TEXT", ABSENDER_TEXT.Value)
                ' Stored as "T" or "F", the values L_HOLE_VG turns back into the checkbox state.
                If CB_AUTH.Checked Then
                    PutItemID(DRVOR, "ABSENDER_AUTH", "T")
                Else
                    PutItemID(DRVOR, "ABSENDER_AUTH", "F")
                End If
                PutItemID(DRVOR, "ABSENDER_TELEFON", ABSENDER_TELEFON.Value)
                PutItemID(DRVOR, "ABSENDER_TELEFAX", ABSENDER_TELEFAX.Value)

                ' Read back as X_POS and Y_POS by L_HOLE_VG on the next opening.
                PutItemID(DRVOR, "X_POS", CStr(Me.Location.X))
                PutItemID(DRVOR, "Y_POS", CStr(Me.Location.Y))

                .Item("DRVOR") = DRVOR
                .Item("PROGRAMM") = "EMAIL"
                .Item("BENUTZER") = EMAIL_USER
            End With
            daKAVOR.Update(dtKAVOR)
            ' Reached only when Update did not throw; on an exception the flag stays as the caller
            ' set it.
            vg_gespeichert = True
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim ebox_return As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False)
        Finally
            If Not cmdKAVOR Is Nothing Then cmdKAVOR.Dispose()
        End Try
    End Sub

    Private Sub EMAIL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call L_START()
        ' Translation runs even when L_START returned early after a connection error.
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' Flashes F7 for the close and then releases both connections.
    ''' </summary>
    Private Sub EMAIL_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        cnnPGMDBIBS.Dispose()
        cnnPGMKAIBS.Dispose()
    End Sub

    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' F7 and Escape close, F8 saves; the Control and End branches do nothing and fall through to
    ''' the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Control Then
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Only an Enter whose LParam equals this value is turned into a Tab; every other Enter
            ' goes to the base handling.
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Flashes the button for 200 ms, then closes without saving.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        F7.BackColor = BAR_Global.F7_FARBE_H
        Me.Refresh()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes only after a successful save; on failure L_SETZE_VG has already shown its error box
    ''' and the form stays open for correction.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = BAR_Global.F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        vg_gespeichert = False
        Call L_SETZE_VG()
        F8.BackColor = BAR_Global.F8_FARBE_H
        Me.Refresh()
        If Not vg_gespeichert Then Return
        MessageBox.Show("Die Eingaben wurden gespeichert!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Me.Close()
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        If FTAfHover Is Nothing Then FTAfHover = New Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F7.Font = FTAfHover
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        ' Restores the normal font; the hover font stays cached in FTAfHover.
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        If FTAfHover Is Nothing Then FTAfHover = New Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F8.Font = FTAfHover
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    ''' <summary>
    ''' The toolbar button shares the menu item's reset logic.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets the form to 0,0 and 685x744 and saves at once, so the next opening reads X_POS 0 and
    ''' centers the window.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        x_pos = 0
        y_pos = 0
        Me.Width = 685
        Me.Height = 744
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
        Call L_SETZE_VG()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

End Class
