' Checks, for one account (EinKTOA/EinKTO) of the current Firma, whether each ART configured for
' the firm has a GLBESCHEINIGUNG record valid on a chosen check date, and shows the result in a
' two-band grid. Load opens the ODBC connection and calls InitPGM, which fills the address fields,
' builds the parent table dtAnzeige and the child table dtAnzeigeSB linked by ART, and runs
' PruefenBescheinigungen once. That first run sets KeineFehler, which Load uses to close at once
' in silent mode or when all types passed; otherwise the buttons turn it into RausResult. Changing
' the date clears the results, and leaving the date field or pressing ANZEIGEN runs the check
' again.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLSBPRUEFEN

  'Eingabevariable
  Private KeineEvents As Boolean = True
  ''' <summary>
  ''' True when no row of dtAnzeige has XFEHLER = True after the check run by InitPGM; only InitPGM
  ''' writes it, and Load, btnOK and btnEnde read it to choose RausResult.
  ''' </summary>
  Private KeineFehler As Boolean = False
  ' Wichtige Variable für das Programm
  Private cnnPGM As New OdbcConnection
  ''' <summary>
  ''' Holds both display tables so the ART_SB relation can join them; the grid takes its second band
  ''' from that relation.
  ''' </summary>
  Private dsPGM As New DataSet
  ''' <summary>
  ''' Parent rows, one per ART shown; XFEHLER and XBEANTRAGT carry the check result that
  ''' PruefenBescheinigungen turns into icons.
  ''' </summary>
  Private dtAnzeige As New DataTable
  ''' <summary>
  ''' Child rows: every stored record of the account's address for the parent's ART, rebuilt on each
  ''' check.
  ''' </summary>
  Private dtAnzeigeSB As New DataTable
  Private dtKTO As New DataTable
  ''' <summary>
  ''' Account row with address; when the account is not found it is a detached NewRow whose columns
  ''' are all DBNull.
  ''' </summary>
  Private drKTO As DataRow = Nothing

  ''' <summary>
  ''' When True, Load closes the form right after the check without waiting for the user.
  ''' </summary>
  Public EinSilent As Boolean = False
  ''' <summary>
  ''' Read by the caller after closing: OK when no errors were found, Fehler otherwise, regardless
  ''' of which button closed the form.
  ''' </summary>
  Public RausResult As enumResult = enumResult.Undefiniert
  Public EinAuchFehlerfreiAnzeigen As Boolean = False
  ''' <summary>
  ''' Left at Nothing it equals DateTime.MinValue, and InitPGM then leaves the date editor empty.
  ''' </summary>
  Public EinPruefDatum As DateTime = Nothing
  Public EinKTOA As String = ""
  ''' <summary>
  ''' Nothing assigned to a Long gives 0.
  ''' </summary>
  Public EinKTO As Long = Nothing
  Public EinAufrufWoher As enumAufrufWoher = enumAufrufWoher.Undefiniert
  ''' <summary>
  ''' Abgeschlossen and Abbruch have the same values as OK and Fehler, so callers using either name
  ''' compare equal.
  ''' </summary>
  Enum enumResult
    OK = 1
    Fehler = 2
    Undefiniert = 99
    ' Weitere Namen der Aufrufer für dieselben Ergebnisse
    Abgeschlossen = OK
    Abbruch = Fehler
  End Enum
  ''' <summary>
  ''' ZV changes the check so that types not marked PRUEFEN_IM_ZV = "J" are not counted as errors.
  ''' </summary>
  Enum enumAufrufWoher
    ZV = 1
    Undefiniert = 99
  End Enum

  ' Formtasten
  Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

    'F1...ProgrammHilfe
    If keyData = Keys.F1 Then
      ' F1 opens the help for this form, looked up by its Name.
      Dim clsGlobal As New telleRioGlobal
      clsGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
      Return True

      'F7...Abbrechen
    ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
      'Abbrechen-Button simulieren
      btnEnde.PerformClick()
      ' Escape and F7 both go through btnEnde, so they close with DialogResult.Cancel.
      Return True

      'F8...OK
    ElseIf keyData = Keys.F8 Then
      'OK-Button simulieren
      btnOK.Focus()
      ' Focus moves to btnOK first so that, if the date editor had focus, its Leave handler
      ' re-runs the check before the click closes the form.
      btnOK.PerformClick()
      Return True

    Else
      ' All other keys keep the standard dialog handling.
      Return MyBase.ProcessDialogKey(keyData)
    End If

  End Function

  ' Formüberprüfungen
  Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

    'Enter Return...Tab
    If keyData = Keys.Enter Then
      'EnterTaste
      If CInt(msg.LParam) = 18612225 Then
        ' Enter is turned into Tab only when LParam matches this exact value; any other Enter
        ' message falls through to the base handling.
        SendKeys.Send("{TAB}")
        Return True
      End If
    End If

    Return MyBase.ProcessCmdKey(msg, keyData)
  End Function

  ' Programmstart
  Private Function InitPGM() As Boolean
    ' Loads the type list and the account, builds both display tables and their relation, binds
    ' the grid and runs the first check; returns False on any exception so Load can close with
    ' Cancel.
    Dim cmdTemp As OdbcCommand = Nothing
    Dim adpTemp As OdbcDataAdapter = Nothing
    Dim dtTemp As New DataTable

    Try

      ' A date above MinValue is shown; otherwise the editor is cleared and the filters compare
      ' against its empty value.
      If EinPruefDatum > DateTime.MinValue Then
        udtePruefDatum.DateTime = EinPruefDatum
      Else
        udtePruefDatum.Value = Nothing
      End If
      uteKTOA.Text = EinKTOA
      uneKTO.Value = EinKTO

      ' One row per ART set up for the firm, with its description and PRUEFEN_IM_ZV; XANZ counts
      ' the FIPERS_BESCHANBEN rows of this account for that ART.
      cmdTemp = New OdbcCommand
      cmdTemp.Connection = cnnPGM
      cmdTemp.CommandText = "SELECT GLBESCHARTFA.FIRMA, GLBESCHARTFA.ART, GLBESCHARTFA.PRUEFEN_IM_ZV, " &
                                  "GLBESCHART.BEZ, " &
                                  "(SELECT COUNT(*) FROM FIPERS_BESCHANBEN " &
                                    "WHERE FIPERS_BESCHANBEN.FIRMA = GLBESCHARTFA.FIRMA " &
                                    "AND FIPERS_BESCHANBEN.KTOA = ? " &
                                    "AND FIPERS_BESCHANBEN.KTO = ? " &
                                    "AND FIPERS_BESCHANBEN.ART = GLBESCHARTFA.ART) AS XANZ " &
                                "FROM GLBESCHARTFA " &
                                "LEFT JOIN GLBESCHART ON GLBESCHART.ART = GLBESCHARTFA.ART " &
                                "WHERE GLBESCHARTFA.FIRMA = ? " &
                                "ORDER BY GLBESCHARTFA.ART ASC"
      cmdTemp.CommandType = CommandType.Text
      ' ODBC binds the ? markers by position, so these Add calls must follow the marker order in
      ' the SQL (KTOA, KTO, then FIRMA); the parameter names play no part.
      cmdTemp.Parameters.Add("FIPERS_BESCHANBEN_KTOA", OdbcType.Char).Value = EinKTOA
      cmdTemp.Parameters.Add("FIPERS_BESCHANBEN_KTO", OdbcType.Numeric).Value = EinKTO
      cmdTemp.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma

      adpTemp = New OdbcDataAdapter(cmdTemp)
      adpTemp.Fill(dtTemp)
      adpTemp.Dispose()
      cmdTemp.Dispose()

      ' Reads the account and, through a LEFT JOIN, its address; address columns may be null,
      ' which iBSStr turns into text for the fields.
      cmdTemp = New OdbcCommand
      cmdTemp.Connection = cnnPGM
      cmdTemp.CommandText = "SELECT FIPERS.KTOA, FIPERS.KTO, FIPERS.IDENT_ADRESSE, " &
                                  "RTRIM(GLADRES.NAME1) AS NAME1, RTRIM(GLADRES.NAME2) AS NAME2, " &
                                  "RTRIM(GLADRES.STR) AS STR, RTRIM(GLADRES.PLZ_STR) AS PLZ_STR, " &
                                  "RTRIM(GLADRES.ORT) AS ORT " &
                                "FROM FIPERS " &
                                "LEFT JOIN GLADRES ON GLADRES.IDENT = FIPERS.IDENT_ADRESSE " &
                                "WHERE FIPERS.FIRMA = ? " &
                                  "  AND FIPERS.KTOA = ? " &
                                  "  AND FIPERS.KTO = ?"
      cmdTemp.CommandType = CommandType.Text
      ' Here the markers run FIRMA, KTOA, KTO, a different order from the first query, and the Add
      ' calls follow it.
      cmdTemp.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
      cmdTemp.Parameters.Add("KTOA", OdbcType.Char).Value = EinKTOA
      cmdTemp.Parameters.Add("KTO", OdbcType.Numeric).Value = EinKTO
      adpTemp = New OdbcDataAdapter(cmdTemp)
      adpTemp.Fill(dtKTO)
      If dtKTO.Rows.Count > 0 Then
        ' Adressteil füllen
        drKTO = dtKTO.Rows(0)
        uteNAME1.Text = iBSStr(drKTO("NAME1"))
        uteNAME2.Text = iBSStr(drKTO("NAME2"))
        uteSTR.Text = iBSStr(drKTO("STR"))
        utePLZ_STR.Text = iBSStr(drKTO("PLZ_STR"))
        uteORT.Text = iBSStr(drKTO("ORT"))
      Else
        ' Not added to dtKTO; it only gives PruefenBescheinigungen a row to read IDENT_ADRESSE
        ' from.
        drKTO = dtKTO.NewRow
      End If

      ' Die Spalten rein
      dtAnzeige.Columns.Add("ART", GetType(System.String))
      ' XFEHLER True means no record of that ART is valid on the check date; XBEANTRAGT marks a
      ' type with an open request. Both are filled by PruefenBescheinigungen.
      dtAnzeige.Columns.Add("T_ART", GetType(System.String))
      dtAnzeige.Columns.Add("GUELTIG_VON", GetType(System.DateTime))
      dtAnzeige.Columns.Add("GUELTIG_BIS", GetType(System.DateTime))
      dtAnzeige.Columns.Add("KTEXT", GetType(System.String))
      dtAnzeige.Columns.Add("PRUEFEN_IM_ZV", GetType(System.String))
      dtAnzeige.Columns.Add("XFEHLER", GetType(System.Boolean))
      dtAnzeige.Columns.Add("XBEANTRAGT", GetType(System.Boolean))
      dsPGM.Tables.Add(dtAnzeige)

      ' Child columns mirror the parent's except T_ART and PRUEFEN_IM_ZV, which only the parent
      ' needs.
      dtAnzeigeSB.Columns.Add("ART", GetType(System.String))
      dtAnzeigeSB.Columns.Add("GUELTIG_VON", GetType(System.DateTime))
      dtAnzeigeSB.Columns.Add("GUELTIG_BIS", GetType(System.DateTime))
      dtAnzeigeSB.Columns.Add("KTEXT", GetType(System.String))
      dtAnzeigeSB.Columns.Add("XBEANTRAGT", GetType(System.Boolean))
      dsPGM.Tables.Add(dtAnzeigeSB)

      ' With default constraints this makes ART unique in dtAnzeige and requires each child ART to
      ' exist in the parent; PruefenBescheinigungen only adds children under their parent's ART,
      ' so the foreign key holds.
      dsPGM.Relations.Add("ART_SB", dtAnzeige.Columns("ART"), dtAnzeigeSB.Columns("ART"))

      ' Die Bescheinigungen einfügen, wenn es noch keine Bescheinigungen gibt
      For Each drTemp As DataRow In dtTemp.Rows
        ' Only types without any FIPERS_BESCHANBEN entry for this account are listed and checked;
        ' types with an entry are skipped entirely.
        If iBSInt(drTemp("XANZ")) = 0 Then
          Dim drTemp1 As DataRow = dtAnzeige.NewRow
          drTemp1("ART") = iBSStr(drTemp("ART"))
          drTemp1("T_ART") = iBSStr(drTemp("BEZ"))
          drTemp1("PRUEFEN_IM_ZV") = iBSStr(drTemp("PRUEFEN_IM_ZV"))
          dtAnzeige.Rows.Add(drTemp1)
        End If
      Next

      ' Bound to the table rather than the DataSet, the grid still sees the ART_SB relation as a
      ' child list and creates Bands(1) from it.
      ugAnzeige.DataSource = dtAnzeige

      ' The first check uses the date set from EinPruefDatum above.
      PruefenBescheinigungen()

      ' Rows set to DBNull for ZV-irrelevant types do not match XFEHLER=True, so they never count
      ' as errors; an empty list also yields KeineFehler = True.
      If dtAnzeige.Select("XFEHLER=True").Length = 0 Then
        KeineFehler = True
      Else
        KeineFehler = False
      End If

      Return True

    Catch ex As Exception
      ' The error is reported through Fehlermeldung; Load then closes the form with Cancel.
      Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
      Return False
    Finally
      Me.Cursor = Cursors.Default
    End Try

  End Function

  ''' <summary>
  ''' Reloads all records for the account's address, resets and re-evaluates every parent row
  ''' against the current check date, rebuilds the child rows, then sets the hint icon and text per
  ''' grid row; it can run any number of times after InitPGM.
  ''' </summary>
  Private Function PruefenBescheinigungen() As Boolean
    Dim cmdTemp As OdbcCommand = Nothing
    Dim adpTemp As OdbcDataAdapter = Nothing
    Dim dtTemp As New DataTable

    Try
      ' Die SB zurück setzen
      dtAnzeigeSB.Rows.Clear()
      ' Anzeige wieder deaktivieren
      udtePruefDatum.ButtonsLeft("ANZEIGEN").Enabled = False

      ' Child rows were cleared and ANZEIGEN disabled first, so the grid never shows children from
      ' an earlier date next to the new result.
      cmdTemp = New OdbcCommand
      cmdTemp.Connection = cnnPGM
      cmdTemp.CommandText = "SELECT * FROM GLBESCHEINIGUNG WHERE IDENT = ?"
      cmdTemp.CommandType = CommandType.Text
      cmdTemp.Parameters.Add("IDENT", OdbcType.Numeric).Value = iBSLng(drKTO("IDENT_ADRESSE"))
      adpTemp = New OdbcDataAdapter(cmdTemp)
      adpTemp.Fill(dtTemp)
      ' Descending GUELTIG_BIS makes DefaultView(0) the matching record with the latest end; e.g.
      ' with ranges ending at year end and at mid-year both covering the date, the year-end record
      ' is taken.
      dtTemp.DefaultView.Sort = "GUELTIG_BIS DESC"

      ' Jetzt die Anzeigetabelle füllen
      ' Erstmal mit den "versendeten Bescheinigungen" anfangen
      For Each drTemp As DataRow In dtAnzeige.Rows
        ' Each parent starts as an error with empty values so results from a previous date cannot
        ' survive.
        drTemp("GUELTIG_VON") = DBNull.Value
        drTemp("GUELTIG_BIS") = DBNull.Value
        drTemp("KTEXT") = DBNull.Value
        drTemp("XFEHLER") = True
        drTemp("XBEANTRAGT") = False
        ' Keeps records of this ART whose range contains the check date, both bounds inclusive; a
        ' record with a null bound fails the comparison and can never make the row valid.
        dtTemp.DefaultView.RowFilter = "ART='" & iBSStr(drTemp("ART")) &
                                       "' AND GUELTIG_VON<='" & udtePruefDatum.DateTime.Date &
                                       "' AND GUELTIG_BIS>='" & udtePruefDatum.DateTime.Date & "'"
        If dtTemp.DefaultView.Count > 0 Then
          drTemp("GUELTIG_VON") = iBSDate(dtTemp.DefaultView(0).Item("GUELTIG_VON"))
          drTemp("GUELTIG_BIS") = iBSDate(dtTemp.DefaultView(0).Item("GUELTIG_BIS"))
          drTemp("KTEXT") = iBSStr(dtTemp.DefaultView(0).Item("KTEXT"))
          ' Only a record valid on the check date clears the error.
          drTemp("XFEHLER") = False
        End If
        ' Jetzt die SB einfügen
        dtTemp.DefaultView.RowFilter = "ART='" & iBSStr(drTemp("ART")) & "'"
        For iRowZ As Integer = 0 To dtTemp.DefaultView.Count - 1
          Dim drSB As DataRow = dtAnzeigeSB.NewRow
          drSB("ART") = iBSStr(dtTemp.DefaultView(iRowZ).Item("ART"))
          ' Dates are copied only when the source has a value; otherwise the child cell stays
          ' DBNull.
          If iBSStr(dtTemp.DefaultView(iRowZ).Item("GUELTIG_VON")) <> "" Then
            drSB("GUELTIG_VON") = iBSDate(dtTemp.DefaultView(iRowZ).Item("GUELTIG_VON"))
          End If
          If iBSStr(dtTemp.DefaultView(iRowZ).Item("GUELTIG_BIS")) <> "" Then
            drSB("GUELTIG_BIS") = iBSDate(dtTemp.DefaultView(iRowZ).Item("GUELTIG_BIS"))
          End If
          drSB("XBEANTRAGT") = False
          Dim sKTEXT As String = iBSStr(dtTemp.DefaultView(iRowZ).Item("KTEXT"))
          ' A record with neither date but with BEANTRAGT_AM counts as requested; its text gets a
          ' bracketed note with requester and request date in dd.MM.yyyy, plus whether and when it
          ' was received.
          If iBSStr(dtTemp.DefaultView(iRowZ).Item("GUELTIG_VON")) = "" AndAlso iBSStr(dtTemp.DefaultView(iRowZ).Item("GUELTIG_BIS")) = "" AndAlso
             iBSStr(dtTemp.DefaultView(iRowZ).Item("BEANTRAGT_AM")) <> "" Then
            ' The parent flag is set even when another record already made the row valid; the grid
            ' pass below only looks at it for rows still in error.
            drTemp("XBEANTRAGT") = True
            drSB("XBEANTRAGT") = True
            sKTEXT &= " [beantragt von " & iBSStr(dtTemp.DefaultView(iRowZ).Item("BEANTRAGT_VON")) & " am " & iBSDate(dtTemp.DefaultView(iRowZ).Item("BEANTRAGT_AM")).ToString("dd.MM.yyyy")
            If iBSStr(dtTemp.DefaultView(iRowZ).Item("ERHALTEN_AM")) = "" Then
              sKTEXT &= ", noch nicht erhalten"
            Else
              sKTEXT &= ", erhalten am " & iBSDate(dtTemp.DefaultView(iRowZ).Item("ERHALTEN_AM")).ToString("dd.MM.yyyy")
            End If
            sKTEXT &= "]"
          End If
          drSB("KTEXT") = sKTEXT
          dtAnzeigeSB.Rows.Add(drSB)
        Next
      Next

      ' Icons and tooltips are grid-cell appearances, so this pass walks grid rows; XHINWEIS is
      ' the unbound button column added in InitializeLayout.
      For Each urRow As UltraGridRow In ugAnzeige.Rows
        If iBSBool(urRow.Cells("XFEHLER").Value) Then
          'FEHLER
          If iBSStr(urRow.Cells("PRUEFEN_IM_ZV").Value) <> "J" AndAlso EinAufrufWoher = enumAufrufWoher.ZV Then
            urRow.Cells("XFEHLER").Value = DBNull.Value
            urRow.Update()
            urRow.Cells("XHINWEIS").ButtonAppearance.Image = My.Resources.splay_16
            urRow.Cells("XHINWEIS").ToolTipText = "Bescheiniigungsart für den Zahlungsverkehr nicht relevant!!!"
          ElseIf iBSBool(urRow.Cells("XBEANTRAGT").Value) Then
            urRow.Cells("XHINWEIS").ButtonAppearance.Image = My.Resources.cal_16
            For Each urChildRow As UltraGridRow In urRow.ChildBands(0).Rows
              If iBSBool(urChildRow.Cells("XBEANTRAGT").Value) Then
                urRow.Cells("KTEXT").Value = iBSStr(urChildRow.Cells("KTEXT").Value)
                urRow.Update()
                Exit For
              End If
            Next
          Else
            ' Still an error and nothing requested: stop icon.
            urRow.Cells("XHINWEIS").ButtonAppearance.Image = My.Resources.stop_16
          End If
        Else
          ' Valid on the check date: OK icon.
          urRow.Cells("XHINWEIS").ButtonAppearance.Image = My.Resources.opts_16
        End If

      Next

      Return True
    Catch ex As Exception
      Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Opens the connection, runs InitPGM and then decides whether the form stays open; every early
  ''' exit sets DialogResult before Close.
  ''' </summary>
  Private Sub GLSBPRUEFEN_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    '--------------------------------------------------------------------------------
    'Zweck   : Laden des Formulars
    '--------------------------------------------------------------------------------
    Try
      Cursor = Cursors.WaitCursor
      ' Lets the wait cursor appear before the queries block the UI thread.
      Application.DoEvents()

      'Tooltips einfügen, die die Funktionstaste anzeigen
      tipFTaste.SetToolTip(btnEnde, "F7")
      tipFTaste.SetToolTip(btnOK, "F8")

      ' Verbindungsobjekt erzeugen
      cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
      ' Must be open before InitPGM; a failure here goes to the Catch and closes the form with
      ' Cancel.
      cnnPGM.Open()

      If InitPGM() = False Then
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
        ' Closing during Load leaves a modal form for the caller to dispose; a non-modal one is
        ' disposed here.
        If Not Me.Modal Then Me.Dispose()
        Exit Sub
      End If

      If Me.EinSilent Then
        ' Silent mode never shows the grid; the result is taken from the first check only.
        If KeineFehler Then
          Me.RausResult = enumResult.OK
          Me.DialogResult = DialogResult.OK
        Else
          Me.RausResult = enumResult.Fehler
          Me.DialogResult = DialogResult.Cancel
        End If
        Me.Close()
        If Not Me.Modal Then Me.Dispose()
        Exit Sub
      End If

      ' With EinAuchFehlerfreiAnzeigen the form stays open even when every type passed.
      If Me.EinAuchFehlerfreiAnzeigen Then

      Else
        ' Otherwise a run without errors closes at once, so the user sees the form only when
        ' something is missing.
        If KeineFehler Then
          Me.RausResult = enumResult.OK
          Me.DialogResult = DialogResult.OK
          Me.Close()
          If Not Me.Modal Then Me.Dispose()
          Exit Sub
        End If
      End If

    Catch ex As Exception
      Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
      Me.DialogResult = DialogResult.Cancel
      Me.Close()
      If Not Me.Modal Then Me.Dispose()
    Finally
      Cursor = Cursors.Default
    End Try
  End Sub

  Private Sub GLSBPRUEFEN_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    '--------------------------------------------------------------------------------
    'Zweck   : Schließen des Formulars
    '--------------------------------------------------------------------------------

    Cursor = Cursors.Default
    ' Releases the shared connection however the form was closed.
    cnnPGM.Close()

  End Sub

  Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
    '--------------------------------------------------------------------------------
    'Zweck   : Schließen des Formulars wenn die Daten OK sind.
    '--------------------------------------------------------------------------------
    Try
      ' DialogResult is always Cancel here, while RausResult still reports whether errors were
      ' found.
      If KeineFehler Then
        Me.RausResult = enumResult.OK
      Else
        Me.RausResult = enumResult.Fehler
      End If
      Me.DialogResult = DialogResult.Cancel
      Me.Close()

    Catch ex As Exception
      Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
    End Try
  End Sub

  Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
    '--------------------------------------------------------------------------------
    'Zweck   : Schließen des Formulars auch wenn die Daten nicht OK ist.
    '--------------------------------------------------------------------------------
    If KeineFehler Then
      Me.RausResult = enumResult.OK
    Else
      Me.RausResult = enumResult.Fehler
    End If
    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub

  ''' <summary>
  ''' Adds the unbound XHINWEIS button column, sets captions and order for both bands, makes every
  ''' cell read-only and hides all other columns (PRUEFEN_IM_ZV, XFEHLER, XBEANTRAGT, the child
  ''' ART).
  ''' </summary>
  Private Sub ugAnzeige_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout
    '--------------------------------------------------------------------------------
    'Zweck   : Beschriftung der Spaltenköpfe
    '--------------------------------------------------------------------------------

    Try
      e.Layout.Bands(0).Columns.Add("XHINWEIS")
      e.Layout.EmptyRowSettings.ShowEmptyRows = True
      e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
      e.Layout.UseFixedHeaders = True
      e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
      e.Layout.Override.AllowAddNew = AllowAddNew.No
      e.Layout.Override.AllowDelete = DefaultableBoolean.False
      e.Layout.Override.AllowUpdate = DefaultableBoolean.True
      e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
      e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True
      e.Layout.Override.RowSelectors = DefaultableBoolean.True
      e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
      e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.VisibleIndex
      e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
      e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
      e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
      e.Layout.Override.RowAppearance.BorderColor = Color.Silver
      e.Layout.Override.CellAppearance.BorderColor = Color.Silver
      e.Layout.Override.HeaderStyle = HeaderStyle.Standard
      e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand

      iBSuGrid_InitializeFilterRow(ugAnzeige)

      e.Layout.Bands(0).Override.RowSpacingAfter = 5

      ' nur Spaltenbeschriftung setzen
      For Each ugColumnTemp As UltraGridColumn In e.Layout.Bands(0).Columns

        ' AllowUpdate stays True on the layout so code can write cell values, but NoEdit keeps the
        ' user from editing any column.
        ugColumnTemp.CellActivation = Activation.NoEdit
        ugColumnTemp.TabStop = False
        Select Case ugColumnTemp.Key.ToString.ToUpper
          Case "XHINWEIS"
            ugColumnTemp.Header.Caption = ""
            ugColumnTemp.Width = 25
            ugColumnTemp.Style = ColumnStyle.Button
            ugColumnTemp.ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always
            ugColumnTemp.CellButtonAppearance.ImageHAlign = HAlign.Center
            ugColumnTemp.Header.Appearance.TextHAlign = HAlign.Left
          Case "ART"
            ugColumnTemp.Header.Caption = "Art"
            ugColumnTemp.Width = 80
            ugColumnTemp.CellAppearance.TextHAlign = HAlign.Left
            ugColumnTemp.Header.Appearance.TextHAlign = HAlign.Left
          Case "T_ART"
            ugColumnTemp.Header.Caption = "Bezeichnung"
            ugColumnTemp.Width = 150
            ugColumnTemp.CellAppearance.TextHAlign = HAlign.Left
            ugColumnTemp.Header.Appearance.TextHAlign = HAlign.Left
          Case "GUELTIG_VON"
            ugColumnTemp.Header.Caption = "von"
            ugColumnTemp.Width = 80
            ugColumnTemp.Format = "dd.MM.yyyy"
            ugColumnTemp.CellAppearance.TextHAlign = HAlign.Center
            ugColumnTemp.Header.Appearance.TextHAlign = HAlign.Center
            ugColumnTemp.Header.ToolTipText = "gültig von"
          Case "GUELTIG_BIS"
            ugColumnTemp.Header.Caption = "bis"
            ugColumnTemp.Width = 80
            ugColumnTemp.Format = "dd.MM.yyyy"
            ugColumnTemp.CellAppearance.TextHAlign = HAlign.Center
            ugColumnTemp.Header.Appearance.TextHAlign = HAlign.Center
            ugColumnTemp.Header.ToolTipText = "gültig bis"
          Case "KTEXT"
            ugColumnTemp.Header.Caption = "Kurztext"
            ' Width 1 is enough because KTEXT is the last visible column and ExtendLastColumn
            ' stretches it over the remaining space.
            ugColumnTemp.Width = 1
            ugColumnTemp.CellAppearance.TextHAlign = HAlign.Left
            ugColumnTemp.Header.Appearance.TextHAlign = HAlign.Left
            ugColumnTemp.Header.ToolTipText = "Kurztext"
          Case Else
            ugColumnTemp.Hidden = True
        End Select
      Next

      Dim iSpalte As Integer = 0
      e.Layout.Bands(0).Columns("XHINWEIS").Header.VisiblePosition = iSpalte
      iSpalte = iSpalte + 1
      e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = iSpalte
      iSpalte = iSpalte + 1
      e.Layout.Bands(0).Columns("T_ART").Header.VisiblePosition = iSpalte
      iSpalte = iSpalte + 1
      e.Layout.Bands(0).Columns("GUELTIG_VON").Header.VisiblePosition = iSpalte
      iSpalte = iSpalte + 1
      e.Layout.Bands(0).Columns("GUELTIG_BIS").Header.VisiblePosition = iSpalte
      iSpalte = iSpalte + 1
      e.Layout.Bands(0).Columns("KTEXT").Header.VisiblePosition = iSpalte
      iSpalte = iSpalte + 1


      ' The child band has no headers and uses empty unbound XART and XT_ART columns with the
      ' parent's widths of 80 and 150, so the child dates and Kurztext line up under the parent's
      ' columns.
      e.Layout.Bands(1).HeaderVisible = False
      e.Layout.Bands(1).ColHeadersVisible = False
      e.Layout.Bands(1).Columns.Add("XHINWEIS")
      e.Layout.Bands(1).Columns.Add("XART")
      e.Layout.Bands(1).Columns.Add("XT_ART")

      For Each ugColumnTemp As UltraGridColumn In e.Layout.Bands(1).Columns

        ugColumnTemp.CellActivation = Activation.NoEdit
        ugColumnTemp.TabStop = False
        Select Case ugColumnTemp.Key.ToString.ToUpper
          Case "XHINWEIS"
            ugColumnTemp.Header.Caption = ""
            ugColumnTemp.Width = 25
            ugColumnTemp.Style = ColumnStyle.Button
            ugColumnTemp.ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always
            ugColumnTemp.CellButtonAppearance.ImageHAlign = HAlign.Center
            ugColumnTemp.Header.Appearance.TextHAlign = HAlign.Left
          Case "XART"
            ugColumnTemp.Header.Caption = ""
            ugColumnTemp.Width = 80
            ugColumnTemp.CellAppearance.TextHAlign = HAlign.Left
            ugColumnTemp.Header.Appearance.TextHAlign = HAlign.Left
          Case "XT_ART"
            ugColumnTemp.Header.Caption = ""
            ugColumnTemp.Width = 150
            ugColumnTemp.CellAppearance.TextHAlign = HAlign.Left
            ugColumnTemp.Header.Appearance.TextHAlign = HAlign.Left
          Case "GUELTIG_VON"
            ugColumnTemp.Header.Caption = "von"
            ugColumnTemp.Width = 80
            ugColumnTemp.Format = "dd.MM.yyyy"
            ugColumnTemp.CellAppearance.TextHAlign = HAlign.Center
            ugColumnTemp.Header.Appearance.TextHAlign = HAlign.Center
            ugColumnTemp.Header.ToolTipText = "gültig von"
          Case "GUELTIG_BIS"
            ugColumnTemp.Header.Caption = "bis"
            ugColumnTemp.Width = 80
            ugColumnTemp.Format = "dd.MM.yyyy"
            ugColumnTemp.CellAppearance.TextHAlign = HAlign.Center
            ugColumnTemp.Header.Appearance.TextHAlign = HAlign.Center
            ugColumnTemp.Header.ToolTipText = "gültig bis"
          Case "KTEXT"
            ugColumnTemp.Header.Caption = "Kurztext"
            ugColumnTemp.Width = 1
            ugColumnTemp.CellAppearance.TextHAlign = HAlign.Left
            ugColumnTemp.Header.Appearance.TextHAlign = HAlign.Left
            ugColumnTemp.Header.ToolTipText = "Kurztext"
          Case Else
            ugColumnTemp.Hidden = True
        End Select
      Next

      iSpalte = 0
      e.Layout.Bands(1).Columns("XHINWEIS").Header.VisiblePosition = iSpalte
      iSpalte = iSpalte + 1
      e.Layout.Bands(1).Columns("XART").Header.VisiblePosition = iSpalte
      iSpalte = iSpalte + 1
      e.Layout.Bands(1).Columns("XT_ART").Header.VisiblePosition = iSpalte
      iSpalte = iSpalte + 1
      e.Layout.Bands(1).Columns("GUELTIG_VON").Header.VisiblePosition = iSpalte
      iSpalte = iSpalte + 1
      e.Layout.Bands(1).Columns("GUELTIG_BIS").Header.VisiblePosition = iSpalte
      iSpalte = iSpalte + 1
      e.Layout.Bands(1).Columns("KTEXT").Header.VisiblePosition = iSpalte
      iSpalte = iSpalte + 1

    Catch ex As Exception
      Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
    End Try
  End Sub

  ''' <summary>
  ''' ANZEIGEN re-runs the check by calling the Leave handler directly.
  ''' </summary>
  Private Sub udtePruefDatum_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles udtePruefDatum.EditorButtonClick
    '--------------------------------------------------------------------------------
    'Zweck   : Button-Bearbeitung
    '--------------------------------------------------------------------------------

    Try

      Select Case e.Button.Key.ToUpper
        Case "ANZEIGEN"
          udtePruefDatum_Leave(udtePruefDatum, New System.EventArgs)
      End Select

    Catch ex As Exception
      Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
    End Try
  End Sub


  ''' <summary>
  ''' Runs the whole check every time focus leaves the date editor, whether or not the date changed.
  ''' </summary>
  Private Sub udtePruefDatum_Leave(sender As Object, e As EventArgs) Handles udtePruefDatum.Leave
    Try
      Cursor = Cursors.WaitCursor
      Application.DoEvents()
      PruefenBescheinigungen()
    Catch ex As Exception
      Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
    Finally
      Cursor = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' A new date invalidates all results: every row returns to error, children and icons are removed
  ''' and ANZEIGEN is enabled until the next check disables it. KeineFehler is not touched here. If
  ''' this fires while InitPGM sets the date, dtAnzeige has no rows yet, so only the button state
  ''' changes.
  ''' </summary>
  Private Sub udtePruefDatum_ValueChanged(sender As Object, e As EventArgs) Handles udtePruefDatum.ValueChanged
    Try
      ' Anzeige aktivieren
      udtePruefDatum.ButtonsLeft("ANZEIGEN").Enabled = True
      ' die Fehler und das beantragen Löschen
      For Each drRow As DataRow In dtAnzeige.Rows
        drRow("GUELTIG_VON") = DBNull.Value
        drRow("GUELTIG_BIS") = DBNull.Value
        drRow("KTEXT") = DBNull.Value
        drRow("XFEHLER") = True
        drRow("XBEANTRAGT") = False
      Next
      ' die Bescheinigungen löschen
      dtAnzeigeSB.Rows.Clear()
      For Each urRow As UltraGridRow In ugAnzeige.Rows
        urRow.Cells("XHINWEIS").ButtonAppearance.Image = Nothing
      Next
    Catch ex As Exception
      Dim Fehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
    End Try
  End Sub

End Class
