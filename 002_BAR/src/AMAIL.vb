' A form that sends one plain-text mail, with an optional file attachment, over SMTP using the
' current user's stored mail settings. On Load, L_START opens two ODBC connections and then calls
' L_HOLE_VG. L_HOLE_VG reads the user's EMAIL row from KAVOR, restores the window position, loads
' the sender and server values into fields, and copies empfaenger, dname and betreff into the
' input controls, so callers must set those three before the form loads. F8 sends through
' L_MAIL_SENDEN. F7 or Escape closes the form. B_ADRESSE can fill the recipient from the address
' table.
Imports GL

Public Class AMAIL
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Window caption, assigned to Me.Text at the start of L_HOLE_VG.
    ''' </summary>
    Dim Me_Text As String = "eMAIL Versand [28.02.2018]"

    ''' <summary>
    ''' Set by the caller before the form is shown; L_HOLE_VG copies them into MAIL_AN, MAIL_ANHANG
    ''' and MAIL_BETREFF during Load, so later changes have no effect. dname ends up as the
    ''' attachment file path.
    ''' </summary>
    Public empfaenger As String = ""
    Public dname As String = ""
    Public betreff As String = ""

    Dim AppVar As AppVariable = New AppVariable()
    Dim AppFarbe As AppFarben = New AppFarben()

    ''' <summary>
    ''' Both are opened in L_START: cnnPGMKAIBS serves the KAVOR settings query, cnnPGMDBIBS the
    ''' GLADRES address lookup in B_ADRESSE.
    ''' </summary>
    Dim cnnPGMDBIBS As System.Data.Odbc.OdbcConnection = New System.Data.Odbc.OdbcConnection
    Dim cnnPGMKAIBS As System.Data.Odbc.OdbcConnection = New System.Data.Odbc.OdbcConnection

    Dim daKAVOR As System.Data.Odbc.OdbcDataAdapter = New System.Data.Odbc.OdbcDataAdapter
    Dim dtKAVOR As System.Data.DataTable = New System.Data.DataTable

    ''' <summary>
    ''' Saved window position from the settings row; an x of 0 means the form is centred instead.
    ''' </summary>
    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0

    ''' <summary>
    ''' These hold their initial values until L_HOLE_VG overwrites them from the settings row;
    ''' L_MAIL_SENDEN reads them when building the client and message.
    ''' </summary>
    Dim absender_adresse As String = ""
    Dim absender_name As String = ""
    Dim absender_smtp As String = ""
    Dim absender_port As Integer = 25
    ''' <summary>
    ''' True means explicit credentials from absender_benutzer and absender_passwort; L_HOLE_VG sets
    ''' it from ABSENDER_AUTH.
    ''' </summary>
    Dim cb_auth As Boolean = True
    Dim absender_benutzer As String = ""
    Dim absender_passwort As String = ""
    ''' <summary>
    ''' An empty recipient or SMTP server shows a warning and returns without sending. Any exception
    ''' while building or sending the mail is shown to the user and passed to Fehlermeldung.
    ''' </summary>
    Private Sub L_MAIL_SENDEN()

        Dim Smtp_Server As System.Net.Mail.SmtpClient = Nothing
        Dim E_Mail As System.Net.Mail.MailMessage = Nothing

        If MAIL_AN.Value = "" Then
            ' The prompt text is rebuilt from empty, with only T0 and B0 given text and every
            ' other item set empty, and DollarStatus is zeroed before ASK runs.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Sie haben keine Empfängeradresse eingetragen!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            Call BAR_Subs.ASK()


            MAIL_AN.Focus()
            Exit Sub

        End If

        ' Checked only after the recipient, so an empty recipient is always reported first; focus
        ' goes back to the recipient field either way.
        If absender_smtp = "" Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Der Postausgangsserver [SMTP] ist nicht eingetragen!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            Call BAR_Subs.ASK()

            MAIL_AN.Focus()
            Exit Sub

        End If

        Try

            Smtp_Server = New System.Net.Mail.SmtpClient(absender_smtp, absender_port)


            Smtp_Server.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network
            ' With authentication on, default credentials are switched off first so the explicit
            ' NetworkCredential is the one used.
            If cb_auth = True Then
                Smtp_Server.UseDefaultCredentials = False
                Smtp_Server.Credentials = New System.Net.NetworkCredential(absender_benutzer, absender_passwort)
            Else
                ' The user's default network credentials, as UseDefaultCredentials = True sets them
                ' (Mono's SmtpClient refuses that setter with NotImplementedException).
                Smtp_Server.Credentials = System.Net.CredentialCache.DefaultNetworkCredentials
            End If

            E_Mail = New System.Net.Mail.MailMessage()

            ' MailAddress throws on an empty or malformed sender address, which ends in the Catch
            ' below without sending.
            Dim From As New System.Net.Mail.MailAddress(absender_adresse, absender_name)
            E_Mail.From = From

            ' Exactly one To address is built, from the whole MAIL_AN text.
            Dim mcTo As System.Net.Mail.MailAddress = New System.Net.Mail.MailAddress(MAIL_AN.Value)
            E_Mail.To.Add(mcTo)

            E_Mail.Subject = MAIL_BETREFF.Value
            E_Mail.Body = ABSENDER_TEXT.Value
            E_Mail.IsBodyHtml = False

            ' An empty attachment field sends the mail without attachments; any other value is
            ' opened as a file path.
            If MAIL_ANHANG.Value = "" Then
            Else
                E_Mail.Attachments.Add(New System.Net.Mail.Attachment(MAIL_ANHANG.Value))
            End If

            ' Send returns once the mail was handed to the server. Errors such as an invalid
            ' address, a missing attachment file, a bad host or a rejected login reach the Catch below.
            Smtp_Server.Send(E_Mail)

        Catch ex As Exception
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Senden der eMail! Überprüfen Sie bitte die Benutzereinstellungen für Mail!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            Call BAR_Subs.ASK()


            ' The StackTrace is built from ex without file and line information and handed to
            ' Fehlermeldung together with the exception.
            Dim st As New System.Diagnostics.StackTrace(ex, False)
            Dim fm As New GL.Fehlermeldung(st, ex)

        Finally

            ' Both objects start as Nothing, so these checks cover a failure before either was
            ' created; disposing the message also releases an opened attachment file.
            If Not E_Mail Is Nothing Then E_Mail.Dispose()
            If Not Smtp_Server Is Nothing Then Smtp_Server.Dispose()

        End Try

    End Sub
    ''' <summary>
    ''' Must run after cnnPGMKAIBS is open. It reads the first KAVOR row for program EMAIL and the
    ''' current user. A missing row warns and closes the form. A database error is passed to
    ''' Fehlermeldung and leaves the form open with the settings fields unchanged.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Me.Text = Me_Text
        iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Dim comKAVOR As System.Data.Odbc.OdbcCommand = New System.Data.Odbc.OdbcCommand
        comKAVOR.Parameters.Clear()

        Try

            comKAVOR.Connection = cnnPGMKAIBS
            ' ODBC binds ? placeholders by position, so the parameters must be added in the same
            ' order as they appear in the statement.
            comKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            comKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "EMAIL"
            comKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            comKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = comKAVOR

            ' Clearing first keeps rows from an earlier call from piling up in the shared table.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            If dtKAVOR.Rows.Count = 0 Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Keine eMail Einstellungen in den Benutzereinstellungen vorhanden! -->Benutzereinstellung-->eMaileinstellung.")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "W")
                BAR_Global.DollarStatus = 0
                Call BAR_Subs.ASK()

                Me.Close()
                Exit Sub

            End If

            ' All settings live in this one DRVOR string and are pulled out by key with GetItemID;
            ' rows after the first are ignored.
            Dim DRVOR As String = dtKAVOR.Rows(0).Item("DRVOR")


            x_pos = iBSInt(GetItemID(DRVOR, "X_POS"))
            y_pos = iBSInt(GetItemID(DRVOR, "Y_POS"))


            ' Example: X_POS 0 and Y_POS 300 centres the form, because y is ignored when x is 0.
            If x_pos = 0 Then

                Me.StartPosition = FormStartPosition.CenterScreen

            Else

                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)

            End If


            Dim allScreens As System.Windows.Forms.Screen() = _
               System.Windows.Forms.Screen.AllScreens


            Dim bildAufZweitenSchirm As Boolean = False
            Dim screenHeight As Integer
            Dim screenWidth As Integer
            Dim displayConfig As String = ""

            ' The saved position is compared with each screen's bounds on the desktop. If no
            ' screen contains it, the layout is reset. Example: with a second screen right of a
            ' 1920x1080 primary screen, a saved x of 2000 is kept.
            For Each Screen As System.Windows.Forms.Screen In allScreens
                displayConfig += Screen.DeviceName

                screenWidth = Screen.Bounds.Width
                screenHeight = Screen.Bounds.Height

                If Screen.Bounds.Contains(x_pos, y_pos) Then
                    bildAufZweitenSchirm = True
                    Exit For
                End If
            Next

            ' When no screen contains the saved point, tsm_NORM's handler moves the form to 0,0
            ' with its standard size.
            If bildAufZweitenSchirm = False Then

                Call tsm_NORM.PerformClick()

            End If



            ' Every text value is trimmed, so leading or trailing spaces in the stored address,
            ' user name or password are dropped before use.
            absender_adresse = iBSStr(GetItemID(DRVOR, "ABSENDER_ADRESSE")).Trim
            absender_name = iBSStr(GetItemID(DRVOR, "ABSENDER_NAME")).Trim()
            absender_smtp = iBSStr(GetItemID(DRVOR, "ABSENDER_SMTP")).Trim()
            absender_port = iBSInt(GetItemID(DRVOR, "ABSENDER_PORT"))
            absender_benutzer = iBSStr(GetItemID(DRVOR, "ABSENDER_BENUTZER")).Trim()
            absender_passwort = iBSStr(GetItemID(DRVOR, "ABSENDER_PASSWORT")).Trim()

            MAIL_AN.Value = empfaenger
            MAIL_AN.Appearance.ForeColor = FARBE_ANZ_V
            MAIL_AN.Appearance.BackColor = FARBE_ANZ_H

            MAIL_ANHANG.Value = dname
            MAIL_ANHANG.Appearance.ForeColor = FARBE_ANZ_V
            MAIL_ANHANG.Appearance.BackColor = FARBE_ANZ_H

            MAIL_BETREFF.Value = betreff
            MAIL_BETREFF.Appearance.ForeColor = FARBE_ANZ_V
            MAIL_BETREFF.Appearance.BackColor = FARBE_ANZ_H


            ABSENDER_TEXT.Value = iBSStr(GetItemID(DRVOR, "ABSENDER_TEXT")).Trim()
            ABSENDER_TEXT.Appearance.ForeColor = FARBE_ANZ_V
            ABSENDER_TEXT.Appearance.BackColor = FARBE_ANZ_H

            ' An empty value and "T" both enable authentication; any other value disables it,
            ' including a lower-case "t" because the comparison is case-sensitive.
            If iBSStr(GetItemID(DRVOR, "ABSENDER_AUTH")).Trim() = "" Then
                cb_auth = True
            Else
                If iBSStr(GetItemID(DRVOR, "ABSENDER_AUTH")).Trim() = "T" Then
                    cb_auth = True
                Else
                    cb_auth = False
                End If
            End If

        Catch ex As Exception

            ' An error here skips the rest of the setup, including the F7 and F8 colours set after
            ' the Try block.
            Dim st As New System.Diagnostics.StackTrace(ex, False)
            Dim fm As New GL.Fehlermeldung(st, ex)

            Exit Sub

        Finally

            If Not comKAVOR Is Nothing Then comKAVOR.Dispose()

        End Try

nach1:

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        Exit Sub


    End Sub

    ''' <summary>
    ''' The order matters: fonts and palette are applied first, then the connections are opened, and
    ''' only then can L_HOLE_VG query KAVOR.
    ''' </summary>
    Public Sub L_START()
        Call KASOUT.START_INI()
        Call L_SCHRIST()

        Call BAR_Subs.PALAB(Me)

        UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY


        Dim cnnstrgDBIBS As String
        Dim cnnstrgKAIBS As String


        Try

            cnnstrgDBIBS = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.ConnectionString = cnnstrgDBIBS
            cnnPGMDBIBS.Open()

            cnnstrgKAIBS = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.ConnectionString = cnnstrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception

            ' A failed open is only recorded in DollarStatus; L_HOLE_VG still runs and its query
            ' then takes its own error path.
            DollarStatus = -999


        End Try


        Call L_HOLE_VG()

        MAIL_AN.Focus()

    End Sub

    ''' <summary>
    ''' Only direct children in Me.Controls get the new font; any SCHRIST value other than "Bold" or
    ''' "Regular" leaves fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then

            For Each c As Control In Me.Controls
                c.Font = New Font("Microsoft Sans Serif", 8.0, FontStyle.Bold)
            Next

        ElseIf SCHRIST = "Regular" Then

            For Each c As Control In Me.Controls
                c.Font = New Font("Microsoft Sans Serif", 8.0, FontStyle.Regular)
            Next


        End If

    End Sub

    Private Sub AMAIL_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call L_START()

        ' Translation runs after L_START, so it sees the caption and field values that L_HOLE_VG
        ' has already set.
        Call GL.iBSTranslate.iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' Flashes F7 in F7Farbe for 100 ms as the form closes, then restores its normal colour.
    ''' </summary>
    Private Sub AMAIL_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        F7.BackColor = F7Farbe
        Call Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H
    End Sub
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' F7 and Escape both go through F7's Click handler, which closes the form, and F8 goes through
    ''' F8's handler, which sends. Returning True marks the key as handled. Control, End and all
    ''' other keys fall through to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Control Then

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            Call F7.PerformClick()
            Return True

        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            Call F8.PerformClick()
            Return True

        ElseIf keyData = Keys.End Then

        End If


        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean


        If keyData = Keys.Enter Then

            ' Only an Enter whose LParam equals 20080415 is turned into a Tab; every other Enter
            ' is passed on to the base class.
            If msg.LParam.ToInt32() = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Sleep blocks the UI thread for 200 ms so the colour flash is visible before the form closes.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Call Refresh()
        Threading.Thread.Sleep(200)
        F7.BackColor = BAR_Global.F7_FARBE_H
        Call Refresh()

        Me.Close()
    End Sub

    ''' <summary>
    ''' The form closes after L_MAIL_SENDEN returns, even after it warned about a missing server
    ''' and sent nothing. With an empty recipient it stays open for correction.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Call Refresh()
        Threading.Thread.Sleep(100)
        F8.BackColor = BAR_Global.F8_FARBE_H
        Call Refresh()

        Call L_MAIL_SENDEN()

        If MAIL_AN.Value = "" Then Exit Sub

        Me.Close()
    End Sub

    ''' <summary>
    ''' When VerboteneVarianten does not contain "002", a GLADRESSEN dialog returns a chosen address
    ''' and its E_MAIL1 value fills MAIL_AN. Otherwise the PASUCH dialog runs instead, and its
    ''' result is read back from DollarStatus.
    ''' </summary>
    Private Sub B_ADRESSE_Click(sender As Object, e As EventArgs) Handles B_ADRESSE.Click

        Dim RKennzeichen As Integer = 0

        If VerboteneVarianten.IndexOf("002") < 0 Then
            Cursor.Current = Cursors.WaitCursor

            Dim glad01 As GL.GLADRESSEN = Nothing

            Try

                glad01 = New GL.GLADRESSEN()

                glad01.EinMitRueckgabe = True
                glad01.EinReiter = ""
                glad01.EinRueckIDENT = RKennzeichen

                If glad01.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    ' The first item of the returned row is the address IDENT; 0 means nothing was
                    ' chosen.
                    RKennzeichen = iBSInt(glad01.RueckdrGLADRES.ItemArray(0))

                    If RKennzeichen = 0 Then
                        ' Leaving here still runs the outer Finally, so the dialog is closed and
                        ' disposed.
                        Exit Sub
                    End If

                    Dim comADRES As New System.Data.Odbc.OdbcCommand

                    Try

                        comADRES.Parameters.Clear()

                        comADRES.Connection = cnnPGMDBIBS
                        comADRES.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                        comADRES.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = RKennzeichen
                        comADRES.CommandType = CommandType.Text

                        daGLADRES.SelectCommand = comADRES

                        ' A fresh table each time ensures the first row always belongs to the
                        ' current IDENT.
                        dtGLADRES = New System.Data.DataTable

                        daGLADRES.Fill(dtGLADRES)

                        If dtGLADRES.Rows.Count = 0 Then
                            Exit Sub
                        End If

                    Catch ex As Exception

                        Dim st As New System.Diagnostics.StackTrace(ex, False)
                        Dim fm As New GL.Fehlermeldung(st, ex)

                        Exit Sub

                    Finally

                        If Not comADRES Is Nothing Then comADRES.Dispose()

                    End Try

                    ' Only the first matching row is used, and a trailing or leading space in the
                    ' stored address is trimmed off.
                    MAIL_AN.Value = iBSStr(dtGLADRES.Rows(0).Item("E_MAIL1")).Trim

                End If

            Catch ex As Exception

                Dim st As New System.Diagnostics.StackTrace(ex, False)
                Dim fm As New GL.Fehlermeldung(st, ex)

            Finally

                If Not glad01 Is Nothing Then
                    glad01.Close()
                    glad01.Dispose()
                End If

            End Try

        Else

            Cursor.Current = Cursors.WaitCursor

            Dim glad01 As PASUCH = Nothing

            Try

                glad01 = New PASUCH
                glad01.ShowInTaskbar = False

                ' The form stays disabled while the dialog is open; the Finally re-enables it even
                ' when ShowDialog throws.
                Me.Enabled = False

                glad01.ShowDialog()
                glad01.Dispose()

            Catch ex As Exception

                Dim st As New System.Diagnostics.StackTrace(ex, False)
                Dim fm As New GL.Fehlermeldung(st, ex)

                Exit Sub
            Finally
                Me.Enabled = True
            End Try

            ' DollarStatus is reset to 0 after it has been read.
            RKennzeichen = DollarStatus
            DollarStatus = 0

        End If

    End Sub

    ''' <summary>
    ''' Hovering makes the button bold and gives it focus, so a following Enter or Space presses it.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = BAR_Global.FTAbs
        F7.Font = New Font(BAR_Global.FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = BAR_Global.FTAbi
        F7.Font = BAR_Global.FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = BAR_Global.FTAbs
        F8.Font = New Font(BAR_Global.FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = BAR_Global.FTAbi
        F8.Font = BAR_Global.FTAf0
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        Call tsm_NORM.PerformClick()

    End Sub

    ''' <summary>
    ''' Also called from L_HOLE_VG when the saved position lies on no screen; it resets the position
    ''' to the desktop origin with the standard 685 by 754 size.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        x_pos = 0
        y_pos = 0

        Me.Width = 685
        Me.Height = 754

        Me.WindowState = FormWindowState.Normal

        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)

    End Sub

    ''' <summary>
    ''' Same colour flash and close as the F7 button.
    ''' </summary>
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        F7.BackColor = F7Farbe
        Call Refresh()
        Threading.Thread.Sleep(200)
        F7.BackColor = BAR_Global.F7_FARBE_H
        Call Refresh()

        Me.Close()

    End Sub

End Class
