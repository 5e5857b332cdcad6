' Holds two tasks of the FTP999 form: a fixed text listing written into TEXT_ANZ, and a three-file
' FTP upload started from the toolbar button or the menu item. It also holds small UI handlers: a
' timer that keeps the clock in the form title, and hover styling for F7 and F8. The upload first
' asks for confirmation through the ASK dialog. It then moves the UPB progress bar, the TEXT_ANZ
' log and the status text step by step, and ends with a summary dialog built the same way.
Imports Microsoft.VisualBasic.Logging
Imports System.ComponentModel
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Public Class FTP999
    Inherits iBSForm

    ''' <summary>
    ''' Builds the listing one row at a time: the first row replaces TEXT_ANZ.Value and each later
    ''' row is appended after a vbCrLf. The Refresh after each step repaints the form, so rows
    ''' appear as they are added. Middle-dot padding keeps the columns aligned in the fixed width
    ''' noted below.
    ''' </summary>
    Private Sub L_PASS()

        ' 58 Zeichen !
        'Einträge Global "Miberen"
        TEXT_ANZ.Value = "Apple···············kontakt@firma.example············<PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Microsoft/Outlook···kontakt@firma.example············<PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "DB Bahn·············kontakt@firma.example············<PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "ebay················musternutzer·····················<PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "EDV-Service·········firma·····························<PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Google Mail·········mail@privat.example··············<PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Lotto 6 aus 49······kontakt@firma.example············<PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Mail-WEB.DE·········post@privat.example··············<PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Nespresso···········info@firma.example···············<PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Netzpasswort·····································<PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Telekom·············kunde@provider.example···········<PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "TK··················<MEMBER_ID>······················<PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Unitymedia··········kunde@kabel.example··············<PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Microsoft:··········OneDrive·························<PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "···························································"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Bankdaten Sparkasse Anmeldung:·<LOGIN> <PIN>···············"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "IBAN·Büro···········<IBAN>···························<PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "IBAN·Privat·········<IBAN>···························<PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Push·TAN Generator:·<PASSWORD>·····························"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "···························································"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Bankdaten DKB··············································"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Anmeldung···········<LOGIN>··························<PIN>····"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "IBAN Giro···········<IBAN>···························<PIN>····"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Visa················<CARD_NUMBER>····················<PIN>····"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "PushTAN··········································<PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "···························································"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "FTP·Server:firma.example·Benutzername:ftpuser·Passwort:<FTP_PASSWORD>"
        Refresh()
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "···························································"
        Refresh()

    End Sub

    ' Nun folgt noch die Funktion Timer_Tick, die immer wieder automatisch ausgeführt wird, solange das Programm läuft.
    ' Es wird dann immer wieder die Systemzeit abgefragt und die Text-Eigenschaft des Formulars entsprechend aktualisiert.

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Try
            ' Substring(0, 5) keeps hours and minutes, so a long time of 14:07:33 shows as 14:07.
            ' If the string is shorter or any step throws, the empty Catch leaves the title as it
            ' was until the next tick.
            Me.Text = Me_Text & " [" & DateTime.Now.ToLongDateString & " / " & DateTime.Now.ToLongTimeString.Substring(0, 5) & "]"
        Catch ex As Exception
        End Try
    End Sub

#Region "Maus über F7 - F8"

    ''' <summary>
    ''' One hover font shared by F7 and F8, created on the first MouseEnter of either label and kept
    ''' for the form's lifetime.
    ''' </summary>
    Private FTAfHover As Font

    ''' <summary>
    ''' Hovering also moves keyboard focus to F7, and a bold font is built once and reused on every enter;
    ''' MouseLeave restores FTAbi and FTAf0.
    ''' </summary>
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        If FTAfHover Is Nothing Then FTAfHover = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Font = FTAfHover
        F7.Focus()
    End Sub

    ''' <summary>
    ''' Undoes F7_MouseEnter by restoring the normal colour and font. Keyboard focus stays where the
    ''' enter handler put it.
    ''' </summary>
    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Same as F7_MouseEnter, and it reuses the same cached FTAfHover, so whichever label is
    ''' entered first creates the font.
    ''' </summary>
    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        If FTAfHover Is Nothing Then FTAfHover = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Font = FTAfHover
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

#End Region

#Region "TOOLSTRIP+MENUE"

    ''' <summary>
    ''' The toolbar button and the menu item below both run the same upload routine.
    ''' </summary>
    Private Sub tsb_FTP_PBO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_FTP_PBO.Click
        L_FTP_PBO()
    End Sub
    Private Sub tsm_FTP_PBO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_FTP_PBO.Click
        L_FTP_PBO()
    End Sub

#End Region

    ''' <summary>
    ''' Runs the three uploads one after another on the calling thread, each in its own Try. A
    ''' failing file is reported and the next one is still tried. The Aktion counter and the start
    ''' and end times go into the closing dialog.
    ''' </summary>
    Private Sub L_FTP_PBO()

        '---------------------------------------------------------------------------------------------------
        ' MESSAGEBOX Format "V60": Titelzeile und Ok-Button links und 5 Textzeilen mit Trennstrichen rechts 
        '---------------------------------------------------------------------------------------------------
        ' Kopie auf Server
        ASKText = ""
        ' ASKText was reset just above so no keys carry over from an earlier dialog. Every T and B
        ' key is written, the empty ones too, so the dialog gets a complete set of text lines and
        ' buttons.
        PutItemID(ASKText, "T0", "Kopieren 'Outlook', 'P' und 'B' auf Server 'www.firma.example'.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Achtung: Jetzt 'Outlook' beenden!")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()
        ' ASK reports the choice through DollarStatus, which is set to 0 beforehand. Any value
        ' above 1 ends the routine before anything is uploaded.
        If DollarStatus > 1 Then Exit Sub

        Dim H1 As Date = DateTime.Now
        Dim Aktion As Integer = 0
        Dim SourceFile As String = ""
        Dim Benutzername As String = "ftpuser"
        Dim Passwort As String = "<FTP_PASSWORD>"

        Cursor.Current = Cursors.WaitCursor

        ' The 3 matches the three upload blocks below, each of which advances UPB by one
        ' PerformStep.
        L_PB_ANZ("EIN", 3)

        ' Infos in TextBox schreiben - diese ist ReadOnly (Property)
        TEXT_ANZ.Value = "FTP Upload Start: " & H1 & vbCrLf

        Refresh()

        Try
            ' Aktion is raised before the upload, so it counts attempts. With three files and one
            ' failure the summary still reports 3.
            Aktion += 1 'wird zur Info gezählt
            UPB.PerformStep()
            SourceFile = "C:\bau\miberen\OUTLOOK.PST"
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & SourceFile
            Refresh()
            iBS_SetStatusText("FTP Upload: " & SourceFile)
            Refresh()
            ' My.Computer.Network.UploadFile blocks until the transfer ends or throws. Log and
            ' status text are therefore written and repainted before the call, so the user sees
            ' which file is in progress.
            My.Computer.Network.UploadFile(SourceFile, "ftp://firma.example/www.firma.example/MIBEREN/OUTLOOK.PST", Benutzername, Passwort)

        Catch ex As Exception
            ' The exception and a fresh StackTrace go to the GL.Fehlermeldung constructor, and
            ' control then continues with the next file.
            Dim MyFehler As New GL.Fehlermeldung(New StackTrace(), ex)
        End Try
        ' DoEvents lets the form handle pending messages between the blocking uploads.
        System.Windows.Forms.Application.DoEvents()

        Try
            Aktion += 1 'wird zur Info gezählt
            UPB.PerformStep()
            SourceFile = "C:\bau\miberen\P.xlsx"
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & SourceFile
            Refresh()
            iBS_SetStatusText("FTP Upload: " & SourceFile)
            Refresh()
            My.Computer.Network.UploadFile(SourceFile, "ftp://firma.example/www.firma.example/MIBEREN/P.xlsx", Benutzername, Passwort)

        Catch ex As Exception
            Dim MyFehler As New GL.Fehlermeldung(New StackTrace(), ex)
        End Try
        System.Windows.Forms.Application.DoEvents()

        Try
            Aktion += 1 'wird zur Info gezählt
            UPB.PerformStep()
            SourceFile = "C:\bau\miberen\B.xlsx"
            TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & SourceFile
            Refresh()
            iBS_SetStatusText("FTP Upload: " & SourceFile)
            Refresh()
            My.Computer.Network.UploadFile(SourceFile, "ftp://firma.example/www.firma.example/MIBEREN/B.xlsx", Benutzername, Passwort)

        Catch ex As Exception
            Dim MyFehler As New GL.Fehlermeldung(New StackTrace(), ex)
        End Try

        '###################################################################################################
        L_PB_ANZ("AUS", 0)
        Dim H2 As Date = DateTime.Now
        ' Adds a leading line break before the whole log and a blank line before the end stamp.
        TEXT_ANZ.Value = vbCrLf & TEXT_ANZ.Value & vbCrLf & vbCrLf & "FTP MIBEREN Upload Ende: " & H2
        Refresh()

        ASKText = ""
        ' Aktion is 3 whenever all three blocks are reached, whatever their outcome. The start and
        ' end times are converted with the default date-to-text conversion.
        PutItemID(ASKText, "T0", "Es wurden '" & Aktion & "' Dateien hochgeladen.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Anfangszeit: " & H1)
        PutItemID(ASKText, "T3", "Endezeit   : " & H2)
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ' This dialog offers only OK, and DollarStatus is not read afterwards.
        ASK()

    End Sub

End Class
