' Builds a cost-surcharge list for the current project and passes it to the List & Label reporting
' engine. L_DRUCKEN creates a DataSet with one KOPF header row and one DATEN row per printed
' KABPOS position, linked on Verbindung. It fills the header from globals, dtKABPRO and a GLADRES
' lookup, and reads the project's positions. It filters them by the form's position-type and EFB
' controls, and spreads each position's costs over up to eight cost-type slots taken from the
' shared dtKABKOA table through L_HOLE_KOS. It then optionally shows a count dialog, picks PDF,
' preview or printer, and chooses either a per-user temp PDF or a timestamped file in the
' project's Bauakte folder. Finally it hands the DataSet to the designer or to
' GL.LLAufruf.Starten; dtKABPRO and dtKABKOA must already be filled when it runs.
Option Explicit On
Option Strict On

#If PROJEKTMANAGER = 20 And BAUAKTE = False Then

Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Console
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Data.Odbc
Imports GL


Partial Public Class KAL602
  Inherits CYLARIA.ENTW.iBS.iBSForm

  ''' <summary>
  ''' Runs the whole print in one pass: schema, header row, position rows, optional summary dialog,
  ''' output target, then the report call. From the address lookup on, an exception is handed to
  ''' Fehlermeldung and the method ends, so nothing is sent to the report after such a failure. An
  ''' exception while building the schema is handed over too, but the method carries on.
  ''' </summary>
  Private Sub L_DRUCKEN()


    ' The template chosen in DD_DV names the DataSet here and, further down, the .LST file under
    ' DRUCKVORLAGEN. The Try and the Catch read the same Text property.
    Try
      DruckVorlage = DD_DV.Text
    Catch ex As Exception
      DruckVorlage = DD_DV.Text()
    End Try
    ' LLDRUCK is replaced on every call, so rows from an earlier print never carry over into this
    ' one.
    Try
      ' Den Header einrichten
      LLDRUCK = New Data.DataSet(DruckVorlage & ".Druck")
      '
      LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", DruckVorlage)
      ' These properties match the arguments passed to Starten at the end: list project type,
      ' AsVariables master mode and KOPF as data member. In AsVariables mode the fields of the
      ' single KOPF row reach the template as variables, and the DATEN rows form the list.
      LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
      LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
      '
      LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")
      '
      Dim dt_Head As DataTable = New DataTable("KOPF")
      ' The column names are the field names the template binds to, including the ones with spaces
      ' and a hyphen further down. Renaming a column here therefore breaks the matching field in
      ' the template.
      dt_Head.Columns.Add("Bezeichnung", GetType(String))
      dt_Head.Columns.Add("Verbindung", GetType(String))
      dt_Head.Columns.Add("Firma", GetType(Decimal))
      dt_Head.Columns.Add("Firma_Bezeichnung", GetType(String))
      dt_Head.Columns.Add("Datum", GetType(String))
      dt_Head.Columns.Add("Verteiler_Drucker", GetType(String))
      dt_Head.Columns.Add("Pfadname_Formblatt", GetType(String))
      dt_Head.Columns.Add("Projektnummer", GetType(String))                         ' aus BAR.Global
      dt_Head.Columns.Add("Projektkurzbezeichnis_1", GetType(String))               ' aus KABPRO KUBEZ1
      ' Filled below from the same two trimmed values as Projektnummer and
      ' Projektkurzbezeichnis_1, joined with " - ".
      dt_Head.Columns.Add("Projektnummer - Kubez1", GetType(String))                ' aus BAR.Global und KABPRO.KUBEZ1 zusammengebastelt
      dt_Head.Columns.Add("Projektkurzbezeichnis_2", GetType(String))               ' aus KABPRO KUBEZ2
      dt_Head.Columns.Add("Projektkurzbezeichnis_3", GetType(String))               ' aus KABPRO KUBEZ3
      ' Receives either NAME1 of the client address or a not-found text, so the template always
      ' gets a string here.
      dt_Head.Columns.Add("AG Name 1", GetType(String))                             ' aus GLADRES NAME1
      '
      LLDRUCK.Tables.Add(dt_Head)
      '
      Dim LL_Data01 As DataTable = New DataTable("DATEN")
      ' Join key to KOPF. Every DATEN row gets the same value as the single header row, so all
      ' rows hang under that header.
      LL_Data01.Columns.Add("Verbindung", GetType(String))
      ' Every DATEN column is typed String, so amounts reach the template already formatted with
      ' the current culture's group and decimal separators.
      LL_Data01.Columns.Add("Position_01_OZ", GetType(String))
      LL_Data01.Columns.Add("Position_02_Kurztext", GetType(String))
      LL_Data01.Columns.Add("Position_02_ME", GetType(String))
      LL_Data01.Columns.Add("Position_02_Std", GetType(String))
      ' Slots 03 to 10 each hold one cost type: its label, its surcharge rate in percent, the
      ' summed cost, the BGK surcharge amount and the total surcharge amount. The two-digit number
      ' is the column position in the list; the trailing number is the cost-type index 1 to 8.
      LL_Data01.Columns.Add("Position_03_Kostenart_1", GetType(String))
      LL_Data01.Columns.Add("Position_03_Zuschlagssatz", GetType(String))
      LL_Data01.Columns.Add("Position_03_Kosten", GetType(String))
      LL_Data01.Columns.Add("Position_03_Zuschlag_BGK", GetType(String))
      LL_Data01.Columns.Add("Position_03_Zuschlag_GES", GetType(String))
      LL_Data01.Columns.Add("Position_04_Kostenart_2", GetType(String))
      LL_Data01.Columns.Add("Position_04_Zuschlagssatz", GetType(String))
      LL_Data01.Columns.Add("Position_04_Kosten", GetType(String))
      LL_Data01.Columns.Add("Position_04_Zuschlag_BGK", GetType(String))
      LL_Data01.Columns.Add("Position_04_Zuschlag_GES", GetType(String))

      LL_Data01.Columns.Add("Position_05_Kostenart_3", GetType(String))
      LL_Data01.Columns.Add("Position_05_Zuschlagssatz", GetType(String))
      LL_Data01.Columns.Add("Position_05_Kosten", GetType(String))
      LL_Data01.Columns.Add("Position_05_Zuschlag_BGK", GetType(String))
      LL_Data01.Columns.Add("Position_05_Zuschlag_GES", GetType(String))

      LL_Data01.Columns.Add("Position_06_Kostenart_4", GetType(String))
      LL_Data01.Columns.Add("Position_06_Zuschlagssatz", GetType(String))
      LL_Data01.Columns.Add("Position_06_Kosten", GetType(String))
      LL_Data01.Columns.Add("Position_06_Zuschlag_BGK", GetType(String))
      LL_Data01.Columns.Add("Position_06_Zuschlag_GES", GetType(String))

      LL_Data01.Columns.Add("Position_07_Kostenart_5", GetType(String))
      LL_Data01.Columns.Add("Position_07_Zuschlagssatz", GetType(String))
      LL_Data01.Columns.Add("Position_07_Kosten", GetType(String))
      LL_Data01.Columns.Add("Position_07_Zuschlag_BGK", GetType(String))
      LL_Data01.Columns.Add("Position_07_Zuschlag_GES", GetType(String))

      LL_Data01.Columns.Add("Position_08_Kostenart_6", GetType(String))
      LL_Data01.Columns.Add("Position_08_Zuschlagssatz", GetType(String))
      LL_Data01.Columns.Add("Position_08_Kosten", GetType(String))
      LL_Data01.Columns.Add("Position_08_Zuschlag_BGK", GetType(String))
      LL_Data01.Columns.Add("Position_08_Zuschlag_GES", GetType(String))

      LL_Data01.Columns.Add("Position_09_Kostenart_7", GetType(String))
      LL_Data01.Columns.Add("Position_09_Zuschlagssatz", GetType(String))
      LL_Data01.Columns.Add("Position_09_Kosten", GetType(String))
      LL_Data01.Columns.Add("Position_09_Zuschlag_BGK", GetType(String))
      LL_Data01.Columns.Add("Position_09_Zuschlag_GES", GetType(String))

      LL_Data01.Columns.Add("Position_10_Kostenart_8", GetType(String))
      LL_Data01.Columns.Add("Position_10_Zuschlagssatz", GetType(String))
      LL_Data01.Columns.Add("Position_10_Kosten", GetType(String))
      LL_Data01.Columns.Add("Position_10_Zuschlag_BGK", GetType(String))
      LL_Data01.Columns.Add("Position_10_Zuschlag_GES", GetType(String))

      ' Position_11 to Position_13 always receive the placeholder dot below; Position_14_EP
      ' carries the unit price.
      LL_Data01.Columns.Add("Position_11", GetType(String))

      LL_Data01.Columns.Add("Position_12", GetType(String))
      LL_Data01.Columns.Add("Position_13", GetType(String))
      LL_Data01.Columns.Add("Position_14_EP", GetType(String))
      '
      LLDRUCK.Tables.Add(LL_Data01)
      ' The relation joins KOPF.Verbindung to DATEN.Verbindung. With the default constraints this
      ' makes the parent column unique, so a second "Daten" header row would be rejected. It also
      ' requires every child value to exist in KOPF, which is why the header row is added before
      ' the position loop.
      LLDRUCK.Relations.Add(New DataRelation("V0", dt_Head.Columns("Verbindung"), LL_Data01.Columns("Verbindung")))
    Catch ex As Exception
      ' A schema failure is only handed to Fehlermeldung. Control falls through to the header
      ' code, which then works on whatever part of LLDRUCK was built.
      Dim st As StackTrace = New StackTrace()
      Dim fm = New Fehlermeldung(st, ex, False)
    End Try

    '---------------------------------------------
    ' gefüllt wird nur einmal
    '
    Dim dr_Head As DataRow = LLDRUCK.Tables.Item("KOPF").NewRow()
    ' Must equal the Verbindung value given to every DATEN row ("Daten"), otherwise relation V0
    ' rejects the data rows.
    dr_Head.Item("Verbindung") = "Daten"
    '
    ' ---------------------- Firma
    '
    dr_Head.Item("Firma_Bezeichnung") = iBSVariable.GLDLLVar.Firmenname       '  GL_Global.FIRMENNAME statt PR_FIRMA
    '
    ' ---------------------- Datum
    '
    dr_Head.Item("Datum") = Date.Today.ToString("dd.MM.yyyy")
    '
    ' ---------------------- Drucker
    '
    dr_Head.Item("Verteiler_Drucker") = DD_DRU.Text
    '
    ' ---------------------- Name des Formblattes
    '
    dr_Head.Item("Pfadname_Formblatt") = DRUCKVORLAGEN & "\" & "KAL602.PDF"
    ' ===========================================================================================================================================================================
    ' steckt alles noch im BAR.Global ----------------------------------------------------------------------------------
    ' dort auch "AG Name 1" GLADRES.NAME1
    dr_Head.Item("Projektnummer") = iBSStr(PROJEKT_NR).Trim() ' aus GL_Global
    ' dtKABPRO is not loaded in this method and must already hold the project row at index 0. With
    ' an empty table this indexing throws, and these lines are outside any Try.
    dr_Head.Item("Projektkurzbezeichnis_1") = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
    ' Both parts are trimmed before joining: project number "4711" with KUBEZ1 "Neubau" gives
    ' "4711 - Neubau".
    dr_Head.Item("Projektnummer - Kubez1") = iBSStr(PROJEKT_NR).Trim() & " - " & iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim()
    dr_Head.Item("Projektkurzbezeichnis_2") = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
    dr_Head.Item("Projektkurzbezeichnis_3") = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim
    '
    ' ---------------------- AG Name 1 - aus GLADRES NAME1
    '
    Using cmd = New OdbcCommand
      Try
        cmd.Parameters.Clear()
        ' The address lookup runs on cnnPGMDBIBS, while the position query below uses cnnPGMKAIBS.
        ' Both connections come from outside this method.
        cmd.Connection = cnnPGMDBIBS
        cmd.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
        ' The address key is the project's BAUHERR1 field converted with iBSInt. The same
        ' converted number appears in the not-found text below.
        cmd.Parameters.Add("IDENT", OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0)("BAUHERR1"))
        cmd.CommandType = CommandType.Text
        ' The shared adapter daGLADRES takes this command and fills a fresh dtGLADRES, replacing
        ' any earlier lookup result held in that field.
        daGLADRES.SelectCommand = cmd
        dtGLADRES = New DataTable
        daGLADRES.Fill(dtGLADRES)
        If dtGLADRES.Rows.Count = 0 Then
          ' A missing address does not stop the print. The client-name field then reads
          ' "Identnummer: " followed by the number and " nicht vorhanden!".
          dr_Head.Item("AG Name 1") = "Identnummer: " & CStr(iBSInt(dtKABPRO.Rows(0)("BAUHERR1"))) & " nicht vorhanden!"
        Else
          ' Only NAME1 of the first matching address row is used, trimmed.
          dr_Head.Item("AG Name 1") = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim
        End If
      Catch ex As Exception
        Dim st As StackTrace = New StackTrace()
        Dim fm = New Fehlermeldung(st, ex, False)
        ' A database error here ends the method before the header row is added, so nothing reaches
        ' the report.
        Exit Sub
      End Try
    End Using
    '
    ' --------------------- Fülle die Tabelle
    Try
      ' Adding the header row now, before any position is processed, satisfies relation V0 for
      ' every DATEN row added later.
      LLDRUCK.Tables.Item("KOPF").Rows.Add(dr_Head)
    Catch ex As Exception
      Dim st As StackTrace = New StackTrace()
      Dim fm = New Fehlermeldung(st, ex, False)
      Exit Sub
    End Try
    '
    ' ----------------------------------------------------------------------
    ' Lesen der Datenbankfiles
    '
    Dim cmdKAB02 As New OdbcCommand
    Try
      cmdKAB02.Parameters.Clear()
      cmdKAB02.Connection = cnnPGMKAIBS
      ' ODBC binds each ? placeholder by position, so the parameters must be added in the order
      ' FIRMA, PROJEKT, KZ_STUFE. The ORDER BY OZ sort becomes the row order of the printed list.
      cmdKAB02.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? ORDER BY OZ"
      cmdKAB02.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
      cmdKAB02.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
      ' The third placeholder is filled through MacheCmdParameterBool with False, so only
      ' positions whose KZ_STUFE flag is false are read.
      MacheCmdParameterBool(cmdKAB02, "KZ_STUFE", False)
      cmdKAB02.CommandType = CommandType.Text
      daKABPOS.SelectCommand = cmdKAB02
      dtKABPOS = New DataTable
      ' dtKABPOS is replaced on each print; the loop below walks it by index, one DATEN row at
      ' most per position.
      daKABPOS.Fill(dtKABPOS)
    Catch ex As Exception
      Dim st As StackTrace = New StackTrace()
      Dim fm = New Fehlermeldung(st, ex, False)
      Exit Sub
    Finally
      ' Finally disposes the command whether the fill succeeded or not.
      If cmdKAB02 IsNot Nothing Then
        cmdKAB02.Dispose()
      End If
    End Try
    ' hdrDrucken decides per position whether a DATEN row is written. G_ANZ_POS counts the written
    ' rows for the summary dialog. EPKAL holds the formatted unit price of the current row.
    Dim hdrDrucken As Boolean
    Dim G_ANZ_POS As Integer
    Dim EPKAL As String
    '
    '-------------- Wenn vorhanden das Datenfile KABKOA lesen und falls es den richtigen SatzTyp enthält die Werte holen
    '
    hdrDrucken = False
    G_ANZ_POS = 0
    EPKAL = ""
    '
    For I = 0 To dtKABPOS.Rows.Count - 1
      ' Each position starts as printable. The three filters below can only switch it off, so a
      ' single matching filter excludes the position.
      hdrDrucken = True
      ' -------------------------------
      ' Lesen KABPOA Satz
      ' übernahmen aus Druckroutine V3
      '
      ' lese den Satztyp im KABPOS ----------------------------------------
      '
      L_LESE_PA(iBSStr(dtKABPOS.Rows(I)("POSART")).Trim) ' steckt die Posart und alle Positionsarteigenschaften in dtKABPOA

      ' --------------------------------------------------------
      ' über EFB steuern "Mengen-Preis OHNE vorher ..."
      '
      ' die Ausgabe wird übersprungen, wenn es eine Position angegeben ist -----------------------------------------------------------------------------------
      If iBSStr(DD_NIPA.Value).Trim() <> "" Then
        ' wenn die ausgedruckte Posart gleich ist dann Position übersehen
        If iBSInt(dtKABPOA.Rows(0)("NUMMER")) = iBSInt(DD_NIPA.Value) Or iBSStr(dtKABPOA.Rows(0)("KURZ")).Trim() = iBSStr(DD_NIPA.Value).Trim() Then
          ' Exclusion filter: with DD_NIPA set, the position is skipped when its position type
          ' (read into row 0 of dtKABPOA by L_LESE_PA just above) matches DD_NIPA. A match is
          ' either NUMMER compared as integers or KURZ compared as trimmed text. This relies on
          ' L_LESE_PA leaving at least one row in dtKABPOA.
          hdrDrucken = False
        End If
      End If
      '
      If iBSStr(DD_NUPA.Value).Trim() <> "" Then
        ' wenn die ausgedruckte Posart NICHT gleich ist dann Position übersehen
        If iBSInt(dtKABPOA.Rows(0)("NUMMER")) <> iBSInt(DD_NUPA.Value) And iBSStr(dtKABPOA.Rows(0)("KURZ")).Trim() <> iBSStr(DD_NUPA.Value).Trim() Then
          ' Inclusion filter: with DD_NUPA set, the position is skipped unless its type matches by
          ' NUMMER or by KURZ, so both comparisons must fail to exclude it. If DD_NIPA and DD_NUPA
          ' name the same type, every position is excluded.
          hdrDrucken = False
        End If
      End If
      '
      If CB_EFB.Checked = True And iBSBool(dtKABPOS.Rows(I)("KZ_WIEVOR")) = True Then
        ' With CB_EFB checked, positions flagged KZ_WIEVOR are left out as well.
        hdrDrucken = False
      End If

      ' ========================================================================================================================================================================
      '=========================================================================================================================================================================
      If hdrDrucken = True Then
        '
        G_ANZ_POS = G_ANZ_POS + 1
        '
        ' ------------------------------------------------
        ' Füllen des Druckfiles
        '
        ' Lauflivste aufbauen
        Try
          ' The row is added to DATEN only at the end of this block. An exception anywhere in
          ' between drops the row and ends the method.
          Dim dr_Data01 As DataRow = LLDRUCK.Tables.Item("DATEN").NewRow()
          dr_Data01.Item("Verbindung") = "Daten"
          '
          ' ---------------------- Position_01_OZ
          '
          KAS113_LSHIFT(CStr(dtKABPOS.Rows(I)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
          ' KAS113_LSHIFT receives the stored OZ and a set of G_ variables. This method reads only
          ' G_DROZ afterwards, as the printed ordinal.
          dr_Data01.Item("Position_01_OZ") = G_DROZ
          '
          ' ---------------------- Position_02_Kurztext
          '
          If iBSStr(dtKABPOS.Rows(I)("TEXT")).Trim.Length > 33 Then
            ' After trimming, a text longer than 33 characters is cut to its first 32, while a
            ' text of exactly 33 passes unchanged. For example, 40 characters give 32 and 33
            ' characters give 33.
            dr_Data01.Item("Position_02_Kurztext") = iBSStr(dtKABPOS.Rows(I)("TEXT")).Trim.Substring(0, 32)
          Else
            dr_Data01.Item("Position_02_Kurztext") = iBSStr(dtKABPOS.Rows(I)("TEXT")).Trim
          End If
          '
          ' ====================================================================================================================================================================
          '
          ' neue Felder
          ' ----------- Position_02_ME
          dr_Data01.Item("Position_02_ME") = iBSStr(dtKABPOS.Rows(I)("DIM")).Trim()
          ' ---------------------- Position_02_Std
          dr_Data01.Item("Position_02_Std") = iBSDec(dtKABPOS.Rows(I)("STD_VOR")).ToString("###,###,##0.000")

          ' ---------------------- Position_03
          ' ---------------------- Rausnahme Position_11 "Verteilung" am 13.04.2020 nach telefonischer Rücksprache

          Dim L_Faktor As Decimal = 0

          '
          ' +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
          '
          dr_Data01.Item("Position_03_Kosten") = 0
          ' Kosten and both Zuschlag columns of all eight slots start at 0 (stored as the string
          ' "0"). The code below reads the current column value back through iBSDec and adds to
          ' it. Labels and rates are not preset.
          dr_Data01.Item("Position_03_Zuschlag_BGK") = 0
          dr_Data01.Item("Position_03_Zuschlag_GES") = 0
          '
          dr_Data01.Item("Position_04_Kosten") = 0
          dr_Data01.Item("Position_04_Zuschlag_BGK") = 0
          dr_Data01.Item("Position_04_Zuschlag_GES") = 0
          '
          dr_Data01.Item("Position_05_Kosten") = 0
          dr_Data01.Item("Position_05_Zuschlag_BGK") = 0
          dr_Data01.Item("Position_05_Zuschlag_GES") = 0
          '
          dr_Data01.Item("Position_06_Kosten") = 0
          dr_Data01.Item("Position_06_Zuschlag_BGK") = 0
          dr_Data01.Item("Position_06_Zuschlag_GES") = 0
          '
          dr_Data01.Item("Position_07_Kosten") = 0
          dr_Data01.Item("Position_07_Zuschlag_BGK") = 0
          dr_Data01.Item("Position_07_Zuschlag_GES") = 0
          '
          dr_Data01.Item("Position_08_Kosten") = 0
          dr_Data01.Item("Position_08_Zuschlag_BGK") = 0
          dr_Data01.Item("Position_08_Zuschlag_GES") = 0
          '
          dr_Data01.Item("Position_09_Kosten") = 0
          dr_Data01.Item("Position_09_Zuschlag_BGK") = 0
          dr_Data01.Item("Position_09_Zuschlag_GES") = 0
          '
          dr_Data01.Item("Position_10_Kosten") = 0
          dr_Data01.Item("Position_10_Zuschlag_BGK") = 0
          dr_Data01.Item("Position_10_Zuschlag_GES") = 0
          '
          ' ----------- was wird gefüllt ...
          '
          Dim L_ZahlRS As Integer = 1
          ' L_MIT_FAK and L_MIT_LEI pass the current cost-type row's MIT_FAK and MIT_LEI flags to
          ' L_HOLE_KOS as "T" or "F". They are set back to "T" before each use, so an "F" from an
          ' earlier row never carries into the next.
          Dim L_MIT_FAK As String = ""
          Dim L_MIT_LEI As String = ""
          ' dtKABKOA is filled outside this method, and its row order decides which cost type
          ' lands in which slot. L_ZahlRS is the next free slot for a cost type without KA_SUM: 1
          ' stands for Position_03, 8 for Position_10, and 9 means all eight are taken.
          For L = 0 To dtKABKOA.Rows.Count - 1
            ' An empty KA_SUM gives the cost type its own slot in row order. A KA_SUM of "1" to
            ' "8" instead adds its amounts into that slot (Else branch below).
            If iBSStr(dtKABKOA.Rows(L)("KA_SUM")).Trim() = "" Then


              ' --------------------------------------------------------------------------------------------------------
              ' 1. Kostenart
              If L_ZahlRS = 1 Then ' für erste Kostenart SQL aus file lesen und druken
                ' The first free slot takes its label from KBEZ. L_ZahlRS then moves on, so the
                ' next own-slot cost type goes to Position_04. Once L_ZahlRS reaches 9, further
                ' cost types without KA_SUM match no branch and are not printed.
                dr_Data01.Item("Position_03_Kostenart_1") = iBSStr(dtKABKOA.Rows(L)("KBEZ")).Trim
                ' The rate below is (BFAK − 1) × 100, rounded to two places away from zero: BFAK
                ' 1.15 gives 15.00 and BFAK 0.95 gives -5.00.
                L_ZahlRS = 2
                ' zuschlagssatz der Kostenart
                dr_Data01.Item("Position_03_Zuschlagssatz") = Decimal.Round((iBSDec(dtKABKOA.Rows(L)("BFAK")) - CType(1, Decimal)) * 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                L_MIT_FAK = "T" : L_MIT_LEI = "T"
                If iBSBool(dtKABKOA.Rows(L)("MIT_FAK")) = False Then L_MIT_FAK = "F"
                ' L_HOLE_KOS gets the position's OZ, the cost type's NUMMER, its ML value and both
                ' flags; L_FAKTOR is read afterwards as the amount for this position. Kosten gains
                ' L_FAKTOR, Zuschlag_BGK gains L_FAKTOR × (BGK − 1), and Zuschlag_GES gains
                ' L_FAKTOR × rate / 100, read back from the rate column. Both surcharges are
                ' rounded to two places. Example: L_FAKTOR 200, BGK 1.08 and rate 15.00 add
                ' 200.00, 16.00 and 30.00.
                If iBSBool(dtKABKOA.Rows(L)("MIT_LEI")) = False Then L_MIT_LEI = "F"
                ' Funktion L_HOLE_KOS(bei OZ bei Kostenart gehe durch Sortierung Posart wieviel Folgedaten)
                L_HOLE_KOS(CStr(dtKABPOS.Rows(I)("OZ")), iBSStr(dtKABKOA.Rows(L)("NUMMER")).Trim(), iBSDec(dtKABKOA.Rows(L)("ML")), L_MIT_FAK, L_MIT_LEI, L_FAKTOR)
                ' Kosten (zu 1. Kostenart)
                dr_Data01.Item("Position_03_Kosten") = (iBSDec(dr_Data01.Item("Position_03_Kosten")) + L_FAKTOR).ToString("###,###,##0.00")
                ' Zuschlag BGK
                '
                dr_Data01.Item("Position_03_Zuschlag_BGK") = (iBSDec(dr_Data01.Item("Position_03_Zuschlag_BGK")) + Decimal.Round((L_FAKTOR * (iBSDec(dtKABKOA.Rows(L)("BGK")) - CType(1, Decimal))), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                ' Zuschlag Gesamt
                dr_Data01.Item("Position_03_Zuschlag_GES") = (iBSDec(dr_Data01.Item("Position_03_Zuschlag_GES")) + Decimal.Round((L_FAKTOR * iBSDec(dr_Data01.Item("Position_03_Zuschlagssatz"))) / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
              ElseIf (L_ZahlRS = 2) Then ' für zweite Kostenart SQL aus file lesen und druken
                ' Slots Position_04 to Position_10 repeat the Position_03 steps with their own
                ' columns. Only the column prefix and the next L_ZahlRS value differ.
                dr_Data01.Item("Position_04_Kostenart_2") = iBSStr(dtKABKOA.Rows(L)("KBEZ")).Trim
                L_ZahlRS = 3
                dr_Data01.Item("Position_04_Zuschlagssatz") = Decimal.Round((iBSDec(dtKABKOA.Rows(L)("BFAK")) - CType(1, Decimal)) * 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                L_MIT_FAK = "T" : L_MIT_LEI = "T"
                If iBSBool(dtKABKOA.Rows(L)("MIT_FAK")) = False Then L_MIT_FAK = "F"
                If iBSBool(dtKABKOA.Rows(L)("MIT_LEI")) = False Then L_MIT_LEI = "F"
                ' The same L_FAKTOR variable serves every cost type; the sums after each call use
                ' the value present right after that call.
                L_HOLE_KOS(CStr(dtKABPOS.Rows(I)("OZ")), iBSStr(dtKABKOA.Rows(L)("NUMMER")).Trim(), iBSDec(dtKABKOA.Rows(L)("ML")), L_MIT_FAK, L_MIT_LEI, L_FAKTOR)
                '
                dr_Data01.Item("Position_04_Kosten") = (iBSDec(dr_Data01.Item("Position_04_Kosten")) + L_FAKTOR).ToString("###,###,##0.00")
                dr_Data01.Item("Position_04_Zuschlag_BGK") = (iBSDec(dr_Data01.Item("Position_04_Zuschlag_BGK")) + Decimal.Round((L_FAKTOR * (iBSDec(dtKABKOA.Rows(L)("BGK")) - CType(1, Decimal))), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                dr_Data01.Item("Position_04_Zuschlag_GES") = (iBSDec(dr_Data01.Item("Position_04_Zuschlag_GES")) + Decimal.Round((L_FAKTOR * iBSDec(dr_Data01.Item("Position_04_Zuschlagssatz"))) / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")

              ElseIf (L_ZahlRS = 3) Then ' für dritte Kostenart SQL aus file lesen und druken
                dr_Data01.Item("Position_05_Kostenart_3") = iBSStr(dtKABKOA.Rows(L)("KBEZ")).Trim
                L_ZahlRS = 4
                dr_Data01.Item("Position_05_Zuschlagssatz") = Decimal.Round((iBSDec(dtKABKOA.Rows(L)("BFAK")) - CType(1, Decimal)) * 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                L_MIT_FAK = "T" : L_MIT_LEI = "T"
                If iBSBool(dtKABKOA.Rows(L)("MIT_FAK")) = False Then L_MIT_FAK = "F"
                If iBSBool(dtKABKOA.Rows(L)("MIT_LEI")) = False Then L_MIT_LEI = "F"
                L_HOLE_KOS(CStr(dtKABPOS.Rows(I)("OZ")), iBSStr(dtKABKOA.Rows(L)("NUMMER")).Trim(), iBSDec(dtKABKOA.Rows(L)("ML")), L_MIT_FAK, L_MIT_LEI, L_FAKTOR)
                '
                dr_Data01.Item("Position_05_Kosten") = (iBSDec(dr_Data01.Item("Position_05_Kosten")) + L_FAKTOR).ToString("###,###,##0.00")
                dr_Data01.Item("Position_05_Zuschlag_BGK") = (iBSDec(dr_Data01.Item("Position_05_Zuschlag_BGK")) + Decimal.Round((L_FAKTOR * (iBSDec(dtKABKOA.Rows(L)("BGK")) - CType(1, Decimal))), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                dr_Data01.Item("Position_05_Zuschlag_GES") = (iBSDec(dr_Data01.Item("Position_05_Zuschlag_GES")) + Decimal.Round((L_FAKTOR * iBSDec(dr_Data01.Item("Position_05_Zuschlagssatz"))) / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")

              ElseIf (L_ZahlRS = 4) Then ' für vierte Kostenart SQL aus file lesen und druken
                dr_Data01.Item("Position_06_Kostenart_4") = iBSStr(dtKABKOA.Rows(L)("KBEZ")).Trim
                L_ZahlRS = 5
                dr_Data01.Item("Position_06_Zuschlagssatz") = Decimal.Round((iBSDec(dtKABKOA.Rows(L)("BFAK")) - CType(1, Decimal)) * 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                L_MIT_FAK = "T" : L_MIT_LEI = "T"
                If iBSBool(dtKABKOA.Rows(L)("MIT_FAK")) = False Then L_MIT_FAK = "F"
                If iBSBool(dtKABKOA.Rows(L)("MIT_LEI")) = False Then L_MIT_LEI = "F"
                L_HOLE_KOS(CStr(dtKABPOS.Rows(I)("OZ")), iBSStr(dtKABKOA.Rows(L)("NUMMER")).Trim(), iBSDec(dtKABKOA.Rows(L)("ML")), L_MIT_FAK, L_MIT_LEI, L_FAKTOR)
                '
                dr_Data01.Item("Position_06_Kosten") = (iBSDec(dr_Data01.Item("Position_06_Kosten")) + L_FAKTOR).ToString("###,###,##0.00")
                dr_Data01.Item("Position_06_Zuschlag_BGK") = (iBSDec(dr_Data01.Item("Position_06_Zuschlag_BGK")) + Decimal.Round((L_FAKTOR * (iBSDec(dtKABKOA.Rows(L)("BGK")) - CType(1, Decimal))), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                dr_Data01.Item("Position_06_Zuschlag_GES") = (iBSDec(dr_Data01.Item("Position_06_Zuschlag_GES")) + Decimal.Round((L_FAKTOR * iBSDec(dr_Data01.Item("Position_06_Zuschlagssatz"))) / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")

              ElseIf (L_ZahlRS = 5) Then ' für fünfte Kostenart SQL aus file lesen und druken
                dr_Data01.Item("Position_07_Kostenart_5") = iBSStr(dtKABKOA.Rows(L)("KBEZ")).Trim
                L_ZahlRS = 6
                dr_Data01.Item("Position_07_Zuschlagssatz") = Decimal.Round((iBSDec(dtKABKOA.Rows(L)("BFAK")) - CType(1, Decimal)) * 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                L_MIT_FAK = "T" : L_MIT_LEI = "T"
                If iBSBool(dtKABKOA.Rows(L)("MIT_FAK")) = False Then L_MIT_FAK = "F"
                If iBSBool(dtKABKOA.Rows(L)("MIT_LEI")) = False Then L_MIT_LEI = "F"
                L_HOLE_KOS(CStr(dtKABPOS.Rows(I)("OZ")), iBSStr(dtKABKOA.Rows(L)("NUMMER")).Trim(), iBSDec(dtKABKOA.Rows(L)("ML")), L_MIT_FAK, L_MIT_LEI, L_FAKTOR)
                '
                dr_Data01.Item("Position_07_Kosten") = (iBSDec(dr_Data01.Item("Position_07_Kosten")) + L_FAKTOR).ToString("###,###,##0.00")
                dr_Data01.Item("Position_07_Zuschlag_BGK") = (iBSDec(dr_Data01.Item("Position_07_Zuschlag_BGK")) + Decimal.Round((L_FAKTOR * (iBSDec(dtKABKOA.Rows(L)("BGK")) - CType(1, Decimal))), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                dr_Data01.Item("Position_07_Zuschlag_GES") = (iBSDec(dr_Data01.Item("Position_07_Zuschlag_GES")) + Decimal.Round((L_FAKTOR * iBSDec(dr_Data01.Item("Position_07_Zuschlagssatz"))) / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")

              ElseIf (L_ZahlRS = 6) Then ' für sechste Kostenart SQL aus file lesen und druken
                dr_Data01.Item("Position_08_Kostenart_6") = iBSStr(dtKABKOA.Rows(L)("KBEZ")).Trim
                L_ZahlRS = 7
                dr_Data01.Item("Position_08_Zuschlagssatz") = Decimal.Round((iBSDec(dtKABKOA.Rows(L)("BFAK")) - CType(1, Decimal)) * 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                L_MIT_FAK = "T" : L_MIT_LEI = "T"
                If iBSBool(dtKABKOA.Rows(L)("MIT_FAK")) = False Then L_MIT_FAK = "F"
                If iBSBool(dtKABKOA.Rows(L)("MIT_LEI")) = False Then L_MIT_LEI = "F"
                L_HOLE_KOS(CStr(dtKABPOS.Rows(I)("OZ")), iBSStr(dtKABKOA.Rows(L)("NUMMER")).Trim(), iBSDec(dtKABKOA.Rows(L)("ML")), L_MIT_FAK, L_MIT_LEI, L_FAKTOR)
                '
                dr_Data01.Item("Position_08_Kosten") = (iBSDec(dr_Data01.Item("Position_08_Kosten")) + L_FAKTOR).ToString("###,###,##0.00")
                dr_Data01.Item("Position_08_Zuschlag_BGK") = (iBSDec(dr_Data01.Item("Position_08_Zuschlag_BGK")) + Decimal.Round((L_FAKTOR * (iBSDec(dtKABKOA.Rows(L)("BGK")) - CType(1, Decimal))), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                dr_Data01.Item("Position_08_Zuschlag_GES") = (iBSDec(dr_Data01.Item("Position_08_Zuschlag_GES")) + Decimal.Round((L_FAKTOR * iBSDec(dr_Data01.Item("Position_08_Zuschlagssatz"))) / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")

              ElseIf (L_ZahlRS = 7) Then ' für siebte Kostenart SQL aus file lesen und druken
                dr_Data01.Item("Position_09_Kostenart_7") = iBSStr(dtKABKOA.Rows(L)("KBEZ")).Trim
                L_ZahlRS = 8
                dr_Data01.Item("Position_09_Zuschlagssatz") = Decimal.Round((iBSDec(dtKABKOA.Rows(L)("BFAK")) - CType(1, Decimal)) * 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                L_MIT_FAK = "T" : L_MIT_LEI = "T"
                If iBSBool(dtKABKOA.Rows(L)("MIT_FAK")) = False Then L_MIT_FAK = "F"
                If iBSBool(dtKABKOA.Rows(L)("MIT_LEI")) = False Then L_MIT_LEI = "F"
                L_HOLE_KOS(CStr(dtKABPOS.Rows(I)("OZ")), iBSStr(dtKABKOA.Rows(L)("NUMMER")).Trim(), iBSDec(dtKABKOA.Rows(L)("ML")), L_MIT_FAK, L_MIT_LEI, L_FAKTOR)
                '
                dr_Data01.Item("Position_09_Kosten") = (iBSDec(dr_Data01.Item("Position_09_Kosten")) + L_FAKTOR).ToString("###,###,##0.00")
                dr_Data01.Item("Position_09_Zuschlag_BGK") = (iBSDec(dr_Data01.Item("Position_09_Zuschlag_BGK")) + Decimal.Round((L_FAKTOR * (iBSDec(dtKABKOA.Rows(L)("BGK")) - CType(1, Decimal))), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                dr_Data01.Item("Position_09_Zuschlag_GES") = (iBSDec(dr_Data01.Item("Position_09_Zuschlag_GES")) + Decimal.Round((L_FAKTOR * iBSDec(dr_Data01.Item("Position_09_Zuschlagssatz"))) / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")

              ElseIf (L_ZahlRS = 8) Then ' für achte Kostenart SQL aus file lesen und druken
                ' The eighth own slot sets L_ZahlRS to 9. That value ends slot assignment for
                ' later rows and skips the placeholder marking after the loop.
                dr_Data01.Item("Position_10_Kostenart_8") = iBSStr(dtKABKOA.Rows(L)("KBEZ")).Trim
                L_ZahlRS = 9
                dr_Data01.Item("Position_10_Zuschlagssatz") = Decimal.Round((iBSDec(dtKABKOA.Rows(L)("BFAK")) - CType(1, Decimal)) * 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                L_MIT_FAK = "T" : L_MIT_LEI = "T"
                If iBSBool(dtKABKOA.Rows(L)("MIT_FAK")) = False Then L_MIT_FAK = "F"
                If iBSBool(dtKABKOA.Rows(L)("MIT_LEI")) = False Then L_MIT_LEI = "F"
                L_HOLE_KOS(CStr(dtKABPOS.Rows(I)("OZ")), iBSStr(dtKABKOA.Rows(L)("NUMMER")).Trim(), iBSDec(dtKABKOA.Rows(L)("ML")), L_MIT_FAK, L_MIT_LEI, L_FAKTOR)
                '
                dr_Data01.Item("Position_10_Kosten") = (iBSDec(dr_Data01.Item("Position_10_Kosten")) + L_FAKTOR).ToString("###,###,##0.00")
                dr_Data01.Item("Position_10_Zuschlag_BGK") = (iBSDec(dr_Data01.Item("Position_10_Zuschlag_BGK")) + Decimal.Round((L_FAKTOR * (iBSDec(dtKABKOA.Rows(L)("BGK")) - CType(1, Decimal))), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                dr_Data01.Item("Position_10_Zuschlag_GES") = (iBSDec(dr_Data01.Item("Position_10_Zuschlag_GES")) + Decimal.Round((L_FAKTOR * iBSDec(dr_Data01.Item("Position_10_Zuschlagssatz"))) / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")

              End If
              ' --------------------------------------------------------------------------------------------------------
            Else
              ' A cost type with KA_SUM gets no label or rate of its own. Its amount is fetched
              ' the same way and folded into the slot whose index KA_SUM names ("1" goes to
              ' Position_03, "8" to Position_10), whatever cost type took that slot.
              L_MIT_FAK = "T" : L_MIT_LEI = "T"
              If iBSBool(dtKABKOA.Rows(L)("MIT_FAK")) = False Then L_MIT_FAK = "F"
              If iBSBool(dtKABKOA.Rows(L)("MIT_LEI")) = False Then L_MIT_LEI = "F"
              L_HOLE_KOS(CStr(dtKABPOS.Rows(I)("OZ")), iBSStr(dtKABKOA.Rows(L)("NUMMER")).Trim(), iBSDec(dtKABKOA.Rows(L)("ML")), L_MIT_FAK, L_MIT_LEI, L_FAKTOR)

              ' Amounts are added straight to the columns. A KA_SUM row listed before the cost
              ' type that later takes that slot therefore still counts towards it.
              If iBSStr(dtKABKOA.Rows(L)("KA_SUM")).Trim() = "1" Then
                dr_Data01.Item("Position_03_Kosten") = (iBSDec(dr_Data01.Item("Position_03_Kosten")) + L_FAKTOR).ToString("###,###,##0.00")
                dr_Data01.Item("Position_03_Zuschlag_BGK") = (iBSDec(dr_Data01.Item("Position_03_Zuschlag_BGK")) + Decimal.Round((L_FAKTOR * (iBSDec(dtKABKOA.Rows(L)("BGK")) - CType(1, Decimal))), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                ' For these rows the total surcharge is the full chain L_FAKTOR × BGK × AGK × WUG
                ' − L_FAKTOR, not the slot's rate. L_FAKTOR 100, BGK 1.10, AGK 1.05 and WUG 1.02
                ' give 117.81 − 100 = 17.81, and the BGK part is 10.00.
                dr_Data01.Item("Position_03_Zuschlag_GES") = (iBSDec(dr_Data01.Item("Position_03_Zuschlag_GES")) + Decimal.Round((((L_FAKTOR * iBSDec(dtKABKOA.Rows(L)("BGK"))) * iBSDec(dtKABKOA.Rows(L)("AGK"))) * iBSDec(dtKABKOA.Rows(L)("WUG"))) - L_FAKTOR, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")

              ElseIf iBSStr(dtKABKOA.Rows(L)("KA_SUM")).Trim() = "2" Then
                dr_Data01.Item("Position_04_Kosten") = (iBSDec(dr_Data01.Item("Position_04_Kosten")) + L_FAKTOR).ToString("###,###,##0.00")
                dr_Data01.Item("Position_04_Zuschlag_BGK") = (iBSDec(dr_Data01.Item("Position_04_Zuschlag_BGK")) + Decimal.Round((L_FAKTOR * (iBSDec(dtKABKOA.Rows(L)("BGK")) - CType(1, Decimal))), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                dr_Data01.Item("Position_04_Zuschlag_GES") = (iBSDec(dr_Data01.Item("Position_04_Zuschlag_GES")) + Decimal.Round((((L_FAKTOR * iBSDec(dtKABKOA.Rows(L)("BGK"))) * iBSDec(dtKABKOA.Rows(L)("AGK"))) * iBSDec(dtKABKOA.Rows(L)("WUG"))) - L_FAKTOR, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")

              ElseIf iBSStr(dtKABKOA.Rows(L)("KA_SUM")).Trim() = "3" Then
                dr_Data01.Item("Position_05_Kosten") = (iBSDec(dr_Data01.Item("Position_05_Kosten")) + L_FAKTOR).ToString("###,###,##0.00")
                dr_Data01.Item("Position_05_Zuschlag_BGK") = (iBSDec(dr_Data01.Item("Position_05_Zuschlag_BGK")) + Decimal.Round((L_FAKTOR * (iBSDec(dtKABKOA.Rows(L)("BGK")) - CType(1, Decimal))), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                dr_Data01.Item("Position_05_Zuschlag_GES") = (iBSDec(dr_Data01.Item("Position_05_Zuschlag_GES")) + Decimal.Round((((L_FAKTOR * iBSDec(dtKABKOA.Rows(L)("BGK"))) * iBSDec(dtKABKOA.Rows(L)("AGK"))) * iBSDec(dtKABKOA.Rows(L)("WUG"))) - L_FAKTOR, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")

              ElseIf iBSStr(dtKABKOA.Rows(L)("KA_SUM")).Trim() = "4" Then
                dr_Data01.Item("Position_06_Kosten") = (iBSDec(dr_Data01.Item("Position_06_Kosten")) + L_FAKTOR).ToString("###,###,##0.00")
                dr_Data01.Item("Position_06_Zuschlag_BGK") = (iBSDec(dr_Data01.Item("Position_06_Zuschlag_BGK")) + Decimal.Round((L_FAKTOR * (iBSDec(dtKABKOA.Rows(L)("BGK")) - CType(1, Decimal))), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                dr_Data01.Item("Position_06_Zuschlag_GES") = (iBSDec(dr_Data01.Item("Position_06_Zuschlag_GES")) + Decimal.Round((((L_FAKTOR * iBSDec(dtKABKOA.Rows(L)("BGK"))) * iBSDec(dtKABKOA.Rows(L)("AGK"))) * iBSDec(dtKABKOA.Rows(L)("WUG"))) - L_FAKTOR, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")

              ElseIf iBSStr(dtKABKOA.Rows(L)("KA_SUM")).Trim() = "5" Then
                dr_Data01.Item("Position_07_Kosten") = (iBSDec(dr_Data01.Item("Position_07_Kosten")) + L_FAKTOR).ToString("###,###,##0.00")
                dr_Data01.Item("Position_07_Zuschlag_BGK") = (iBSDec(dr_Data01.Item("Position_07_Zuschlag_BGK")) + Decimal.Round((L_FAKTOR * (iBSDec(dtKABKOA.Rows(L)("BGK")) - CType(1, Decimal))), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                dr_Data01.Item("Position_07_Zuschlag_GES") = (iBSDec(dr_Data01.Item("Position_07_Zuschlag_GES")) + Decimal.Round((((L_FAKTOR * iBSDec(dtKABKOA.Rows(L)("BGK"))) * iBSDec(dtKABKOA.Rows(L)("AGK"))) * iBSDec(dtKABKOA.Rows(L)("WUG"))) - L_FAKTOR, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")

              ElseIf iBSStr(dtKABKOA.Rows(L)("KA_SUM")).Trim() = "6" Then
                dr_Data01.Item("Position_08_Kosten") = (iBSDec(dr_Data01.Item("Position_08_Kosten")) + L_FAKTOR).ToString("###,###,##0.00")
                dr_Data01.Item("Position_08_Zuschlag_BGK") = (iBSDec(dr_Data01.Item("Position_08_Zuschlag_BGK")) + Decimal.Round((L_FAKTOR * (iBSDec(dtKABKOA.Rows(L)("BGK")) - CType(1, Decimal))), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                dr_Data01.Item("Position_08_Zuschlag_GES") = (iBSDec(dr_Data01.Item("Position_08_Zuschlag_GES")) + Decimal.Round((((L_FAKTOR * iBSDec(dtKABKOA.Rows(L)("BGK"))) * iBSDec(dtKABKOA.Rows(L)("AGK"))) * iBSDec(dtKABKOA.Rows(L)("WUG"))) - L_FAKTOR, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")

              ElseIf iBSStr(dtKABKOA.Rows(L)("KA_SUM")).Trim() = "7" Then
                dr_Data01.Item("Position_09_Kosten") = (iBSDec(dr_Data01.Item("Position_09_Kosten")) + L_FAKTOR).ToString("###,###,##0.00")
                dr_Data01.Item("Position_09_Zuschlag_BGK") = (iBSDec(dr_Data01.Item("Position_09_Zuschlag_BGK")) + Decimal.Round((L_FAKTOR * (iBSDec(dtKABKOA.Rows(L)("BGK")) - CType(1, Decimal))), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                dr_Data01.Item("Position_09_Zuschlag_GES") = (iBSDec(dr_Data01.Item("Position_09_Zuschlag_GES")) + Decimal.Round((((L_FAKTOR * iBSDec(dtKABKOA.Rows(L)("BGK"))) * iBSDec(dtKABKOA.Rows(L)("AGK"))) * iBSDec(dtKABKOA.Rows(L)("WUG"))) - L_FAKTOR, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")

              ElseIf iBSStr(dtKABKOA.Rows(L)("KA_SUM")).Trim() = "8" Then
                ' A KA_SUM outside "1" to "8" matches none of these branches, so the amount
                ' fetched above is added to no slot.
                dr_Data01.Item("Position_10_Kosten") = (iBSDec(dr_Data01.Item("Position_10_Kosten")) + L_FAKTOR).ToString("###,###,##0.00")
                dr_Data01.Item("Position_10_Zuschlag_BGK") = (iBSDec(dr_Data01.Item("Position_10_Zuschlag_BGK")) + Decimal.Round((L_FAKTOR * (iBSDec(dtKABKOA.Rows(L)("BGK")) - CType(1, Decimal))), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                dr_Data01.Item("Position_10_Zuschlag_GES") = (iBSDec(dr_Data01.Item("Position_10_Zuschlag_GES")) + Decimal.Round((((L_FAKTOR * iBSDec(dtKABKOA.Rows(L)("BGK"))) * iBSDec(dtKABKOA.Rows(L)("AGK"))) * iBSDec(dtKABKOA.Rows(L)("WUG"))) - L_FAKTOR, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
              End If
            End If
            '
          Next


          '
          ' =================================================================================================================================
          ' nicht belegte Kostenarten kennzeichnen
          '
          If L_ZahlRS < 9 Then
            ' Only L_ZahlRS values 4 to 8 mark unused slot labels with "·". For example, three
            ' own-slot cost types leave L_ZahlRS at 4 and mark Position_06 to Position_10. With
            ' L_ZahlRS 1 to 3 no label is marked. Amount columns of unused slots keep their preset
            ' "0" either way.
            If L_ZahlRS = 8 Then
              dr_Data01.Item("Position_10_Kostenart_8") = "·"
            ElseIf L_ZahlRS = 7 Then
              dr_Data01.Item("Position_09_Kostenart_7") = "·"
              dr_Data01.Item("Position_10_Kostenart_8") = "·"
            ElseIf L_ZahlRS = 6 Then
              dr_Data01.Item("Position_08_Kostenart_6") = "·"
              dr_Data01.Item("Position_09_Kostenart_7") = "·"
              dr_Data01.Item("Position_10_Kostenart_8") = "·"
            ElseIf L_ZahlRS = 5 Then
              dr_Data01.Item("Position_07_Kostenart_5") = "·"
              dr_Data01.Item("Position_08_Kostenart_6") = "·"
              dr_Data01.Item("Position_09_Kostenart_7") = "·"
              dr_Data01.Item("Position_10_Kostenart_8") = "·"
            ElseIf L_ZahlRS = 4 Then
              dr_Data01.Item("Position_06_Kostenart_4") = "·"
              dr_Data01.Item("Position_07_Kostenart_5") = "·"
              dr_Data01.Item("Position_08_Kostenart_6") = "·"
              dr_Data01.Item("Position_09_Kostenart_7") = "·"
              dr_Data01.Item("Position_10_Kostenart_8") = "·"
            End If
          End If
          '
          ' ---------------- Alle die "·" Null oder so nicht angezeigt
          '
          dr_Data01.Item("Position_11") = "·"
          dr_Data01.Item("Position_12") = "·"
          dr_Data01.Item("Position_13") = "·"
          '
          If iBSDec(dtKABPOS.Rows(I)("EP_KAL")) = 0 Then
            ' The unit price falls back to EP_ZIEL only when EP_KAL is exactly zero: EP_KAL 0 with
            ' EP_ZIEL 12.5 prints 12.50. Any non-zero EP_KAL, a negative one included, is printed
            ' as is.
            EPKAL = iBSDec(dtKABPOS.Rows(I)("EP_ZIEL")).ToString("###,###,##0.00")
          Else
            EPKAL = iBSDec(dtKABPOS.Rows(I)("EP_KAL")).ToString("###,###,##0.00")
          End If
          '
          dr_Data01.Item("Position_14_EP") = EPKAL
          '
          LLDRUCK.Tables.Item("DATEN").Rows.Add(dr_Data01)
        Catch ex As Exception
          ' Positions processed before the error stay in DATEN, but the method ends before any
          ' output is produced.
          Dim st As StackTrace = New StackTrace()
          Dim fm = New Fehlermeldung(st, ex, False)
          Exit Sub
        End Try
      End If
    Next
    '
    ' tsm Meldung
    '
    If Me.tsm_Meldung.Checked = True Then
      ' The summary dialog appears only when tsm_Meldung is checked, and it only informs. It
      ' reports G_ANZ_POS, the positions that passed every filter, plus one line for each active
      ' filter, using the visible Text of the DD_NIPA and DD_NUPA controls.
      Dim TMP01 As String = "Es wurden '" & CStr(G_ANZ_POS) & "' Positionen gedruckt."
      Dim TMP02 As String = ""
      Dim TMP03 As String = ""
      Dim TMP04 As String = ""
      '
      If iBSStr(DD_NIPA.Value).Trim() <> "" Then
        TMP02 = "Positionen der Art '" + DD_NIPA.Text + "' wurden nicht gedruckt!"
      End If
      '
      If iBSStr(DD_NUPA.Value).Trim() <> "" Then
        TMP03 = "Es wurden nur Positionen der Art '" + DD_NUPA.Text + "' gedruckt!"
      End If
      '
      If CB_EFB.Checked = True Then
        TMP04 = "Es wurden EFB Positionen gedruckt."
      End If
      '
      ASKText = ""
      ' ASKText is cleared and rebuilt from keyed items for each dialog in this method. T0 to T5
      ' carry the text lines and B0 to B5 the button captions; unused keys are set to empty
      ' strings.
      PutItemID(ASKText, "T0", "Es wurden '" & CStr(G_ANZ_POS) & "' Positionen gedruckt.")
      PutItemID(ASKText, "T1", TMP02)
      PutItemID(ASKText, "T2", TMP03)
      PutItemID(ASKText, "T3", TMP04)
      PutItemID(ASKText, "T4", "")
      PutItemID(ASKText, "T5", "")
      PutItemID(ASKText, "B0", "OK")
      PutItemID(ASKText, "B1", "")
      PutItemID(ASKText, "B2", "")
      PutItemID(ASKText, "B3", "")
      PutItemID(ASKText, "B4", "")
      PutItemID(ASKText, "B5", "")
      PutItemID(ASKText, "BI", "I")
      ' DollarStatus is reset to 0 before every ASK call. Only the process dialog further down
      ' reads it afterwards.
      DollarStatus = 0
      ASK()
    End If
    ' ---------------------------------------------
    ' Ausgabe des Druckfiles
    '
    Dim AusgabeDatei As String = ""
    Try
      Dim AusgabeModus As GL.LLAufruf.CLSAusgabeFormat
      '
      If CB_PDF.Checked = True Then
        ' PDF wins over preview when both boxes are checked; with neither checked, the job goes to
        ' the default printer.
        AusgabeModus = GL.LLAufruf.CLSAusgabeFormat.PDF
      ElseIf CB_VOR.Checked = True Then
        AusgabeModus = GL.LLAufruf.CLSAusgabeFormat.Vorschau
      Else

        AusgabeModus = GL.LLAufruf.CLSAusgabeFormat.StandardDrucker
      End If
      ' The template folder is published through GLDLLVar before the report call. LLName01 is the
      ' full .LST path: template "ABC" gives DRUCKVORLAGEN\ABC.LST.
      iBSVariable.GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN
      Dim LLName01 As String
      LLName01 = DRUCKVORLAGEN & "\" & DruckVorlage & ".LST"
      '
      If BAUAKTE_PROJEKT = "" Or CB_BA.Checked = False Then
        ' LO1: Pfad Benutzer C:\PROGRAMME\TEMP\
        ' hier ist die Ausgabedatei ...
        '
        AusgabeDatei = TMPDIR & "KAL602_" & BENUTZER & ".PDF"
        ' Without a Bauakte folder, or with CB_BA unchecked, the target is one fixed file per
        ' user: TMPDIR, then "KAL602_", BENUTZER and ".PDF". TMPDIR is joined without a separator,
        ' so it has to end with a backslash. A file left by an earlier run is deleted first, so
        ' the new output can take its name.
        If System.IO.File.Exists(AusgabeDatei) = True Then
          ' - ''Vorherige Ausgabe löschen - falls noch vorhanden
          Try
            System.IO.File.Delete(AusgabeDatei)
          Catch ex As Exception
            ' Wenn die alte Datei noch aktiv ist reagiert die Löschroutine mit einem Abbruch
            ' Dann kann der Benutzer entscheiden, ob der Acrobat Reader geschlossen werden
            ' kann und mitgeholfen werden
            ' Mit einem Abbruch kann der Anwender nichts anfangen
            Dim pr() As Process
            ' A failed delete is treated as the file still being held open. The running processes
            ' are searched for one with a main window whose name contains "acrord32".
            pr = System.Diagnostics.Process.GetProcesses
            For Each prKill As Process In pr
              If prKill.MainWindowHandle <> IntPtr.Zero Then
                ' Only the first matching process is offered. Either answer leaves the loop, so
                ' later matches are never shown.
                If prKill.ProcessName.ToLower.IndexOf("acrord32") >= 0 Then
                  ASKText = ""
                  PutItemID(ASKText, "T0", "Eine Anzeige dieser Liste ist momentan noch aktiv, kann jetzt aber beendet werden!")
                  PutItemID(ASKText, "T1", "")
                  PutItemID(ASKText, "T2", "")
                  PutItemID(ASKText, "T3", "")
                  PutItemID(ASKText, "T4", "")
                  PutItemID(ASKText, "T5", "")
                  PutItemID(ASKText, "B0", "OK, Anzeige beenden")
                  PutItemID(ASKText, "B1", "Abbruch")
                  PutItemID(ASKText, "B2", "")
                  PutItemID(ASKText, "B3", "")
                  PutItemID(ASKText, "B4", "")
                  PutItemID(ASKText, "B5", "")
                  PutItemID(ASKText, "BI", "?")
                  DollarStatus = 0
                  ASK()
                  ' DollarStatus 1 kills the process, waits 500 ms so the file can be released,
                  ' and leaves the loop for a second delete attempt.
                  If DollarStatus = 1 Then
                    prKill.Kill()
                    Threading.Thread.Sleep(500)
                    Exit For
                  End If
                  ' Any other answer abandons the print without output.
                  Exit Sub
                End If
              End If
            Next
          End Try
          ' neue Löschversuch
          Try
            ' The second attempt runs whether or not a process was killed. If no matching process
            ' was found, it simply retries the delete. A second failure tells the user the display
            ' is still active and ends the method.
            System.IO.File.Delete(AusgabeDatei)
          Catch ex As Exception
            ' Abbruch, kann nicht mehr gelöscht werden
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Anzeige der Liste ist immer noch aktiv, Abbruch!")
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
            Exit Sub
          End Try
        End If
      Else
        ' Zielpfad in der Bauakte: JJJJ_MM_TT__HH_MM_SS_Zuschlagsfaktoren_[Benutzer]
        Dim LO1Zaehler As Integer = 0
        ' In the Bauakte case the file name starts with year_month_day__hour_minute_second, each
        ' part after the year zero-padded to two digits. For example, month 3 becomes "03" and
        ' second 7 becomes "07". The name built below carries no extension.
        Dim LO1Sz As String = Month(Date.Now).ToString
        LO1Zaehler = LO1Sz.Length
        If LO1Zaehler = 1 Then LO1Sz = "0" & LO1Sz

        Dim LO1Sd As String = Day(Date.Now).ToString
        LO1Zaehler = LO1Sd.Length
        If LO1Zaehler = 1 Then LO1Sd = "0" & LO1Sd

        Dim LO1Sh As String = Hour(Date.Now).ToString
        LO1Zaehler = LO1Sh.Length
        If LO1Zaehler = 1 Then LO1Sh = "0" & LO1Sh

        Dim LO1Si As String = Minute(Date.Now).ToString
        LO1Zaehler = LO1Si.Length
        If LO1Zaehler = 1 Then LO1Si = "0" & LO1Si

        Dim LO1Ss As String = Second(Date.Now).ToString
        LO1Zaehler = LO1Ss.Length
        If LO1Zaehler = 1 Then LO1Ss = "0" & LO1Ss
        '
        Dim LO1 As String = Date.Now.Year.ToString & "_" & LO1Sz & "_" & LO1Sd & "__" & LO1Sh & "_" & LO1Si & "_" & LO1Ss
        '
        AusgabeDatei = BAUAKTE_PROJEKT & "\" & LO1 & "_Zuschlagsfaktoren_[" & BENUTZER & "]"
        '
        ' Verzeichnis erzeugen, falls nicht vorhanden
        '
        If Not System.IO.Directory.Exists(BAUAKTE_PROJEKT) Then
          ' The project's Bauakte folder is created on demand so the report call can write into
          ' it. CreateDirectory also creates any missing parent folders.
          System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
        End If

      End If

      '
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
      ' The wait cursor, status text and Refresh make the message appear before the blocking
      ' report call starts.
      iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
      Me.Refresh()
      '
      If LLDesignerAufrufen = True Then
        ' With LLDesignerAufrufen set, the template is opened through L_LLDESIGNER instead of
        ' printing; only an empty string and the template path are passed.
        L_LLDESIGNER("", LLName01)
      Else
        ' Aufruf der LL-Funktion mittels der Klasse  und der Startfunktion
        iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
        Me.Refresh()
        Dim LlHoch As New GL.LLAufruf
        ' Starten gets the license info, the user, the template path, the filled DataSet with KOPF
        ' as master table, the list project type, AsVariables mode, the output mode and the target
        ' file. The target path is passed for every mode, not only PDF. A False return shows the
        ' error dialog with that path in T2.
        If LLHoch.Starten(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.Benutzer, LLName01, LLDRUCK, "KOPF", combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsVariables, AusgabeModus, AusgabeDatei) = False Then
          '
          ASKText = ""
          PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
          PutItemID(ASKText, "T1", "")
          PutItemID(ASKText, "T2", AusgabeDatei)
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
        End If
      End If
    Catch ex As Exception
      ' Any exception during output selection, file handling or the report call ends up here and
      ' is handed to Fehlermeldung.
      Dim st As StackTrace = New StackTrace()
      Dim fm = New Fehlermeldung(st, ex, False)
    End Try
  End Sub
End Class

#End If
