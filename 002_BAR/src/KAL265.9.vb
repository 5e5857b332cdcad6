' Sets up and tears down a form that prepares a print or export run. On Load, L_START checks
' access, opens two ODBC connections and builds editable adapters for KABKOA (held in BAR_Global)
' and KABPRZ. It then styles the controls, restores the last selections through the L_HOLE_* calls
' and fills the printer list. F5, F7/Escape and F8 are routed to their buttons. F5 starts
' L_DRUCKEN_AUF in designer mode, and F7 either clears drucken_aktiv or closes the form. On close,
' L_SETZE_VG and L_SETZE_EF run before the connections are closed.
Option Explicit On
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports System.Threading
Imports System.Resources
Imports Infragistics.Win.UltraWinEditors
Imports BAR.TextBoxMaxLength
Imports GL

Partial Friend Class KAL265
  Inherits Global.CYLARIA.ENTW.iBS.iBSForm

  Private Me_Text As String = "265 Formblatt 221 [EFB 1a] [03.03.2024]"

  ''' <summary>
  ''' Supplies the two connection strings, the ADMINISTRATOR and LL_MitDesigner flags that gate F5,
  ''' and the MENU object notified on close.
  ''' </summary>
  Private AppVar As New AppVariable
  Private AppFarbe As New AppFarben

  ''' <summary>
  ''' Both connections are opened in L_START and closed in KAL265_FormClosed; an open failure is
  ''' only recorded in DollarStatus.
  ''' </summary>
  Private cnnPGMDBIBS As New Odbc.OdbcConnection
  Private cnnPGMKAIBS As New Odbc.OdbcConnection
  Private x_pos As Integer = 0, y_pos As Integer = 0

  Private daGLFIRMA As New Odbc.OdbcDataAdapter
  Private dtGLFIRMA As New System.Data.DataTable

  Private daKAVOR As New Odbc.OdbcDataAdapter
  Private dtKAVOR As New System.Data.DataTable

  Private daKABPRO As New Odbc.OdbcDataAdapter
  Private dtKABPRO As New System.Data.DataTable

  Private daKABPRZ As New Odbc.OdbcDataAdapter
  Private dtKABPRZ As New System.Data.DataTable

  Private daKABPOS As New Odbc.OdbcDataAdapter
  Private dtKABPOS As New System.Data.DataTable

  Private BAUAKTE_PROJEKT As String = ""

  Private P_TRE As Boolean = True

  ''' <summary>
  ''' Stays True until the first Paint event, so the initial focus is set exactly once.
  ''' </summary>
  Private StartMerker As Boolean = True

  Private LLDRUCK As New DataSet
  Private LLDesignerAufrufen As Boolean = False

  Private Verbindung As String = ""
  Private Firmenname As String = ""
  ''' <summary>
  ''' True while a print run is in progress; while it is set, F7 clears it and leaves the form open
  ''' instead of closing it.
  ''' </summary>
  Private drucken_aktiv As Boolean = False

  Private ASUMME As Decimal = 0
  Private dtKOPF As New DataTable
  Private SummeFestpreise As Decimal = 0
  Private dt2017 As New DataTable
  ''' <summary>
  ''' Raised only for the duration of the L_DRUCKEN_AUF call that L_START makes when CB_2017 is
  ''' checked.
  ''' </summary>
  Private A2017_Berechnung As Boolean = False
  Private A2017_Änderung As Boolean = False

  ''' <summary>
  ''' Fifteen totals laid out as five rows (LO, MA, GE, SO, NU) by three columns (GEW, BWA, LWA),
  ''' matching the H_ controls with the same abbreviations.
  ''' </summary>
  Private LO_GEW As Decimal = 0
  Private LO_BWA As Decimal = 0
  Private LO_LWA As Decimal = 0
  Private MA_GEW As Decimal = 0
  Private MA_BWA As Decimal = 0
  Private MA_LWA As Decimal = 0
  Private GE_GEW As Decimal = 0
  Private GE_BWA As Decimal = 0
  Private GE_LWA As Decimal = 0
  Private SO_GEW As Decimal = 0
  Private SO_BWA As Decimal = 0
  Private SO_LWA As Decimal = 0
  Private NU_GEW As Decimal = 0
  Private NU_BWA As Decimal = 0
  Private NU_LWA As Decimal = 0

  Public Sub New()
    InitializeComponent()
  End Sub

#Region "'Sub L_START'"
  Public Sub L_START()
    ' A "265" entry in the forbidden variants denies access: the message is shown, the form
    ' closes, and Return skips the rest of the setup.
    If BAR_Global.VerboteneVarianten.IndexOf("265") >= 0 Then
      BAR_Global.ASKText = ""
      ' The dialog is assembled as keyed items in ASKText; here only T0 (the text) and B0 (the
      ' button) carry values, and the other keys are cleared.
      PutItemID(BAR_Global.ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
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
      PutItemID(BAR_Global.ASKText, "BI", "!")
      BAR_Global.DollarStatus = 0
      BAR_Subs.ASK()
      Me.Close()
      Return
    End If
    '++++++++++++++++++++++++++++++++++++++++++++++++
    'Fehlermeldung-Text in leerstring umwandeln
    '++++++++++++++++++++++++++++++++++++++++++++++++
    Me.iBS_SetStatusText("")

    ' Refresh paints the cleared status text before the slower database setup starts.
    Me.Refresh()

    KASOUT.START_INI()

    Me.L_SCHRIST()

    BAR_Subs.PALAB(Me)

    '########################################################################
    'ALLGEMEIN
    '########################################################################
    UPB.Width = 250
    UPB.Hide()

    UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
    UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY

    Try

      ' On an error the code sets DollarStatus to -999 and carries on, so the steps below still
      ' run against these connections.
      cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
      cnnPGMDBIBS.Open()

      cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
      cnnPGMKAIBS.Open()

    Catch ex As Exception
      BAR_Global.DollarStatus = -999
    End Try

    Me.Text = Me_Text

    Me.iBS_SetStatusTextWidth(9999)
    iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
    iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

    If BAR_Global.SCREEN_VER < 555 Then
      Me.Panel1.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Left Or _
                                AnchorStyles.Right), AnchorStyles)
      Me.Height = BAR_Global.SCREEN_VER - 50
    End If

    '########################################################################
    'Schale erzeugen
    '########################################################################

    Dim cmd As New Odbc.OdbcCommand
    cmd.Parameters.Clear()

    Try
      Try
        cmd.Connection = cnnPGMKAIBS

        ' The -1 filter loads the KABKOA column layout into a fresh global table and gives the
        ' adapter the select command that the command builder below needs.
        cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"
        cmd.CommandType = CommandType.Text

        BAR_Global.daKABKOA.SelectCommand = cmd
        BAR_Global.dtKABKOA = New DataTable
        BAR_Global.daKABKOA.Fill(BAR_Global.dtKABKOA)

      Catch ex As Exception
        ' Errors are handed to Fehlermeldung with the current stack trace; Exit Sub then skips all
        ' the remaining setup, including colours and selections.
        Dim st As New StackTrace()
        Dim fm As New Fehlermeldung(st, ex, False, "")
        Exit Sub
      End Try
    Finally
    End Try

    Try
      Try
        ' With True, the generated insert, update and delete commands name their parameters after
        ' the columns of the select above.
        BAR_Global.cbKABKOA = New Odbc.OdbcCommandBuilder(BAR_Global.daKABKOA)

        BAR_Global.daKABKOA.InsertCommand = BAR_Global.cbKABKOA.GetInsertCommand(True)
        BAR_Global.daKABKOA.UpdateCommand = BAR_Global.cbKABKOA.GetUpdateCommand(True)
        BAR_Global.daKABKOA.DeleteCommand = BAR_Global.cbKABKOA.GetDeleteCommand(True)

      Catch ex As Exception
        Dim st As New StackTrace()
        Dim fm As New Fehlermeldung(st, ex, False, "")
        Exit Sub
      End Try
    Finally
    End Try

    Dim cmdKABPRZ As New Odbc.OdbcCommand
    cmdKABPRZ.Parameters.Clear()

    Try
      Try
        cmdKABPRZ.Connection = cnnPGMKAIBS

        ' Same pattern as KABKOA, but the adapter and table belong to this form.
        cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
        cmdKABPRZ.CommandType = CommandType.Text
        daKABPRZ.SelectCommand = cmdKABPRZ

        dtKABPRZ = New DataTable
        daKABPRZ.Fill(dtKABPRZ)

      Catch ex As Exception
        Dim st As New StackTrace()
        Dim fm As New Fehlermeldung(st, ex, False, "")
        Exit Sub
      End Try
    Finally
    End Try

    Try
      Try
        ' Assigned after the select command is in place, because the builder derives its
        ' statements from that command.
        cbKABPRZ = New Odbc.OdbcCommandBuilder(daKABPRZ)

        daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
        daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
        daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)

      Catch ex As Exception
        Dim st As New StackTrace()
        Dim fm As New Fehlermeldung(st, ex, False, "")
        Exit Sub
      End Try
    Finally
    End Try


    '########################################################################
    'BUTTONS
    '########################################################################

    F7.ForeColor = BAR_Global.F7_FARBE_V
    F7.BackColor = BAR_Global.F7_FARBE_H

    F8.ForeColor = BAR_Global.F8_FARBE_V
    F8.BackColor = BAR_Global.F8_FARBE_H

    '########################################################################
    'MASKE
    '########################################################################

    DRUVOR_KOM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
    DRUVOR_KOM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

    '########################################################################
    'ALLGEMEINE DATEN
    '########################################################################

    'DATENVORLAGE

    L_HOLE_DV()

    'Vorgang
    L_HOLE_VG()

    'Projekt
    L_HOLE_PR()

    'Ereignis
    L_HOLE_EF()

    'BAUAKTE BAUABSCHNITT

    L_HOLE_BA()

    'Kostenartengruppe
    L_HOLE_KA()

    'Druckkategorie
    L_HOLE_DK()
    '###########################################################
    If BAUAKTE_PROJEKT = "" Then
      CB_BA.Checked = False
      CB_BA.Enabled = False
    Else
      If CB_PDF.Checked = True Then
        CB_BA.Checked = True
        CB_BA.Enabled = True
      Else
        CB_BA.Checked = False
        CB_BA.Enabled = False
      End If
    End If

    ' Only administrators or users allowed to use the designer keep F5 enabled.
    If (AppVar.ADMINISTRATOR = True) Or (AppVar.LL_MitDesigner = True) Then
    Else
      F5.Enabled = False
    End If

    Dim dp As New System.Drawing.Printing.PrintDocument
    Dim tmp As String = dp.PrinterSettings.PrinterName

    ' The system default printer, else the first installed one, is remembered as the fallback.
    ' With no printers installed, tmp stays empty.
    For Each pi As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
      DD_DRU.Items.Add(pi)
      If tmp = "" Then
        tmp = pi
      End If
    Next pi


    DD_DRU.ForeColor = BAR_Global.FARBE_ANZ_V
    DD_DRU.BackColor = BAR_Global.FARBE_ANZ_H

    ' The fallback printer is applied only if the restored selections left DD_DRU empty.
    If DD_DRU.Text = "" Then
      DD_DRU.Text = tmp
    End If

    '############################################################

    H_LO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
    H_LO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

    H_MA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
    H_MA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

    H_GE.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
    H_GE.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

    H_SO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
    H_SO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

    H_NU.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
    H_NU.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

    DD_KA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
    DD_KA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

    H_SK.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
    H_SK.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

    H_LN.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
    H_LN.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

    H_VNR.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
    H_VNR.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

    H_DATUM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
    H_DATUM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

    H_TX.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
    H_TX.Appearance.BackColor = BAR_Global.FARBE_ANZ_H


    H_GEW.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
    H_GEW.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

    H_BWA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
    H_BWA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

    H_LWA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
    H_LWA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H


    CB_EXL.Checked = False
    CB_KAX265.Checked = False

    '#############################################################
    ' 2017
    If CB_2017.Checked = True Then
      A2017_Berechnung = True
      L_DRUCKEN_AUF()
      A2017_Berechnung = False
      L_A2017()
    End If
    '#############################################################
  End Sub
  ''' <summary>
  ''' Bold is applied when the global setting is "Bold" or when tsm_SCHRIST is checked. Regular
  ''' applies only for "Regular" with the menu item unchecked, and any other value keeps the
  ''' designer fonts. Me.Controls holds only direct children, so the H_ controls are also set by
  ''' name.
  ''' </summary>
  Private Sub L_SCHRIST()
    Dim cctrl As Control

    If BAR_Global.SCHRIST = "Bold" Then
      For Each cctrl In Me.Controls
        cctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
      Next cctrl
      H_SK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
      H_LN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
      H_LO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
      H_MA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
      H_GE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
      H_SO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
      H_SUM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)

    ElseIf tsm_SCHRIST.Checked = True Then
      For Each cctrl In Me.Controls
        cctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
      Next cctrl
      H_SK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
      H_LN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
      H_LO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
      H_MA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
      H_GE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
      H_SO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
      H_SUM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)


    ElseIf BAR_Global.SCHRIST = "Regular" Then
      For Each cctrl In Me.Controls
        cctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
      Next cctrl
      H_SK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
      H_LN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
      H_LO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
      H_MA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
      H_GE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
      H_SO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
      H_SUM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)


    End If
  End Sub
#End Region

#Region "'Sub L_PAINT'"
  ''' <summary>
  ''' Focus cannot go to a control before the form is visible, so it is set on the first paint and
  ''' StartMerker blocks later paints.
  ''' </summary>
  Private Sub KAL265_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    If StartMerker = False Then
      Exit Sub
    End If
    StartMerker = False
    H_VNR.Focus()
  End Sub
#End Region

#Region "'Sub L_LOAD'"
  Private Sub KAL265_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    ' L_START runs before translation, so the title and texts it sets are translated as well.
    L_START()
    iBSTranslate.iBSTranslateControl(Me)
  End Sub
#End Region

#Region "'Sub L_CLOSED'"
  Private Sub KAL265_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    ' A denied start never opened the connections or loaded selections, so closing then skips
    ' saving and cleanup.
    If BAR_Global.VerboteneVarianten.IndexOf("265") >= 0 Then
    Else
      ' The F7 colour flash is shown here too, so closing by the window frame looks like pressing
      ' F7.
      F7.BackColor = BAR_Global.F7Farbe
      Me.Refresh()
      Threading.Thread.Sleep(100)
      F7.BackColor = BAR_Global.F7_FARBE_H

      ' The selections are saved while the connections are still open.
      L_SETZE_VG()
      L_SETZE_EF()

      ' Any error during dispose, connection close or menu notification is swallowed so that
      ' closing always completes.
      Try
        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        If Not Me.Modal Then
          If AppVar.MENU IsNot Nothing Then
            AppVar.MENU.PGMEnde(Me.Name)
          End If
        End If
      Catch ex As Exception
      End Try
    End If
  End Sub
#End Region

#Region "'Sub UP Function Button'"
  ''' <summary>
  ''' Focusing the button before PerformClick mirrors a mouse click. Returning True marks the key as
  ''' handled, while Control, End and all other keys go to the base class.
  ''' </summary>
  Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
    Select Case keyData
      Case Keys.Control  ' STRG-Key  zum Test ob Key überhaupt Reagiert
      Case Keys.F5  ' F5 Key
                                'Aktion mit vorhergehender Farbvariation
        F5.Focus()
        F5.PerformClick()
        Return True ' bedeutet: Aktion ausgeführt
      Case Keys.F7, Keys.Escape 'Esc Key -  Escape
                                'Aktion mit vorhergehender Farbvariation
        F7.Focus()
        F7.PerformClick()
        Return True ' bedeutet: Aktion ausgeführt
      Case Keys.F8  'F8 Key
                                'Aktion mit vorhergehender Farbvariation
        F8.Focus()
        F8.PerformClick()
        Return True ' bedeutet: Aktion ausgeführt
      Case Keys.End 'End Key
    End Select
    Return MyBase.ProcessDialogKey(keyData)
  End Function
#End Region

#Region "'Sub UP ProcessCmdKey'"
  Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
    ' A Return becomes a Tab only when its LParam carries exactly this value; every other Return
    ' passes through unchanged.
    If keyData = Keys.Return Then
      If msg.LParam = 20080415 Then
        SendKeys.Send("{TAB}")
        Return True
      End If
    End If
    Return MyBase.ProcessCmdKey(msg, keyData)
  End Function
#End Region

#Region "F5_Click  EventBase"

  Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
    'auf Gelb setzen des zu klickenden Button 

    Dim fb As System.Drawing.Color = F5.BackColor

    ' Refresh is needed so the flash colour is painted before Sleep blocks the UI thread for 100
    ' ms.
    F5.BackColor = BAR_Global.F8Farbe
    Me.Refresh()
    Threading.Thread.Sleep(100)
    F5.BackColor = fb

    'LLDESIGNER
    LLDesignerAufrufen = True

    L_DRUCKEN_AUF()

    ' Cleared once the run returns, so a later F7 closes the form again, and the progress display
    ' is switched off.
    drucken_aktiv = False

    'Prozessanzeige ausmachen
    L_PB_ANZ("AUS", 0)

  End Sub
#End Region

#Region "F7_Click  EventBase"
  Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
    'auf Gelb setzen des zu klickenden Button 

    F7.BackColor = BAR_Global.F7Farbe

    Me.Refresh()

    Threading.Thread.Sleep(100)

    F7.BackColor = BAR_Global.F7_FARBE_H

    ' While a print run is active, F7 acts as cancel and leaves the form open.
    If drucken_aktiv = True Then
      '############################################################
      'UNTERPROG ABBRECHEN
      drucken_aktiv = False
      '############################################################
    Else
      Me.Close()
    End If

  End Sub
#End Region

End Class
