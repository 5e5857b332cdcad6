' Two steps set up this partial form class. L_ANL_PA copies the position types for the firm in
' PA_FIRMA from KASPOA into dtKABPOA, under the current project. L_HOLE_VG prepares the form and
' loads the per-user settings string from KAVOR, creating and saving defaults when none exist. It
' applies those settings to the window, menu items and splitters, then shows the form. Only after
' that does it load and bind the position types and load the project record from KABPRO, which
' sets the heading and the OZ digit counts. Messages go through a keyed ASKText string and ASK();
' exceptions go to Fehlermeldung.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABSK210
  Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Sub"

  Private Sub L_ANL_PA()
    Dim cmdLESEN As New OdbcCommand

    ' die BAR-Positionsarten vom iBS in KABPOA übertragen, falls sie noch nicht vorhanden sind
    cmdLESEN.Parameters.Clear()
    ' Reading happens through daKASPOA. Rows are written through daKABPOA, which must already have
    ' its insert command and dtKABPOA its columns. If nothing is found, the method returns early,
    ' and the Finally block still disposes the command.
    Try
      cmdLESEN.Connection = cnnPGMKAIBS
      cmdLESEN.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = ? ORDER BY NUMMER ASC"

      cmdLESEN.Parameters.Add("FIRMA", OdbcType.Int).Value = PA_FIRMA
      cmdLESEN.CommandType = CommandType.Text
      daKASPOA.SelectCommand = cmdLESEN
      dtKASPOA = New DataTable
      dtKASPOA.Clear()
      daKASPOA.Fill(dtKASPOA)
      If dtKASPOA.Rows.Count = 0 Then Exit Sub

      Dim anl As DataRow
      For idx As Integer = 0 To dtKASPOA.Rows.Count - 1
        ' Each copied row takes PR_FIRMA and PROJEKT_AKT as its owner fields rather than the
        ' source firm. Every column is converted with iBSStr and trimmed, so the values are stored
        ' as trimmed strings.
        anl = dtKABPOA.NewRow
        anl("FIRMA") = PR_FIRMA
        anl("PROJEKT") = PROJEKT_AKT
        anl("NUMMER") = iBSStr(dtKASPOA.Rows(idx)("NUMMER")).Trim
        anl("BEZEICHNUNG") = iBSStr(dtKASPOA.Rows(idx)("BEZEICHNUNG")).Trim
        anl("KURZ") = iBSStr(dtKASPOA.Rows(idx)("KURZ")).Trim
        anl("DRUCKBEZ") = iBSStr(dtKASPOA.Rows(idx)("DRUCKBEZ")).Trim
        anl("DRBEZ_MAS") = iBSStr(dtKASPOA.Rows(idx)("DRBEZ_MAS")).Trim
        anl("DRNEP") = iBSStr(dtKASPOA.Rows(idx)("DRNEP")).Trim
        anl("DRNEP") = iBSStr(dtKASPOA.Rows(idx)("DRNEP")).Trim
        anl("NEP") = iBSStr(dtKASPOA.Rows(idx)("NEP")).Trim
        anl("NACHTRAG") = iBSStr(dtKASPOA.Rows(idx)("NACHTRAG")).Trim
        anl("ENTFAELLT") = iBSStr(dtKASPOA.Rows(idx)("ENTFAELLT")).Trim
        anl("ZULAGE") = iBSStr(dtKASPOA.Rows(idx)("ZULAGE")).Trim
        anl("STAFFEL") = iBSStr(dtKASPOA.Rows(idx)("STAFFEL")).Trim
        anl("FIKTIV") = iBSStr(dtKASPOA.Rows(idx)("FIKTIV")).Trim
        anl("NICHT_UM") = iBSStr(dtKASPOA.Rows(idx)("NICHT_UM")).Trim
        anl("NEP_UM") = iBSStr(dtKASPOA.Rows(idx)("NEP_UM")).Trim
        anl("VORUMLAGE") = iBSStr(dtKASPOA.Rows(idx)("VORUMLAGE")).Trim
        anl("NURTEXT") = iBSStr(dtKASPOA.Rows(idx)("NURTEXT")).Trim
        anl("PAUSCHAL") = iBSStr(dtKASPOA.Rows(idx)("PAUSCHAL")).Trim
        anl("REGIE") = iBSStr(dtKASPOA.Rows(idx)("REGIE")).Trim
        anl("GAEB") = iBSStr(dtKASPOA.Rows(idx)("GAEB")).Trim
        anl("ASTRA") = iBSStr(dtKASPOA.Rows(idx)("ASTRA")).Trim
        anl("KOMMENTAR") = iBSStr(dtKASPOA.Rows(idx)("KOMMENTAR")).Trim
        dtKABPOA.Rows.Add(anl)
        Try
          ' Update runs after each single row is added, so a failing insert concerns only that row
          ' and does not stop the loop for the rows after it.
          daKABPOA.Update(dtKABPOA)
        Catch ex As Exception
          ' Fehlermeldung
          ASKText = ""
          ' The message reports the failed row as a position type already present in the project.
          ' Only T0 and the OK button B0 carry text; the other lines and buttons are set empty.
          PutItemID(ASKText, "T0", "Die Positionsart '" & iBSStr(anl("NUMMER")).Trim & "' ist bereits im Projekt '" & iBSStr(anl("PROJEKT")).Trim & "'vorhanden!")
          PutItemID(ASKText, "T1", "")
          PutItemID(ASKText, "T2", "")
          PutItemID(ASKText, "T3", "")
          PutItemID(ASKText, "T4", "")
          PutItemID(ASKText, "T5", "")
          PutItemID(ASKText, "B0", "OK")
          PutItemID(ASKText, "B1", "")
          PutItemID(ASKText, "B2", "")
          PutItemID(ASKText, "B3", "")
          PutItemID(ASKText, "B4", "")
          PutItemID(ASKText, "B5", "")
          PutItemID(ASKText, "BI", "W")
          DollarStatus = 0
          ASK()
          ' The failed row stays in the Added state. Removing it keeps later Update calls in the
          ' loop from trying to insert it again and failing for every following row.
          dtKABPOA.Rows.Remove(anl)
        End Try
      Next
    Catch ex As Exception
      ' Errors from reading KASPOA, or any other error outside the inner Try, end the copy and are
      ' handed to Fehlermeldung with the current stack trace.
      Dim st As New StackTrace()
      Dim ex1 As Exception = ex
      Dim frm As New Fehlermeldung(st, ex1, False, "")
    Finally
      If cmdLESEN IsNot Nothing Then
        cmdLESEN.Dispose()
      End If
    End Try
  End Sub

  Private Sub L_HOLE_VG()
    Me.Text = Me_Text
    iBS_SetStatusTextWidth(9999)

    ' Statusstring Hintergrundfarbe.
    ' Farben einstellen 06.03.2014
    iBS_StatusStrip.ForeColor = STATUS_FARBE_V
    iBS_StatusStrip.BackColor = STATUS_FARBE_H

    Me.AutoScaleMode = AutoScaleMode.Dpi

    ' On screens less than 991 high, the form is made 50 smaller than the screen height. The panel
    ' is anchored left and right so it stretches sideways only, and AutoScroll lets the cut-off
    ' controls be reached.
    If SCREEN_VER < 991 Then
      Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
      Me.Height = SCREEN_VER - 50
    End If

    ' nicht sichtbare Controls mit Scrollbalken auffindbar machen
    Panel1.AutoScroll = True

    ' muss wegen F2 in EPEDIT.KABARB_D.designer.Anzeige_D initialisiert werden.
    OZANZ.iBSFirma = AppVar.FIRMA
    OZANZ.iBSProgramm = Me.Name
    OZANZ.iBSBenutzer = AppVar.BENUTZER
    OZANZ.iBSLayoutName = "STANDARD"
    OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
    OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

    Dim cmdLESEN As New OdbcCommand
    Dim cmbKAVOR As OdbcCommandBuilder

    ' Vorgaben holen, falls vorhanden!
    cmdLESEN.Parameters.Clear()
    Try
      cmdLESEN.Connection = cnnPGMKAIBS
      ' KAVOR holds one settings row per program and user. Its DRVOR column is a single keyed
      ' string that GetItemID and PutItemID read and write.
      cmdLESEN.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

      cmdLESEN.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
      cmdLESEN.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
      cmdLESEN.CommandType = CommandType.Text
      daKAVOR.SelectCommand = cmdLESEN
      dtKAVOR.Clear()
      daKAVOR.Fill(dtKAVOR)

      ' The command builder derives the insert, update and delete commands from the select just
      ' set on daKAVOR. They must exist before the Update call below can save a new default row.
      cmbKAVOR = New OdbcCommandBuilder(daKAVOR)

      daKAVOR.InsertCommand = cmbKAVOR.GetInsertCommand(True)
      daKAVOR.UpdateCommand = cmbKAVOR.GetUpdateCommand(True)
      daKAVOR.DeleteCommand = cmbKAVOR.GetDeleteCommand(True)

      Dim ZEILE As String = ""
      ' With no stored row, defaults are written at once so the next start finds them: maximized
      ' window, font size 8, Excel export, row height 25, and a 1200 x 800 window at 0,0 for when
      ' maximizing is off.
      If dtKAVOR.Rows.Count = 0 Then
        Dim vorrow As DataRow
        vorrow = dtKAVOR.NewRow

        PutItemID(ZEILE, "tsm_TT", "T")
        PutItemID(ZEILE, "GRAD", "8")
        PutItemID(ZEILE, "PDF_QUER", "F")
        PutItemID(ZEILE, "SCHWARZ_WEISS", "F")
        PutItemID(ZEILE, "EXART_EXCEL", "T")
        PutItemID(ZEILE, "EXART_PDF", "F")
        PutItemID(ZEILE, "OZANZ_ZH", "25") ' default
        PutItemID(ZEILE, "X_POS", "0")
        PutItemID(ZEILE, "Y_POS", "0")
        PutItemID(ZEILE, "ME_X", "1200")
        PutItemID(ZEILE, "ME_Y", "800")
        PutItemID(ZEILE, "SPLITTER_HOR", "150")
        PutItemID(ZEILE, "SPLITTER_VER", "800")
        PutItemID(ZEILE, "MERKER_MAX", "T")
        vorrow.Item("DRVOR") = ZEILE
        vorrow.Item("PROGRAMM") = Me.Name
        vorrow.Item("BENUTZER") = AppVar.BENUTZER

        dtKAVOR.Rows.Add(vorrow)
        daKAVOR.Update(dtKAVOR)
      Else
        ' Only the first matching row is used. A null DRVOR makes CStr throw, which the Catch
        ' below handles by leaving the method before the project is loaded.
        ZEILE = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
      End If

      ' A missing MERKER_MAX counts as "T", so the window is maximized and the saved size and
      ' position are not applied.
      If iBSStr(GetItemID(ZEILE, "MERKER_MAX")) = "" Then
        PutItemID(ZEILE, "MERKER_MAX", "T")
      End If
      If iBSStr(GetItemID(ZEILE, "MERKER_MAX")) = "T" Then
        Me.WindowState = FormWindowState.Maximized
      Else
        ' Sizes below 200, or values that fail to convert, fall back to 1200 x 800. For example, a
        ' stored ME_X of "150" gives a width of 1200.
        Dim ME_X As Integer = 1200
        Dim ME_Y As Integer = 800
        Try
          ME_X = iBSInt(GetItemID(ZEILE, "ME_X"))
          ME_Y = iBSInt(GetItemID(ZEILE, "ME_Y"))
          If ME_X < 200 Then
            ME_X = 1200
          End If
          If ME_Y < 200 Then
            ME_Y = 800
          End If
        Catch ex As Exception
          ME_X = 1200
          ME_Y = 800
        End Try
        ' x_pos and y_pos are fields; the screen check below reads them.
        x_pos = iBSInt(GetItemID(ZEILE, "X_POS"))
        y_pos = iBSInt(GetItemID(ZEILE, "Y_POS"))

        Me.SetDesktopBounds(x_pos, y_pos, ME_X, ME_Y)
      End If

      ' Sichtbarkeit prüfen
      Dim allScr As System.Windows.Forms.Screen() = System.Windows.Forms.Screen.AllScreens()
      Dim ok As Boolean = False
      Dim scr As System.Windows.Forms.Screen
      Dim scrd As String
      Dim breite, hoehe As Integer
      scrd = ""
      ' Each screen's right and bottom edge, including that screen's offset, are compared with
      ' the saved position. The first screen that holds the position sets ok to True and stops
      ' the loop.
      For Each scr In allScr
        scrd = scrd & scr.DeviceName
        breite = scr.Bounds.Right
        hoehe = scr.Bounds.Bottom
        ' nur im screen sichtbar
        If x_pos <= breite AndAlso y_pos <= hoehe Then ok = True : Exit For
      Next

      ' StartMerker is False only while tsm_NORM's click runs and is set back to True right after.
      If Not ok Then
        StartMerker = False
        tsm_NORM.PerformClick()
        StartMerker = True
      End If

      ozanz_zh = iBSInt(GetItemID(ZEILE, "OZANZ_ZH"))
      ' A missing or small value such as 0 gives a row height of 25.
      If ozanz_zh < 20 Then ozanz_zh = 25 ' default

      ' Each menu flag is checked only when its value is "T". Empty keys fall back to a default:
      ' tsm_TT, EXART_EXCEL and tsm_MIT default to checked, the rest to unchecked. tsm_AUF and
      ' Mit_EPF are trimmed before comparing; the others are compared as stored.
      If iBSStr(GetItemID(ZEILE, "tsm_AUF")).Trim = "T" Then tsm_AUF.Checked = True Else tsm_AUF.Checked = False

      ' SonderSchriftzeichen
      If iBSStr(GetItemID(ZEILE, "tsm_SCHRIST")) = "" Then
        tsm_SCHRIST.Checked = False
      Else
        If iBSStr(GetItemID(ZEILE, "tsm_SCHRIST")) = "T" Then
          ' L_SCHRIST runs only when the special-character setting is "T".
          tsm_SCHRIST.Checked = True : L_SCHRIST()
        Else
          tsm_SCHRIST.Checked = False
        End If
      End If

      ' Mit TON
      If iBSStr(GetItemID(ZEILE, "tsm_TON")) = "" Then
        tsm_TON.Checked = False
      Else
        If iBSStr(GetItemID(ZEILE, "tsm_TON")) = "T" Then tsm_TON.Checked = True Else tsm_TON.Checked = False
      End If
      ' Mit Einheitspreisformblatt
      If iBSStr(GetItemID(ZEILE, "Mit_EPF")).Trim = "T" Then tsm_EPF.Checked = True Else tsm_EPF.Checked = False
      ' mit Trennlinie
      If iBSStr(GetItemID(ZEILE, "tsm_TT")) = "" Then
        tsm_TT.Checked = True
      Else
        If iBSStr(GetItemID(ZEILE, "tsm_TT")) = "T" Then tsm_TT.Checked = True Else tsm_TT.Checked = False
      End If

      ' Ausdruck im Querformat
      If iBSStr(GetItemID(ZEILE, "PDF_QUER")) = "" Then
        tsm_QUER.Checked = False
      Else
        If iBSStr(GetItemID(ZEILE, "PDF_QUER")) = "T" Then tsm_QUER.Checked = True Else tsm_QUER.Checked = False
      End If

      ' Schriftgröße
      If iBSStr(GetItemID(ZEILE, "GRAD")) = "9" Then
        tsm_09.Checked = True
      ElseIf iBSStr(GetItemID(ZEILE, "GRAD")) = "10" Then
        tsm_10.Checked = True
      ElseIf iBSStr(GetItemID(ZEILE, "GRAD")) = "11" Then
        tsm_11.Checked = True
      ElseIf iBSStr(GetItemID(ZEILE, "GRAD")) = "12" Then
        tsm_12.Checked = True
      Else
        tsm_08.Checked = True
      End If

      ' Excel-Ausgabe
      If iBSStr(GetItemID(ZEILE, "EXART_EXCEL")) = "" Then
        tsm_EXART_EXCEL.Checked = True
      Else
        If iBSStr(GetItemID(ZEILE, "EXART_EXCEL")) = "T" Then tsm_EXART_EXCEL.Checked = True Else tsm_EXART_EXCEL.Checked = False
      End If
      ' nur Schwarzweiß
      If iBSStr(GetItemID(ZEILE, "SCHWARZ_WEISS")) = "" Then
        tsm_SW.Checked = False
      Else
        If iBSStr(GetItemID(ZEILE, "SCHWARZ_WEISS")) = "T" Then tsm_SW.Checked = True Else tsm_SW.Checked = False
      End If
      ' PDF-Ausgabe
      If iBSStr(GetItemID(ZEILE, "EXART_PDF")) = "" Then
        tsm_EXART_PDF.Checked = False
      Else
        If iBSStr(GetItemID(ZEILE, "EXART_PDF")) = "T" Then tsm_EXART_PDF.Checked = True Else tsm_EXART_PDF.Checked = False
      End If

      ' Umsatzsteuersatz anzeigen
      If iBSStr(GetItemID(ZEILE, "tsm_MIT")) = "" Then
        tsm_MIT.Checked = True
      Else
        If iBSStr(GetItemID(ZEILE, "tsm_MIT")) = "T" Then tsm_MIT.Checked = True Else tsm_MIT.Checked = False
      End If
      ' Umsatzsteuersatz nicht anzeigen
      If iBSStr(GetItemID(ZEILE, "tsm_OHNE")) = "" Then
        tsm_OHNE.Checked = False
      Else
        If iBSStr(GetItemID(ZEILE, "tsm_OHNE")) = "T" Then tsm_OHNE.Checked = True Else tsm_OHNE.Checked = False
      End If

      ' Splitterpositionen
      Dim SPLPOS As Integer = 0
      ' A stored 0 or an unconvertible value gives 800 for the vertical splitter and 150 for the
      ' horizontal one. Other values, negatives included, are passed to SplitterDistance as they
      ' are.
      Try
        SPLPOS = iBSInt(GetItemID(ZEILE, "SPLITTER_VER"))
        If SPLPOS = 0 Then SPLPOS = 800
      Catch ex As Exception
        SPLPOS = 800
      End Try
      SPLITTER_VER.SplitterDistance = SPLPOS
      Try
        SPLPOS = iBSInt(GetItemID(ZEILE, "SPLITTER_HOR"))
        If SPLPOS = 0 Then SPLPOS = 150
      Catch ex As Exception
        SPLPOS = 150
      End Try
      SPLITTER_HOR.SplitterDistance = SPLPOS
      ' The form is shown and repainted before the position types and the project are loaded. The
      ' Exit Sub in the Catch below skips all of the later loading when reading the settings
      ' fails.
      Me.Show()
      iBS_SetStatusText("Start aktiv...")
      Me.Refresh()
    Catch ex As Exception
      Dim st As New StackTrace()
      Dim frm As New Fehlermeldung(st, ex, False, "")
      Exit Sub
    Finally
      If cmdLESEN IsNot Nothing Then
        cmdLESEN.Dispose()
      End If
    End Try

    ' PART is bound only after L_HOLE_PA has run, using KEY as the value and BEZEICHNUNG as the
    ' display text.
    L_HOLE_PA()

    PART.DataSource = dtKABPOA
    PART.ValueMember = "KEY"
    PART.DisplayMember = "BEZEICHNUNG"


    '-----------------------------------------------------------------------------
    ' Projekt aufbauen
    Dim cmd As New OdbcCommand

    Try
      cmd.Connection = cnnPGMKAIBS
      ' dtKABPRO is not cleared before Fill, and Rows(0) is the record used afterwards.
      cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
      cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
      cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
      cmd.CommandType = CommandType.Text
      daKABPRO.SelectCommand = cmd
      daKABPRO.Fill(dtKABPRO)
      ' When no project record is found, a message with one text line and an OK button is shown,
      ' and L_ENDE is called.
      If dtKABPRO.Rows.Count = 0 Then
        ASKText = ""
        PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "F")

        DollarStatus = 0
        ASK()
        L_ENDE()
      Else
        ' Überschrift entsteht aus dem Projekt-Satz
        Dim pnum As String = iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim
        Dim pkbez1 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
        Dim pkbez2 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
        Dim pkbez3 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim
        ' The heading adds KUBEZ parts up to the last filled one. For example, NUMMER "4711" with
        ' only KUBEZ1 "Bau" gives "4711 - Bau". If only KUBEZ2 is empty, the result still holds an
        ' empty middle part.
        If pkbez3 <> "" Then
          A_PROJEKT.Text = pnum & " - " & pkbez1 & " - " & pkbez2 & " - " & pkbez3
        ElseIf pkbez2 <> "" Then
          A_PROJEKT.Text = pnum & " - " & pkbez1 & " - " & pkbez2
        Else
          A_PROJEKT.Text = pnum & " - " & pkbez1
        End If

        ' The OZ_*_STELLEN digit counts of the project are copied into the G_OZ* globals.
        G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
        G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
        G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
        G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
        G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
        G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
        G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))
      End If
    Catch ex As Exception
      Dim st As New StackTrace()
      Dim frm As New Fehlermeldung(st, ex, False, "")
      L_ENDE()
    Finally
      cmd.Dispose()
      If cmd IsNot Nothing Then
        cmd.Dispose()
      End If
    End Try
    ' The colours below are set after the Try whatever its outcome, including after L_ENDE has
    ' been called.
    A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
    A_PROJEKT.Appearance.BackColor = FARBE_PRO_H
    GESAMT_B.Appearance.ForeColor = FARBE_WIF_V
    GESAMT_B.Appearance.BackColor = FARBE_WIF_H
    F7.ForeColor = F7_FARBE_V
    F7.BackColor = F7_FARBE_H

    F8.ForeColor = F8_FARBE_V
    F8.BackColor = F8_FARBE_H
  End Sub
#End Region

End Class
