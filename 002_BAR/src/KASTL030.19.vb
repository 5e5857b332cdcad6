' Loads the material catalogue from KASMAT over the cnnPGMKAIBS ODBC connection and gives it to
' the MAANZ grid in one of four shapes: grouped by product group, a flat list, or a two- or
' three-level tree cut from the material number. L_MA_GRU reads the KASGEW group names and KASMAT
' itself. L_MA_EIN fills the shared dtKASMAT_ALL field and adds display columns to it, while the
' two tree builders only read that table, so it must already be filled when they run. The fields
' mazae (row count used in progress text) and matre (whether L_MA_EIN returns before binding)
' connect the methods. When a tree cannot be built, the tree methods show a notice, clear matre
' and call L_MA_EIN so the flat list is bound instead.
Option Explicit On
Imports VS
Imports CYLARIA.ENTW.iBS.VisualStyles
Imports Infragistics
Imports Infragistics4.Win.UltraWinGrid.ExcelExport
Imports Infragistics4.Win.UltraWinGrid
Imports combit.ListLabel27
Imports GL
Partial Friend Class KASTL030
  Inherits CYLARIA.ENTW.iBS.iBSForm

  'Deklaration Datenbankzugriff

    'Deklarationen Zugriff auf Tabelle "KASMAT_ALL" für Kopf - und Positionsdaten

#Region "Sub L_MA_GRU"
  ''' <summary>
  ''' Builds a DataSet of two tables, groups (GRU) and materials (TL), linked on GNR so each
  ''' material sits under its product group. If a query or the relation fails, the method returns
  ''' without binding; if either catalogue is empty, it hides the grid.
  ''' </summary>
  Private Sub L_MA_GRU()

    iBS_SetStatusText("Einlesen Material aktiv...")
    Refresh()
    Dim GRUNE As String
    Dim TLNR As String
    Dim TMNE As String
    Dim TMME As String

    ' magru is set before any read, so it stays True even when the method returns early below.
    magru = True

    '------------------------------------------------------------------
    'Auslesen Katalog Material (nach Gruppen sortiert)
    '------------------------------------------------------------------
    Dim dsKASMAT_GRU As New DataSet
    Dim duplicate As Boolean = False

    Dim dtGRU As New DataTable
    dtGRU.TableName = "GRU"
    dtGRU.Columns.Add("GNR", GetType(String))
    dtGRU.Columns.Add("BEZ", GetType(String))
    dsKASMAT_GRU.Tables.Add(dtGRU)

    ' In TL, GNR links a row to its group, TNR holds the material number, BEZ the display label
    ' and DIM the unit taken from ME.
    Dim dtTL As New DataTable
    dtTL.TableName = "TL"
    dtTL.Columns.Add("GNR", GetType(String))
    dtTL.Columns.Add("TNR", GetType(String))
    dtTL.Columns.Add("BEZ", GetType(String))
    dtTL.Columns.Add("DIM", GetType(String))

    dsKASMAT_GRU.Tables.Add(dtTL)

    '*****************************************************************

    Dim cmdKASGEW As New Odbc.OdbcCommand
    Dim dtROW_KASGEW As DataRow
    Dim CntRow As Integer

    cmdKASGEW.Parameters.Clear()

    Try

      cmdKASGEW.Connection = cnnPGMKAIBS
      ' Group names come from KASGEW rows of type W for company GW_FIRMA. NUMMER is compared with
      ' '0' as character data.
      cmdKASGEW.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ?  AND NUMMER > ? ORDER BY NUMMER"
      cmdKASGEW.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.GW_FIRMA
      cmdKASGEW.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "W"
      cmdKASGEW.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
      cmdKASGEW.CommandType = CommandType.Text

      ' The shared adapter daKASGEW fills a fresh dtKASGEW, which the group-name lookup in the
      ' material loop reads after this command is disposed.
      daKASGEW.SelectCommand = cmdKASGEW
      dtKASGEW = New DataTable
      dtKASGEW.Clear()
      daKASGEW.Fill(dtKASGEW)


      'wenn kein Datensatz gefunden wurde Hinweis ausgeben und Anzeige ausblenden
      If dtKASGEW.Rows.Count = 0 Then


        ' ASKText is rebuilt from empty with the message in T0 and a single OK button in B0, with
        ' the other text and button slots set blank, before ASK shows it.
        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Keine Warengruppen vorhanden!")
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
        ASK()

        ' Without groups the whole view is dropped: mazae is zeroed and the grid hidden, even if
        ' materials exist.
        mazae = 0
        MAANZ.Hide()
        Exit Sub

      End If

    Catch ex As Exception
      Dim fm As Fehlermeldung
      ' Constructing Fehlermeldung with the stack trace handles the report. The method then
      ' returns before any material is read, and Finally still disposes the command.
      fm = New Fehlermeldung(New StackTrace, ex, False)
      Exit Sub
    Finally

      cmdKASGEW.Dispose()

    End Try


    '*****************************************************************

    Dim cmdKASMAT_All As Odbc.OdbcCommand
    Dim CntGroup As Integer
    Dim CntRowGru As Integer


    ' The fixed group '0' is added first so that materials with an empty WG, filed under GNR '0'
    ' below, have a parent row; otherwise adding the relation would reject them.
    dtROW_KASGEW = dtGRU.NewRow
    dtROW_KASGEW.BeginEdit()
    dtROW_KASGEW("GNR") = "0"
    dtROW_KASGEW("BEZ") = "Ohne Warengruppe"
    dtROW_KASGEW.EndEdit()
    dtGRU.Rows.Add(dtROW_KASGEW)

    cmdKASMAT_All = New Odbc.OdbcCommand
    cmdKASMAT_All.Parameters.Clear()

    Try

      cmdKASMAT_All.Connection = cnnPGMKAIBS
      ' This reads the materials of catalogue uk_ma for company MA_FIRMA, sorted by WG and then
      ' KBEZ, so each group's materials arrive in label order.
      cmdKASMAT_All.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY WG ASC, KBEZ ASC"
      cmdKASMAT_All.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.MA_FIRMA
      cmdKASMAT_All.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
      cmdKASMAT_All.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
      cmdKASMAT_All.CommandType = CommandType.Text
      daKASMAT_ALL.SelectCommand = cmdKASMAT_All
      dtKASMAT_ALL = New DataTable
      dtKASMAT_ALL.Clear()
      daKASMAT_ALL.Fill(dtKASMAT_ALL)
      'wenn kein Datensatz gefunden wurde Anzeige ausblenden
      If dtKASMAT_ALL.Rows.Count = 0 Then
        mazae = 0
        MAANZ.Hide()
        Exit Sub
      End If

      ' mazae keeps the material count for the progress text; the tree builders also report
      ' against it.
      mazae = dtKASMAT_ALL.Rows.Count

      'Einlesen der Katalog-Materialien in eine DataTable

      CntGroup = 0
      For CntRow = 0 To dtKASMAT_ALL.Rows.Count - 1

        ' CntRow Mod 100 is 0 at rows 100, 200 and so on, and the CntRow > 0 test skips row 0, so
        ' a catalogue of 250 materials updates the status twice.
        CntGroup = CntRow Mod 100

        If CntGroup = 0 And CntRow > 0 Then

          iBS_SetStatusText("Einlesen Material ['" & CntRow & "' von'" & mazae & "'] aktiv...")
          Refresh()

        End If

        GRUNE = iBSStr(dtKASMAT_ALL.Rows(CntRow)("WG")).Trim
        TLNR = iBSStr(dtKASMAT_ALL.Rows(CntRow)("NUMMER")).Trim
        TMNE = iBSStr(dtKASMAT_ALL.Rows(CntRow)("KBEZ")).Trim
        TMME = iBSStr(dtKASMAT_ALL.Rows(CntRow)("ME")).Trim

        ' The label becomes NUMMER, then the price and price date in brackets, then KBEZ; for
        ' example, NUMMER 4711 with KPREIS 1234.5 starts '4711 [1,234.50 € vom', with the
        ' separators following the current culture.
        TMNE = "[" & iBSDec(dtKASMAT_ALL.Rows(CntRow)("KPREIS")).ToString("###,###,##0.00") & " € vom " & iBSDate(dtKASMAT_ALL.Rows(CntRow)("KPREIS_VOM")) & "] " & TMNE

        TMNE = TLNR & " " & TMNE

        ' An empty WG is filed under the fixed group '0' and skips the group lookup entirely.
        If GRUNE = "" Then
          dtTL.Rows.Add("0", TLNR, TMNE, TMME)
        Else

          dtTL.Rows.Add(GRUNE, TLNR, TMNE, TMME)

          'Prüfen, ob Warengruppe bereits vorhanden
          duplicate = False

          ' This is a linear search of the groups collected so far. A WG that is already present
          ' adds nothing, which keeps GRU.GNR unique as the relation requires.
          For CntRowGru = 0 To dtGRU.Rows.Count - 1
            If dtGRU.Rows(CntRowGru)("GNR") = GRUNE Then
              duplicate = True
              Exit For
            End If
          Next

          If duplicate = True Then

            'Nichts tun!

          Else

            'Gruppennummer
            'Bezeichnung Warengruppe aus Katalog Warengruppen
            For CntGroup = 0 To dtKASGEW.Rows.Count - 1
              ' Group rows come from KASGEW; a WG missing there gets a row with its number only.
              ' A NUMMER listed twice in KASGEW makes adding the relation below fail.
              If GRUNE = iBSStr(dtKASGEW.Rows(CntGroup)("NUMMER")).Trim Then
                ' On a match, the group label becomes 'NUMMER BEZ1', and duplicate is reused to
                ' record that a name was found.
                GRUNE = iBSStr(dtKASGEW.Rows(CntGroup)("NUMMER")).Trim
                TMNE = iBSStr(dtKASGEW.Rows(CntGroup)("BEZ1")).Trim
                TMNE = GRUNE & " " & TMNE
                dtGRU.Rows.Add(GRUNE, TMNE)
                duplicate = True
              End If
            Next
            If duplicate = False Then
              dtGRU.Rows.Add(GRUNE, GRUNE)
            End If
          End If

        End If

      Next


    Catch ex As System.Exception
      Dim fm As Fehlermeldung
      fm = New Fehlermeldung(New StackTrace, ex, False)
      Exit Sub
    Finally

      cmdKASMAT_All.Dispose()

    End Try

    'Realtion erstellen
    Dim keyColumnGRU As System.Data.DataColumn = dsKASMAT_GRU.Tables("gru").Columns("GNR")
    ' Tables are looked up by lower-case names; DataSet table lookup ignores case when only one
    ' table matches, so these find GRU and TL.
    Dim foreignKeyColumnTL As System.Data.DataColumn = dsKASMAT_GRU.Tables("tl").Columns("GNR")
    Dim myRelation As System.Data.DataRelation
    myRelation = New System.Data.DataRelation("GNR_TNR", keyColumnGRU, foreignKeyColumnTL)
    Try

      ' Adding the relation also creates a unique constraint on GRU.GNR and a foreign key on
      ' TL.GNR and checks the existing rows. A violation throws, is reported, and leaves the grid
      ' unbound.
      dsKASMAT_GRU.Relations.Add(myRelation)

    Catch ex As Exception
      Dim fm As Fehlermeldung
      fm = New Fehlermeldung(New StackTrace, ex, False)
      Exit Sub
    End Try

    ' The grid receives the DataSet with its relation, and Show reverses any earlier Hide.
    MAANZ.DataSource = dsKASMAT_GRU
    MAANZ.Show()

  End Sub
#End Region

  ''' <summary>
  ''' Loads the catalogue sorted by NUMMER into the shared dtKASMAT_ALL and fills the added columns
  ''' OZ, BZ and EK. It then binds the table as a flat list, unless matre is True, in which case it
  ''' returns with the table prepared but unbound.
  ''' </summary>
  Private Sub L_MA_EIN()

    iBS_SetStatusText("Einlesen Material aktiv...")
    Refresh()
    '------------------------------------------------------------------
    'Auslesen Katalog Material (nach Nummer sortiert)
    '------------------------------------------------------------------
    Dim cmdKASMAT_All As Odbc.OdbcCommand
    Dim CntRow As Integer
    Dim CntGroup As Integer


    cmdKASMAT_All = New Odbc.OdbcCommand
    cmdKASMAT_All.Parameters.Clear()

    Try

      cmdKASMAT_All.Connection = cnnPGMKAIBS
      ' The filter matches the grouped load but orders by NUMMER; the sc1first tracking in
      ' L_MA_TREE2 depends on rows arriving in this order.
      cmdKASMAT_All.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
      cmdKASMAT_All.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.MA_FIRMA
      cmdKASMAT_All.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
      cmdKASMAT_All.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
      cmdKASMAT_All.CommandType = CommandType.Text
      daKASMAT_ALL.SelectCommand = cmdKASMAT_All
      dtKASMAT_ALL = New DataTable
      dtKASMAT_ALL.Clear()
      daKASMAT_ALL.Fill(dtKASMAT_ALL)
      'wenn kein Datensatz gefunden wurde Anzeige ausblenden
      If dtKASMAT_ALL.Rows.Count = 0 Then
        mazae = 0
        MAANZ.Hide()
        Exit Sub
      End If

      mazae = dtKASMAT_ALL.Rows.Count

      ' The columns are added after Fill, so they start empty in every row. Because the table is
      ' new on each call, they are never added twice.
      dtKASMAT_ALL.Columns.Add("OZ", GetType(String))
      dtKASMAT_ALL.Columns.Add("BZ", GetType(String))
      dtKASMAT_ALL.Columns.Add("EK", GetType(String))

      'Einlesen der Katalog-Materialien in eine DataTable


      CntGroup = 0
      For CntRow = 0 To dtKASMAT_ALL.Rows.Count - 1

        CntGroup = CntRow Mod 100

        If CntGroup = 0 And CntRow > 0 Then

          iBS_SetStatusText("Einlesen Material ['" & CntRow & "' von'" & mazae & "'] aktiv...")
          Refresh()

        End If

        ' The loop writes into the table it walks but changes only values, never the row count.
        With dtKASMAT_ALL.Rows(CntRow)
          .BeginEdit()
          Dim colr As Integer = dtKASMAT_ALL.Rows.Count
          .Item("OZ") = iBSStr(dtKASMAT_ALL.Rows(CntRow)("NUMMER")).Trim
          .Item("BZ") = iBSStr(dtKASMAT_ALL.Rows(CntRow)("KBEZ")).Trim
          .Item("ME") = iBSStr(dtKASMAT_ALL.Rows(CntRow)("ME")).Trim


          'Preis je Mengeneinheit
          If iBSInt(dtKASMAT_ALL.Rows(CntRow)("MEI")) = 1 Then
            ' MEI selects the price unit: 1, 2 and 3 divide KPREIS by 10, 100 and 1000, and any
            ' other value keeps it as is. For example, KPREIS 1234.5 with MEI 2 gives 12.345,
            ' which rounds away from zero to 12.35.
            .Item("EK") = Math.Round(iBSDec(dtKASMAT_ALL.Rows(CntRow)("KPREIS")) / 10, 2, MidpointRounding.AwayFromZero)
          ElseIf iBSInt(dtKASMAT_ALL.Rows(CntRow)("MEI")) = 2 Then
            .Item("EK") = Math.Round(iBSDec(dtKASMAT_ALL.Rows(CntRow)("KPREIS")) / 100, 2, MidpointRounding.AwayFromZero)
          ElseIf iBSInt(dtKASMAT_ALL.Rows(CntRow)("MEI")) = 3 Then
            .Item("EK") = Math.Round(iBSDec(dtKASMAT_ALL.Rows(CntRow)("KPREIS")) / 1000, 2, MidpointRounding.AwayFromZero)
          Else
            .Item("EK") = Math.Round(iBSDec(dtKASMAT_ALL.Rows(CntRow)("KPREIS")) / 1, 2, MidpointRounding.AwayFromZero)
          End If

          ' A zero price replaces the computed 0 with an empty EK, so the column stays blank.
          If iBSDec(dtKASMAT_ALL.Rows(CntRow)("KPREIS")) = 0 Then
            .Item("EK") = ""
          End If


          .EndEdit()
        End With

      Next

      ' With matre True the method stops here: dtKASMAT_ALL and mazae are ready, but MAANZ keeps
      ' its previous data source.
      If matre = True Then
        Exit Sub
      End If

      MAANZ.DataSource = dtKASMAT_ALL

    Catch ex As System.Exception
      Dim fm As Fehlermeldung
      ' Errors are reported through Fehlermeldung and leave the grid as it was; Finally disposes
      ' the command either way.
      fm = New Fehlermeldung(New StackTrace, ex, False)
      Exit Sub
    Finally

      cmdKASMAT_All.Dispose()

    End Try

  End Sub

  ''' <summary>
  ''' Splits each material number in the already filled dtKASMAT_ALL at position mast1 into two
  ''' levels. Numbers of exactly mast1 characters become st1 parent rows, and longer ones become pos
  ''' rows under the parent whose S1 equals their first mast1 characters. Any exception, such as a
  ''' number shorter than mast1 or a position without a parent, leads to the flat-list fallback.
  ''' </summary>
  Private Sub L_MA_TREE1(mast1)

    Dim sc1first As Boolean
    Dim sc1Value As String = ""
    Dim TLNR As String = ""
    Dim TMNE As String = ""

    Dim STU1NR As Integer ' Startposition
    Dim STU1LE As Integer ' Länge Mittesstufe
    Dim STU0LE As Integer ' Länge Hauptstufe

    Dim CntGroup As Integer
    Dim CntRow As Integer
    Dim CntRowSTU0 As Integer
    Dim CntRowSTU1 As Integer

    sc1first = False

    Try

      STU0LE = 0
      Dim dsKASMAT_STU As New DataSet

      '------------------------------------------------------------------
      'Erzeugen Datenstruktur für Mittelstufe
      'Annahme erste Mittelstufe nach Warengruppe
      '------------------------------------------------------------------

      Dim dtSC1 As New DataTable
      dtSC1.TableName = "st1"
      dtSC1.Columns.Add("S1", GetType(String))
      dtSC1.Columns.Add("TX", GetType(String))
      dtSC1.Columns.Add("OZ", GetType(String))
      dsKASMAT_STU.Tables.Add(dtSC1)

      ' pos repeats the parent key in S1 and holds the remaining characters in S0; in both tables
      ' TX is the label and OZ the full number.
      Dim dtPOS0 As New DataTable
      dtPOS0.TableName = "pos"
      dtPOS0.Columns.Add("S1", GetType(String))
      dtPOS0.Columns.Add("S0", GetType(String))
      dtPOS0.Columns.Add("TX", GetType(String))
      dtPOS0.Columns.Add("OZ", GetType(String))
      dsKASMAT_STU.Tables.Add(dtPOS0)

      Dim CntT1row As Integer
      CntT1row = 0


      Dim CntVer As Integer

      Dim dTLNR As String
      Dim dTLBE As String
      Dim dTLBEDIM As String
      Dim dTLMENG As String
      Dim dTLPREI As Double

      CntGroup = 0
      For CntRow = 0 To dtKASMAT_ALL.Rows.Count - 1

        CntGroup = CntRow Mod 100

        If CntGroup = 0 And CntRow > 0 Then

          iBS_SetStatusText("Einlesen Material ['" & CntRow & "' von'" & mazae & "'] aktiv...")
          Refresh()

        End If

        'Initialisierung 
        dTLNR = ""
        dTLBE = ""
        dTLBEDIM = ""
        dTLMENG = ""


        dTLNR = iBSStr(dtKASMAT_ALL.Rows(CntRow)("NUMMER")).Trim
        dTLBE = iBSStr(dtKASMAT_ALL.Rows(CntRow)("KBEZ")).Trim
        dTLBEDIM = dTLBE
        ' The label format matches the grouped view: number, bracketed price and price date, then
        ' KBEZ.
        dTLBEDIM = "[" & iBSDec(dtKASMAT_ALL.Rows(CntRow)("KPREIS")).ToString("###,###,##0.00") & " € vom " & iBSDate(dtKASMAT_ALL.Rows(CntRow)("KPREIS_VOM")) & "] " & dTLBEDIM
        dTLBEDIM = dTLNR & " " & dTLBEDIM
        dTLMENG = iBSStr(dtKASMAT_ALL.Rows(CntRow)("ME")).Trim
        dTLPREI = iBSDec(dtKASMAT_ALL.Rows(CntRow)("KPREIS")).ToString("###,###,##0.00")


        ' Example with mast1 = 3: '123' gives TLNR '123' and an empty TMNE, which makes an st1
        ' row; '1234567' gives TLNR '123' and TMNE '4567', which makes a pos row under it.
        STU1NR = mast1

        ' Substring throws when NUMMER is shorter than mast1, for example '12' with mast1 = 3, and
        ' the catch then switches to the flat list.
        TLNR = dTLNR.Substring(0, STU1NR)
        STU0LE = dTLNR.Length
        STU1LE = STU0LE - mast1

        TMNE = dTLNR.Substring(mast1, STU1LE)


        ' A non-empty remainder marks a position; otherwise the number is a parent, and an empty
        ' prefix adds nothing.
        If TMNE <> "" Then

          dtPOS0.Rows.Add(TLNR, TMNE, dTLBEDIM, dTLNR)
          CntT1row = 0

        ElseIf TLNR <> "" Then

          dtSC1.Rows.Add(TLNR, dTLBEDIM, dTLNR)
          CntT1row = 0

        End If

      Next

      'Realtion erstellen
      Dim keyColumnSC1 As System.Data.DataColumn = dsKASMAT_STU.Tables("st1").Columns("S1")
      Dim foreignKeyColumnPOS As System.Data.DataColumn = dsKASMAT_STU.Tables("pos").Columns("S1")
      Dim relSC1_POS0 As System.Data.DataRelation
      relSC1_POS0 = New System.Data.DataRelation("S1_S0", keyColumnSC1, foreignKeyColumnPOS)

      ' Adding the relation checks that S1 is unique in st1 and that every pos S1 has a parent
      ' there. Two parents with the same number, or a position without a parent, throws and leads
      ' to the fallback.
      dsKASMAT_STU.Relations.Add(relSC1_POS0)

      MAANZ.DataSource = dsKASMAT_STU


    Catch ex As Exception

      ASKText = ""
      PutItemID(ASKText, "T0", "Die Struktur der Materialnummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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

      ' matre is cleared so that L_MA_EIN binds the list instead of returning early; L_MA_EIN
      ' queries the catalogue again.
      matre = False

      L_MA_EIN()

    Finally

    End Try

  End Sub

  ''' <summary>
  ''' Splits each material number into three levels: the first mast2 characters form the st2 key S2,
  ''' the next mast1 characters the st1 key S1, and the rest the position key S0. Two relations nest
  ''' pos under st1 and st1 under st2. Like L_MA_TREE1, it reads the filled dtKASMAT_ALL and falls
  ''' back to the flat list on any exception.
  ''' </summary>
  Private Sub L_MA_TREE2(mast1, mast2)

    Dim sc1first As Boolean
    Dim sc1Value As String = ""
    Dim TLNR As String

    Dim TLNR1 As String = ""
    Dim TLNR2 As String = ""
    Dim TLNR3 As String = ""

    Dim STU0LE As Integer ' Länge Hauptstufe

    Dim CntGroup As Integer
    Dim CntRow As Integer
    Dim CntRowSTU0 As Integer
    Dim CntRowSTU1 As Integer

    sc1first = False


    Try

      STU0LE = 0
      Dim dsKASMAT_STU As New DataSet

      '------------------------------------------------------------------
      'Erzeugen Datenstruktur für Hauptstufe und Mittelstufen
      'Annahme erste Mittelstufe nach Warengruppe
      '------------------------------------------------------------------

      Dim dtSC2 As New DataTable
      dtSC2.TableName = "st2"
      dtSC2.Columns.Add("S2", GetType(String))
      dtSC2.Columns.Add("TX", GetType(String))
      dtSC2.Columns.Add("OZ", GetType(String))
      dsKASMAT_STU.Tables.Add(dtSC2)

      '----------------------------------------------
      Dim dtSC1 As New DataTable
      ' st1 also stores its parent key S2, because the relation to pos below is keyed on the pair
      ' (S2, S1).
      dtSC1.TableName = "st1"
      dtSC1.Columns.Add("S2", GetType(String))
      dtSC1.Columns.Add("S1", GetType(String))
      dtSC1.Columns.Add("TX", GetType(String))
      dtSC1.Columns.Add("OZ", GetType(String))
      dsKASMAT_STU.Tables.Add(dtSC1)
      '----------------------------------------------
      Dim dtPOS0 As New DataTable
      dtPOS0.TableName = "pos"
      dtPOS0.Columns.Add("S2", GetType(String))
      dtPOS0.Columns.Add("S1", GetType(String))
      dtPOS0.Columns.Add("S0", GetType(String))
      dtPOS0.Columns.Add("TX", GetType(String))
      dtPOS0.Columns.Add("OZ", GetType(String))
      dsKASMAT_STU.Tables.Add(dtPOS0)
      '----------------------------------------------

      Dim CntT1row As Integer

      CntT1row = 0

      Dim CntVer As Integer

      Dim dTLNR As String
      Dim dTLBE As String
      Dim dTLMENG As String
      Dim dTLPREI As Double

      Dim dTLBEDIM As String

      CntGroup = 0
      For CntRow = 0 To dtKASMAT_ALL.Rows.Count - 1

        CntGroup = CntRow Mod 100

        If CntGroup = 0 And CntRow > 0 Then

          iBS_SetStatusText("Einlesen Material ['" & CntRow & "' von'" & mazae & "'] aktiv...")
          Refresh()

        End If

        'Initialisierung 
        dTLNR = ""
        dTLBE = ""
        dTLBEDIM = ""
        dTLMENG = ""

        dTLNR = iBSStr(dtKASMAT_ALL.Rows(CntRow)("NUMMER")).Trim
        dTLBE = iBSStr(dtKASMAT_ALL.Rows(CntRow)("KBEZ")).Trim
        dTLMENG = iBSStr(dtKASMAT_ALL.Rows(CntRow)("ME")).Trim
        dTLPREI = iBSDec(dtKASMAT_ALL.Rows(CntRow)("KPREIS")).ToString("###,###,##0.00")

        dTLBEDIM = dTLBE

        dTLBEDIM = "[" & iBSDec(dtKASMAT_ALL.Rows(CntRow)("KPREIS")).ToString("###,###,##0.00") & " € vom " & iBSDate(dtKASMAT_ALL.Rows(CntRow)("KPREIS_VOM")) & "] " & dTLBEDIM
        dTLBEDIM = dTLNR & " " & dTLBEDIM


        'Berechnung Mittelstufen

        TLNR1 = dTLNR.Substring(0, mast2)

        ' Example with mast2 = 2 and mast1 = 3: '12' gives only TLNR1 '12', which makes an st2
        ' row; '12345' adds TLNR2 '345', which makes an st1 row; '1234567' adds TLNR3 '67', which
        ' makes a pos row.
        STU0LE = dTLNR.Length

        If STU0LE > mast2 Then
          ' Substring(mast2, mast1) needs at least mast2 + mast1 characters, so a length in
          ' between, such as '1234' here, throws and triggers the fallback.
          TLNR2 = dTLNR.Substring(mast2, mast1)
        Else
          TLNR2 = ""
        End If

        If STU0LE > mast1 + mast2 Then
          TLNR3 = dTLNR.Substring(mast2 + mast1, STU0LE - mast1 - mast2)
        Else
          TLNR3 = ""
        End If


        If TLNR3 <> "" Then

          ' sc1first is True when the previous row added was an st2 row. A position arriving then
          ' first gets an extra st1 row with S2 and S1 from its own number, TX 'S2.S1' and OZ
          ' 'Fehlstufe', so it has a middle-level parent.
          If sc1first = True Then
            dtSC1.Rows.Add(TLNR1, TLNR2, TLNR1 & "." & TLNR2, "Fehlstufe")
          End If

          dtPOS0.Rows.Add(TLNR1, TLNR2, TLNR3, dTLBEDIM, dTLNR)
          sc1first = False

        ElseIf TLNR2 <> "" Then

          dtSC1.Rows.Add(TLNR1, TLNR2, dTLBEDIM, dTLNR)
          sc1first = False

        ElseIf TLNR1 <> "" Then

          ' A number of exactly mast2 characters is a top-level row, and it sets sc1first for the
          ' next material.
          dtSC2.Rows.Add(TLNR1, dTLBEDIM, dTLNR)
          sc1first = True

        End If


      Next

      '----------------------------------------------------------
      'Realtion erstellen
      '----------------------------------------------------------
      Dim keyColumnSC2 As System.Data.DataColumn = dsKASMAT_STU.Tables("st2").Columns("S2")
      Dim foreignKeyColumnSC1 As System.Data.DataColumn = dsKASMAT_STU.Tables("st1").Columns("S2")
      Dim relSC2_SC1 As System.Data.DataRelation
      ' S2_S1 requires S2 to be unique in st2 and every st1 row's S2 to exist there; a violation
      ' throws into the fallback.
      relSC2_SC1 = New System.Data.DataRelation("S2_S1", keyColumnSC2, foreignKeyColumnSC1)

      dsKASMAT_STU.Relations.Add(relSC2_SC1)
      '----------------------------------------------------------
      Dim keyColumnSC11 As System.Data.DataColumn = dsKASMAT_STU.Tables("st1").Columns("S2")
      Dim keyColumnSC12 As System.Data.DataColumn = dsKASMAT_STU.Tables("st1").Columns("S1")
      Dim foreignKeyColumnPOS0 As System.Data.DataColumn = dsKASMAT_STU.Tables("pos").Columns("S2")
      Dim foreignKeyColumnPOS1 As System.Data.DataColumn = dsKASMAT_STU.Tables("pos").Columns("S1")

      Dim relSC1_POS0 As System.Data.DataRelation
      ' The composite relation matches pos rows to st1 on both S2 and S1, so each (S2, S1) pair in
      ' st1, whether read or added above, must be unique.
      relSC1_POS0 = New System.Data.DataRelation("S1_S0", {keyColumnSC11, keyColumnSC12}, {foreignKeyColumnPOS0, foreignKeyColumnPOS1})

      dsKASMAT_STU.Relations.Add(relSC1_POS0)

      '----------------------------------------------------------

      MAANZ.DataSource = dsKASMAT_STU

    Catch ex As Exception

      ASKText = ""
      PutItemID(ASKText, "T0", "Die Struktur der Materialnummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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

      ' As in L_MA_TREE1, clearing matre makes the reload bind the flat list.
      matre = False

      L_MA_EIN()

    Finally

    End Try

  End Sub

End Class
