' Saves and restores this form's per-user print and display options, and runs its startup
' sequence. L_SETZE_VG reads the KAVOR row for this form name and user, writes the current state
' of checkboxes, menu items, window geometry and splitter into the DRVOR string with PutItemID,
' and stores it back through builder-generated commands. L_START checks access, opens both ODBC
' connections, sets up the three grids and the KABKOA adapter, runs the loaders, then asks about
' recalculation and display mode before filling the display with L_ANZ. The menu handlers rebuild
' the display with L_ANZ and reopen the option menus. ASK and L_ANZ report their outcome through
' the shared DollarStatus, which callers reset or read right around each call.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports Infragistics.Win.Printing
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports GL

Partial Public Class KABUR255
  Inherits CYLARIA.ENTW.iBS.iBSForm

  ''' <summary>
  ''' Needs an existing KAVOR row for this program and user: on an empty result Rows(0) throws, the
  ''' outer Catch reports it, and nothing is saved.
  ''' </summary>
  Private Sub L_SETZE_VG()

    Dim myCmd As New Odbc.OdbcCommand()
    Dim DBCommand As New Odbc.OdbcCommand()
    Dim dbData As Odbc.OdbcDataReader
    Dim myTrans As Odbc.OdbcTransaction
    Dim CNNText As String = ""
    Dim dtTemp As DataTable
    Dim daTEMP As OdbcDataAdapter
    Dim cbPRTVOR As OdbcCommandBuilder

    myCmd.Parameters.Clear()

    Try

      myCmd.Connection = cnnPGMKAIBS
      myCmd.CommandText = "SELECT * FROM KAVOR " &
              "WHERE PROGRAMM = ? and BENUTZER = ?"
      ' ODBC binds "?" placeholders by position, so PROGRAMM must be added before BENUTZER to
      ' match the WHERE clause.
      myCmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
      myCmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
      myCmd.CommandType = CommandType.Text
      daKAVOR.SelectCommand = myCmd
      ' Clearing first keeps rows from an earlier call out of the table, so Rows(0) is the row
      ' just read.
      dtKAVOR.Clear()
      daKAVOR.Fill(dtKAVOR)

      ' The builder derives its commands from the select; GetUpdateCommand throws if KAVOR's
      ' columns give it no primary key or unique column, and then the Catch ends the save.
      Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
      daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
      daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
      daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

      Dim strTMP As String = ""
      strTMP = dtKAVOR.Rows(0).Item("DRVOR")
      Dim newRow As DataRow
      ' newRow is the row that was read, not a new one, so assigning DRVOR below marks it Modified
      ' and Update issues an UPDATE, not an INSERT.
      newRow = dtKAVOR.Rows(0)

      PutItemID(strTMP, "DD_DRU", DD_DRU.Text) 'Drucker
      ' With none of the three boxes checked no AUSGABE call is made, so strTMP keeps whatever
      ' AUSGABE text it was read with.
      If CB_PDF.Checked Then
        PutItemID(strTMP, "AUSGABE", "P") 'Ausgabeart: PDF
      ElseIf CB_VOR.Checked Then
        PutItemID(strTMP, "AUSGABE", "V") 'Ausgabeart: Vorschau auf Bildschirm
      ElseIf CB_DRD.Checked Then
        PutItemID(strTMP, "AUSGABE", "D") 'Ausgabeart: Drucker
      End If

      Try
        ' A failure here returns without saving anything, including the items already set above;
        ' the outer Finally still disposes myCmd.
        PutItemID(strTMP, "tsb_KA", tsb_KA.Text)  'Pfad für PDF Dateien
      Catch ex As Exception
        Exit Sub
      End Try

      ' Flags are stored as "T" or "F". Several keys differ from their control names (tsm_UKA as
      ' "UKA", tsm_QUER as "PDF_QUER", tsm_FORMEL as "FORMEL"), so code reading DRVOR must use the
      ' key strings written here.
      If tsm_SCHRIST.Checked Then
        PutItemID(strTMP, "tsm_SCHRIST", "T")
      Else
        PutItemID(strTMP, "tsm_SCHRIST", "F")
      End If

      If CB_NOTIZ.Checked Then
        PutItemID(strTMP, "CB_NOTIZ", "T")
      Else
        PutItemID(strTMP, "CB_NOTIZ", "F")
      End If

      If CB_EFB1A.Checked Then
        PutItemID(strTMP, "CB_EFB1A", "T")
      Else
        PutItemID(strTMP, "CB_EFB1A", "F")
      End If

      If tsm_KOM.Checked Then
        PutItemID(strTMP, "tsm_KOM", "T")
      Else
        PutItemID(strTMP, "tsm_KOM", "F")
      End If

      If tsm_KECK.Checked Then
        PutItemID(strTMP, "tsm_KECK", "T")
      Else
        PutItemID(strTMP, "tsm_KECK", "F")
      End If

      If tsm_KA0.Checked Then
        PutItemID(strTMP, "tsm_KA0", "T")
      Else
        PutItemID(strTMP, "tsm_KA0", "F")
      End If

      If tsm_DAT.Checked Then
        PutItemID(strTMP, "tsm_DAT", "T")
      Else
        PutItemID(strTMP, "tsm_DAT", "F")
      End If

      If tsm_ZG_ENDE.Checked Then
        PutItemID(strTMP, "tsm_ZG_ENDE", "T")
      Else
        PutItemID(strTMP, "tsm_ZG_ENDE", "F")
      End If

      If tsm_EKT_ML.Checked Then
        PutItemID(strTMP, "tsm_EKT_ML", "T")
      Else
        PutItemID(strTMP, "tsm_EKT_ML", "F")
      End If

      If tsm_EKT_ZFA.Checked Then
        PutItemID(strTMP, "tsm_EKT_ZFA", "T")
      Else
        PutItemID(strTMP, "tsm_EKT_ZFA", "F")
      End If

      If tsm_VAWE.Checked Then
        PutItemID(strTMP, "tsm_VAWE", "T")
      Else
        PutItemID(strTMP, "tsm_VAWE", "F")
      End If

      If tsm_UKA.Checked Then
        PutItemID(strTMP, "UKA", "T")
      Else
        PutItemID(strTMP, "UKA", "F")
      End If

      If tsm_KFAKTOR.Checked Then
        PutItemID(strTMP, "tsm_KFAKTOR", "T")
      Else
        PutItemID(strTMP, "tsm_KFAKTOR", "F")
      End If

      If tsm_ZFAKTOR.Checked Then
        PutItemID(strTMP, "tsm_ZFAKTOR", "T")
      Else
        PutItemID(strTMP, "tsm_ZFAKTOR", "F")
      End If

      If tsm_EKTBEZ.Checked Then
        PutItemID(strTMP, "EKTBEZ", "T")
      Else
        PutItemID(strTMP, "EKTBEZ", "F")
      End If

      If tsm_KOF.Checked Then
        PutItemID(strTMP, "KOF", "T")
      Else
        PutItemID(strTMP, "KOF", "F")
      End If

      If tsm_ZEP.Checked Then
        PutItemID(strTMP, "tsm_ZEP", "T")
      Else
        PutItemID(strTMP, "tsm_ZEP", "F")
      End If

      If tsm_FORMEL.Checked Then
        PutItemID(strTMP, "FORMEL", "T")
      Else
        PutItemID(strTMP, "FORMEL", "F")
      End If

      If tsm_FIKTIV.Checked Then
        PutItemID(strTMP, "FIKTIV", "T")
      Else
        PutItemID(strTMP, "FIKTIV", "F")
      End If

      If tsm_EP_NULL.Checked Then
        PutItemID(strTMP, "EP_NULL", "T")
      Else
        PutItemID(strTMP, "EP_NULL", "F")
      End If

      If tsm_EKT_NULL.Checked Then
        PutItemID(strTMP, "EKT_NULL", "T")
      Else
        PutItemID(strTMP, "EKT_NULL", "F")
      End If

      If tsm_EXART_EXCEL.Checked Then
        PutItemID(strTMP, "EXART_EXCEL", "T")
      Else
        PutItemID(strTMP, "EXART_EXCEL", "F")
      End If

      If tsm_EXART_PDF.Checked Then
        PutItemID(strTMP, "EXART_PDF", "T")
      Else
        PutItemID(strTMP, "EXART_PDF", "F")
      End If

      If tsm_QUER.Checked Then
        PutItemID(strTMP, "PDF_QUER", "T")
      Else
        PutItemID(strTMP, "PDF_QUER", "F")
      End If

      ' The first checked size from 9 to 12 wins; when none is checked "8" is stored, so 8 is the
      ' fallback.
      If tsm_09.Checked Then
        PutItemID(strTMP, "GRAD", "9")
      ElseIf tsm_10.Checked Then
        PutItemID(strTMP, "GRAD", "10")
      ElseIf tsm_11.Checked Then
        PutItemID(strTMP, "GRAD", "11")
      ElseIf tsm_12.Checked Then
        PutItemID(strTMP, "GRAD", "12")
      Else
        PutItemID(strTMP, "GRAD", "8")
      End If

      If tsm_SW.Checked Then
        PutItemID(strTMP, "SCHWARZ_WEISS", "T")
      Else
        PutItemID(strTMP, "SCHWARZ_WEISS", "F")
      End If

      If tsm_TLANZ.Checked Then
        PutItemID(strTMP, "TL_ANZ", "T")
      Else
        PutItemID(strTMP, "TL_ANZ", "F")
      End If

      If tsm_TLANZ_OSNR.Checked Then
        PutItemID(strTMP, "TL_ANZ_OSNR", "T")
      Else
        PutItemID(strTMP, "TL_ANZ_OSNR", "F")
      End If

      If tsm_EKTANZ_OTLNR.Checked Then
        PutItemID(strTMP, "tsm_EKTANZ_OTLNR", "T")
      Else
        PutItemID(strTMP, "tsm_EKTANZ_OTLNR", "F")
      End If

      If tsm_EKTANZ_OEKNR.Checked Then
        PutItemID(strTMP, "tsm_EKTANZ_OEKNR", "T")
      Else
        PutItemID(strTMP, "tsm_EKTANZ_OEKNR", "F")
      End If

      ' ZG_AUS has no Else branch: with none of the four items checked, strTMP keeps its previous
      ' ZG_AUS text.
      If tsm_ZG_O.Checked Then
        PutItemID(strTMP, "ZG_AUS", "O")
      ElseIf tsm_ZG_A.Checked Then
        PutItemID(strTMP, "ZG_AUS", "A")
      ElseIf tsm_ZG_S.Checked Then
        PutItemID(strTMP, "ZG_AUS", "S")
      ElseIf tsm_ZG_P.Checked Then
        PutItemID(strTMP, "ZG_AUS", "P")
      End If

      ' Checked from U downwards; if no TLB item is checked "0" is written.
      If tsm_TLB_U.Checked Then
        PutItemID(strTMP, "TLB", "U")
      ElseIf tsm_TLB_40.Checked Then
        PutItemID(strTMP, "TLB", "40")
      ElseIf tsm_TLB_30.Checked Then
        PutItemID(strTMP, "TLB", "30")
      ElseIf tsm_TLB_20.Checked Then
        PutItemID(strTMP, "TLB", "20")
      ElseIf tsm_TLB_10.Checked Then
        PutItemID(strTMP, "TLB", "10")
      Else
        PutItemID(strTMP, "TLB", "0")
      End If

      If Me.WindowState = FormWindowState.Maximized Then
        PutItemID(strTMP, "MERKER_MAX", "T")
      Else
        PutItemID(strTMP, "MERKER_MAX", "F")
      End If

      ' Position and size are saved in every window state, so while maximized they hold whatever
      ' Location, Width and Height report then.
      PutItemID(strTMP, "X_POS", Me.Location.X)
      PutItemID(strTMP, "Y_POS", Me.Location.Y)
      PutItemID(strTMP, "ME_X", Me.Width)
      PutItemID(strTMP, "ME_Y", Me.Height)

      Try
        ' ActiveRow is Nothing when no grid row is active; the empty Catch skips DRANZ_ZH instead
        ' of aborting the whole save.
        PutItemID(strTMP, "DRANZ_ZH", iBSInt(DRANZ.ActiveRow.Height))
      Catch ex As Exception
      End Try

      Dim intTmp As Integer = SPLITTER_HOR.SplitterDistance
      PutItemID(strTMP, "SPLITTER_HOR", intTmp) 'Breite des Hilfsfensters

      If CB_PROSUM_NS.Checked Then
        PutItemID(strTMP, "CB_PROSUM_NS", "T")
      Else
        PutItemID(strTMP, "CB_PROSUM_NS", "F")
      End If

      If CB_PZ0.Checked Then
        PutItemID(strTMP, "CB_PZ0", "T")
      Else
        PutItemID(strTMP, "CB_PZ0", "F")
      End If

      newRow.Item("DRVOR") = strTMP
      ' PROGRAMM and BENUTZER get the same values the WHERE clause used, so the row keeps the key
      ' it was read by.
      newRow.Item("PROGRAMM") = Me.Name
      newRow.Item("BENUTZER") = AppVar.BENUTZER
      ' The generated UPDATE matches on the original column values; if the row was changed
      ' elsewhere since Fill, Update throws and the Catch below reports it.
      daKAVOR.Update(dtKAVOR)

    Catch ex As Exception
      ' The error goes to Fehlermeldung with the current stack trace; there is no retry.
      Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
      Exit Sub
    Finally
      If Not myCmd Is Nothing Then myCmd.Dispose()
    End Try

  End Sub

  Public Sub L_START()

    ' For a blocked variant the message is shown and the form closed before any connection is
    ' opened or grid set up.
    If VerboteneVarianten.IndexOf("255") >= 0 Then
      ASKText = ""
      PutItemID(ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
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
      PutItemID(ASKText, "BI", "!")
      ' ASK returns its result in DollarStatus, so it is reset before every ASK call here.
      DollarStatus = 0
      ASK()
      Me.Close()
      Exit Sub
    End If

    KASOUT.START_INI()
    L_SCHRIST()
    PALAB(Me)
    StartMerker = True
    SPLITTER_HOR.Hide()
    DRANZ.Hide() : DRANZ.Dock = DockStyle.Fill
    ZFANZ.Hide() : ZFANZ.Dock = DockStyle.Top
    KAANZ.Hide() : KAANZ.Dock = DockStyle.Bottom

    ' A failed open only sets DollarStatus to -999 and startup goes on; the KABKOA fill below then
    ' fails, reports through Fehlermeldung and ends L_START.
    Try

      cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
      cnnPGMDBIBS.Open()
      cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
      cnnPGMKAIBS.Open()

    Catch ex As Exception

      DollarStatus = -999

    End Try

    ' All three grids get identical company, program, user, layout name and connection values;
    ' keep them in step when one changes.
    DRANZ.iBSFirma = AppVar.FIRMA
    DRANZ.iBSProgramm = Me.Name
    DRANZ.iBSBenutzer = AppVar.BENUTZER
    DRANZ.iBSLayoutName = "STANDARD"
    DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
    DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

    ZFANZ.iBSFirma = AppVar.FIRMA
    ZFANZ.iBSProgramm = Me.Name
    ZFANZ.iBSBenutzer = AppVar.BENUTZER
    ZFANZ.iBSLayoutName = "STANDARD"
    ZFANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
    ZFANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

    KAANZ.iBSFirma = AppVar.FIRMA
    KAANZ.iBSProgramm = Me.Name
    KAANZ.iBSBenutzer = AppVar.BENUTZER
    KAANZ.iBSLayoutName = "STANDARD"
    KAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
    KAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

    Me.Text = Me_Text
    Me.AutoScroll = True

    iBS_SetStatusTextWidth(9999)
    iBS_StatusStrip.ForeColor = STATUS_FARBE_V
    iBS_StatusStrip.BackColor = STATUS_FARBE_H

    ' On short screens the form is shrunk to 50 pixels less than the screen height, e.g.
    ' SCREEN_VER 768 gives Height 718, and the panel loses its bottom anchor.
    If SCREEN_VER < 1024 Then
      DRANZ_PANEL.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
      Me.Height = SCREEN_VER - 50
    End If

    Dim myCmd As New Odbc.OdbcCommand()
    Dim DBCommand As New Odbc.OdbcCommand()
    Dim dbData As Odbc.OdbcDataReader
    Dim myTrans As Odbc.OdbcTransaction
    Dim CNNText As String = ""
    Dim dtTemp As DataTable
    Dim daTEMP As OdbcDataAdapter
    Dim cbPRTVOR As OdbcCommandBuilder

    myCmd.Parameters.Clear()

    'Tabelle KABKOA
    Try

      myCmd.Connection = cnnPGMKAIBS
      ' dtKABKOA is replaced by a new table filled from this select; the builder commands below
      ' are attached to daKABKOA so later Update calls on it can write rows.
      myCmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"
      myCmd.CommandType = CommandType.Text
      daKABKOA.SelectCommand = myCmd

      dtKABKOA = New DataTable
      daKABKOA.Fill(dtKABKOA)

    Catch ex As Exception
      Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
      Exit Sub
    Finally
    End Try

    ' Setup errors end L_START before the loaders, dialogs and display build run.
    Try

      cbKABKOA = New OdbcCommandBuilder(daKABKOA)
      daKABKOA.InsertCommand = cbKABKOA.GetInsertCommand(True)
      daKABKOA.UpdateCommand = cbKABKOA.GetUpdateCommand(True)
      daKABKOA.DeleteCommand = cbKABKOA.GetDeleteCommand(True)

    Catch ex As Exception
      Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
      Exit Sub
    Finally
    End Try

    ' The option checks read below (tsm_EXART_PDF, tsm_EKTANZ, tsm_TLANZ) are evaluated only after
    ' these calls.
    L_HOLE_VG()
    L_HOLE_MT()
    L_HOLE_BA()
    L_HOLE_KA()

    ' The TLB submenu is shown only while PDF export is checked.
    If tsm_EXART_PDF.Checked Then tsm_TLB.Visible = True Else tsm_TLB.Visible = False

    F7.ForeColor = F7_FARBE_V
    F7.BackColor = F7_FARBE_H
    F8.ForeColor = F8_FARBE_V
    F8.BackColor = F8_FARBE_H
    Me.DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
    Me.DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
    tsm_MH_LV.Checked = True
    tssb_MH.ToolTipText = "Mengenherkunft: LV-Mengen"
    tssb_MH.Text = "Mengenherkunft: LV-Mengen"
    tssb_MH.ForeColor = Color.Blue
    tssb_MH.BackColor = HeaderFarbe
    ' Recalculation is offered only when Nur1OZ is empty; any DollarStatus other than 1 after ASK
    ' skips L_NR.
    If Nur1OZ = "" Then
      ASKText = ""
      PutItemID(ASKText, "T0", "Soll das gesamte Projekt zuerst neu berechnet werden?")
      PutItemID(ASKText, "T1", "")
      PutItemID(ASKText, "T2", "Hinweis: Sinnvoll, wenn das gesamte Projekt anschließend gedruckt werden soll.")
      PutItemID(ASKText, "T3", "")
      PutItemID(ASKText, "T4", "")
      PutItemID(ASKText, "T5", "")
      PutItemID(ASKText, "B0", "OK")
      PutItemID(ASKText, "B1", "Keine Nachrechnung")
      PutItemID(ASKText, "B2", "")
      PutItemID(ASKText, "B3", "")
      PutItemID(ASKText, "B4", "")
      PutItemID(ASKText, "B5", "")
      PutItemID(ASKText, "BI", "?")
      DollarStatus = 0
      ASK()
      If DollarStatus = 1 Then L_NR()
    End If

    iBS_SetStatusText("")
    Me.Refresh()
    '-- Anlage wahl ------------
    If tsm_EKTANZ.Checked = True And tsm_TLANZ.Checked = True Then tsm_EKTANZ.Checked = False
    If tsm_EKTANZ.Checked = False And tsm_TLANZ.Checked = False Then
      ASKText = ""
      PutItemID(ASKText, "T0", "Wählen Sie bitte die Art der Anzeige der Urkalkulation:")
      PutItemID(ASKText, "T1", "")
      PutItemID(ASKText, "T2", "EKT Anzeige wenn Sie mit der 'EKT Kalkulation' arbeiten, sonst ggf. die TL Anzeige.")
      PutItemID(ASKText, "T3", "")
      PutItemID(ASKText, "T4", "Hinweis: Die Art der Anzeige ist jederzeit über 'Optionen' änderbar!")
      PutItemID(ASKText, "T5", "")
      PutItemID(ASKText, "B0", "EKT Anzeige")
      PutItemID(ASKText, "B1", "TL Anzeige")
      PutItemID(ASKText, "B2", "")
      PutItemID(ASKText, "B3", "")
      PutItemID(ASKText, "B4", "")
      PutItemID(ASKText, "B5", "")
      PutItemID(ASKText, "BI", "!")
      DollarStatus = 0
      ASK()
      If DollarStatus = 1 Then tsm_EKTANZ.Checked = True Else tsm_TLANZ.Checked = True
    End If
    '-- Anlage wahl END ------------

    If Nur1OZ = "" Then
      ' Empty string to ten Z characters is the full OZ range.
      Dim OZVON As String = "" ' BIS alle
      Dim OZBIS As String = "ZZZZZZZZZZ"
      L_ANZ(OZVON, OZBIS)
      ' -999 from L_ANZ is reset and answered with F7 and an early exit. Any other negative value
      ' switches to the EKT display and retries the full range once, without checking the retry's
      ' DollarStatus.
      If DollarStatus = -999 Then
        DollarStatus = 0
        F7.PerformClick()
        Exit Sub
      ElseIf DollarStatus < 0 Then
        tsm_TLANZ.Checked = False
        tsm_EKTANZ.Checked = True
        OZVON = "" ' nur eine
        OZBIS = "ZZZZZZZZZZ"
        L_ANZ(OZVON, OZBIS)
      End If
    Else
      ' With a single OZ the range runs from Nur1OZ to itself, then F11 is clicked; DollarStatus
      ' is not checked here.
      L_ANZ(Nur1OZ, Nur1OZ) ' nur eine
      F11.PerformClick()
    End If

    L_LESE_KA()

    tsb_KAL.Checked = True
    DRANZ.Focus()
    CB_PROSUM.Checked = True
    CB_PROZUS.Checked = True

    L_F7_MOVE("R")

  End Sub

  ''' <summary>
  ''' Bold when SCHRIST is "Bold" or tsm_SCHRIST is checked, even if SCHRIST is "Regular"; any other
  ''' SCHRIST value with the item unchecked leaves fonts as they are. A_PROJEKT stays bold in both
  ''' styles, at 9 or 8 points.
  ''' </summary>
  Private Sub L_SCHRIST()

    If SCHRIST = "Bold" Then

      ' Only the form's direct child controls get a font assigned; nested controls follow only
      ' through WinForms' ambient font inheritance.
      For Each Steuerelement As Control In Me.Controls
        Steuerelement.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
      Next
      A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

    ElseIf tsm_SCHRIST.Checked Then

      For Each Steuerelement As Control In Me.Controls
        Steuerelement.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
      Next
      A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

    ElseIf SCHRIST = "Regular" Then

      For Each Steuerelement As Control In Me.Controls
        Steuerelement.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
      Next
      A_PROJEKT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

    End If

  End Sub

  ''' <summary>
  ''' Rebuilds the display over "" to six Z characters, a shorter upper bound than the ten used by
  ''' L_START and the display-mode handlers, then reopens the options menu, which the click closed.
  ''' </summary>
  Private Sub tsm_VAWE_Click(sender As Object, e As EventArgs) Handles tsm_VAWE.Click

    Dim OZVON As String = ""
    Dim OZBIS As String = "ZZZZZZ"
    L_ANZ(OZVON, OZBIS)

    tsm_OPTIONEN.ShowDropDown()

  End Sub

  ''' <summary>
  ''' The nested submenu can only open while its parent is open, so the outer menu is shown first.
  ''' </summary>
  Private Sub tsm_DAT_Click(sender As Object, e As EventArgs) Handles tsm_DAT.Click

    Dim OZVON As String = ""
    Dim OZBIS As String = "ZZZZZZ"
    L_ANZ(OZVON, OZBIS)

    tsm_OPTIONEN.ShowDropDown()
    tsm_DRUAUS.ShowDropDown()

  End Sub

  ''' <summary>
  ''' No L_ANZ call here, so the displayed grid stays as it is; only the menus are reopened.
  ''' </summary>
  Private Sub tsm_ZG_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ZG_ENDE.Click

    tsm_OPTIONEN.ShowDropDown()
    tsm_DRUAUS.ShowDropDown()

  End Sub

  Private Sub tsm_KOM_Click(sender As Object, e As EventArgs) Handles tsm_KOM.Click

    Dim OZVON As String = ""
    Dim OZBIS As String = "ZZZZZZ"
    L_ANZ(OZVON, OZBIS)

    tsm_OPTIONEN.ShowDropDown()
    tsm_DRUAUS.ShowDropDown()

  End Sub

  Private Sub tsm_KECK_Click(sender As Object, e As EventArgs) Handles tsm_KECK.Click

    Dim OZVON As String = ""
    Dim OZBIS As String = "ZZZZZZ"
    L_ANZ(OZVON, OZBIS)

    tsm_OPTIONEN.ShowDropDown()
    tsm_DRUAUS.ShowDropDown()

  End Sub

  Private Sub tsm_KA0_Click(sender As Object, e As EventArgs) Handles tsm_KA0.Click

    tsm_OPTIONEN.ShowDropDown()
    tsm_DRUAUS.ShowDropDown()

  End Sub

  ''' <summary>
  ''' Rebuilds the display but, unlike the handlers above, does not reopen any menu.
  ''' </summary>
  Private Sub tsm_EKT_ML_Click(sender As Object, e As EventArgs) Handles tsm_EKT_ML.Click

    Dim OZVON As String = ""
    Dim OZBIS As String = "ZZZZZZ"
    L_ANZ(OZVON, OZBIS)

  End Sub

  Private Sub tsm_EKT_ZFA_Click(sender As Object, e As EventArgs) Handles tsm_EKT_ZFA.Click

    Dim OZVON As String = ""
    Dim OZBIS As String = "ZZZZZZ"
    L_ANZ(OZVON, OZBIS)

  End Sub

  ''' <summary>
  ''' If the item is unchecked at this point it is checked again and nothing is rebuilt, so the
  ''' active mode can't be switched off by clicking it. Otherwise EKT is cleared and the full range
  ''' rebuilt, with no menu reopened.
  ''' </summary>
  Private Sub tsm_TLANZ_Click(sender As Object, e As EventArgs) Handles tsm_TLANZ.Click

    If tsm_TLANZ.Checked = False Then tsm_TLANZ.Checked = True : Exit Sub

    tsm_EKTANZ.Checked = False

    L_ANZ("", "ZZZZZZZZZZ")

  End Sub

  ''' <summary>
  ''' Reopens three menu levels, outermost first, to return to the item just clicked.
  ''' </summary>
  Private Sub tsm_TLANZ_OSNR_Click(sender As Object, e As EventArgs) Handles tsm_TLANZ_OSNR.Click

    Dim OZVON As String = ""
    Dim OZBIS As String = "ZZZZZZZZZZ"
    L_ANZ(OZVON, OZBIS)

    tsm_OPTIONEN.ShowDropDown()
    tsm_ANZART.ShowDropDown()
    tsm_TLANZ.ShowDropDown()

  End Sub

  ''' <summary>
  ''' Mirrors the TL handler, but after rebuilding it also reopens the options and display-mode
  ''' menus.
  ''' </summary>
  Private Sub tsm_EKTANZ_Click(sender As Object, e As EventArgs) Handles tsm_EKTANZ.Click

    If tsm_EKTANZ.Checked = False Then tsm_EKTANZ.Checked = True : Exit Sub

    tsm_TLANZ.Checked = False

    L_ANZ("", "ZZZZZZZZZZ")

    tsm_OPTIONEN.ShowDropDown()
    tsm_ANZART.ShowDropDown()

  End Sub

End Class
