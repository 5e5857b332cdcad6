' Validates the project number typed into QPNR on the KABEX310 form and copies one position record
' from one project to another. When the user presses Enter in QPNR or leaves it, the number is
' looked up in KABPRO for the current firm. If it is unknown or does not match, a warning is shown
' through BAR_Subs.ASK, the field is cleared and focus returns to it. If it matches, the number
' goes into BAR_Global.PROJEKT_REF, L_RL_TREE and L_HOLE_BL run, and focus moves to OZANZ.
' L_OZ_KOP reads a KABPOS row through the shared adapter daKABPO1 and inserts a copy under another
' project.
Imports System.Drawing
Imports iBS
Imports System.Windows.Forms
Imports iBSGUI
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABEX310
  Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " QPNR "

  'Abberbeitung aller Tasten bei Erfassungs-Feldern.
  Private Sub QPNR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles QPNR.KeyDown
    ' Up keeps focus on QPNR, while Down and Tab move it to BNR_NEU; Right, Left, PageDown, Home,
    ' End and key code 127 do nothing.
    Select Case e.KeyValue
      Case Keys.Up
        QPNR.Focus()
      Case Keys.Down
        BNR_NEU.Focus()
      Case Keys.Right

      Case Keys.Left

      Case Keys.PageDown

      Case Keys.Home

      Case Keys.End

      Case Keys.Enter
        '++++++++++++++++++++++++++++++++++++++++++++++
        If iBSStr(QPNR.Text).Trim() = "" Then Exit Sub

        BAR_Global.ASKText = ""
        iBS_SetStatusText("")

        Dim cmdPR1 = New OdbcCommand
        ' Exit Select inside this Try still runs Finally, and because nothing follows End Select
        ' it ends the handler just as Exit Sub does in QPNR_Leave.
        Try
          cmdPR1.Parameters.Clear()
          cmdPR1.Connection = cnnPGMKAIBS
          cmdPR1.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
          cmdPR1.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
          cmdPR1.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(QPNR.Text).Trim()
          cmdPR1.CommandType = CommandType.Text
          ' dtKABPRQ is cleared before Fill so that Rows(0) below is the row just read and not one
          ' left over from an earlier lookup.
          daKABPRQ.SelectCommand = cmdPR1
          dtKABPRQ.Clear()
          daKABPRQ.Fill(dtKABPRQ)
          If dtKABPRQ.Rows.Count = 0 Then
            BAR_Global.ASKText = ""
            ' ASKText is rebuilt item by item: T0 carries the message, B0 the "OK" caption, and
            ' the remaining T and B keys are written empty. DollarStatus is then set to 0 before
            ' BAR_Subs.ASK is called.
            PutItemID(BAR_Global.ASKText, "T0", "Das Projekt '" & iBSStr(QPNR.Text).Trim() & "' ist nicht vorhanden!?")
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
            BAR_Subs.ASK()
            QPNR.Text = ""
            QPNR.Focus()
            Exit Select
          End If
          ' A row was returned, but its trimmed NUMMER differs from the trimmed input; the warning
          ' then also quotes the number that was read, in T1.
          If iBSStr(dtKABPRQ.Rows(0)("NUMMER")).Trim() <> iBSStr(QPNR.Text).Trim() Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Das Projekt '" & iBSStr(QPNR.Text).Trim() & "' ist nicht vorhanden!?")
            PutItemID(BAR_Global.ASKText, "T1", "(Gelesen wurde '" & iBSStr(dtKABPRQ.Rows(0)("NUMMER")).Trim() & "'!?)")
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
            BAR_Subs.ASK()
            QPNR.Text = ""
            QPNR.Focus()
            Exit Select
          End If


        Catch ex As Exception
          ' A query error is passed to GL.Fehlermeldung with the stack trace and the handler
          ' stops, so PROJEKT_REF and the loads below are skipped.
          Dim Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
          Exit Select
        Finally
          cmdPR1.Dispose()
        End Try

        ' Reached only after a matching row was found; PROJEKT_REF is set before L_RL_TREE and
        ' L_HOLE_BL are called.
        BAR_Global.PROJEKT_REF = iBSStr(QPNR.Text).Trim()
        L_RL_TREE()
        L_HOLE_BL()

        ' Moving focus away from QPNR raises QPNR_Leave, so a successful Enter runs the lookup and
        ' both loads a second time.
        OZANZ.Focus() 'OZ Focus

        '++++++++++++++++++++++++++++++++++++++++++++++

      Case Keys.Tab
        BNR_NEU.Focus()
      Case 127

    End Select
  End Sub

  ''' <summary>
  ''' Runs the same lookup as the Enter branch, so tabbing or clicking out of the field validates it
  ''' too; a failed check puts focus back on QPNR.
  ''' </summary>
  Private Sub QPNR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles QPNR.Leave

    If iBSStr(QPNR.Text).Trim() = "" Then Exit Sub

    BAR_Global.ASKText = ""
    iBS_SetStatusText("")

    Dim cmdPR1 = New OdbcCommand
    Try
      cmdPR1.Parameters.Clear()
      cmdPR1.Connection = cnnPGMKAIBS
      cmdPR1.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
      cmdPR1.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
      cmdPR1.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(QPNR.Text).Trim()
      cmdPR1.CommandType = CommandType.Text
      daKABPRQ.SelectCommand = cmdPR1
      dtKABPRQ.Clear()
      daKABPRQ.Fill(dtKABPRQ)
      If dtKABPRQ.Rows.Count = 0 Then
        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Das Projekt '" & iBSStr(QPNR.Text).Trim() & "' ist nicht vorhanden!?")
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
        BAR_Subs.ASK()
        QPNR.Text = ""
        QPNR.Focus()
        Exit Sub
      End If
      If iBSStr(dtKABPRQ.Rows(0)("NUMMER")).Trim() <> iBSStr(QPNR.Text).Trim() Then
        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Das Projekt '" & iBSStr(QPNR.Text).Trim() & "' ist nicht vorhanden!?")
        PutItemID(BAR_Global.ASKText, "T1", "(Gelesen wurde '" & iBSStr(dtKABPRQ.Rows(0)("NUMMER")).Trim() & "'!?)")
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
        BAR_Subs.ASK()
        QPNR.Text = ""
        QPNR.Focus()
        Exit Sub
      End If

    Catch ex As Exception
      Dim Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
      Exit Sub
    Finally
      cmdPR1.Dispose()
    End Try

    BAR_Global.PROJEKT_REF = iBSStr(QPNR.Text).Trim()
    L_RL_TREE()
    L_HOLE_BL()

    OZANZ.Focus() 'OZ Focus


  End Sub

#End Region


  ''' <summary>
  ''' The row is read with PROJEKT = _qpr and copied with PROJEKT = _zpr, while OZ keeps the value
  ''' _qoz in both.
  ''' </summary>
  Private Sub L_OZ_KOP(ByVal _qoz As String, ByVal _qpr As String, ByVal _zpr As String)

    Dim cmdPO10 As New OdbcCommand
    cmdPO10.Parameters.Clear()

    Try
      cmdPO10.Connection = cnnPGMKAIBS
      cmdPO10.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
      cmdPO10.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
      cmdPO10.Parameters.Add("PROJEKT", OdbcType.Char).Value = _qpr
      cmdPO10.Parameters.Add("OZ", OdbcType.Char).Value = _qoz
      cmdPO10.CommandType = CommandType.Text
      daKABPO1.SelectCommand = cmdPO10
      dtKABPO1.Clear()
      ' A fresh DataTable replaces dtKABPO1, so its columns come from this Fill's result set.
      dtKABPO1 = New DataTable
      daKABPO1.Fill(dtKABPO1)

      ' If no row matches, nothing is copied and nothing is reported.
      If dtKABPO1.Rows.Count > 0 Then

        Dim rowq As DataRow = dtKABPO1.Rows(0)
        ' NewRow creates a row with the table's columns, and the loop copies every column value
        ' from the first match into it.
        Dim rows As DataRow = dtKABPO1.NewRow()

        For Each column As DataColumn In dtKABPO1.Columns
          rows(column.ColumnName) = rowq(column.ColumnName)
        Next

        Try
          ' The key columns are then overwritten; copying OZ "01.02" from project "A" to "B" adds
          ' a row with FIRMA = current firm, PROJEKT = "B", OZ = "01.02".
          rows("FIRMA") = BAR_Global.PR_FIRMA
          rows("PROJEKT") = _zpr
          rows("OZ") = _qoz

          dtKABPO1.Rows.Add(rows)
          Try
            ' Rows loaded by Fill are marked Unchanged, so Update sends only the newly added row.
            daKABPO1.Update(dtKABPO1)
          Catch ex As Exception
            ' Insert errors are reported here and not rethrown, so the caller cannot tell whether
            ' the copy succeeded.
            Dim Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
          End Try
        Catch ex As Exception
        Finally

        End Try

      End If

    Catch ex As Exception
      ' Errors from the KABPOS query are reported the same way, and the method returns normally.
      Dim Fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
    Finally
      cmdPO10.Dispose()
    End Try

  End Sub

End Class
