' Shows a password prompt whose expected password depends on the level the caller sets in u_Level
' before the form loads. On load, levels 1 to 4 read an encrypted password from the GLPARAM table
' and fall back to a built-in default if none is stored. The user level uses the current user
' name, and the internal level is checked against the clock instead. The bank-connection level
' compares the encrypted input with the ciphertext passed in u_PW. After the form closes, the
' caller reads u_Abbruch to learn whether a correct password was entered.
Partial Public Class FibuPasswort
    Public Enum enumLevel
        KeineAngabe = -1
        LevelBenutzer = 0
        Level1
        Level2
        Level3
        Level4
        LevelBANKVERB = 98
        LevelIntern = 99
    End Enum
    ''' <summary>
    ''' Load reads this value once to choose PruefPasswort, so it must be set before the form is
    ''' shown.
    ''' </summary>
    Public u_Level As enumLevel = enumLevel.KeineAngabe
    ''' <summary>
    ''' Starts as True so that closing the window any way other than a successful OK is reported to
    ''' the caller as a cancel.
    ''' </summary>
    Public u_Abbruch As Boolean = True
    ''' <summary>
    ''' Used only for LevelBANKVERB, where the caller supplies the expected password already
    ''' encrypted.
    ''' </summary>
    Public u_PW As String = ""

    Private PruefPasswort As String = ""
    Private PW_LevelBENUTZER As String = iBSVariable.GLDLLVar.Benutzer
    Private PW_Level1 As String = "berg"
    Private PW_Level2 As String = "was"
    Private PW_Level3 As String = "web"
    Private PW_Level4 As String = "bew"
    ''' <summary>
    ''' A new random value for each form instance, so typing it is not a realistic way in;
    ''' LevelIntern is accepted through the time check in btnOK_Click.
    ''' </summary>
    Private PW_LevelIntern As String = Guid.NewGuid().ToString("N")
    Private CLS_TELLERIOCrypt As New iBSCrypt

    ''' <summary>
    ''' Returns the decrypted DATEN value of the "PW" parameter row for the given level. It returns
    ''' the default when the row is missing, the value is blank, or any step throws; an exception is
    ''' also reported through Fehlermeldung.
    ''' </summary>
    Private Function ErzeugePW(ByVal ue_PWLEVEL As String, ByVal ue_DefaultPW As String) As String

        Try

            Dim pwREC As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "PW", ue_PWLEVEL)

            If pwREC Is Nothing OrElse iBSStr(pwREC("DATEN")).Trim = "" Then Return ue_DefaultPW

            CLS_TELLERIOCrypt.Entschluesseln(True, iBSStr(pwREC("DATEN")), "PW")

            Return CLS_TELLERIOCrypt.DecryptedString

        Catch ex As Exception
            Dim f As New Fehlermeldung(New StackTrace, ex, False, "")
            Return ue_DefaultPW
        End Try

    End Function

    Private Sub FibuPasswort_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' KeineAngabe and any undeclared value fall into Case Else, where a random GUID means
            ' no typed input can match.
            Select Case u_Level
                Case enumLevel.LevelBenutzer
                    PruefPasswort = PW_LevelBENUTZER
                Case enumLevel.Level1
                    PruefPasswort = ErzeugePW("FIBUL1", PW_Level1)
                Case enumLevel.Level2
                    PruefPasswort = ErzeugePW("FIBUL2", PW_Level2)
                Case enumLevel.Level3
                    PruefPasswort = ErzeugePW("FIBUL3", PW_Level3)
                Case enumLevel.Level4
                    PruefPasswort = ErzeugePW("FIBUL4", PW_Level4)
                Case enumLevel.LevelIntern
                    PruefPasswort = PW_LevelIntern
                Case enumLevel.LevelBANKVERB
                    ' Left empty because this level is checked by encrypting the input in
                    ' btnOK_Click, not by comparing plain text.
                    PruefPasswort = ""
                Case Else
                    PruefPasswort = Guid.NewGuid().ToString("N")
            End Select


            usbPGM.Panels.Item("NAME").Text = My.Computer.Name

        Catch ex As Exception
            Dim f As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Returning True keeps F7, Escape and F8 from reaching the focused control after they are
        ' mapped to the buttons.
        If keyData = Keys.F7 Or keyData = Keys.Escape Then
            btnAbbruch.Focus()
            btnAbbruch.PerformClick()
            Return True 'do not process further
        ElseIf keyData = Keys.F8 Then
            btnOK.PerformClick()
            Return True 'do not process further
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Return Then
            ' Return becomes a Tab only when LParam has exactly this value; every other Return
            ' goes through normal handling.
            If msg.LParam = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    Private Sub btnAbbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbbruch.Click
        u_Abbruch = True

        Me.Close()
        Me.Dispose()
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' The expected input is the minute followed by the hour, with no zero padding: at
            ' 14:05 it is "514". A wrong entry falls through to the PruefPasswort comparison,
            ' which fails because this level holds a random GUID.
            If u_Level = enumLevel.LevelIntern _
                AndAlso iBSStr(utePasswort.Value) = Now.Minute.ToString & Now.Hour.ToString Then

                VerwalteADLOGBUCH.SchreibeADLOGBUCH("FibuPasswort", "LevelIntern", "Korrekte Eingabe", "")


                u_Abbruch = False
                Me.Close()
                Me.Dispose()

            ElseIf u_Level = enumLevel.LevelBANKVERB Then

                ' The input is encrypted with the same "PW" key that ErzeugePW decrypts with, and
                ' the resulting ciphertext is compared with u_PW.
                CLS_TELLERIOCrypt.Verschluesseln(True, utePasswort.Text, "PW")

                If u_PW = CLS_TELLERIOCrypt.StringVerschluesselt Then
                    VerwalteADLOGBUCH.SchreibeADLOGBUCH("FibuPasswort", "LevelBANKVERB", "Korrekte Eingabe", "")
                    u_Abbruch = False
                    Me.Close()
                    Me.Dispose()
                Else
                    MessageBox.Show(" Falsches Passwort !", " Achtung !", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                    u_Abbruch = True
                    utePasswort.SelectAll()
                    Exit Sub
                End If
            ElseIf iBSStr(utePasswort.Value) = PruefPasswort Then
                Dim levelangabe As String = ""
                ' Levels not listed leave levelangabe empty in the log entry.
                Select Case u_Level
                    Case enumLevel.KeineAngabe : levelangabe = "KeineAngabe"
                    Case enumLevel.Level1 : levelangabe = "Level1"
                    Case enumLevel.Level2 : levelangabe = "Level2"
                    Case enumLevel.Level3 : levelangabe = "Level3"
                    Case enumLevel.Level4 : levelangabe = "Level4"
                    Case enumLevel.LevelBenutzer : levelangabe = "LevelBenutzer"
                End Select

                VerwalteADLOGBUCH.SchreibeADLOGBUCH("FibuPasswort", levelangabe, "Korrekte Eingabe", ".")


                u_Abbruch = False

                Me.Close()
                Me.Dispose()

            Else
                MessageBox.Show(" Falsches Passwort !", " Achtung !", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                u_Abbruch = True
                utePasswort.SelectAll()
                Exit Sub

            End If


        Catch ex As Exception
            Dim f As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try


    End Sub

End Class
