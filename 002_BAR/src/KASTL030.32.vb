' Keeps the part-services form's per-user settings and handles its function keys, menu options and
' closing. L_SETZE_VG reads this form's KAVOR row for the current user and rewrites the key/value
' string in DRVOR with PutItemID. It stores window geometry, splitter positions, the current
' number and menu toggles, then writes the row back. FormClosed, L_ENDE and tsm_NORM all call it,
' and it must run while cnnPGMKAIBS is still open. F7 is a layered back key: it clears the search
' field first, then ends printing or closes the print panel, then leaves edit mode or level 2, and
' closes the form only when nothing else applies. F8 either prints or saves, depending on whether
' the print panel is showing.
Imports GL.PublicModule
Imports System.Data.Odbc
Imports GL
Imports System.ComponentModel

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid


Partial Class KASTL030

#Region " Deklarationen "
  Inherits CYLARIA.ENTW.iBS.iBSForm
#End Region

    ''' <summary>
    ''' Saves the current layout and options into the single KAVOR row for this form and user. When
    ''' the query returns no row, Rows(0) throws and the catch branch shows the error message
    ''' instead of writing anything.
    ''' </summary>
    Private Sub L_SETZE_VG()
    Dim cmdORA As New OdbcCommand

    cmdORA.Parameters.Clear()
    Try


      cmdORA.Connection = cnnPGMKAIBS

      ' ODBC binds "?" placeholders by position, so the two parameters must be added in the order
      ' PROGRAMM, then BENUTZER.
      cmdORA.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
      cmdORA.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
      cmdORA.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

      cmdORA.CommandType = CommandType.Text
      daKAVOR.SelectCommand = cmdORA

      ' Clearing before Fill leaves only the freshly read row in dtKAVOR, so Rows(0) is this
      ' form's settings row.
      dtKAVOR.Clear()
      daKAVOR.Fill(dtKAVOR)
      ' The command builder derives insert, update and delete statements from the SelectCommand
      ' just assigned, so it must come after that assignment. Passing True makes the generated
      ' parameters use column names.
      Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
      daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
      daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
      daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
      ' Starting from the stored DRVOR string keeps any keys not rewritten below at their earlier
      ' values.
      Dim Vorgaben As String = ""
      Vorgaben = dtKAVOR.Rows(0)("DRVOR")
      With dtKAVOR.Rows(0)
        ' Boolean options are stored as the strings "T" and "F".
        If Me.WindowState = FormWindowState.Maximized Then
          PutItemID(Vorgaben, "MERKER_MAX", "T")
        Else
          PutItemID(Vorgaben, "MERKER_MAX", "F")
        End If
        PutItemID(Vorgaben, "X_POS", Me.Location.X)
        PutItemID(Vorgaben, "Y_POS", Me.Location.Y)
        PutItemID(Vorgaben, "ME_X", Me.Width)
        PutItemID(Vorgaben, "ME_Y", Me.Height)
        ' LNR records the number currently in H_NUMMER.
        PutItemID(Vorgaben, "LNR", H_NUMMER.Value)
        Dim spl As Integer = 0
        spl = SPLITTER_VER.SplitterDistance
        PutItemID(Vorgaben, "SPLITTER_VER", spl)
        spl = SPLITTER_LIH.SplitterDistance
        PutItemID(Vorgaben, "SPLITTER_LIH", spl)
        spl = SPLITTER_HRE.SplitterDistance
        PutItemID(Vorgaben, "SPLITTER_HRE", spl)

        If Me.tsm_SCHRIST.Checked Then
          PutItemID(Vorgaben, "tsm_SCHRIST", "T")
        Else
          PutItemID(Vorgaben, "tsm_SCHRIST", "F")
        End If
        If Me.tsm_TON.Checked Then
          PutItemID(Vorgaben, "tsm_TON", "T")
        Else
          PutItemID(Vorgaben, "tsm_TON", "F")
        End If
        If Me.tsm_BATCH.Checked Then
          PutItemID(Vorgaben, "tsm_BATCH", "T")
        Else
          PutItemID(Vorgaben, "tsm_BATCH", "F")
        End If
        If Me.tsm_TT.Checked Then
          PutItemID(Vorgaben, "tsm_TT", "T")
        Else
          PutItemID(Vorgaben, "tsm_TT", "F")
        End If
        If Me.tsm_EXART_EXCEL.Checked Then
          PutItemID(Vorgaben, "EXART_EXCEL", "T")
        Else
          PutItemID(Vorgaben, "EXART_EXCEL", "F")
        End If

        If Me.tsm_SW.Checked Then
          PutItemID(Vorgaben, "SCHWARZ_WEISS", "T")
        Else
          PutItemID(Vorgaben, "SCHWARZ_WEISS", "F")
        End If

        If Me.tsm_EXART_PDF.Checked Then
          PutItemID(Vorgaben, "EXART_PDF", "T")
        Else
          PutItemID(Vorgaben, "EXART_PDF", "F")
        End If
        If Me.tsm_QUER.Checked Then
          PutItemID(Vorgaben, "PDF_QUER", "T")
        Else
          PutItemID(Vorgaben, "PDF_QUER", "F")
        End If
        If Me.tsm_PV.Checked Then
          PutItemID(Vorgaben, "tsm_PV", "T")
        Else
          PutItemID(Vorgaben, "tsm_PV", "F")
        End If
        ' The first checked size among 9 to 12 wins, and "8" is written when none of them is
        ' checked. For example, with tsm_10 and tsm_11 both checked, GRAD becomes "10".
        If Me.tsm_09.Checked Then
          PutItemID(Vorgaben, "GRAD", "9")
        ElseIf Me.tsm_10.Checked Then
          PutItemID(Vorgaben, "GRAD", "10")
        ElseIf Me.tsm_11.Checked Then
          PutItemID(Vorgaben, "GRAD", "11")
        ElseIf Me.tsm_12.Checked Then
          PutItemID(Vorgaben, "GRAD", "12")
        Else
          PutItemID(Vorgaben, "GRAD", "8")
        End If

        ' When none of the three output boxes is checked, AUSGABE is not touched and keeps its
        ' stored value.
        If Me.CB_PDF.Checked Then
          PutItemID(Vorgaben, "AUSGABE", "P")
        ElseIf Me.CB_VOR.Checked Then
          PutItemID(Vorgaben, "AUSGABE", "V")
        ElseIf Me.CB_DRD.Checked Then
          PutItemID(Vorgaben, "AUSGABE", "D")
        End If

        ' TLANZ may have no active row, in which case ActiveRow is Nothing and the access throws.
        ' The exception is swallowed so the remaining settings are still saved without a row
        ' height.
        Try
          PutItemID(Vorgaben, "TLANZ_ZH", iBSInt(Me.TLANZ.ActiveRow.Height))
        Catch ex As Exception
        End Try

        ' PROGRAMM and BENUTZER are set to the same values used in the query, so the row keeps
        ' matching its key.
        .Item("DRVOR") = Vorgaben
        .Item("PROGRAMM") = Me.Name
        .Item("BENUTZER") = AppVar.BENUTZER
      End With
      ' Update sends the modified row back through the UpdateCommand built above.
      daKAVOR.Update(dtKAVOR)

    Catch ex As Exception
      ' Builds the message for ASK as a key/value string: only T0 has text and B0 is the only
      ' labelled button. DollarStatus is reset to 0 before the dialog is shown.
      ASKText = ""
      PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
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
    Finally
      If Not cmdORA Is Nothing Then
        cmdORA.Dispose()
      End If
    End Try

    End Sub

  ''' <summary>
  ''' The save-and-close work runs only when "030" is not listed in VerboteneVarianten. The menu is
  ''' notified of the end whether or not that check passes.
  ''' </summary>
  Private Sub KASTL030_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    If VerboteneVarianten.IndexOf("030") < 0 Then
      If tsm_TON.Checked = True Then
        KASOUT.SOUND(TonProgrammEnde, 1000)
      End If
      F7.BackColor = F7Farbe
      Me.Refresh()
      ' The thread sleeps after Refresh so the highlighted F7 colour is actually painted and
      ' visible for 100 ms before it is restored.
      Threading.Thread.Sleep(100)
      F7.BackColor = F7_FARBE_H
      ' Settings are saved before the connections are closed, because L_SETZE_VG reads and writes
      ' through cnnPGMKAIBS.
      L_SETZE_VG()
      Me.Dispose()

      cnnPGMDBIBS.Close()
      cnnPGMKAIBS.Close()
    End If
    ' Only a non-modal instance reports its end to the menu form, and only when a menu exists.
    If Not Me.Modal Then
      If Not AppVar.MENU Is Nothing Then AppVar.MENU.PGMEnde(Me.Name)
    End If
  End Sub

    Private Sub KASTL030_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub KASTL030_Layout(sender As Object, e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' Explicit end routine: it follows the same order as FormClosed, saving settings first, then
    ''' disposing the form and closing both connections.
    ''' </summary>
    Private Sub L_ENDE()
        L_SETZE_VG()

        Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

        Me.Close()
    End Sub

  ''' <summary>
  ''' Puts the cursor in the number field as soon as the form first appears.
  ''' </summary>
  Private Sub KASTL030_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
    H_NUMMER.Focus()
  End Sub

  Private Sub KASTL030_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint

  End Sub

#Region "DBugVG"
  ''' <summary>
  ''' Creates every shared adapter, table and state field and sets its start value before
  ''' InitializeComponent runs, so they already exist when the controls are created and their
  ''' handlers are wired.
  ''' </summary>
  Public Sub New()
    Me_Text = "030 Stammteilleistungen [30.11.2020]"
        AppVar = New AppVariable
        AppFarbe = New AppFarben
        cnnPGMDBIBS = New OdbcConnection
        cnnPGMKAIBS = New OdbcConnection
        daKAVOR = New OdbcDataAdapter
        dtKAVOR = New DataTable
        daKASFIT = New OdbcDataAdapter
        dtKASFIT = New DataTable
        daKASKAT = New OdbcDataAdapter
        dtKASKAT = New DataTable
        daKASKOA = New OdbcDataAdapter
        dtKASKOA = New DataTable
        daKASKOA_EKT = New OdbcDataAdapter
        dtKASKOA_EKT = New DataTable
        dtPROTO = New DataTable
        ' NewRow creates a detached row shaped by dtPROTO's current column set, which is still
        ' empty at this point.
        drPROTO = dtPROTO.NewRow
        daKASMAT = New OdbcDataAdapter
        dtKASMAT = New DataTable
        daKASMAT_ALL = New OdbcDataAdapter
        dtKASMAT_ALL = New DataTable
        ' The ma, lo, ge and tl field groups all start the same way: the tre flag is True, the gru
        ' flags are False, and the st1 to st5 counters and the zae counter are 0.
        matre = True
        magru = False
        magru_org = False
        mast1 = 0
        mast2 = 0
        mast3 = 0
        mast4 = 0
        mast5 = 0
        mazae = 0
        daKASLON = New OdbcDataAdapter
        dtKASLON = New DataTable
        daKASLON_ALL = New OdbcDataAdapter
        dtKASLON_ALL = New DataTable
        lotre = True
        logru = False
        logru_org = False
        lost1 = 0
        lost2 = 0
        lost3 = 0
        lost4 = 0
        lost5 = 0
        lozae = 0
        ozmas = ""
        daKASGER = New OdbcDataAdapter
        dtKASGER = New DataTable
        daKASGER_ALL = New OdbcDataAdapter
        dtKASGER_ALL = New DataTable
        getre = True
        gegru = False
        gegru_org = False
        gest1 = 0
        gest2 = 0
        gest3 = 0
        gest4 = 0
        gest5 = 0
        gezae = 0
        daKASSDA_EKT = New OdbcDataAdapter
        dtKASSDA_EKT = New DataTable
        daKASGEW = New OdbcDataAdapter
        dtKASGEW = New DataTable
        daKASTL = New OdbcDataAdapter
        dtKASTL = New DataTable
        cbKASTL = New OdbcCommandBuilder
        daKASTL_ALL = New OdbcDataAdapter
        dtKASTL_ALL = New DataTable
        tlgru = False
        tltre = True
        tlst1 = 0
        tlst2 = 0
        tlst3 = 0
        tlst4 = 0
        tlst5 = 0
        tlzae = 0
        daKASEKT = New OdbcDataAdapter
        dtKASEKT = New DataTable
        cbKASEKT = New OdbcCommandBuilder
        dtTL = New DataTable
        letztesFeld = False
        P_TRE = True
        ma_1 = ""
        StartMerker = True
        StartBatch = False
        ebene = 1
        nicht_da_pr = True
        AKT_FELD = ""
        P_SORT = ""
        loe_projekt = ""
        KeineEvents = False
        HITS = 0
        hits_ba = 0
        ADNR = 0
        uk_tl = ""
        uk_ma = ""
        uk_ge = ""
        uk_lo = ""
        ' Default window position and grid row height.
        X_POS = 100
        Y_POS = 100
        rsplitter = 0
        tlanz_zh = 25
        letzte_ka = ""
        ekt_i = 0
        ArtOrg = ""
        AusTabelle = ""
        tlsum_h = Decimal.Zero
        tlerg_e = Decimal.Zero
        tlsum_e = Decimal.Zero
        tlerg_h = Decimal.Zero
        ' The two factor fields start at one, while the sums and results start at zero.
        tlfak = Decimal.One
        tllei = Decimal.One
        NummerAlt = ""
        SDA_KA = ""
        LetzteGruppe = ""
        LLDRUCK = New DataSet
        LLDesignerAufrufen = False
        DruckVorlage = ""
        DruckenAktiv = False
        daDRUCK = New OdbcDataAdapter
        dtDRUCK = New DataTable
        AnzahlHinweise = 0
        dtPROVAR = New DataTable
        drPROVAR = dtPROVAR.NewRow
        lka_tl = ""
        lka_ma = ""
        lka_ge = ""
        lka_lo = ""

        ' Dieser Aufruf ist für den Komponenten-Designer erforderlich.
        InitializeComponent()
    End Sub
#End Region

  ''' <summary>
  ''' Starts the system calculator as a separate process. The Editor item below starts Notepad the
  ''' same way.
  ''' </summary>
  Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
    Process.Start("calc.exe")
  End Sub

  Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
    Process.Start("notepad.exe")
  End Sub

  ''' <summary>
  ''' F7 works in priority order, and each click performs only the first step that applies. It
  ''' clears the search field, otherwise ends an active print, otherwise closes the print panel,
  ''' otherwise leaves edit mode, otherwise returns from level 2, and otherwise closes the form.
  ''' </summary>
  Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
    ' A search field with text in it, or one that is merely visible, is cleared and hidden;
    ' nothing else happens on this click.
    If SUEIN.Value <> "" Or SUEIN.Visible Then
      SUEIN.Value = ""
      SUEIN.Visible = False
      H_NUMMER.Focus()
    Else
      F7.BackColor = F7Farbe
      Me.Refresh()
      Threading.Thread.Sleep(200)
      F7.BackColor = F7_FARBE_H
      Me.Refresh()
      If DruckenAktiv Then
        DruckenAktiv = False
      Else
        ' Closes the print panel with an animation: it flashes B_AB, undocks the panel and shrinks
        ' it from EKANZ.Width in steps of 20 with a repaint each step. With a start width of 1000,
        ' the step at 700 hides the first row of controls and the steps at 320 and 300 hide the
        ' second.
        If PANEL_VOR.Visible Then
          Dim farbe As Color = B_AB.BackColor
          B_AB.BackColor = Color.LightPink
          Me.Refresh()
          Threading.Thread.Sleep(200)
          B_AB.BackColor = farbe
          Me.Refresh()
          PANEL_VOR.Dock = DockStyle.None
          PANEL_VOR.Width = EKANZ.Width
          PANEL_VOR.Height = EKANZ.Height
          Try
            For breite As Integer = EKANZ.Width To 0 Step -20
              If breite >= 700 And breite <= 710 Then
                LB_VON.Visible = False
                LB_BIS.Visible = False
                DD_DRU.Visible = False
              End If
              If breite >= 300 And breite <= 320 Then
                STL_VON.Visible = False
                STL_BIS.Visible = False
                DD_DV.Visible = False
                B_OK.Visible = False
              End If
              PANEL_VOR.Width = breite
              Me.Refresh()
            Next
          Catch ex As Exception
          End Try
          ' Once the panel is hidden, all its controls are made visible again for the next
          ' opening, the function keys are re-enabled and the designer flag is cleared.
          PANEL_VOR.Visible = False
          LB_VON.Visible = True
          LB_BIS.Visible = True
          DD_DRU.Visible = True
          STL_VON.Visible = True
          STL_BIS.Visible = True
          DD_DV.Visible = True
          B_OK.Visible = True
          F7.Text = "F7: Ende"
          F1.Enabled = True
          F2.Enabled = True
          F5.Enabled = True
          F6.Enabled = True
          F7.Enabled = True
          F8.Enabled = True
          F11.Enabled = True
          F12.Enabled = True
          LLDesignerAufrufen = False
          H_NUMMER.Focus()
        Else
          ' The text "F7: Abbruch" marks edit mode. Cancelling hides the copy, delete and search
          ' controls, re-checks CB_LOE and returns to level 1.
          If F7.Text = "F7: Abbruch" Then
            F7.Text = "F7: Ende"
            H_COPY.Visible = False
            CB_LOE.Visible = False
            CB_LOE.Checked = True
            CB_SUCH.Visible = False
            ebene = 1
            L_SCHALTEN()
            L_ANZ()
            DollarStatus = 0
            H_NUMMER.Focus()
          Else
            If DruckenAktiv Then
              DruckenAktiv = False
            Else
              ' Level 2 steps back to level 1; only at level 1 does F7 close the form.
              If ebene = 2 Then
                ebene = 1
                L_SCHALTEN()
                L_ANZ()
                DollarStatus = 0
                H_NUMMER.Focus()
              Else
                Me.Close()
              End If
            End If
          End If
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' A WinForms button raises Click only for the left button, so a right press sets the designer
  ''' flag and fires the click in code. A left press clears the flag so an ordinary click prints
  ''' normally.
  ''' </summary>
  Private Sub F8_MouseDown(sender As Object, e As MouseEventArgs) Handles F8.MouseDown
    Select Case e.Button
      Case MouseButtons.Right
        LLDesignerAufrufen = True
        F8.PerformClick()
      Case MouseButtons.Left
        LLDesignerAufrufen = False
    End Select
  End Sub

  ''' <summary>
  ''' With the print panel open, F8 prints and then clicks F7 to run its panel-closing branch.
  ''' Otherwise F8 saves the part and returns to level 1.
  ''' </summary>
  Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
    F8.BackColor = F8Farbe
    Me.Refresh()
    Threading.Thread.Sleep(200)
    If PANEL_VOR.Visible Then
      F8.BackColor = F8_FARBE_H
      Me.Refresh()
      L_AUSGABE()
      F7.PerformClick()
      H_NUMMER.Focus()
    Else
      L_SPEICHERN_TL()
      ebene = 1
      L_SCHALTEN()
      F8.BackColor = F8_FARBE_H
      Me.Refresh()
      H_NUMMER.Focus()
    End If
  End Sub

  Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
    Me.Close()
  End Sub

  Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
    RECHNER()
  End Sub

  Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
    EDITOR()
  End Sub

  Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
    HardCopy(Me)
  End Sub

  Private Sub tsb_LOESCHEN_Click(sender As Object, e As EventArgs) Handles tsb_LOESCHEN.Click
    F12.PerformClick()
  End Sub

  Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click
    tsm_QUICKY.PerformClick()
  End Sub

  ''' <summary>
  ''' The form is disabled while the modal QUICKY dialog is open. Finally re-enables it even on the
  ''' early exit after an error.
  ''' </summary>
  Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click
    Dim frmQuicky As New QUICKY
    frmQuicky.QUICKY_NAM = Me.Name
    frmQuicky.QUICKY_BEZ = "030" & vbCrLf & "S t a m m t e i l l e i s t u n g e n"
    frmQuicky.ShowInTaskbar = False
    Try
      Me.Enabled = False
      frmQuicky.AutoScroll = True
      frmQuicky.ShowInTaskbar = False
      frmQuicky.ShowDialog()
      frmQuicky.Dispose()
    Catch ex As Exception
      Dim fehler As New Fehlermeldung(New StackTrace, ex, False, "")
      Exit Sub
    Finally
      Me.Enabled = True
    End Try
    ' A follow-up program set in FolgeProgramm triggers F7, so the form goes through its normal
    ' exit path.
    If FolgeProgramm <> "" Then
      F7.PerformClick()
    End If
  End Sub

  Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
    tsm_NORM.PerformClick()
  End Sub

  ''' <summary>
  ''' Ignored while StartMerker is set. Otherwise it resets the form to fixed geometry (1230 by 750
  ''' at 0,0) and fixed splitter distances, then saves these as the new settings at once.
  ''' </summary>
  Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
    If StartMerker Then Exit Sub
    X_POS = 0
    Y_POS = 0
    Me.Width = 1230
    Me.Height = 750
    SPLITTER_VER.SplitterDistance = 400
    SPLITTER_LIH.SplitterDistance = 400
    SPLITTER_HRE.SplitterDistance = 190
    Me.WindowState = FormWindowState.Normal
    Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
    L_SETZE_VG()
  End Sub

  ''' <summary>
  ''' CB_GE, CB_MA and CB_LO act as a group in which one box stays checked. A click that leaves the
  ''' box unchecked re-checks it; a click that leaves it checked unchecks the other two and shows
  ''' only the matching grid.
  ''' </summary>
  Private Sub CB_GE_MouseClick(sender As Object, e As MouseEventArgs) Handles CB_GE.MouseClick
    If Not CB_GE.Checked Then
      CB_GE.Checked = True
    Else
      CB_MA.Checked = False
      CB_LO.Checked = False
      LOANZ.Hide()
      MAANZ.Hide()
      GEANZ.Show()
    End If
  End Sub

  Private Sub CB_MA_MouseClick(sender As Object, e As MouseEventArgs) Handles CB_MA.MouseClick
    If Not CB_MA.Checked Then
      CB_MA.Checked = True
    Else
      CB_LO.Checked = False
      CB_GE.Checked = False
      GEANZ.Hide()
      LOANZ.Hide()
      MAANZ.Show()
    End If
  End Sub

  Private Sub CB_LO_MouseClick(sender As Object, e As MouseEventArgs) Handles CB_LO.MouseClick
    If Not CB_LO.Checked Then
      CB_LO.Checked = True
    Else
      CB_MA.Checked = False
      CB_GE.Checked = False
      GEANZ.Hide()
      MAANZ.Hide()
      LOANZ.Show()
    End If
  End Sub

  Private Sub KASTL030_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
    Dim posX As Integer = Me.Location.X
    Dim posY As Integer = Me.Location.Y
    Me.iBS_SetStatusText("")
    Me.Refresh()
  End Sub

  ''' <summary>
  ''' The button text holds the state: "Ein" switches to the tree view via L_TL_TREE, anything else
  ''' reloads the flat list via L_HOLE_TL.
  ''' </summary>
  Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
    If F2.Text = "F2: Struktur Ein" Then
      F2.Text = "F2: Struktur Aus"
      L_TL_TREE()
    Else
      F2.Text = "F2: Struktur Ein"
      L_HOLE_TL()
    End If
  End Sub

  ''' <summary>
  ''' Moves the grid's active row up one and loads its TNR into H_NUMMER. When there is no active
  ''' row, the exception path still calls L_ANZ with the number unchanged. F6 does the same
  ''' downwards.
  ''' </summary>
  Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
    Dim farbe As Color = F5.BackColor
    F5.BackColor = Color.AntiqueWhite
    Me.Refresh()
    Threading.Thread.Sleep(200)
    F5.BackColor = farbe
    Me.Refresh()
    TLANZ.PerformAction(UltraGridAction.AboveRow, False, False)
    Try
      H_NUMMER.Value = iBSStr(TLANZ.ActiveRow.Cells("TNR").Value).Trim()
      L_ANZ()
    Catch ex As Exception
      L_ANZ()
    End Try
  End Sub

  Private Sub F6_Click(sender As Object, e As EventArgs) Handles F6.Click
    Dim farbe As Color = F6.BackColor
    F6.BackColor = Color.AntiqueWhite
    Me.Refresh()
    Threading.Thread.Sleep(200)
    F6.BackColor = farbe
    Me.Refresh()
    TLANZ.PerformAction(UltraGridAction.BelowRow, False, False)
    Try
      H_NUMMER.Value = iBSStr(TLANZ.ActiveRow.Cells("TNR").Value).Trim()
      L_ANZ()
    Catch ex As Exception
      L_ANZ()
    End Try
  End Sub

  Private Sub F12_Click(sender As Object, e As EventArgs) Handles F12.Click
    L_LOESCHEN()
  End Sub

  ''' <summary>
  ''' The size items work as a group. A click that leaves this item unchecked re-checks it and just
  ''' reopens the menu; otherwise the other sizes are unchecked, the list is reloaded with L_HOLE_TL
  ''' and the dropdowns are reopened so the menu stays open. tsm_08 matches the "8" that L_SETZE_VG
  ''' writes when no other size is checked.
  ''' </summary>
  Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
    If Not tsm_08.Checked Then
      tsm_08.Checked = True
      tsm_OPTIONEN.ShowDropDown()
      tsm_GRAD.ShowDropDown()
      Exit Sub
    End If
    tsm_09.Checked = False
    tsm_10.Checked = False
    tsm_11.Checked = False
    tsm_12.Checked = False
    L_HOLE_TL()
    tsm_OPTIONEN.ShowDropDown()
    tsm_GRAD.ShowDropDown()
  End Sub

  Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
    If Not tsm_09.Checked Then
      tsm_09.Checked = True
      tsm_OPTIONEN.ShowDropDown()
      tsm_GRAD.ShowDropDown()
      Exit Sub
    End If
    tsm_08.Checked = False
    tsm_10.Checked = False
    tsm_11.Checked = False
    tsm_12.Checked = False
    L_HOLE_TL()
    tsm_OPTIONEN.ShowDropDown()
    tsm_GRAD.ShowDropDown()
  End Sub
End Class
