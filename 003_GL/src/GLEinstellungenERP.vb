' Event handlers of a settings form that let the user test connections to external services and
' look up ELO data. Two buttons request interface tokens through dratenex and show either the
' token or the error text. Other buttons check an ELO index server login and log in to the ELO
' REST API, then log out again. A keyword field fetches its values on request, and a context menu
' resolves a folder name from the text of the focused control. Every handler catches its own
' exceptions and hands each one, with a new StackTrace, to Fehlermeldung, so no error leaves the
' handler.
Imports System.Data.OleDb.OleDbConnection
Imports System.Data.OleDb.oleDbCommand
Imports System.Data.OleDb.OleDbDataReader
Imports System.DirectoryServices.AccountManagement
Imports telleRio.DTA.DTAFilesClass
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports telleRio.Appl.AppSettings
Imports EloixClient
Imports telleRio.Shared.Shared
Imports WinSCP
Imports System.ComponentModel
Imports Newtonsoft.Json

Partial Public Class GLEinstellungen
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' An empty token is treated as a failed login. In that case the message shows whatever
    ''' strFehler holds after the call to dratenex.GETtabyaInterfaceToken.
    ''' </summary>
    Private Sub btntabyaGetToken_Click(sender As Object, e As EventArgs) Handles btntabyaInterfaceGetToken.Click
        Dim strFehler$ = ""
        Try
            Dim strTokenDratenexInterface$ = dratenex.GETtabyaInterfaceToken(strFehler)
            If Not strTokenDratenexInterface = "" Then
                MessageBox.Show("token=" & strTokenDratenexInterface, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Anmeldung nicht möglich. [" & strFehler & "]", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' The StackTrace is taken inside the handler, so the report points to this click.
            ' Every handler here passes the same False and "" arguments.
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' This is the same pattern as the handler above, but it requests the token from
    ''' dratenex.GETtabyakontroolToken.
    ''' </summary>
    Private Sub btntabyakontroolGetToken_Click(sender As Object, e As EventArgs) Handles btntabyakontroolGetToken.Click
        Dim strFehler$ = ""
        Try
            Dim strTokentabyakontroolInterface$ = dratenex.GETtabyakontroolToken(strFehler)
            If Not strTokentabyakontroolInterface = "" Then
                MessageBox.Show("token=" & strTokentabyakontroolInterface, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Anmeldung nicht möglich. [" & strFehler & "]", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub btnELO_CheckIndexServer_Click(sender As Object, e As EventArgs) Handles btnELOCheckIndexServer.Click
        Try
            ' The first check uses the URL, user and password as typed on the form, with an empty
            ' run-as argument.
            DMSELO.EloCheckIndexServer(Me.uteELO_IndexserverURL.Text, Me.uteELO_Benutzer.Text, Me.uteELO_Passwort.Text, "")
            ' A second check runs only when the run-as box is ticked. Its run-as user comes from
            ' iBSVariable.GLDLLVar.ELO_RunAs and not from a control on this form. If the first
            ' check throws, this line is skipped.
            If Me.uchkELO_IndexserverRunAs.Checked Then DMSELO.EloCheckIndexServer(Me.uteELO_IndexserverURL.Text, Me.uteELO_Benutzer.Text, Me.uteELO_Passwort.Text, iBSVariable.GLDLLVar.ELO_RunAs)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub uteEloOAT_Stichwortliste_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteEloOAT_Stichwortliste.EditorButtonClick
        Try
            ' The list name typed in the field is passed to DMSELO.EloKeywordWerte, and its result
            ' replaces the values text.
            Me.uteEloOAT_Stichwortliste_Werte.Text = DMSELO.EloKeywordWerte(Me.uteEloOAT_Stichwortliste.Text)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub uteEloOAT_Stichwortliste_ValueChanged(sender As Object, e As EventArgs) Handles uteEloOAT_Stichwortliste.ValueChanged
        Try
            ' Editing the list name clears the shown values, so the values never belong to a name
            ' other than the one in the field. The editor button must be pressed again to fetch
            ' them.
            Me.uteEloOAT_Stichwortliste_Werte.Text = ""
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub tsmiELOOrdnerAnzeigen_Click(sender As Object, e As EventArgs) Handles tsmiELOOrdnerAnzeigen.Click
        Try
            ' The menu acts on whichever control has focus when it is used, and its trimmed text
            ' is taken as the folder reference.
            Call DMSELO.EloOrdnerAnzeigen(Me.ActiveControl.Text.Trim)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub tsmiOrdnernameRestAPI_Click(sender As Object, e As EventArgs) Handles tsmiOrdnernameRestAPI.Click
        Dim Element As DMSELO.jsonELOAPI_FilesInfo = Nothing
        Try
            ' This lookup uses the form's existing ELOAPITicket and the untrimmed text of the
            ' focused control. Element is read only when the call returns True.
            If DMSELO.ELOAPI_GetObjectId(Me.ELOAPITicket, Me.ActiveControl.Text, Element) Then
                MessageBox.Show("Name des Ordners: " & Element.name, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Der Ordnername konnte nicht ermittelt werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub tsmiOrdnernameIndexserver_Click(sender As Object, e As EventArgs) Handles tsmiOrdnernameIndexserver.Click
        Try
            Dim Element As EloixClient.IndexServer.Sord = Nothing
            ' This variant asks the index server instead of the REST API. Its third argument is
            ' True.
            If DMSELO.ELOErmittleOrdnerName(Me.ActiveControl.Text, Element, True) Then
                MessageBox.Show("Name des Ordners: " & Element.name, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Der Ordnername konnte nicht ermittelt werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Each lookup item is shown only when its global setting is not empty. The check reads
    ''' iBSVariable.GLDLLVar and not the text boxes, so typed but unstored URLs do not affect the
    ''' menu.
    ''' </summary>
    Private Sub cmnuELO_Opening(sender As Object, e As CancelEventArgs) Handles cmnuELO.Opening
        Try
            If iBSVariable.GLDLLVar.ELO_IndexserverURL = "" Then
                tsmiOrdnernameIndexserver.Visible = False
            Else
                tsmiOrdnernameIndexserver.Visible = True
            End If
            If iBSVariable.GLDLLVar.ELO_HTTPrequest = "" Then
                tsmiOrdnernameRestAPI.Visible = False
            Else
                tsmiOrdnernameRestAPI.Visible = True
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' The inner Try reports errors, and the outer Finally logs out whenever a ticket was obtained.
    ''' The test ticket is therefore released after it is shown. An empty ticket means the login
    ''' failed, and no logout is attempted.
    ''' </summary>
    Private Sub btnELOCheckRestAPI_Click(sender As Object, e As EventArgs) Handles btnELOCheckRestAPI.Click
        Dim strELOAPITicket$ = ""
        Try
            Try
                strELOAPITicket = DMSELO.ELOAPI_LOGIN(Me.uteELO_HTTPrequest.Text, Me.uteELO_Benutzer.Text, Me.uteELO_Passwort.Text, False)
                If Not strELOAPITicket = "" Then
                    MessageBox.Show("ELOAPI-Ticket: " & strELOAPITicket, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Fehler beim Zugriff aus die ELO-RestAPI", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New Fehlermeldung(st, ex, False, "")
            End Try
        Finally
            If Not strELOAPITicket = "" Then DMSELO.ELOAPI_LOGOUT(strELOAPITicket)
        End Try
    End Sub

    ''' <summary>
    ''' Only a right mouse press acts here. It calls the ELOAPI_LOGIN overload that takes no URL or
    ''' credentials from this form. A ticket obtained this way is logged out in Finally, just as in
    ''' the click handler.
    ''' </summary>
    Private Sub btnELOCheckRestAPI_MouseDown(sender As Object, e As MouseEventArgs) Handles btnELOCheckRestAPI.MouseDown
        Dim strELOAPITicket$ = ""
        Try
            Try
                If e.Button = Windows.Forms.MouseButtons.Right Then
                    strELOAPITicket = DMSELO.ELOAPI_LOGIN(False)
                    If Not strELOAPITicket = "" Then
                        MessageBox.Show("ELOAPI-Ticket: " & strELOAPITicket, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Fehler beim Zugriff aus die ELO-RestAPI", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim f As New Fehlermeldung(st, ex, False, "")
            End Try
        Finally
            If Not strELOAPITicket = "" Then DMSELO.ELOAPI_LOGOUT(strELOAPITicket)
        End Try
    End Sub

End Class
