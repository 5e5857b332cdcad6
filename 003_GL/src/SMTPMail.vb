' Reads the program's SMTP settings and sends plain-text mail with them. Both functions follow the
' same steps: pick a user row (the given name, or iBSVariable.GLDLLVar.Benutzer when empty), load
' the "SMTP" GLPARAM row, and read keyed items from its DATEN column with UFModule.GetItemID.
' LeseSMTPParameter copies the result into a structSMTPParameter. SendeEmail turns it into an
' SmtpClient and MailMessage and sends synchronously or in the background. A change to the
' settings logic has to be made in both functions.
Imports telleRio
Imports System.Net.Mail
Imports System.IO
Imports System.Net.Mime

Module SMTPMail
    Public Structure structSMTPParameter
        Public EName As String
        Public EAdresse As String
        Public Server As String
        Public Port As String
        Public Sicherheit As Boolean
        Public Benutzer As String
        Public Passwort As String
        ''' <summary>
        ''' Called first by LeseSMTPParameter so that values from an earlier use of the same
        ''' structure do not survive. Fields set before an exception still stay filled.
        ''' </summary>
        Public Sub Init()
            EName = String.Empty
            EAdresse = String.Empty
            Server = String.Empty
            Port = String.Empty
            Sicherheit = False
            Benutzer = String.Empty
            Passwort = String.Empty
        End Sub
    End Structure
    ''' <summary>
    ''' Returns True once all settings are read. It returns False when an exception is caught, or
    ''' when no GLPARAM row exists: GoTo fehler reaches End Function without a Return, so the
    ''' Boolean default False comes back.
    ''' </summary>
    Public Function LeseSMTPParameter(ByVal ue_Benutzer As String, ByRef ue_SMTPParameter As structSMTPParameter) As Boolean
        Dim row_ADUSER As DataRow = Nothing
        Dim row_GLPARAM As DataRow = Nothing

        Try

            ue_SMTPParameter.Init()

            ' In VB a Nothing string compares equal to "", so both Nothing and "" fall back to the
            ' current global user.
            If ue_Benutzer <> "" Then
                row_ADUSER = DBZugriff.GetADUSER_1ROW(ue_Benutzer)
            Else
                row_ADUSER = DBZugriff.GetADUSER_1ROW(iBSVariable.GLDLLVar.Benutzer)
            End If

            row_GLPARAM = DBZugriff.GetGLPARAM_1ROW(0, "SMTP", "*")

            ' Without the parameter row nothing is read, and the structure keeps its Init values.
            If row_GLPARAM Is Nothing Then GoTo fehler


            ue_SMTPParameter.EName = UFModule.GetItemID(row_GLPARAM("DATEN").ToString, "SMTP_ENAME")
            ue_SMTPParameter.EAdresse = UFModule.GetItemID(row_GLPARAM("DATEN").ToString, "SMTP_EADRESSE")

            ue_SMTPParameter.Server = UFModule.GetItemID(row_GLPARAM("DATEN").ToString, "SMTP_SERVER")
            ue_SMTPParameter.Port = UFModule.GetItemID(row_GLPARAM("DATEN").ToString, "SMTP_PORT")


            ' Only the exact text "JA" turns authentication on. With any other value, empty
            ' included, Benutzer and Passwort stay empty.
            If UFModule.GetItemID(row_GLPARAM("DATEN").ToString, "SMTP_SICHERHEIT") = "JA" Then
                ue_SMTPParameter.Sicherheit = True
                ' The user's own account is used only if all three hold: the flag is "JA", a user
                ' row was found, and its SMTP_BENUTZER is non-empty. Otherwise the shared account
                ' stored in DATEN is used. The stored user password is passed through
                ' iBSCrypt.Entschluesseln with "SMTP", and the result is read from
                ' DecryptedString.
                If UFModule.GetItemID(row_GLPARAM("DATEN").ToString, "SMTP_AUTHENTIFIZIERUNGAUSADUSER") = "JA" _
                        AndAlso Not row_ADUSER Is Nothing _
                        AndAlso iBSStr(row_ADUSER("SMTP_BENUTZER")) <> "" Then
                    Dim lo_TELLERIOCrypt As New iBSCrypt
                    lo_TELLERIOCrypt.Entschluesseln(True, iBSStr(row_ADUSER("SMTP_PASSWORT")), "SMTP")

                    ue_SMTPParameter.Benutzer = iBSStr(row_ADUSER("SMTP_BENUTZER"))
                    ue_SMTPParameter.Passwort = lo_TELLERIOCrypt.DecryptedString
                Else
                    ue_SMTPParameter.Benutzer = UFModule.GetItemID(row_GLPARAM("DATEN").ToString, "SMTP_BENUTZER")
                    ue_SMTPParameter.Passwort = UFModule.GetItemID(row_GLPARAM("DATEN").ToString, "SMTP_PASSWORT")
                End If
            Else
                ue_SMTPParameter.Sicherheit = False
            End If

            ' The sender from DATEN is replaced only when both NAME and BEARBEITER_EMAIL are
            ' non-blank after Trim. For example, NAME "Team" with a blank email keeps SMTP_ENAME
            ' and SMTP_EADRESSE.
            If Not row_ADUSER Is Nothing _
                            AndAlso iBSStr(row_ADUSER("NAME")).Trim <> "" _
                            AndAlso iBSStr(row_ADUSER("BEARBEITER_EMAIL")).Trim <> "" Then
                ue_SMTPParameter.EName = iBSStr(row_ADUSER("NAME")).Trim
                ue_SMTPParameter.EAdresse = iBSStr(row_ADUSER("BEARBEITER_EMAIL")).Trim
            End If

            Return True
        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace
            ' The error goes to Fehlermeldung with silent set to False, so the caller only sees
            ' the False return.
            Dim lo_FM As New Fehlermeldung(ST, ex, False, "")
            Return False
        End Try

' Reached only through GoTo fehler, which gives the False result.
fehler:

    End Function
    ''' <summary>
    ''' A True result means the mail was sent (synchronous) or the background send was started
    ''' (asynchronous). Errors during an asynchronous delivery reach neither the return value nor
    ''' ue_FText.
    ''' </summary>
    Public Function SendeEmail(ByVal ue_Empfaenger As List(Of String),
                               ByVal ue_CC As List(Of String),
                               ByVal ue_Betreff As String,
                               ByVal ue_Text As String,
                               ByVal ue_Anhaenge As List(Of String),
                             Optional ByVal ue_SendeSynchron As Boolean = False,
                             Optional ByVal ue_Benutzer As String = "",
                             Optional ByVal ue_AbsenderEmail As String = "",
                             Optional ByVal ue_AbsenderName As String = "",
                             Optional ByVal ue_BCC As List(Of String) = Nothing,
                             Optional ByVal ue_Silent As Boolean = False,
                             Optional ByRef ue_FText As String = "",
                             Optional ByVal ue_Timeout_in_MilliSekunden As Integer = 5000
                             ) As Boolean

        Dim row_Benutzer As DataRow = Nothing
        Dim row_GLPARAM As DataRow = Nothing
        Dim mailClient As SmtpClient = Nothing
        Dim msg As MailMessage = Nothing

        Dim EName As String = ""
        Dim EAdresse As String = ""
        Dim SMTPServer As String = ""
        Dim SMTPPort As String = ""
        Dim SMTPSicherheit As Boolean = False

        Dim SMTPBenutzer As String = ""
        Dim SMTPPasswort As String = ""
        Dim MAbsender As MailAddress = Nothing
        Dim Anhang As Attachment = Nothing
        Dim lo_ContentDisp As ContentDisposition
        Dim lb_AsyncGestartet As Boolean = False

        Try

            ' Cleared so that only the Catch block fills it. The early GoTo exits return False
            ' with an empty text.
            ue_FText = ""
            If ue_Empfaenger Is Nothing Then GoTo fehler

            If ue_Benutzer <> "" Then
                row_Benutzer = DBZugriff.GetADUSER_1ROW(ue_Benutzer)
            Else
                row_Benutzer = DBZugriff.GetADUSER_1ROW(iBSVariable.GLDLLVar.Benutzer)
            End If

            row_GLPARAM = DBZugriff.GetGLPARAM_1ROW(0, "SMTP", "*")

            If row_GLPARAM Is Nothing Then GoTo fehler


            EName = UFModule.GetItemID(row_GLPARAM("DATEN").ToString, "SMTP_ENAME")
            EAdresse = UFModule.GetItemID(row_GLPARAM("DATEN").ToString, "SMTP_EADRESSE")

            SMTPServer = UFModule.GetItemID(row_GLPARAM("DATEN").ToString, "SMTP_SERVER")
            SMTPPort = UFModule.GetItemID(row_GLPARAM("DATEN").ToString, "SMTP_PORT")


            ' Same credential choice as in LeseSMTPParameter: "JA" switches authentication on, and
            ' the user account is taken only with the flag, a user row and a non-empty
            ' SMTP_BENUTZER.
            If UFModule.GetItemID(row_GLPARAM("DATEN").ToString, "SMTP_SICHERHEIT") = "JA" Then
                SMTPSicherheit = True
                If UFModule.GetItemID(row_GLPARAM("DATEN").ToString, "SMTP_AUTHENTIFIZIERUNGAUSADUSER") = "JA" _
                        AndAlso Not row_Benutzer Is Nothing _
                        AndAlso iBSStr(row_Benutzer("SMTP_BENUTZER")) <> "" Then
                    Dim lo_TELLERIOCrypt As New iBSCrypt
                    lo_TELLERIOCrypt.Entschluesseln(True, iBSStr(row_Benutzer("SMTP_PASSWORT")), "SMTP")

                    SMTPBenutzer = iBSStr(row_Benutzer("SMTP_BENUTZER"))
                    SMTPPasswort = lo_TELLERIOCrypt.DecryptedString
                Else
                    SMTPBenutzer = UFModule.GetItemID(row_GLPARAM("DATEN").ToString, "SMTP_BENUTZER")
                    SMTPPasswort = UFModule.GetItemID(row_GLPARAM("DATEN").ToString, "SMTP_PASSWORT")
                End If
            Else
                SMTPSicherheit = False
            End If


            mailClient = New SmtpClient(SMTPServer, iBSInt(SMTPPort))

            ' SSL is set on its own, independent of SMTP_SICHERHEIT. Only "JA" enables it.
            If UFModule.GetItemID(row_GLPARAM("DATEN").ToString, "SMTP_ENABLESSL") = "JA" Then
                mailClient.EnableSsl = True
            End If

            mailClient.DeliveryMethod = SmtpDeliveryMethod.Network

            ' Without authentication, UseDefaultCredentials lets the client offer the running
            ' process's Windows credentials instead of a user and password.
            If SMTPSicherheit Then
                mailClient.UseDefaultCredentials = False
                mailClient.Credentials = New System.Net.NetworkCredential(SMTPBenutzer, SMTPPasswort)
            Else
                mailClient.UseDefaultCredentials = True
            End If

            msg = New MailMessage

            ' Sender order: an explicit ue_AbsenderEmail first, then the user row, then DATEN. The
            ' user row counts when BEARBEITER_EMAIL and either BEARBEITER or NAME is non-blank,
            ' and BEARBEITER wins over NAME. Example: BEARBEITER "" and NAME "Meier" with an email
            ' gives "Meier" as the display name.
            If ue_AbsenderEmail <> "" Then
                MAbsender = New MailAddress(ue_AbsenderEmail, ue_AbsenderName)
            ElseIf Not row_Benutzer Is Nothing _
                            AndAlso (iBSStr(row_Benutzer("BEARBEITER")).Trim <> "" OrElse iBSStr(row_Benutzer("NAME")).Trim <> "") _
                            AndAlso iBSStr(row_Benutzer("BEARBEITER_EMAIL")).Trim <> "" Then
                If iBSStr(row_Benutzer("BEARBEITER")).Trim <> "" Then
                    MAbsender = New MailAddress(iBSStr(row_Benutzer("BEARBEITER_EMAIL")).Trim,
                                                iBSStr(row_Benutzer("BEARBEITER")).Trim
                                                )
                Else
                    MAbsender = New MailAddress(iBSStr(row_Benutzer("BEARBEITER_EMAIL")).Trim,
                                                iBSStr(row_Benutzer("NAME")).Trim
                                                )
                End If

            Else
                ' If SMTP_EADRESSE is empty, the MailAddress constructor throws, and the Catch
                ' returns False.
                MAbsender = New MailAddress(EAdresse, EName)
            End If

            msg.From = MAbsender

            ' MailAddressCollection.Add parses its string, so one entry with comma-separated
            ' addresses adds several. An invalid address throws and ends in the Catch.
            For Each email As String In ue_Empfaenger
                msg.To.Add(email)
            Next


            If Not ue_CC Is Nothing Then
                For Each email As String In ue_CC
                    msg.CC.Add(email)
                Next
            End If

            If Not ue_BCC Is Nothing Then
                For Each email As String In ue_BCC
                    msg.Bcc.Add(email)
                Next
            End If

            msg.Subject = ue_Betreff
            msg.Body = ue_Text
            msg.IsBodyHtml = False
            If Not ue_Anhaenge Is Nothing Then
                For Each Datei As String In ue_Anhaenge
                    ' Each path is opened as an octet-stream attachment, and the file's creation
                    ' and write times go into Content-Disposition. A missing file throws, and the
                    ' Catch returns False.
                    Anhang = New Attachment(Datei, MediaTypeNames.Application.Octet)

                    lo_ContentDisp = Anhang.ContentDisposition

                    lo_ContentDisp.CreationDate = System.IO.File.GetCreationTime(Datei)
                    lo_ContentDisp.ModificationDate = System.IO.File.GetLastWriteTime(Datei)

                    msg.Attachments.Add(Anhang)
                Next
            End If

            If ue_SendeSynchron Then
                ' Timeout only affects Send. SendAsync does not use it.
                mailClient.Timeout = ue_Timeout_in_MilliSekunden
                mailClient.Send(msg)
            Else
                ' The lambda captures these locals, so the handler disposes exactly this message
                ' and client. Disposing the message also releases its attachments' open files once
                ' the background send has finished.
                Dim lo_Msg As MailMessage = msg
                Dim lo_Client As SmtpClient = mailClient
                AddHandler mailClient.SendCompleted,
                    Sub(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
                        lo_Msg.Dispose()
                        lo_Client.Dispose()
                    End Sub
                mailClient.SendAsync(msg, "")
                ' Set only after SendAsync returned without throwing. That tells Finally the
                ' handler now owns cleanup, and a failed start is cleaned up in Finally.
                lb_AsyncGestartet = True
            End If

            Return True
        Catch ex As Exception
            ' The text goes back through the ByRef parameter. ue_Silent controls whether
            ' Fehlermeldung reports the error visibly.
            ue_FText = ex.Message
            Dim ST As New System.Diagnostics.StackTrace
            Dim lo_FM As New Fehlermeldung(ST, ex, ue_Silent, "")
            Return False
        Finally
            ' A synchronous send, or one whose SendAsync never started, is cleaned up here; after
            ' SendAsync the message and its attachment files stay open until the background send
            ' is done and are released in SendCompleted.
            If ue_SendeSynchron OrElse Not lb_AsyncGestartet Then
                If Not msg Is Nothing Then
                    ' Runs from the last index down to 0, disposing each attachment so its file is
                    ' closed before the message itself is disposed.
                    For i As Integer = msg.Attachments.Count - 1 To 0 Step -1
                        msg.Attachments(i).Dispose()
                    Next
                    If Not msg.Attachments Is Nothing Then msg.Attachments.Dispose()
                    msg.Dispose()
                End If

                If Not mailClient Is Nothing Then mailClient.Dispose()

            End If

        End Try
' Reached by the GoTo exits after Finally has run, so the function returns False.
fehler:

    End Function

End Module
