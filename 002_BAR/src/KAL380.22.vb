' Holds an SMTP mail sender and two account checks for this form. SendeEmail builds a MailMessage
' from recipient, copy and attachment lists and sends it either synchronously or asynchronously.
' It returns whether sending completed or was started, and returns the error text through _FText.
' iBSMod_Besch_ist_Aut_pruefen reads a J flag from FIPERS for the current GLDLLVar.Firma over a
' connection the caller supplies. iBSMod_Besch_Pruefen runs the GLSBPRUEFEN check dialog modally
' and turns its result into a Boolean.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports iBS.CONTROLS2
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports System.Math
Imports System.Threading
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports combit.ListLabel27
Imports System.IO
Imports System.Net.Mail
Imports System.Net.Mime
Imports ZUGFeRD
Imports Infragistics.Documents.Excel

Partial Public Class KAL380
    Inherits iBSForm

#Region "eMail"

    ''' <summary>
    ''' In asynchronous mode True only means SendAsync was started: the SendCompleted handler
    ''' ignores e.Error, so a later delivery failure is not reflected in the return value or in
    ''' _FText.
    ''' </summary>
    Public Function SendeEmail(
                              ue_Empfaenger As System.Collections.Generic.List(Of String),
                              _CC As System.Collections.Generic.List(Of String),
                              _Betreff As String,
                              _Text As String,
                             _Anhaenge As System.Collections.Generic.List(Of String),
                             Optional _SendeSynchron As Boolean = True,
                              Optional _Benutzer As String = "",
                              Optional _AbsenderEmail As String = "kontakt@firma.example",
                              Optional _AbsenderName As String = "M.Muster",
                              Optional _BCC As System.Collections.Generic.List(Of String) = Nothing,
                              Optional _Silent As Boolean = False,
                              Optional ByRef _FText As String = "",
                              Optional _Timeout_in_MilliSekunden As Integer = 5000) As Boolean

        Dim cdp As ContentDisposition
        Dim objMsgMail As Attachment = Nothing
        Dim names As List(Of String)
        Dim namesCC As List(Of String)
        Dim namesBCC As List(Of String)
        Dim attaches As List(Of String)
        Dim eatt As String
        Dim ecc As String
        Dim ebcc As String
        Dim eto As String
        Dim existUser As Boolean = False
        Dim Smtp_Account As SmtpClient = Nothing
        Dim AsyncGestartet As Boolean = False
        Dim Message As MailMessage = Nothing
        Dim Absender As String = "M.Muster"
        Dim AbsenderEMail As String = "kontakt@firma.example"
        Dim SMTPServer As String = "mail.firma.example"
        Dim SMTPPort As String = "465"
        Dim SMTPAuthentisierungErforderlich As Boolean = True
        Dim SMTPBenutzer As String = "kontakt@firma.example"
        Dim SMTPPasswort As String = "<SMTP_PASSWORD>"

        Dim objMail As MailAddress = New MailAddress("kontakt@firma.example")

        Try
            ' A Nothing list returns False before any client exists. An empty list is not rejected
            ' here, but Send then throws for a message without recipients, so the call ends in the
            ' Catch path.
            If ue_Empfaenger Is Nothing Then Return False

            Smtp_Account = New SmtpClient(SMTPServer, iBSInt(SMTPPort))
            Smtp_Account.DeliveryMethod = SmtpDeliveryMethod.Network
            ' UseDefaultCredentials must be set before Credentials, because setting that property
            ' replaces whatever Credentials currently holds.
            If SMTPAuthentisierungErforderlich Then
                Smtp_Account.UseDefaultCredentials = False
                Smtp_Account.Credentials = New System.Net.NetworkCredential(SMTPBenutzer, SMTPPasswort)
            Else
                Smtp_Account.UseDefaultCredentials = True
            End If

            Message = New MailMessage

            ' The sender comes from the parameters, so the local Absender defaults above play no
            ' part in the message.
            objMail = New MailAddress(_AbsenderEmail, _AbsenderName)
            Message.From = objMail

            ' MailAddressCollection.Add parses each string, and a malformed address throws
            ' FormatException, which makes the method return False.
            For Each eto In ue_Empfaenger
                Message.[To].Add(eto)
            Next eto

            If _CC IsNot Nothing Then
                For Each ecc In _CC
                    Message.CC.Add(ecc)
                Next ecc
            End If

            If _BCC IsNot Nothing Then
                For Each ebcc In _BCC
                    Message.Bcc.Add(ebcc)
                Next ebcc
            End If

            Message.Subject = _Betreff

            Message.Body = _Text
            Message.IsBodyHtml = False ' set to true if want to sent html format email

            If _Anhaenge IsNot Nothing Then

                ' Lade alle Dateien von hier.  
                For Each eatt In _Anhaenge
                    ' Each file is opened as an application/octet-stream attachment here. A
                    ' missing path throws, and the Finally then disposes the attachments already
                    ' added to the message.
                    objMsgMail = New System.Net.Mail.Attachment(eatt, System.Net.Mime.MediaTypeNames.Application.Octet)

                    cdp = objMsgMail.ContentDisposition
                    ' The file system's creation and last-write times are copied into the
                    ' Content-Disposition header of the attachment.
                    cdp.CreationDate = File.GetCreationTime(eatt)
                    cdp.ModificationDate = File.GetLastWriteTime(eatt)

                    Message.Attachments.Add(objMsgMail)

                Next eatt

            End If

            ' The status text is set only here and is not reset by this method after sending.
            iBS_SetStatusText("Senden der eMail aktiv...")

            If _SendeSynchron = True Then
                ' Senden Syncron
                Smtp_Account.Timeout = _Timeout_in_MilliSekunden
                Smtp_Account.Send(Message)
            Else
                ' The lambda captures Message and Smtp_Account, so both stay alive until the send
                ' finishes and are disposed there instead of in the Finally.
                AddHandler Smtp_Account.SendCompleted,
                    Sub(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
                        Message.Dispose()
                        Smtp_Account.Dispose()
                    End Sub
                Smtp_Account.SendAsync(Message, "")
                ' The flag is set only after SendAsync returns normally; if SendAsync throws, the
                ' Finally still disposes both objects.
                AsyncGestartet = True
            End If

            Return True
        Catch ex As Exception
            ' _FText is ByRef, so the caller receives the exception text. Fehlermeldung gets the
            ' stack trace, the exception and the _Silent flag.
            _FText = ex.Message
            Dim f As New Fehlermeldung(New StackTrace(), ex, _Silent)
            Return False
        Finally
            ' After SendAsync the client and message are still in use once this method returns, so
            ' the SendCompleted handler disposes them; here they are disposed when sending
            ' synchronously or when SendAsync was never started.
            If _SendeSynchron = True OrElse Not AsyncGestartet Then
                If Message IsNot Nothing Then
                    ' Disposing each attachment closes its file stream, so the attached files are
                    ' no longer held open.
                    For z As Integer = Message.Attachments.Count - 1 To 0 Step -1
                        Message.Attachments(z).Dispose()
                    Next z
                    If Message.Attachments IsNot Nothing Then Message.Attachments.Dispose()
                    Message.Dispose()
                End If
                If Smtp_Account IsNot Nothing Then Smtp_Account.Dispose()
            End If
        End Try
    End Function

#End Region

#Region "Plausibilitäten-Prüfungen"

    ''' <summary>
    ''' Returns True only when BESCH_AUT_PRUEFEN is exactly "J" for the company, account type and
    ''' account. The connection must already be open and is left open for the caller.
    ''' </summary>
    Private Function iBSMod_Besch_ist_Aut_pruefen(
            ue_KTOA As String,
            ue_KTO As Long,
            ue_cmd_connection As Odbc.OdbcConnection) As Boolean

        Dim z_cmd As New OdbcCommand

        Try

            z_cmd.Connection = ue_cmd_connection
            z_cmd.CommandText = "SELECT BESCH_AUT_PRUEFEN FROM FIPERS WHERE " &
                "FIRMA = ? AND " &
                "KTOA = ? AND " &
                "KTO = ? "
            ' ODBC binds "?" placeholders by position, so the parameters must be added in the
            ' order FIRMA, KTOA, KTO.
            z_cmd.Parameters.Clear()
            z_cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GLDLLVar.Firma
            z_cmd.Parameters.Add("KTOA", Odbc.OdbcType.Char).Value = ue_KTOA
            z_cmd.Parameters.Add("KTO", Odbc.OdbcType.Decimal).Value = iBSDec(ue_KTO)
            z_cmd.CommandType = CommandType.Text

            ' A missing row or any value other than "J" returns False.
            If iBSStr(z_cmd.ExecuteScalar) = "J" Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Dieser Fehler sollte igonoriert werden! 
            Dim f As New Fehlermeldung(New StackTrace(), ex)
            ' A query error is reported and then treated as "not flagged", so the caller goes on
            ' as if no check were required.
            Return False
        Finally
            z_cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' ue_SilentModus is ByRef, but this method only passes it to the dialog and never assigns it.
    ''' </summary>
    Private Function iBSMod_Besch_Pruefen(
                                 ue_KTOA As String,
                                 ue_KTO As Long,
                                 ue_PRUEFDATUM As Date,
                                 ue_AuchFehlerfreiAnzeigen As Boolean,
                                 ByRef ue_SilentModus As Boolean) As Boolean

        Dim BSPruefenDLG As GLSBPRUEFEN = Nothing

        Try
            BSPruefenDLG = New GLSBPRUEFEN
            BSPruefenDLG.EinKTOA = ue_KTOA
            BSPruefenDLG.EinKTO = ue_KTO
            BSPruefenDLG.EinPruefDatum = ue_PRUEFDATUM
            BSPruefenDLG.EinAuchFehlerfreiAnzeigen = ue_AuchFehlerfreiAnzeigen
            BSPruefenDLG.EinSilent = ue_SilentModus

            ' ShowDialog blocks until the dialog closes, and RausResult is read only after that.
            BSPruefenDLG.ShowDialog()

            If BSPruefenDLG.RausResult = GLSBPRUEFEN.enumResult.Fehler Then Return False
            If BSPruefenDLG.RausResult = GLSBPRUEFEN.enumResult.Undefiniert Then Return False
            ' Fehler and Undefiniert both map to False. Any other enum value falls through to the
            ' final Return False.
            If BSPruefenDLG.RausResult = GLSBPRUEFEN.enumResult.OK Then Return True

        Catch ex As Exception
            Dim f As New Fehlermeldung(New StackTrace(), ex)
            Return False
        Finally
            ' Close and Dispose run on both the normal path and the error path, so the dialog form
            ' is released either way.
            If BSPruefenDLG IsNot Nothing Then
                BSPruefenDLG.Close()
                BSPruefenDLG.Dispose()
            End If
        End Try

        Return False

    End Function

#End Region

End Class
