' Edits two global settings, the KUNDENKUERZEL and VERFLIZKUERZEL rows of GLEINSTELL for FIRMA 0
' with wildcard PROGRAMM and BENUTZER, through two text boxes. Load opens the ODBC connection, and
' InitPGM fills a shared DataTable through an adapter whose insert and update commands are built
' from its SELECT. OK reuses that same table: it finds or creates each row, writes both values,
' logs them and saves them in one transaction, then copies them to GLDLLVar. The connection stays
' open from Load until the form closes.
Imports System.Data.Odbc
Imports System.Data.OleDb

Partial Public Class GLKUNDENKUERZEL

#Region "Variablen und Konstanten"
  ''' <summary>
  ''' Opened in Load and closed in FormClosing; InitPGM and the OK transaction both need it open.
  ''' </summary>
  Private cnnPGMDBIBS As New OdbcConnection

#End Region

#Region "DB-Variable"

  Private daGLEINSTELL As New OdbcDataAdapter
  ''' <summary>
  ''' Holds the settings rows for the whole life of the form; OK edits these same rows, which lets
  ''' the adapter tell inserts from updates.
  ''' </summary>
  Private dtGLEINSTELL As New DataTable
  Private dvGLEINSTELL As DataView

#End Region

  ''' <summary>
  ''' Starts True and is cleared at the end of Load, whether or not loading succeeded.
  ''' </summary>
  Private KeineEvents As Boolean = True

  Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
    If (keyData = Keys.F1) Then
      Dim hlp As New telleRioGlobal
      Return True
    ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
      btnEnde.PerformClick()
      Return True
    ElseIf keyData = Keys.F8 AndAlso btnOK.Enabled Then
      btnOK.PerformClick()
      Return True
    Else
      Return MyBase.ProcessDialogKey(keyData)
    End If
  End Function

  Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

    If keyData = Keys.Return Then
      ' Only a Return whose LParam equals this exact value becomes a Tab; any other Return goes to
      ' the base handler.
      If msg.LParam = 18612225 Then
        System.Windows.Forms.SendKeys.Send("{TAB}")
        Return True
      End If
    End If
    Return MyBase.ProcessCmdKey(msg, keyData)

  End Function

  Private Function InitPGM() As Boolean

    Dim cmdDB As OdbcCommand = Nothing

    Try

      cmdDB = New OdbcCommand
      cmdDB.Connection = cnnPGMDBIBS

      cmdDB.CommandText = "SELECT * FROM GLEINSTELL " &
                          "WHERE FIRMA = 0   " &
                            "AND IDENT IN ('KUNDENKUERZEL', 'VERFLIZKUERZEL')   " &
                            "AND PROGRAMM = '*'   " &
                            "AND BENUTZER = '*'"
      cmdDB.CommandType = CommandType.Text

      daGLEINSTELL.SelectCommand = cmdDB
      Dim objCB As New OdbcCommandBuilder(daGLEINSTELL)
      ' Only insert and update commands are built, because the dialog never deletes a setting.
      daGLEINSTELL.InsertCommand = objCB.GetInsertCommand(True)
      daGLEINSTELL.UpdateCommand = objCB.GetUpdateCommand(True)

      daGLEINSTELL.Fill(dtGLEINSTELL)
      For Each drEinstell As DataRow In dtGLEINSTELL.Rows
        ' IDENT is trimmed at the end so padded column values still match the Case labels; rows
        ' with any other IDENT are ignored.
        Select Case iBSStr(drEinstell("IDENT")).TrimEnd
          Case "KUNDENKUERZEL"
            uteKundenKuerzel.Text = iBSStr(drEinstell("DATEN")).Trim
          Case "VERFLIZKUERZEL"
            uteVERFLIZKuerzel.Text = iBSStr(drEinstell("DATEN")).Trim
        End Select
      Next

      Return True

    Catch ex As Exception
      Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
      Return False
    Finally
      If Not cmdDB Is Nothing Then cmdDB.Dispose()
    End Try

  End Function
  Private Sub GLKUNDENKUERZEL_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    Try

      tipFTaste.SetToolTip(btnEnde, "F7")
      tipFTaste.SetToolTip(btnOK, "F8")

      cnnPGMDBIBS.ConnectionString = GLDLLVar.cnnStrgDBIBS
      cnnPGMDBIBS.Open()

      ' If the settings cannot be read, the form closes, and a non-modal form is also disposed
      ' here.
      If Not InitPGM() Then
        Me.Close()
        If Not Me.Modal Then Me.Dispose()
        Exit Sub
      End If

    Catch ex As Exception
      Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
    Finally
      KeineEvents = False
    End Try

  End Sub
  Private Sub GLKUNDENKUERZEL_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    cnnPGMDBIBS.Close()
  End Sub

  Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
    Me.Close()
  End Sub

  Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

    Dim trans As OdbcTransaction = Nothing
    Dim drKundenKuerzel As DataRow = Nothing
    Dim drVERFLIZKuerzel As DataRow = Nothing

    Try

      ' Example: if the database has no KUNDENKUERZEL row, the view count is 0, so a new row is
      ' added and Update issues an INSERT; on later saves the row is found and Update issues an
      ' UPDATE.
      dtGLEINSTELL.DefaultView.RowFilter =
        "FIRMA=0 AND IDENT='KUNDENKUERZEL' AND PROGRAMM='*' AND BENUTZER='*'"
      If dtGLEINSTELL.DefaultView.Count = 0 Then
        drKundenKuerzel = dtGLEINSTELL.NewRow
        drKundenKuerzel("FIRMA") = 0
        drKundenKuerzel("IDENT") = "KUNDENKUERZEL"
        drKundenKuerzel("PROGRAMM") = "*"
        drKundenKuerzel("BENUTZER") = "*"
        dtGLEINSTELL.Rows.Add(drKundenKuerzel)
      Else
        drKundenKuerzel = dtGLEINSTELL.DefaultView.Item(0).Row
      End If

      drKundenKuerzel("DATEN") = uteKundenKuerzel.Text.Trim

      dtGLEINSTELL.DefaultView.RowFilter =
        "FIRMA=0 AND IDENT='VERFLIZKUERZEL' AND PROGRAMM='*' AND BENUTZER='*'"
      If dtGLEINSTELL.DefaultView.Count = 0 Then
        drVERFLIZKuerzel = dtGLEINSTELL.NewRow
        drVERFLIZKuerzel("FIRMA") = 0
        drVERFLIZKuerzel("IDENT") = "VERFLIZKUERZEL"
        drVERFLIZKuerzel("PROGRAMM") = "*"
        drVERFLIZKuerzel("BENUTZER") = "*"
        dtGLEINSTELL.Rows.Add(drVERFLIZKuerzel)
      Else
        drVERFLIZKuerzel = dtGLEINSTELL.DefaultView.Item(0).Row
      End If
      drVERFLIZKuerzel("DATEN") = uteVERFLIZKuerzel.Text.Trim

      trans = cnnPGMDBIBS.BeginTransaction
      daGLEINSTELL.InsertCommand.Transaction = trans
      daGLEINSTELL.UpdateCommand.Transaction = trans
      ' The log is written before Update, while the rows are still Added or Modified; the changes
      ' are accepted only after the commit.
      SchreibeGLTABCHANGE(0, GLDLLVar.Benutzer, Me.Name, "KUNDENKUERZEL", drKundenKuerzel, trans)
      SchreibeGLTABCHANGE(0, GLDLLVar.Benutzer, Me.Name, "VERFLIZKUERZEL", drVERFLIZKuerzel, trans)
      ' Keeping the row states lets RejectChanges in the Catch undo the edits if Update or the
      ' commit fails, so the table stays in step with the database.
      daGLEINSTELL.AcceptChangesDuringUpdate = False
      daGLEINSTELL.Update(dtGLEINSTELL)

      trans.Commit()
      dtGLEINSTELL.AcceptChanges()

      ' The globals change only after a successful commit.
      GLDLLVar.KundenKuerzel = iBSStr(drKundenKuerzel("DATEN"))
      GLDLLVar.VERFLIZKuerzel = iBSStr(drVERFLIZKuerzel("DATEN"))

    Catch ex As Exception
      Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
      If Not trans Is Nothing Then trans.Rollback()
      dtGLEINSTELL.RejectChanges()
    End Try


  End Sub
End Class
