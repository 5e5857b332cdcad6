' Saves and restores this form's per-user view settings through one KAVOR row keyed by form name
' and user, whose DRVOR column holds a key/value string read with GetItemID and written with
' PutItemID. L_HOLE_VG loads that row, inserts a default row when none exists, and applies it to
' window bounds, menu check marks, panel order and splitter width. L_SETZE_VG writes the current
' state back into the same row. The close handler calls L_SETZE_VG before it disposes the form and
' closes both connections. Small helpers copy single DataRow fields to or from combo and numeric
' editors.
Imports System.Data.Odbc
Imports GL.UFModule
Imports GL.GLModule

Partial Class KASBK008
  Inherits CYLARIA.ENTW.iBS.iBSForm

#Disable Warning IDE1006 ' Naming Styles
  Private Me_Text As String = "008 Belegkreise [21.05.2021]"

  Dim AppVar As AppVariable = New AppVariable()
  Dim AppFarbe As AppFarben = New AppFarben()
  ''' <summary>
  ''' cnnPGMKAIBS carries the KAVOR queries in both settings methods; the close handler closes both
  ''' connections after the settings are written.
  ''' </summary>
  Dim cnnPGMDBIBS As New OdbcConnection()
  Dim cnnPGMKAIBS As New OdbcConnection()

  ''' <summary>
  ''' Both settings methods re-point this adapter's select command and rebuild its insert, update
  ''' and delete commands each time, so it holds no state between calls except the last filled
  ''' table.
  ''' </summary>
  Dim daKAVOR As New OdbcDataAdapter()
  Dim dtKAVOR As New DataTable()

  Dim daKASFIT As New OdbcDataAdapter()
  Dim dtKASFIT As New DataTable()

  Dim daADFAUSER As New OdbcDataAdapter()
  Dim dtADFAUSER As New DataTable()

  Dim daGLFIRMA As New OdbcDataAdapter()
  Dim dtGLFIRMA As New DataTable()

  Dim daKASBKR As New OdbcDataAdapter()
  Dim dtKASBKR As New DataTable()
  Dim cbKASBKR As New OdbcCommandBuilder()

  Dim daKABRKO As New OdbcDataAdapter()
  Dim dtKABRKO As New DataTable()
  Dim dtBKR As New DataTable()

  Dim letztesFeld As Boolean = False
  Dim P_TRE As Boolean = True
  ''' <summary>
  ''' StartMerker stays True until the first Paint moves focus to H_BKR. While it is False the Paint
  ''' handler returns at once. L_HOLE_VG clears it only around its tsm_NORM click.
  ''' </summary>
  Dim StartMerker As Boolean = True
  Dim ebene As Integer = 1
  Dim nicht_da_pr As Boolean = True
  Dim AKT_FELD As String = ""
  Dim P_SORT As String = ""
  Dim loe_projekt As String = ""
  Dim nichts_machen As Boolean = False
  Dim HITS As Integer = 0
  Dim hits_ba As Integer = 0
  Dim ja_x As Integer = 0
  Dim bk_x As Integer = 0
  ''' <summary>
  ''' Stored window position. An X of 0 makes L_HOLE_VG center the form instead of placing it at
  ''' these coordinates.
  ''' </summary>
  Dim X_POS As Integer = 100
  Dim Y_POS As Integer = 100
  Dim rsplitter As Integer = 0
  ''' <summary>
  ''' BKANZ row height read from the BKANZ_ZH key; a result of 0 falls back to 25, the same value a
  ''' new default row stores.
  ''' </summary>
  Dim bkanz_zh As Integer = 25

  Dim BasisNummer As Integer = 0
  Dim BasisNummer15 As Long = 0
  ''' <summary>
  ''' PanReLi is 1 after L_HOLE_VG has swapped Panel_LI and Panel_RE between the splitter halves,
  ''' else 0. L_SETZE_VG saves it under the PanReLi key, so the swap comes back on the next start.
  ''' </summary>
  Dim PanReLi As Integer = 0
#Enable Warning IDE1006 ' Naming Styles

  Public Sub New()
    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()
  End Sub

  '*******************************************************************************************************************
  '* Tastendruck - Return als Tab auswerten                                                                          *
  '*---------------------------------------------------------------------------------------------------------------- *
  '* Parameter-Info:                                                                                                 *
  '*     keyData   : ...                                                                                             *
  '*---------------------------------------------------------------------------------------------------------------- *
  '* Returnwerte   :                                                                                                 *
  '*******************************************************************************************************************
  Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
    ' Enter becomes a Tab only when the message's LParam equals the fixed value tested below.
    ' Returning True marks the key as handled, so the base class never sees it. Other keys, and
    ' Enter with any other LParam, go to the base handling.
    If keyData = Keys.Enter Then
      If msg.LParam = 20080415 Then   ' 20080415   -   jetzt Betätigung ueber Esc
        SendKeys.Send("{TAB}")
        Return True
      End If
    End If
    Return MyBase.ProcessCmdKey(msg, keyData)
  End Function

  '*******************************************************************************************************************
  '* Programminitialisierungen                                                                                       *
  '*---------------------------------------------------------------------------------------------------------------- *
  '* Parameter-Info:                                                                                                 *
  '*---------------------------------------------------------------------------------------------------------------- *
  '* Returnwerte   :                                                                                                 *
  '*******************************************************************************************************************
  Private Function InitPGM() As Boolean

    Return True

  End Function

  ''' <summary>
  ''' A DBNull field gives an empty string from ToString, so a null field clears the combo to
  ''' Nothing. Any other value goes through CInt: a field holding 7 sets the combo to 7, and
  ''' non-numeric text throws.
  ''' </summary>
  Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
    If ue_dr.Item(ue_FeldName).ToString <> "" Then
      ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
    Else    ' If ue_dr.Item(ue_FeldName).ToString <> "" Then
      ue_UCBO.Value = Nothing
    End If    ' If ue_dr.Item(ue_FeldName).ToString <> "" Then
  End Sub

  ''' <summary>
  ''' Unlike the Integer and Long variants, an empty or zero field sets the editor to 0 rather than
  ''' Nothing. AndAlso short-circuits, so a DBNull field never reaches CDbl.
  ''' </summary>
  Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
    If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr.Item(ue_FeldName)) <> 0 Then
      ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
    Else    ' If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr.Item(ue_FeldName)) <> 0 Then
      ue_UNE.Value = 0
    End If    ' If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr.Item(ue_FeldName)) <> 0 Then
  End Sub

  ''' <summary>
  ''' Null and 0 both clear the editor to Nothing, so a stored 0 shows as an empty editor.
  ''' </summary>
  Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
    If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
      ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
    Else    ' If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
      ue_UNE.Value = Nothing
    End If    ' If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
  End Sub

  ''' <summary>
  ''' Same rule as DB2UNEInteger but with CLng, so values beyond the Integer range are kept.
  ''' </summary>
  Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
    If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
      ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))
    Else    ' If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
      ue_UNE.Value = Nothing
    End If    ' If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
  End Sub

  ''' <summary>
  ''' With no combo value, ue_DBNull chooses between writing DBNull and writing the fallback
  ''' ue_Wert. For example, Nothing with ue_DBNull False and ue_Wert 0 stores 0.
  ''' </summary>
  Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ue_DBNull As Boolean, ue_Wert As Integer)
    If Not ue_UCBO.Value Is Nothing Then
      ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
    Else    ' If Not ue_UCBO.Value Is Nothing Then
      If ue_DBNull Then
        ue_dr.Item(ue_FeldName) = DBNull.Value
      Else
        ue_dr.Item(ue_FeldName) = ue_Wert
      End If
    End If    ' If Not ue_UCBO.Value Is Nothing Then
  End Sub

  Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Double)
    ' Nothing, empty text and 0 all count as no value, so a 0 typed by the user is stored as
    ' DBNull or as ue_Wert, depending on ue_DBNull.
    If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
      ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
    Else    ' If Not ue_UNE.Value Is Nothing Then
      If ue_DBNull Then
        ue_dr.Item(ue_FeldName) = DBNull.Value
      Else
        ue_dr.Item(ue_FeldName) = ue_Wert
      End If
    End If    ' If Not ue_UNE.Value Is Nothing Then
  End Sub

  Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Integer)
    ' The zero test uses CDbl while the stored value uses CInt, which rounds. A value of 0.4
    ' counts as non-zero and is written as 0, and 0.6 is written as 1.
    If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
      ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
    Else    ' If Not ue_UNE.Value Is Nothing Then
      If ue_DBNull Then
        ue_dr.Item(ue_FeldName) = DBNull.Value
      Else
        ue_dr.Item(ue_FeldName) = ue_Wert
      End If
    End If    ' If Not ue_UNE.Value Is Nothing Then
  End Sub

  Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Long)
    ' Zero is tested after CLng, so Nothing, empty and 0 fall back to DBNull or ue_Wert.
    If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
      ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
    Else    ' If Not ue_UNE.Value Is Nothing Then
      If ue_DBNull Then
        ue_dr.Item(ue_FeldName) = DBNull.Value
      Else
        ue_dr.Item(ue_FeldName) = ue_Wert
      End If
    End If    ' If Not ue_UNE.Value Is Nothing Then
  End Sub

#Disable Warning IDE1006 ' Naming Styles
  Private Sub KASBK008_Load(sender As Object, e As EventArgs) Handles MyBase.Load
#Enable Warning IDE1006 ' Naming Styles
    L_START()
    ' Translation runs after L_START, over the form as L_START leaves it.
    GL.iBSTranslate.iBSTranslateControl(Me)
  End Sub


  Private Sub L_HOLE_VG()
    ' The grid properties are set before the Try, so BKANZ is configured even when the settings
    ' query fails and the method leaves early.
    BKANZ.iBSFirma = AppVar.FIRMA
    BKANZ.iBSProgramm = Me.Name
    BKANZ.iBSBenutzer = AppVar.BENUTZER
    BKANZ.iBSLayoutName = "STANDARD"
    BKANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
    BKANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
    Dim cmdKAVOR As New OdbcCommand()
    Dim cbKAVOR As OdbcCommandBuilder
    cmdKAVOR.Parameters.Clear()

    Try
      cmdKAVOR.Connection = cnnPGMKAIBS
      ' ODBC ? markers are positional: they take the parameters in the order they are added,
      ' program name first, then user.
      cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

      cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
      cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
      cmdKAVOR.CommandType = CommandType.Text

      daKAVOR.SelectCommand = cmdKAVOR

      dtKAVOR.Clear()
      daKAVOR.Fill(dtKAVOR)

      ' The command builder derives insert, update and delete statements from the select, which
      ' lets the later Update write either a new default row or edited values.
      cbKAVOR = New OdbcCommandBuilder(daKAVOR)
      daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
      daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
      daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

      Dim drow As DataRow
      Dim drvor As String = ""
      ' When no row exists for this form and user, a default row is built with the keys below and
      ' written at once. L_SETZE_VG reads Rows(0) and relies on such a row existing.
      If daKAVOR.Fill(dtKAVOR) = 0 Then
        drow = dtKAVOR.NewRow()
        PutItemID(drvor, "tsm_TT", "T")
        PutItemID(drvor, "GRAD", "8")
        PutItemID(drvor, "BKANZ_ZH", "25")
        PutItemID(drvor, "PDF_QUER", "F")
        PutItemID(drvor, "SCHWARZ_WEISS", "F")
        PutItemID(drvor, "EXART_EXCEL", "T")
        PutItemID(drvor, "EXART_PDF", "F")

        PutItemID(drvor, "SPLITTER_VER", "305")

        ' X_POS 0 in a new row makes the first start open the form centered.
        PutItemID(drvor, "X_POS", "0")
        PutItemID(drvor, "Y_POS", "0")
        PutItemID(drvor, "ME_X", "1000")
        PutItemID(drvor, "ME_Y", "750")
        PutItemID(drvor, "MERKER_MAX", "F")
        drow("DRVOR") = drvor
        drow("PROGRAMM") = Me.Name
        drow("BENUTZER") = AppVar.BENUTZER
        dtKAVOR.Rows.Add(drow)
        daKAVOR.Update(dtKAVOR)
      Else
        drvor = dtKAVOR.Rows(0)("DRVOR")
      End If

      If iBSStr(GetItemID(drvor, "MERKER_MAX")) = "T" Then
        Me.WindowState = FormWindowState.Maximized
      Else    ' If iBSStr(GetItemID(drvor, "MERKER_MAX")) = "T" Then
        ' The fallback size of 1050 by 750 applies when the stored size is unreadable, or per axis
        ' when it is below 200. For example, ME_X 150 and ME_Y 800 give 1050 by 800.
        Dim DFLT_X As Integer = 1050
        Dim DFLT_Y As Integer = 750
        Try
          DFLT_X = CInt(iBSStr(GetItemID(drvor, "ME_X")))
          DFLT_Y = CInt(iBSStr(GetItemID(drvor, "ME_Y")))
          If DFLT_X < 200 Then DFLT_X = 1050
          If DFLT_Y < 200 Then DFLT_Y = 750
        Catch ex As Exception
          DFLT_X = 1050
          DFLT_Y = 750
        End Try

        ' These conversions sit outside the inner Try, so a non-numeric position reaches the outer
        ' Catch and ends the method. An X of 0 centers the form; any other X places it with the
        ' size chosen above.
        X_POS = CInt(iBSStr(GetItemID(drvor, "X_POS")))
        Y_POS = CInt(iBSStr(GetItemID(drvor, "Y_POS")))
        If X_POS = 0 Then
          Me.StartPosition = FormStartPosition.CenterScreen
        Else    ' If X_POS = 0 Then
          Me.SetDesktopBounds(X_POS, Y_POS, DFLT_X, DFLT_Y)
        End If    ' If X_POS = 0 Then
      End If    ' If iBSStr(GetItemID(drvor, "MERKER_MAX")) = "T" Then

      '* Screen holen
      Dim BildschirmArray As Screen() = System.Windows.Forms.Screen.AllScreens
      Dim OK As Boolean = False
      Dim BildschirmNummer As String = ""
      Dim MaxX As Integer
      Dim MaxY As Integer
      ' The stored position is compared with each screen's right and bottom edge on the desktop.
      ' It is kept when at least one screen reaches it. Example: X_POS 2500 with a second
      ' 1920-wide screen to the right of a 1920-wide primary keeps OK True.
      For Each mscreen As Screen In BildschirmArray
        BildschirmNummer += mscreen.DeviceName
        MaxX = mscreen.Bounds.Right
        MaxY = mscreen.Bounds.Bottom
        If X_POS <= MaxX AndAlso Y_POS <= MaxY Then
          OK = True
        End If
      Next mscreen
      ' If no screen reaches the stored position, the tsm_NORM menu action is triggered with
      ' StartMerker cleared. StartMerker is then set back to True, so the first Paint still moves
      ' the focus.
      If OK = False Then
        StartMerker = False
        tsm_NORM.PerformClick()
        StartMerker = True
      End If

      ' A result of 0 from the stored key falls back to 25.
      bkanz_zh = iBSInt(GetItemID(drvor, "BKANZ_ZH"))
      If bkanz_zh = 0 Then bkanz_zh = 25

      ' Each option key maps T to checked and any other text to unchecked. An empty value uses the
      ' option's default, which is checked only for tsm_TT and tsm_EXART_EXCEL. A checked
      ' tsm_SCHRIST also runs L_SCHRIST at once.
      If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "" Then
        tsm_SCHRIST.Checked = False
      ElseIf iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "T" Then
        tsm_SCHRIST.Checked = True
        L_SCHRIST()
      Else    ' If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "" Then
        tsm_SCHRIST.Checked = False
      End If    ' If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "" Then
      If iBSStr(GetItemID(drvor, "tsm_TON")) = "" Then
        tsm_TON.Checked = False
      ElseIf iBSStr(GetItemID(drvor, "tsm_TON")) = "T" Then
        tsm_TON.Checked = True
      Else    ' If iBSStr(GetItemID(drvor, "tsm_TON")) = "" Then
        tsm_TON.Checked = False
      End If    ' If iBSStr(GetItemID(drvor, "tsm_TON")) = "" Then
      If iBSStr(GetItemID(drvor, "tsm_TT")) = "" Then
        tsm_TT.Checked = True
      ElseIf iBSStr(GetItemID(drvor, "tsm_TT")) = "T" Then
        tsm_TT.Checked = True
      Else    ' If iBSStr(GetItemID(drvor, "tsm_TT")) = "" Then
        tsm_TT.Checked = False
      End If    ' If iBSStr(GetItemID(drvor, "tsm_TT")) = "" Then
      If iBSStr(GetItemID(drvor, "PDF_QUER")) = "" Then
        tsm_QUER.Checked = False
      ElseIf iBSStr(GetItemID(drvor, "PDF_QUER")) = "T" Then
        tsm_QUER.Checked = True
      Else    ' If iBSStr(GetItemID(drvor, "PDF_QUER")) = "" Then
        tsm_QUER.Checked = False
      End If    ' If iBSStr(GetItemID(drvor, "PDF_QUER")) = "" Then


      ' Any GRAD other than 9 to 12, including empty, checks tsm_08. Each branch sets one item and
      ' clears none of the others.
      If iBSStr(GetItemID(drvor, "GRAD")) = "9" Then
        tsm_09.Checked = True
      ElseIf iBSStr(GetItemID(drvor, "GRAD")) = "10" Then
        tsm_10.Checked = True
      ElseIf iBSStr(GetItemID(drvor, "GRAD")) = "11" Then
        tsm_11.Checked = True
      ElseIf iBSStr(GetItemID(drvor, "GRAD")) = "12" Then
        tsm_12.Checked = True
      Else    ' If iBSStr(GetItemID(drvor, "GRAD")) = "9" Then
        tsm_08.Checked = True
      End If    ' If iBSStr(GetItemID(drvor, "GRAD")) = "9" Then


      If iBSStr(GetItemID(drvor, "SCHWARZ_WEISS")) = "" Then
        tsm_SW.Checked = False
      ElseIf iBSStr(GetItemID(drvor, "SCHWARZ_WEISS")) = "T" Then
        tsm_SW.Checked = True
      Else    ' If iBSStr(GetItemID(drvor, "SCHWARZ_WEISS")) = "" Then
        tsm_SW.Checked = False
      End If    ' If iBSStr(GetItemID(drvor, "SCHWARZ_WEISS")) = "" Then

      If iBSStr(GetItemID(drvor, "EXART_EXCEL")) = "" Then
        tsm_EXART_EXCEL.Checked = True
      ElseIf iBSStr(GetItemID(drvor, "EXART_EXCEL")) = "T" Then
        tsm_EXART_EXCEL.Checked = True
      Else    ' If iBSStr(GetItemID(drvor, "EXART_EXCEL")) = "" Then
        tsm_EXART_EXCEL.Checked = False
      End If    ' If iBSStr(GetItemID(drvor, "EXART_EXCEL")) = "" Then

      If iBSStr(GetItemID(drvor, "EXART_PDF")) = "" Then
        tsm_EXART_PDF.Checked = False
      ElseIf iBSStr(GetItemID(drvor, "EXART_PDF")) = "T" Then
        tsm_EXART_PDF.Checked = True
      Else    ' If iBSStr(GetItemID(drvor, "EXART_PDF")) = "" Then
        tsm_EXART_PDF.Checked = False
      End If    ' If iBSStr(GetItemID(drvor, "EXART_PDF")) = "" Then

      ' A non-zero PanReLi moves Panel_LI into the second splitter half and Panel_RE into the
      ' first, removing each from its old half before adding it to the other. Empty or 0 keeps the
      ' designer order.
      If iBSStr(GetItemID(drvor, "PanReLi")) = "" Then
        PanReLi = 0
      Else    ' If iBSStr(GetItemID(drvor, "PanReLi")) = "" Then
        If iBSInt(GetItemID(drvor, "PanReLi")) Then
          SPLITTER_VER.Panel1.Controls.Remove(Panel_LI)
          SPLITTER_VER.Panel2.Controls.Remove(Panel_RE)

          SPLITTER_VER.Panel2.Controls.Add(Panel_LI)
          SPLITTER_VER.Panel1.Controls.Add(Panel_RE)

          PanReLi = 1
          tsb_PANRELI.Checked = True
        End If    ' If iBSInt(GetItemID(drvor, "PanReLi")) Then
      End If   ' If iBSStr(GetItemID(drvor, "PanReLi")) = "" Then
      Dim rsplitter As Integer = 0
      Try
        ' A stored distance of 0 means 305. If setting the distance throws, 305 is used and the
        ' method returns, so the border style and the key colors below are not applied.
        rsplitter = iBSInt(GetItemID(drvor, "SPLITTER_VER"))
        If rsplitter = 0 Then
          rsplitter = 305
        End If    ' If rsplitter = 0 Then
        SPLITTER_VER.SplitterDistance = rsplitter
      Catch ex As Exception
        SPLITTER_VER.SplitterDistance = 305
        Exit Sub
      End Try
      SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

    Catch ex As Exception
      ' Any other failure while reading or applying settings ends the method without a message and
      ' skips the key colors; Finally still disposes the command.
      Exit Sub
    Finally
      If Not cmdKAVOR Is Nothing Then cmdKAVOR.Dispose()
    End Try

    F7.ForeColor = F7_FARBE_V
    F7.BackColor = F7_FARBE_H
    F8.ForeColor = F8_FARBE_V
    F8.BackColor = F8_FARBE_H
    F12.ForeColor = F12_FARBE_V
    F12.BackColor = F12_FARBE_H
  End Sub

  ''' <summary>
  ''' Re-reads the KAVOR row for this form and user, overwrites the DRVOR keys from the live window
  ''' and menu state, then updates that row. An empty result makes Rows(0) throw, which lands in the
  ''' Catch and shows the error message through ASK.
  ''' </summary>
  Private Sub L_SETZE_VG()
    Dim cmdKAVOR As New OdbcCommand()
    Dim cbKAVOR As OdbcCommandBuilder
    cmdKAVOR.Parameters.Clear()

    Try
      cmdKAVOR.Connection = cnnPGMKAIBS
      cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
      cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
      cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
      cmdKAVOR.CommandType = CommandType.Text

      daKAVOR.SelectCommand = cmdKAVOR

      dtKAVOR.Clear()
      daKAVOR.Fill(dtKAVOR)

      cbKAVOR = New OdbcCommandBuilder(daKAVOR)
      daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
      daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
      daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

      Dim drvor As String = ""
      drvor = dtKAVOR.Rows(0)("DRVOR")
      Dim drow As DataRow = dtKAVOR.Rows(0)
      ' A maximized form stores MERKER_MAX T. Position and size are stored in every case, taken
      ' from the current Location, Width and Height.
      If Me.WindowState = FormWindowState.Maximized Then
        PutItemID(drvor, "MERKER_MAX", "T")
      Else
        PutItemID(drvor, "MERKER_MAX", "F")
      End If

      PutItemID(drvor, "X_POS", Me.Location.X)
      PutItemID(drvor, "Y_POS", Me.Location.Y)
      PutItemID(drvor, "ME_X", Me.Width)
      PutItemID(drvor, "ME_Y", Me.Height)
      Dim rsplitter As Integer = 0
      rsplitter = SPLITTER_VER.SplitterDistance
      PutItemID(drvor, "SPLITTER_VER", rsplitter)

      If tsm_SCHRIST.Checked Then
        PutItemID(drvor, "tsm_SCHRIST", "T")
      Else    ' If tsm_SCHRIST.Checked Then
        PutItemID(drvor, "tsm_SCHRIST", "F")
      End If    ' If tsm_SCHRIST.Checked Then
      If tsm_TON.Checked Then
        PutItemID(drvor, "tsm_TON", "T")
      Else    ' If tsm_TON.Checked Then
        PutItemID(drvor, "tsm_TON", "F")
      End If    ' If tsm_TON.Checked Then
      If tsm_TT.Checked Then
        PutItemID(drvor, "tsm_TT", "T")
      Else    ' If tsm_TT.Checked Then
        PutItemID(drvor, "tsm_TT", "F")
      End If    ' If tsm_TT.Checked Then
      If tsm_EXART_EXCEL.Checked Then
        PutItemID(drvor, "EXART_EXCEL", "T")
      Else    ' If tsm_EXART_EXCEL.Checked Then
        PutItemID(drvor, "EXART_EXCEL", "F")
      End If    ' If tsm_EXART_EXCEL.Checked Then
      If tsm_SW.Checked Then
        PutItemID(drvor, "SCHWARZ_WEISS", "T")
      Else    ' If tsm_SW.Checked Then
        PutItemID(drvor, "SCHWARZ_WEISS", "F")
      End If    ' If tsm_SW.Checked Then
      If tsm_EXART_PDF.Checked Then
        PutItemID(drvor, "EXART_PDF", "T")
      Else    ' If tsm_EXART_PDF.Checked Then
        PutItemID(drvor, "EXART_PDF", "F")
      End If    ' If tsm_EXART_PDF.Checked Then

      If tsm_QUER.Checked Then
        PutItemID(drvor, "PDF_QUER", "T")
      Else    ' If tsm_QUER.Checked Then
        PutItemID(drvor, "PDF_QUER", "F")
      End If    ' If tsm_QUER.Checked Then

      ' Only the first checked size item counts, tested in the order 9, 10, 11, 12. If none is
      ' checked, 8 is stored, matching the default L_HOLE_VG applies.
      If tsm_09.Checked Then
        PutItemID(drvor, "GRAD", "9")
      ElseIf tsm_10.Checked Then
        PutItemID(drvor, "GRAD", "10")
      ElseIf tsm_11.Checked Then
        PutItemID(drvor, "GRAD", "11")
      ElseIf tsm_12.Checked Then
        PutItemID(drvor, "GRAD", "12")
      Else    ' If tsm_09.Checked Then
        PutItemID(drvor, "GRAD", "8")
      End If    ' If tsm_09.Checked Then
      ' If reading the active row's height throws, for example with no active row, the error is
      ' ignored and the earlier BKANZ_ZH value stays in the string.
      Try
        PutItemID(drvor, "BKANZ_ZH", iBSInt(BKANZ.ActiveRow.Height))
      Catch ex As Exception
      End Try

      ' PanReLi is stored as the text 0 or 1, which L_HOLE_VG reads back through iBSInt.
      PutItemID(drvor, "PanReLi", iBSStr(PanReLi).Trim)

      drow("DRVOR") = drvor
      drow("PROGRAMM") = Me.Name
      drow("BENUTZER") = AppVar.BENUTZER
      daKAVOR.Update(dtKAVOR)

    Catch ex As Exception
      ' On any failure an ASKText key string is built with one message line in T0, one OK button
      ' in B0 and empty remaining slots, then handed to ASK after DollarStatus is reset.
      ASKText = ""
      PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben.")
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
      If Not cmdKAVOR Is Nothing Then cmdKAVOR.Dispose()
    End Try


  End Sub

#Disable Warning IDE1006 ' Naming Styles
  Private Sub KASBK008_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
#Enable Warning IDE1006 ' Naming Styles
    ' Saving, the sound, the F7 flash, Dispose and closing the connections run only when
    ' VerboteneVarianten does not contain 008. The menu notification below is outside this check.
    If VerboteneVarianten.IndexOf("008") < 0 Then
      If tsm_TON.Checked Then
        KASOUT.SOUND(TonProgrammEnde, 1000)
      End If
      ' F7 takes F7Farbe for about 100 ms. Refresh forces a repaint so the color shows before the
      ' sleep, then F7 returns to its normal back color.
      F7.BackColor = F7Farbe
      Refresh()
      Threading.Thread.Sleep(100)
      F7.BackColor = F7_FARBE_H
      ' Settings are written before Dispose and before the connections are closed.
      Call L_SETZE_VG()
      Dispose()
      cnnPGMDBIBS.Close()
      cnnPGMKAIBS.Close()
    End If    ' If VerboteneVarianten.IndexOf("008") < 0 Then
    ' Only a non-modal form reports its end to AppVar.MENU, and only when a menu object is set.
    If Not Me.Modal Then
      If Not AppVar.MENU Is Nothing Then
        AppVar.MENU.PGMEnde(Me.Name)
      End If    ' If Not AppVar.MENU Is Nothing Then
    End If    ' If Not Me.Modal Then
  End Sub

#Disable Warning IDE1006 ' Naming Styles
  Private Sub KASBK008_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
#Enable Warning IDE1006 ' Naming Styles
  End Sub

#Disable Warning IDE1006 ' Naming Styles
  Private Sub KASBK008_Layout(sender As Object, e As LayoutEventArgs) Handles MyBase.Layout
#Enable Warning IDE1006 ' Naming Styles
  End Sub

#Disable Warning IDE1006 ' Naming Styles
  Private Sub KASBK008_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
#Enable Warning IDE1006 ' Naming Styles
    H_JAHR.Focus()
  End Sub

#Disable Warning IDE1006 ' Naming Styles
  Private Sub KASBK008_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
#Enable Warning IDE1006 ' Naming Styles
    ' Focus moves to H_BKR only on the first Paint after StartMerker is True; later paints return
    ' at once, because StartMerker is cleared here.
    If Not StartMerker Then Exit Sub
    H_BKR.Focus()
    StartMerker = False
  End Sub

End Class
