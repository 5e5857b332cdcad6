' Handles the toolstrips and menu items of KABPR111: choosing a number from the entries tstb_08 to
' tstb_10, a timer-driven background reload of the KABPRO rows, opening helper windows and fixed
' web pages, panel docking and the progress bar. The entries all follow one path. The text before
' the first '·' is trimmed and compared with H_NUMMER.Value, and only a new value is stored and
' passed to L_ANZ_PRO and then to L_PR_AKT("N"). The automatic reload chains a
' System.Threading.Timer, a call marshalled onto the UI thread and the BGW worker, whose
' completions are counted in tsb_AUTO.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABPR111 : Inherits iBSForm

#Region "Declarations"

#End Region 'Declarations

#Region "A-Toolstrip"

#Region "X"

  ''' <summary>
  ''' Tab and Down move to tstb_09 and Up moves to tstb_07. Enter takes the same selection steps as
  ''' the Click handlers of the later entries.
  ''' </summary>
  Private Sub tstb_08_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tstb_08.KeyDown
    ' While StartMerker is True, all key handling is blocked.
    If StartMerker = True Then : Exit Sub : End If
    Select Case e.KeyValue
      Case Windows.Forms.Keys.Tab
        tstb_09.Focus()
      Case Windows.Forms.Keys.Enter
        ' Only the part before the first '·' is used. Text without '·' gives a single element, so
        ' the whole text is taken.
        Dim zeile As String() = tstb_08.Text.Split("·"c)
        ' The SUEIN box and its separator are hidden first and shown again only when tsm_F_PERM is
        ' checked, so on this path their visibility ends up matching that menu item.
        tstb_SUEIN.Visible = False
        tss_SUEIN.Visible = False
        If tsm_F_PERM.Checked = True Then
          tstb_SUEIN.Visible = True
          tss_SUEIN.Visible = True
        End If
        tsddb_X.HideDropDown()
        ' Choosing the number already held in H_NUMMER stops here, after the visibility update and
        ' after the drop-down closes, so nothing is reloaded. For example, text '4711 · Name' with
        ' H_NUMMER '4711' exits.
        If iBSStr(zeile(0)).Trim = H_NUMMER.Value Then
          Exit Sub
        Else
          H_NUMMER.Value = iBSStr(zeile(0)).Trim
        End If
        ' The load and the refresh run only for a changed number, and always in this order.
        L_ANZ_PRO(H_NUMMER.Value)
        L_PR_AKT("N")
      Case Windows.Forms.Keys.Up
        tstb_07.Focus()
      Case Windows.Forms.Keys.Down
        tstb_09.Focus()
      Case Windows.Forms.Keys.Right
      Case Windows.Forms.Keys.Left
      Case Windows.Forms.Keys.PageDown
      Case Windows.Forms.Keys.PageUp
      Case Windows.Forms.Keys.Home
      Case Windows.Forms.Keys.End
    End Select
  End Sub

  ''' <summary>
  ''' Hovering switches to the active colour pair and MouseLeave restores the display pair, so the
  ''' two handlers must stay paired.
  ''' </summary>
  Private Sub tstb_09_MouseHover(sender As Object, e As System.EventArgs) Handles tstb_09.MouseHover
    tstb_09.ForeColor = FARBE_AKT_V
    tstb_09.BackColor = FARBE_AKT_H
  End Sub

  Private Sub tstb_09_MouseLeave(sender As Object, e As System.EventArgs) Handles tstb_09.MouseLeave
    tstb_09.ForeColor = FARBE_ANZ_V
    tstb_09.BackColor = FARBE_ANZ_H
  End Sub

  ''' <summary>
  ''' Selects with the mouse, using the same steps as the Enter key in the KeyDown handlers.
  ''' </summary>
  Private Sub tstb_09_Click(sender As Object, e As System.EventArgs) Handles tstb_09.Click
    Dim zeile As String() = tstb_09.Text.Split("·"c)
    tstb_SUEIN.Visible = False
    tss_SUEIN.Visible = False
    If tsm_F_PERM.Checked = True Then
      tstb_SUEIN.Visible = True
      tss_SUEIN.Visible = True
    End If
    tsddb_X.HideDropDown()
    If iBSStr(zeile(0)).Trim = H_NUMMER.Value Then
      Exit Sub
    Else
      H_NUMMER.Value = iBSStr(zeile(0)).Trim
    End If
    L_ANZ_PRO(H_NUMMER.Value)
    L_PR_AKT("N")
  End Sub

  ''' <summary>
  ''' Tab and Down go to tstb_10, and Up goes back to tstb_08.
  ''' </summary>
  Private Sub tstb_09_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tstb_09.KeyDown
    If StartMerker = True Then : Exit Sub : End If
    Select Case e.KeyValue
      Case Windows.Forms.Keys.Tab
        tstb_10.Focus()
      Case Windows.Forms.Keys.Enter
        Dim zeile As String() = tstb_09.Text.Split("·"c)
        tstb_SUEIN.Visible = False
        tss_SUEIN.Visible = False
        If tsm_F_PERM.Checked = True Then
          tstb_SUEIN.Visible = True
          tss_SUEIN.Visible = True
        End If
        tsddb_X.HideDropDown()
        If iBSStr(zeile(0)).Trim = H_NUMMER.Value Then
          Exit Sub
        Else
          H_NUMMER.Value = iBSStr(zeile(0)).Trim
        End If
        L_ANZ_PRO(H_NUMMER.Value)
        L_PR_AKT("N")
      Case Windows.Forms.Keys.Up
        tstb_08.Focus()
      Case Windows.Forms.Keys.Down
        tstb_10.Focus()
      Case Windows.Forms.Keys.Right
      Case Windows.Forms.Keys.Left
      Case Windows.Forms.Keys.PageDown
      Case Windows.Forms.Keys.PageUp
      Case Windows.Forms.Keys.Home
      Case Windows.Forms.Keys.End
    End Select
  End Sub

  Private Sub tstb_10_MouseHover(sender As Object, e As System.EventArgs) Handles tstb_10.MouseHover
    tstb_10.ForeColor = FARBE_AKT_V
    tstb_10.BackColor = FARBE_AKT_H
  End Sub

  Private Sub tstb_10_MouseLeave(sender As Object, e As System.EventArgs) Handles tstb_10.MouseLeave
    tstb_10.ForeColor = FARBE_ANZ_V
    tstb_10.BackColor = FARBE_ANZ_H
  End Sub

  Private Sub tstb_10_Click(sender As Object, e As System.EventArgs) Handles tstb_10.Click
    Dim zeile As String() = tstb_10.Text.Split("·"c)
    tstb_SUEIN.Visible = False
    tss_SUEIN.Visible = False
    If tsm_F_PERM.Checked = True Then
      tstb_SUEIN.Visible = True
      tss_SUEIN.Visible = True
    End If
    tsddb_X.HideDropDown()
    If iBSStr(zeile(0)).Trim = H_NUMMER.Value Then
      Exit Sub
    Else
      H_NUMMER.Value = iBSStr(zeile(0)).Trim
    End If
    L_ANZ_PRO(H_NUMMER.Value)
    L_PR_AKT("N")
  End Sub

  ''' <summary>
  ''' Last entry of the group: Up returns to tstb_09, and Enter selects like the others.
  ''' </summary>
  Private Sub tstb_10_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tstb_10.KeyDown
    If StartMerker = True Then : Exit Sub : End If
    Select Case e.KeyValue
      Case Windows.Forms.Keys.Tab
        tstb_10.Focus()
      Case Windows.Forms.Keys.Enter
        Dim zeile As String() = tstb_10.Text.Split("·"c)
        tstb_SUEIN.Visible = False
        tss_SUEIN.Visible = False
        If tsm_F_PERM.Checked = True Then
          tstb_SUEIN.Visible = True
          tss_SUEIN.Visible = True
        End If
        tsddb_X.HideDropDown()
        If iBSStr(zeile(0)).Trim = H_NUMMER.Value Then
          Exit Sub
        Else
          H_NUMMER.Value = iBSStr(zeile(0)).Trim
        End If
        L_ANZ_PRO(H_NUMMER.Value)
        L_PR_AKT("N")
      Case Windows.Forms.Keys.Up
        tstb_09.Focus()
      Case Windows.Forms.Keys.Down
        tstb_10.Focus()
      Case Windows.Forms.Keys.Right
      Case Windows.Forms.Keys.Left
      Case Windows.Forms.Keys.PageDown
      Case Windows.Forms.Keys.PageUp
      Case Windows.Forms.Keys.Home
      Case Windows.Forms.Keys.End
    End Select
  End Sub

#End Region 'X

#End Region 'A-Toolstrip

#Region "B-Toolstrip"

  ''' <summary>
  ''' Checked starts the reload cycle. Unchecked stops the timer, asks BGW to cancel, clears the
  ''' counter and hides tsb_AUTO. Exceptions in either branch are swallowed.
  ''' </summary>
  Private Sub tsm_AUTO_Click(sender As Object, e As System.EventArgs) Handles tsm_AUTO.Click
    If tsm_AUTO.Checked Then
      Try
        ' The due time and the period are both 1800000 ms. The first reload therefore runs 30
        ' minutes after checking and then every 30 minutes, and the callback runs on a thread-pool
        ' thread.
        Me.EinlesenTimer = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf EinlesenProjekte), "", 1800000, 1800000)
        Me.EinlesenAktiv = True
        Me.EinlesenAnzahl = 0
      Catch ex As Exception
      End Try
    Else
      Try
        If Me.EinlesenTimer IsNot Nothing Then
          Me.EinlesenTimer.Dispose()
          Me.EinlesenTimer = Nothing
        End If
        ' CancelAsync throws unless WorkerSupportsCancellation is True, so it is set just before
        ' the call.
        BGW.WorkerSupportsCancellation = True
        BGW.CancelAsync()
        Me.EinlesenAnzahl = 0
        Me.tsb_AUTO.Visible = False
      Catch ex As Exception
      End Try
    End If
    ' Both drop-downs are reopened so the menu stays visible after the click.
    tsm_ANZ.ShowDropDown()
    tsm_ANZ_LI.ShowDropDown()
  End Sub

  Dim EinlesenTimer As System.Threading.Timer

  ''' <summary>
  ''' The timer callback runs off the UI thread, so Invoke marshals RunWorkerAsync onto the form's
  ''' thread. If BGW is still busy, RunWorkerAsync throws and the exception is swallowed, so that
  ''' tick is skipped.
  ''' </summary>
  Sub EinlesenProjekte(_obj As Object)
    Try
      Me.Invoke(New MethodInvoker(AddressOf Me.BGW.RunWorkerAsync))
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Counts finished runs and shows the count in tsb_AUTO; '##' shows 1 as '1' and 12 as '12'. Runs
  ''' that returned early are counted too.
  ''' </summary>
  Private Sub BGW_RunWorkerCompleted1(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
    Me.EinlesenAnzahl += 1
    Me.tsb_AUTO.Text = Me.EinlesenAnzahl.ToString("##")
    Me.tsb_AUTO.Visible = True
    Me.tsb_AUTO.BackColor = HeaderFarbe
  End Sub

  ''' <summary>
  ''' Runs on the worker thread. It logs a start line in dtPROTO, reads the KABPRO rows for
  ''' PR_FIRMA, turns them into display columns and builds dvKABPRO over the new table.
  ''' </summary>
  Private Sub BGW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGW.DoWork
    Me.drPROTO = dtPROTO.NewRow
    ' The TEXT column is created on first use, so dtPROTO may start without columns.
    If Not dtPROTO.Columns.Contains("TEXT") Then
      dtPROTO.Columns.Add("TEXT", GetType(System.String))
    End If
    drPROTO("TEXT") = "Start: Einlesen der Projekte im Hintergrund..." & DateTime.Now
    dtPROTO.Rows.Add(drPROTO)
    Dim cmdMANDANT As New OdbcCommand
    Try
      cmdMANDANT.Parameters.Clear()
      cmdMANDANT.Connection = cnnPGMKAIBS
      ' NUMMER is compared as text against '0', so the set holds the numbers that sort after '0'
      ' in the database's ordering.
      cmdMANDANT.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER > ? ORDER BY NUMMER"
      cmdMANDANT.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
      cmdMANDANT.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
      cmdMANDANT.CommandType = CommandType.Text
      daKABPRO.SelectCommand = cmdMANDANT
      ' A fresh table is assigned before the fill. If the fill fails or returns no rows, the
      ' method returns and dvKABPRO keeps pointing at the previous view, while the Finally block
      ' still disposes the command.
      Me.dtKABPRO = New DataTable
      Try
        daKABPRO.Fill(dtKABPRO)
      Catch ex As Exception
        Exit Sub
      End Try
      If dtKABPRO.Rows.Count = 0 Then
        Exit Sub
      End If
      Dim PR_SUBMISSION As DateTime = Nothing
      ' These derived columns are added after Fill, so they exist only on this table and start as
      ' DBNull.
      dtKABPRO.Columns.Add("ALL", GetType(System.String))
      dtKABPRO.Columns.Add("UHR", GetType(System.String))
      dtKABPRO.Columns.Add("ASUMME", GetType(System.String))
      dtKABPRO.Columns.Add("ANLAGE", GetType(System.DateTime))
      dtKABPRO.Columns.Add("LOSP", GetType(System.Boolean))
      For SCHLEIFE = 0 To dtKABPRO.Rows.Count - 1
        With dtKABPRO.Rows(SCHLEIFE)
          ' An empty STATUS is kept. Otherwise the code is replaced by the BEZEICHNUNG of the
          ' first dtKASPST row with the same trimmed STATUS, and codes with no match stay as they
          ' are.
          If iBSStr(dtKABPRO.Rows(SCHLEIFE).Item("STATUS")).Trim = "" Then
          Else
            For KL2 = 0 To dtKASPST.Rows.Count - 1
              If iBSStr(dtKABPRO.Rows(SCHLEIFE).Item("STATUS")).Trim = iBSStr(dtKASPST.Rows(KL2).Item("STATUS")).Trim Then
                .Item("STATUS") = iBSStr(dtKASPST.Rows(KL2).Item("BEZEICHNUNG")).Trim
                Exit For
              End If
            Next
          End If
          .Item("NUMMER") = iBSStr(dtKABPRO.Rows(SCHLEIFE).Item("NUMMER")).Trim
          .Item("KUBEZ1") = iBSStr(dtKABPRO.Rows(SCHLEIFE).Item("KUBEZ1")).Trim
          .Item("KUBEZ2") = iBSStr(dtKABPRO.Rows(SCHLEIFE).Item("KUBEZ2")).Trim
          .Item("KUBEZ3") = iBSStr(dtKABPRO.Rows(SCHLEIFE).Item("KUBEZ3")).Trim
          .Item("KALKULATOR") = iBSStr(dtKABPRO.Rows(SCHLEIFE).Item("KALKULATOR")).Trim
          .Item("BAUFUEHRER") = iBSStr(dtKABPRO.Rows(SCHLEIFE).Item("BAUFUEHRER")).Trim
          .Item("GRUPPE") = iBSStr(dtKABPRO.Rows(SCHLEIFE).Item("GRUPPE")).Trim
          ' KALKULIERT is formatted with group separators and two decimals. For example, 1234567.5
          ' becomes '1,234,567.50' with comma grouping; the actual separators follow the current
          ' culture.
          .Item("ASUMME") = iBSDec(dtKABPRO.Rows(SCHLEIFE).Item("KALKULIERT")).ToString("###,###,##0.00")
          Try
            ' A DBNull or non-date SUBMISSION fails the cast and is set to DBNull in the Catch. A
            ' value equal to either of the two placeholder dates, compared as text, is also
            ' cleared to DBNull.
            PR_SUBMISSION = CType(dtKABPRO.Rows(SCHLEIFE).Item("SUBMISSION"), System.DateTime)
            .Item("SUBMISSION") = PR_SUBMISSION
            If .Item("SUBMISSION") = "01.01.0001" Then .Item("SUBMISSION") = System.DBNull.Value Else If .Item("SUBMISSION") = "01.01.1900" Then .Item("SUBMISSION") = System.DBNull.Value
          Catch except As Exception
            .Item("SUBMISSION") = System.DBNull.Value
          Finally
          End Try
          Try
            Dim test As String
            ' Assumes a ten-character date, a space, then the time, so index 11 starts the hour.
            ' With 'dd.MM.yyyy HH:mm:ss', a time such as '14:30' is kept, while any hour '00'
            ' gives an empty UHR. Shorter strings throw and also give an empty UHR.
            test = iBSDate(dtKABPRO.Rows(SCHLEIFE).Item("UHRZEIT")).ToString
            If test.Substring(11, 3) = "00:" Then
              .Item("UHR") = ""
            Else
              .Item("UHR") = test.Substring(11, 5)
            End If
          Catch except As Exception
            .Item("UHR") = ""
          Finally
          End Try
          Try
            ' ANLAGE gets the same placeholder and error handling as SUBMISSION.
            .Item("ANLAGE") = dtKABPRO.Rows(SCHLEIFE).Item("DAT_ANL")
            If .Item("ANLAGE") = "01.01.0001" Then .Item("ANLAGE") = System.DBNull.Value Else If .Item("ANLAGE") = "01.01.1900" Then .Item("ANLAGE") = System.DBNull.Value
          Catch except As Exception
            .Item("ANLAGE") = System.DBNull.Value
          Finally
          End Try
          ' Joins the key text fields without separators into one string column.
          .Item("ALL") = .Item("NUMMER") & .Item("KUERZEL") & .Item("KUBEZ1") & .Item("KUBEZ2") & .Item("KUBEZ3") & .Item("KALKULATOR") & .Item("BAUFUEHRER") & .Item("BAUHERR") & .Item("KOSTENSTELLE") & .Item("GRUPPE")
          ' Only an exact 'T' sets LOSP; anything else, such as 't', gives False.
          If iBSStr(dtKABPRO.Rows(SCHLEIFE).Item("LOESCHSPERRE")) = "T" Then
            .Item("LOSP") = True
          Else
            .Item("LOSP") = False
          End If
        End With
      Next
      dvKABPRO = New DataView(dtKABPRO)
      ' Sorts by SUBMISSION descending only when tsm_SUBSORT is checked. If the sort fails, the
      ' view stays unsorted.
      If tsm_SUBSORT.Checked = True Then
        Try
          dvKABPRO.Sort = "SUBMISSION DESC"
        Catch except As Exception
        End Try
      End If
      ' An empty filter shows every row.
      dvKABPRO.RowFilter = ""
    Catch ex As Exception
    Finally
      If Not cmdMANDANT Is Nothing Then
        cmdMANDANT.Dispose()
      End If
    End Try
  End Sub

  Private Sub tsm_IExplorer_Click(sender As Object, e As System.EventArgs) Handles tsm_IExplorer.Click
    ' Starts the browser executable at a fixed install path, without arguments.
    Process.Start("c:\program files\Internet Explorer\iexplore.exe")
  End Sub

  Private Sub tsm_YOUTV_Click(sender As Object, e As System.EventArgs) Handles tsm_YOUTV.Click
    ' Starts the same executable with a fixed start page as its argument.
    Process.Start("c:\program files\Internet Explorer\iexplore.exe", "https://www.youtv.de/")
  End Sub

#End Region 'B-Toolstrip

#Region "Y-Toolstrip"

  Private Sub tsm_Starobserver_Click(sender As Object, e As System.EventArgs) Handles tsm_Starobserver.Click
    Process.Start("http://www.starobserver.org/")
  End Sub

  Private Sub tsm_Google_Click(sender As Object, e As System.EventArgs) Handles tsm_Google.Click
    Process.Start("www.Google.de")
  End Sub

  Private Sub tsm_Google_Maps_Click(sender As Object, e As System.EventArgs) Handles tsm_Google_Maps.Click
    Process.Start("https://www.google.de/maps/@50.0000000,8.0000000")
  End Sub

  Private Sub tsm_Sparkasse_Click(sender As Object, e As System.EventArgs) Handles tsm_Sparkasse.Click
    Process.Start("https://banking.sparkasse-muensterland-ost.de/portal/portal/StartenIPSTANDARD")
  End Sub

  Private Sub tsm_Anrufweiterleitung_Click(sender As Object, e As System.EventArgs) Handles tsm_Anrufweiterleitung.Click
    Process.Start("https://telefoniecenter.t-online.de/fcc/view/availabilitycallforwarding")
  End Sub

  Private Sub tsm_XRechnung_Click(sender As Object, e As System.EventArgs) Handles tsm_XRechnung.Click
    Process.Start("https://www.epoconsulting.com/erechnung/xrechnung-validator")
  End Sub

  ''' <summary>
  ''' Opens FTP999 modeless with its own taskbar entry. A failure while showing it is reported
  ''' through GL.Fehlermeldung instead of being raised.
  ''' </summary>
  Private Sub tsm_FTP999_Click(sender As Object, e As System.EventArgs) Handles tsm_FTP999.Click
    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
    Dim dlg As New FTP999()
    dlg.ShowInTaskbar = True
    Try
      dlg.Show()
      dlg.Activate()
      dlg.Focus()
    Catch ex As Exception
      Dim fee As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
    Finally
    End Try
  End Sub

  ''' <summary>
  ''' Opens the folder that holds the path in tstb_XML. Every backslash segment except the last is
  ''' rejoined, so 'C:\data\x.xml' gives 'C:\data'. With no backslash, the folder string stays
  ''' empty.
  ''' </summary>
  Private Sub tstb_XML_DoubleClick(sender As Object, e As System.EventArgs) Handles tstb_XML.DoubleClick
    tsm_OPTIONEN.HideDropDown()
    Dim zeile As String() = tstb_XML.Text.Split("\"c)
    Dim KL1 As Integer = 0
    Dim element As String = ""
    While KL1 < zeile.Length - 1
      If element = "" Then
        element = zeile(KL1)
      Else
        element = element & "\" & zeile(KL1)
      End If
      KL1 += 1
    End While
    Try
      Process.Start("explorer.exe", element)
    Catch ex As Exception
      Dim fee As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
    End Try
  End Sub

  ''' <summary>
  ''' Checked makes Panel1 fill the form. Unchecked anchors Panel1 to all four sides, which in
  ''' Windows Forms also resets Dock to None. The options drop-down is reopened afterwards.
  ''' </summary>
  Private Sub tsm_DOCK_Click(sender As Object, e As System.EventArgs) Handles tsm_DOCK.Click
    If tsm_DOCK.Checked = True Then
      Panel1.Dock = DockStyle.Fill
    Else
      Panel1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
    End If
    tsm_OPTIONEN.ShowDropDown()
  End Sub

  ''' <summary>
  ''' Opens BIS990 with the same modeless pattern as FTP999.
  ''' </summary>
  Private Sub tsm_BIS_Click(sender As Object, e As System.EventArgs) Handles tsm_BIS.Click
    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
    Dim dlg As New BIS990()
    dlg.ShowInTaskbar = True
    Try
      dlg.Show()
      dlg.Activate()
    Catch ex As Exception
      Dim fee As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
    Finally
    End Try
  End Sub

#End Region 'Y-Toolstrip

#Region "ProgressBar"

  ''' <summary>
  ''' '_art' controls the shared progress bar: 'AUS_' hides it, 'STEP' advances it, and any other
  ''' value resets and shows it with maximum _max. Every call sets the status text and repaints the
  ''' form.
  ''' </summary>
  Public Sub L_PB_KAL(_art As String, _max As Integer, _text As String)
    MyBase.iBS_SetStatusText(_text) : Me.Refresh()
    If _art = "AUS_" Then
      Me.UPB.Hide()
    ElseIf _art = "STEP" Then
      Me.UPB.PerformStep()
    Else
      Me.UPB.Value = 0
      Me.UPB.Width = Me.SPLITTER_HLI.Width
      Me.UPB.Show()
      Me.UPB.Maximum = _max
      ' UPB_WiN selects the themed fill. Otherwise theming is made transparent so that the custom
      ' colours show.
      If UPB_WiN = True Then
        Me.UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
      Else
        Me.UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.UPB.FillAppearance.ForeColor = UPB_FARBE_V
        Me.UPB.FillAppearance.BackColor = UPB_FARBE_H
      End If
      ' With Step set to 1, the bar is full after _max 'STEP' calls; for example, 20 items need
      ' _max 20.
      Me.UPB.Step = 1
    End If
  End Sub

#End Region 'progressbar

#Region "Startprogramm"

  ''' <summary>
  ''' Forwards the toolbar button to the menu item, so both open BIS990 the same way.
  ''' </summary>
  Private Sub tsb_BIS_Click(sender As Object, e As System.EventArgs) Handles tsb_BIS.Click
    tsm_BIS.PerformClick()
  End Sub

#End Region

End Class
