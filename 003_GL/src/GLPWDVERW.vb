' Lets the logged-in user change their password. Load opens the ODBC connection and calls InitPGM,
' which reads the user's ADUSER row and prepares the ADPWDHIST adapter. The call mode set by
' Eingangsdaten decides what happens next: in CHECK mode, MussPWDAendern decides whether the
' dialog is needed at all, and CHECK becomes MUSS when a change is forced. OK or F8 runs
' PWDAendern, which writes the new password value and appends the previous one to the history
' table. RueckRCode carries the outcome back to the caller.
Option Explicit On

Imports System.Data
Imports System.Data.Odbc
Imports iBSVariable


Partial Public Class GLPWDVERW
  'ÜUF6_002 -> AMOS-Modifikationen sichern: ProgrammWohnort: PARAMETER, Modul: GLPWDVERW, Vorlage: IBS_31.5, Version: 002

  Private EinAufrufart As String = "KANN"
  ''' <summary>
  ''' Cleared to "" in MUSS mode, so closing without a successful change reports failure. It is set
  ''' back to "OK" only by btnOK_Click or by a CHECK call that needs no change.
  ''' </summary>
  Public RueckRCode As String = "OK"

  ''' <summary>
  ''' Shared by both adapters and MussPWDAendern. It is opened in Load and closed in FormClosing.
  ''' </summary>
  Private cnnPGMDBIBS As New OdbcConnection

  Private daADUSER As New OdbcDataAdapter
  Private daADPWDHIST As New OdbcDataAdapter
  Private dtADUSER As New DataTable
  Private dtADPWDHIST As New DataTable

  Private KeineEvents As Boolean = True

  '*** Übergabe der Aufgabe aus aufrufender Dialogbox
  Public Sub Eingangsdaten(ByVal ue_Aufrufart As String)
    Try
      EinAufrufart = ue_Aufrufart

    Catch ex As Exception
      Dim neuFehler As New Fehlermeldung(New StackTrace, ex, False, "")
      Me.DialogResult = Windows.Forms.DialogResult.Abort
    End Try
  End Sub

  ''' <summary>
  ''' F1 is swallowed without action, while F7 and F8 act like the Ende and OK buttons.
  ''' </summary>
  Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
    If keyData = Keys.F1 Then
      Return True
    ElseIf keyData = Keys.F7 Then
      btnEnde.PerformClick()
      Return True
    ElseIf keyData = Keys.F8 Then
      btnOK.PerformClick()
      Return True
    Else
      Return MyBase.ProcessDialogKey(keyData)
    End If
  End Function

  'Initpgm()
  Private Function InitPGM() As Boolean
    Dim OdbcCommand As New OdbcCommand
    Try
      OdbcCommand.Connection = cnnPGMDBIBS
      OdbcCommand.CommandText = "SELECT * FROM ADUSER" & _
                                " WHERE BENUTZER = ?"
      OdbcCommand.CommandType = CommandType.Text
      OdbcCommand.Parameters.Clear()
      OdbcCommand.Parameters.Add("BENUTZER", OdbcType.Char).Value = GLDLLVar.Benutzer
      daADUSER.SelectCommand = OdbcCommand

      ' The builder derives the UPDATE from the SELECT. This needs a key column among the selected
      ' columns.
      Dim ADUSERBuilder As New OdbcCommandBuilder(daADUSER)
      daADUSER.UpdateCommand = ADUSERBuilder.GetUpdateCommand(True)

      daADUSER.Fill(dtADUSER)

      ' Exactly one row is required, so both a missing user and a duplicate user end the dialog.
      If dtADUSER Is Nothing OrElse dtADUSER.Rows.Count <> 1 Then
        MessageBox.Show("Kann Benutzersatz nicht lesen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
      End If

      Try
        ' This query is used for the table's schema, so that NewRow and the generated INSERT fit.
        ' PWDAendern clears any fetched rows before adding its own.
        OdbcCommand.CommandText = "SELECT * FROM ADPWDHIST" & _
                                  " WHERE BENUTZER = '**************'"
        OdbcCommand.CommandType = CommandType.Text
        daADPWDHIST.SelectCommand = OdbcCommand

        Dim ADPWDHISTBuilder As New OdbcCommandBuilder(daADPWDHIST)
        daADPWDHIST.InsertCommand = ADPWDHISTBuilder.GetInsertCommand(True)

        daADPWDHIST.Fill(dtADPWDHIST)

      Catch ex As Exception
        ' If the history table cannot be read, a CHECK call counts as passed and no dialog is
        ' shown. Otherwise the error is reported and the password can still be changed.
        If EinAufrufart = "CHECK" Then
          RueckRCode = "OK"
          Return False
        Else
          Dim neuFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End If
      End Try

      ' A forced change turns into MUSS so that PWDAendern applies its stricter rules. Returning
      ' False makes Load close the form, with RueckRCode "OK".
      If EinAufrufart = "CHECK" Then
        If MussPWDAendern() Then
          EinAufrufart = "MUSS"
          RueckRCode = ""
        Else
          RueckRCode = "OK"
          Return False
        End If
      ElseIf EinAufrufart = "MUSS" Then
        RueckRCode = ""
      End If

      Return True

    Catch ex As Exception
      Dim neuFehler As New Fehlermeldung(New StackTrace, ex, False, "")
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Returns True only when the PASSWORT parameter has PWD_SICHERHEIT set to JA and the user has no
  ''' history rows. For example, JA with 0 rows gives True, and JA with 3 rows gives False. Errors
  ''' also return True, so a failing check forces a change.
  ''' </summary>
  Private Function MussPWDAendern() As Boolean
    Dim OdbcCommand As OdbcCommand = Nothing
    Try
      Dim PWDParamrow As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "PASSWORT", "*")

      If PWDParamrow Is Nothing OrElse GetItemID(PWDParamrow("DATEN").ToString, "PWD_SICHERHEIT") <> "JA" Then
        Return False
      End If

      OdbcCommand = New OdbcCommand

      OdbcCommand.Connection = cnnPGMDBIBS
      OdbcCommand.CommandText = "SELECT COUNT(*) FROM ADPWDHIST" & _
                                " WHERE BENUTZER = ?"
      OdbcCommand.Parameters.Clear()
      OdbcCommand.Parameters.Add("BENUTZER", OdbcType.VarChar).Value = GLDLLVar.Benutzer

      If iBSInt(OdbcCommand.ExecuteScalar) = 0 Then
        Return True
      Else
        Return False
      End If

    Catch ex As Exception
      Dim neuFehler As New Fehlermeldung(New StackTrace, ex, False, "")
      Return True
    Finally
      If OdbcCommand IsNot Nothing Then
        OdbcCommand.Dispose()
      End If
    End Try
  End Function

  Private Function PWDAendern() As Boolean
    Dim PWD As New telleRioPassWort
    ' Holds the stored value from before the change. It is read here because the assignment below
    ' overwrites it, and it is later written to history.
    Dim neupwd As String = dtADUSER.Rows(0).Item("PASSWORT").ToString.TrimEnd(Nothing)
    Try
      ' Trailing blanks are ignored, so "abc " matches "abc".
      If RTrim(uteNeu.Text) <> RTrim(uteAbgleich.Text) Then
        MessageBox.Show("Neues Passwort und Bestätigung sind verschieden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        uteAbgleich.Focus()
        Return False
      End If

      ' Only MUSS rejects an empty password or one equal to the stored value. KANN accepts both.
      If EinAufrufart = "MUSS" AndAlso (uteNeu.Text.Trim = "" OrElse PWD.KlarCode(uteNeu.Text.TrimEnd(Nothing), neupwd)) Then
        MessageBox.Show("Neues Passwort darf mit dem bisherigen nicht übereinstimmen oder leer sein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        uteNeu.Focus()
        Return False
      End If

      dtADUSER.Rows(0).Item("PASSWORT") = PWD.PWD(uteNeu.Text)
      ' If this throws, the outer Catch returns False and no history row is written.
      daADUSER.Update(dtADUSER)

      ' A failing history insert is only reported, and the changed password stays in place.
      Try
        dtADPWDHIST.Rows.Clear()
        Dim newrow As DataRow = dtADPWDHIST.NewRow
        newrow("BENUTZER") = GLDLLVar.Benutzer
        newrow("WAR_GUELTIG_BIS") = Now
        ' Each saved history row also makes later CHECK calls return False in MussPWDAendern.
        newrow("PASSWORT") = neupwd
        dtADPWDHIST.Rows.Add(newrow)
        daADPWDHIST.Update(dtADPWDHIST)

      Catch ex As Exception
        Dim neuFehler As New Fehlermeldung(New StackTrace, ex, False, "")
      End Try

      MessageBox.Show("Passwort wurde erfolgreich geändert.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

      If GLDLLVar.SDSBuild >= 20121024 AndAlso (GLDLLVar.SDSAdresse = "JA" OrElse GLDLLVar.SDSArchiv = "JA") Then
        ' Passes the new password as entered, not the value stored in ADUSER.
        SDSModule.TELLERIO_SDSSetNewPassword(GLDLLVar.SDSHandle, GLDLLVar.Benutzer, uteNeu.Text)
      End If

      Return True

    Catch ex As Exception
      Dim neuFehler As New Fehlermeldung(New StackTrace, ex, False, "")
      Return False
    End Try
  End Function

  Private Sub GLPWDVERW_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Me.tipFTaste.SetToolTip(Me.btnEnde, "F7")
    Me.tipFTaste.SetToolTip(Me.btnOK, "F8")

    ' Open errors are ignored here. They surface when InitPGM's Fill runs and fails, which closes
    ' the form.
    Try
      cnnPGMDBIBS.ConnectionString = GLDLLVar.cnnStrgDBIBS
      cnnPGMDBIBS.Open()

    Catch ex As Exception

    End Try

    If InitPGM() = False Then
      Me.Close()
    Else
      KeineEvents = False
    End If
  End Sub

  Private Sub GLPWDVERW_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    cnnPGMDBIBS.Close()
  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    ' Setting DialogResult closes the modal dialog with success.
    If PWDAendern() Then
      RueckRCode = "OK"
      Me.DialogResult = Windows.Forms.DialogResult.OK
    End If
  End Sub

  Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
    ' RueckRCode keeps the value InitPGM left: "" in MUSS mode, "OK" otherwise.
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

End Class
