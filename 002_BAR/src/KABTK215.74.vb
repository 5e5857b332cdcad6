' Builds a nested cost listing for the current project and either leaves it in the grid for
' editing or exports it to an Excel file. L_EXCEL reads the project's positions from KABPOS into
' the POANZ table, adding section and grand totals. For each ordinary position it reads the KABTL
' lines into TLANZ and calls L_LESE_EKT once per line to fill the nine KA columns from KABEKT.
' Both tables share the I__ counter, which a DataRelation uses to nest the lines under their
' position in the DRANZ grid. The export writes the grid, so the DataSet must be bound to it
' first.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KABTK215
  Inherits CYLARIA.ENTW.iBS.iBSForm


  '...Kostenelemente...

#Region "KABTK215_EXCEL"
  ''' <summary>
  ''' _ba only chooses the target path: empty writes to TMPDIR, anything else writes a timestamped
  ''' file in BAUAKTE_PROJEKT. A database error while reading reports the error and ends the method
  ''' before the DataSet is bound to the grid.
  ''' </summary>
  Private Sub L_EXCEL(_ba As String)

    '  Datensatz
    Dim ds As DataSet = New DataSet()

    ' POANZ holds one row per position, section heading, sum and blank spacer. Every column except
    ' I__ holds a preformatted string, so the grid and the export show the values exactly as
    ' formatted here.
    Dim tabPOANZ As New DataTable
    tabPOANZ.TableName = "POANZ"
    '...Aufbauen Fields...
    tabPOANZ.Columns.Add("I__", GetType(Int32))

    tabPOANZ.Columns.Add("POS", GetType(String))
    tabPOANZ.Columns.Add("LVM", GetType(String))
    tabPOANZ.Columns.Add("DIM", GetType(String))
    tabPOANZ.Columns.Add("KTE", GetType(String))
    tabPOANZ.Columns.Add("PST", GetType(String))
    tabPOANZ.Columns.Add("EPK", GetType(String))
    tabPOANZ.Columns.Add("GP_", GetType(String))
    tabPOANZ.Columns.Add("ART", GetType(String))

    ds.Tables.Add(tabPOANZ)

    ' TLANZ holds the KABTL lines. Each line's I__ repeats the I__ of the POANZ position it
    ' belongs to, and the relation below uses that to nest it.
    Dim tabTLANZ As New DataTable
    tabTLANZ.TableName = "TLANZ"
    '...Aufbauen Fields...
    tabTLANZ.Columns.Add("I__", GetType(Int32))

    tabTLANZ.Columns.Add("POS", GetType(String))
    tabTLANZ.Columns.Add("SNR", GetType(String))
    tabTLANZ.Columns.Add("BEZ", GetType(String))
    tabTLANZ.Columns.Add("DIM", GetType(String))
    tabTLANZ.Columns.Add("STD", GetType(String))
    tabTLANZ.Columns.Add("KOS", GetType(String))
    tabTLANZ.Columns.Add("RAF", GetType(String))
    tabTLANZ.Columns.Add("RAL", GetType(String))

    tabTLANZ.Columns.Add("KA1", GetType(String))
    tabTLANZ.Columns.Add("KA2", GetType(String))
    tabTLANZ.Columns.Add("KA3", GetType(String))
    tabTLANZ.Columns.Add("KA4", GetType(String))
    tabTLANZ.Columns.Add("KA5", GetType(String))
    tabTLANZ.Columns.Add("KA6", GetType(String))
    tabTLANZ.Columns.Add("KA7", GetType(String))
    tabTLANZ.Columns.Add("KA8", GetType(String))
    tabTLANZ.Columns.Add("KA9", GetType(String))

    ds.Tables.Add(tabTLANZ)

    '...lesen Positionen...
    Dim myCommand As New OdbcCommand
    myCommand.Parameters.Clear()
    Try
      myCommand.Connection = cnnPGMKAIBS
      ' Only rows whose OZ sorts after the fixed comparison value are read, and they come in OZ
      ' order. The section sums rely on that order, because a KZ_STUFE row closes the running sum
      ' of the rows before it.
      myCommand.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
      myCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
      myCommand.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
      myCommand.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
      myCommand.CommandType = CommandType.Text
      daKABPOS.SelectCommand = myCommand
      dtKABPOS = New DataTable
      daKABPOS.Fill(dtKABPOS)
    Catch exp As Exception
      Dim st As New StackTrace()
      Dim Fehler As New Fehlermeldung(st, exp, False, "")
      Exit Sub
    Finally
      If Not myCommand Is Nothing Then
        myCommand.Dispose()
      End If
    End Try

    '...Anzahl Positionen...
    L_PB_ANZ("EIN", HITS)

    Dim P_OZ As String = ""
    Dim P_MNGE As Decimal = 0
    Dim P_DIM As String = ""
    Dim P_TXT As String = ""
    Dim P_LANG As String = ""
    Dim P_ART As String = ""

    Dim P_EP_KAL As Decimal = 0
    Dim P_EP_ZIEL As Decimal = 0
    Dim P_STD_VOR As Decimal = 0
    Dim P_EP_GES As Decimal = 0

    ' P_EP_KAL_SUMME is the running sum of the current section and goes back to zero at each
    ' heading that closes a section. P_EP_KAL_GESAMT is never reset and gives the grand total.
    Dim P_EP_KAL_SUMME As Decimal = 0
    Dim P_EP_KAL_GESAMT As Decimal = 0

    Dim I As Integer = 0
    Dim ITL As Integer = 0
    Dim ISSET As Integer = 0

    For I = 0 To dtKABPOS.Rows.Count - 1

      ' ITL is the I__ key of the POANZ row about to be added. It must stay unique because the
      ' relation added later puts a unique constraint on POANZ.I__, so each extra row added within
      ' one pass increments it again.
      ITL = ITL + 1
      UPB.PerformStep()

      '...Bearbeitungsrhytmus... F1
      Dim DR_POS As DataRow = dtKABPOS.Rows(I)
      Dim [DIM] As Integer = dtKABPOS.Rows.Count

      '...Ozleft... F2
      KAS113_LSHIFT(dtKABPOS.Rows(I).Item("OZ"),
                    G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                    G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

      '...Mod... F2
      ISSET = I Mod 100
      ' On every 100th row (I = 100, 200, ...) the status text is updated and the form repainted,
      ' so progress stays visible during the loop; row 0 is skipped.
      If ISSET = 0 And I > 0 Then
        iBS_SetStatusText("Einlesen der Positionen ['" & I & "' von'" & [DIM] & "'] aktiv...")
        Me.Refresh()
      End If

      '.....Positionsdaten lesen.....
      '...OZ...
      P_OZ = iBSStr(dtKABPOS.Rows(I).Item("OZ"))
      '...Text...
      P_TXT = iBSStr(dtKABPOS.Rows(I).Item("TEXT")).Trim()
      '...Langtext...
      P_LANG = iBSStr(dtKABPOS.Rows(I).Item("LANG")).Trim()

      '...oder...
      If iBSBool(dtKABPOS.Rows(I).Item("KZ_STUFE")) Then
        ' A KZ_STUFE row is a heading. With a zero running sum it is written directly; otherwise a
        ' ***Summe row and a blank row close the previous section first. For example, positions of
        ' 10.00 and 5.50 give a sum row of 15.500. A section whose positions total zero therefore
        ' gets no sum row.
        If P_EP_KAL_SUMME = 0 Then
          tabPOANZ.Rows.Add(ITL, G_DROZ, "", "", P_TXT, "", "", "")
        Else
          tabPOANZ.Rows.Add(ITL, "", "", "", "***Summe", "", "", P_EP_KAL_SUMME.ToString("###,###,##0.000"), "")
          ITL = ITL + 1
          tabPOANZ.Rows.Add(ITL, "", "", "", "", "", "", "", "")
          ITL = ITL + 1
          tabPOANZ.Rows.Add(ITL, G_DROZ, "", "", P_TXT, "", "", "", "")
          P_EP_KAL_SUMME = 0
        End If
      Else
        '.....Positionsdaten lesen.....
        P_MNGE = iBSDec(dtKABPOS.Rows(I).Item("LV_MENGE"))
        P_DIM = iBSStr(dtKABPOS.Rows(I).Item("DIM")).Trim()
        P_TXT = iBSStr(dtKABPOS.Rows(I).Item("TEXT")).Trim()
        P_EP_KAL = iBSDec(dtKABPOS.Rows(I).Item("EP_KAL"))
        P_EP_ZIEL = iBSDec(dtKABPOS.Rows(I).Item("EP_ZIEL"))
        P_STD_VOR = iBSDec(dtKABPOS.Rows(I).Item("STD_VOR"))
        '...Gesamteinheitspreis...
        If P_EP_ZIEL = 0 Then
          ' EP_ZIEL is used whenever it is non-zero, otherwise EP_KAL. The product is rounded to
          ' two decimals with halves away from zero, e.g. 12.345 × quantity 3 = 37.035, which
          ' becomes 37.04.
          P_EP_GES = Math.Round(P_EP_KAL * P_MNGE, 2, MidpointRounding.AwayFromZero)
        Else
          P_EP_GES = Math.Round(P_EP_ZIEL * P_MNGE, 2, MidpointRounding.AwayFromZero)
        End If
        P_ART = ""
        ' The NEP and BEZEICHNUNG cells below are read from PART's ActiveRow after its Value has
        ' been set to this POSART.
        PART.Value = iBSStr(dtKABPOS.Rows(I).Item("POSART")).Trim()
        Try
          ' When NEP is set, the position adds nothing to either sum and its ART column shows
          ' BEZEICHNUNG; the ***NEP text is overwritten at once.
          If iBSBool(PART.ActiveRow.Cells("NEP").Value) Then
            P_EP_GES = 0
            P_ART = "***NEP"
            P_ART = PART.ActiveRow.Cells("BEZEICHNUNG").Value
          End If
        Catch exp As Exception
          ' An exception while reading the cells, such as when there is no active row, only raises
          ' a warning. The position is still written with the total computed above.
          ASKText = ""
          PutItemID(ASKText, "T0", "Bei der Position '" & G_DROZ & "' ist die Positionsart '" & iBSStr(dtKABPOS.Rows(I).Item("POSART")).Trim() & "' nicht definiert!")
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
          PutItemID(ASKText, "BI", "W")         'F- Fehler  I- Info   W- Warnung   Z- Fragezeichen
          DollarStatus = 0
          Call ASK()
        End Try
        ' Quantity and total carry three decimals, hours and unit price two. The formats group
        ' thousands, so the separators follow the current culture.
        tabPOANZ.Rows.Add(ITL, G_DROZ, P_MNGE.ToString("###,###,##0.000"), P_DIM, P_TXT, P_STD_VOR.ToString("###,###,##0.00"), P_EP_KAL.ToString("###,###,##0.00"), P_EP_GES.ToString("###,###,##0.000"), P_ART)

        '...Summe...
        P_EP_KAL_SUMME = P_EP_KAL_SUMME + P_EP_GES
        P_EP_KAL_GESAMT = P_EP_KAL_GESAMT + P_EP_GES

        Dim SNR As Integer = 0

        Dim STAMM As String = ""
        Dim BEZ As String = ""
        Dim D_DIM As String = ""
        Dim D_STD As String = ""
        Dim D_KOS As String = ""
        Dim D_RAF As String = ""
        Dim D_RAL As String = ""

        Dim D_KA1 As String = ""
        Dim D_KA2 As String = ""
        Dim D_KA3 As String = ""
        Dim D_KA4 As String = ""
        Dim D_KA5 As String = ""
        Dim D_KA6 As String = ""
        Dim D_KA7 As String = ""
        Dim D_KA8 As String = ""
        Dim D_KA9 As String = ""


        '...Lesen Leistungstext mit alle Kostenelemente...
        Dim myCommandTL As New OdbcCommand
        Try
          myCommandTL.Parameters.Clear()
          myCommandTL.Connection = cnnPGMKAIBS
          ' Reads this position's KABTL lines in NR order. They nest under the position row added
          ' just above because they reuse its ITL.
          myCommandTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR"
          myCommandTL.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
          myCommandTL.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
          myCommandTL.Parameters.Add("OZ", OdbcType.Char).Value = P_OZ
          myCommandTL.CommandType = CommandType.Text
          daKABTL.SelectCommand = myCommandTL
          ' The table is replaced for each position, so lines of earlier positions do not carry
          ' over.
          dtKABTL.Clear()
          dtKABTL = New DataTable
          daKABTL.Fill(dtKABTL)

          If dtKABTL.Rows.Count > 0 Then

            For IR As Integer = 0 To dtKABTL.Rows.Count - 1

              SNR = iBSInt(dtKABTL.Rows(IR).Item("NR"))

              STAMM = iBSStr(dtKABTL.Rows(IR).Item("STAMM")).Trim()
              BEZ = iBSStr(dtKABTL.Rows(IR).Item("BEZ")).Trim()
              D_DIM = iBSStr(dtKABTL.Rows(IR).Item("ME")).Trim()
              D_KOS = iBSDec(dtKABTL.Rows(IR).Item("KOS")).ToString("###,###,##0.00")
              D_STD = iBSDec(dtKABTL.Rows(IR).Item("STD")).ToString("###,###,##0.0000")     'F6
              D_RAF = iBSStr(dtKABTL.Rows(IR).Item("RAF")).Trim()
              D_RAL = iBSStr(dtKABTL.Rows(IR).Item("RAL")).Trim()

              '.....Lesen Kostenelemente....
              L_LESE_EKT(P_OZ, SNR, D_KA1, D_KA2, D_KA3, D_KA4, D_KA5, D_KA6, D_KA7, D_KA8, D_KA9)

              tabTLANZ.Rows.Add(ITL, G_DROZ, STAMM, BEZ, D_DIM, D_STD, D_KOS, D_RAF, D_RAL,
                                D_KA1, D_KA2, D_KA3, D_KA4, D_KA5, D_KA6, D_KA7, D_KA8, D_KA9)

            Next IR

          End If

        Catch exp As Exception
          Dim st As New StackTrace()
          Dim Fehler As New Fehlermeldung(st, exp, False, "")
          Exit Sub
        Finally
          If Not myCommandTL Is Nothing Then
            myCommandTL.Dispose()
          End If
        End Try


      End If

    Next I

    ' Closes the last section even when its sum is zero, then adds the grand total. Each of these
    ' rows takes a fresh ITL.
    ITL = ITL + 1
    tabPOANZ.Rows.Add(ITL, "", "", "", "***Summe", "", "", P_EP_KAL_SUMME.ToString("###,###,##0.000"), "")

    ITL = ITL + 1
    tabPOANZ.Rows.Add(ITL, "", "", "", "***Gesamt", "", "", P_EP_KAL_GESAMT.ToString("###,###,##0.000"), "")

    L_PB_ANZ("AUS", 0)

    '...Relation...
    Dim ouCol(0) As DataColumn
    ouCol(0) = ds.Tables("POANZ").Columns("I__")
    Dim inCol(0) As DataColumn
    inCol(0) = ds.Tables("TLANZ").Columns("I__")

    '...Rel...
    Dim R0 As DataRelation = New DataRelation("S1_S0", ouCol, inCol)
    ' Adding the relation creates a unique constraint on POANZ.I__ and a foreign key on TLANZ.I__.
    ' A duplicate ITL, or a TLANZ row without a matching position, would throw here.
    ds.Relations.Add(R0)

    DRANZ.DataSource = ds
    ' Expands every position so its nested TLANZ lines are visible.
    DRANZ.PerformAction(UltraGridAction.ExpandAllRows, False, False)

    ' With DRANZ_MERKER set, the grid is shown as a panel at the form's top-left corner, sized to
    ' the two splitter distances. The method then ends after the info dialog without writing a
    ' file.
    If DRANZ_MERKER Then
      DRANZ_PANEL.Show()             'F1
      DRANZ.Show()                  'Paint raus     --> F2
      Me.Refresh()
      DRANZ_PANEL.Width = SPLITTER_VER.SplitterDistance
      DRANZ_PANEL.Height = SPLITTER_HLI.SplitterDistance
      DRANZ_PANEL.Location = New System.Drawing.Point(0, 0)

      ASKText = ""
      PutItemID(ASKText, "T0", "Bearbeiten Sie jetzt die Ausgabe, dann mit OK ausgeben.")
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
      PutItemID(ASKText, "BI", "I")         'F- Fehler  I- Info   W- Warnung   Z- Fragezeichen
      DollarStatus = 0
      Call ASK()

      Exit Sub
    Else

      ' Without a TMPDIR no path can be built, so the run stops with an error.
      If TMPDIR = "" Then
        ASKText = ""
        PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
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
        PutItemID(ASKText, "BI", "F")         'F- Fehler  I- Info   W- Warnung   Z- Fragezeichen
        DollarStatus = 0
        Call ASK()
        Exit Sub
      End If

      ' Default target is the temp directory plus the user name, so each run replaces that user's
      ' previous export.
      Dim EXCELFILE As String = TMPDIR & AppVar.BENUTZER & ".xls"

      ' A non-empty _ba redirects the file into the BAUAKTE_PROJEKT folder, with a name stamped
      ' down to the minute.
      If _ba = "" Then
      Else
        '...Eintrag in "Projekt-Verzeichnis" auch machen...
        iBS_SetStatusText("Erzeugen Eintrag in Bauakte aktiv...")
        Me.Refresh()

        Dim ZS As Integer = 0
        ' Month, day, hour and minute get a leading 0 when they have one digit, e.g. 3 becomes 03;
        ' the year is used as is.
        Dim MONTH As String = DateTime.Now.Month
        ZS = MONTH.Length
        If ZS = 1 Then
          MONTH = 0 & MONTH
        End If
        Dim DAY As String = DateTime.Now.Day
        ZS = DAY.Length
        If ZS = 1 Then
          DAY = 0 & DAY
        End If
        Dim HOUR As String = DateTime.Now.Hour
        ZS = HOUR.Length
        If ZS = 1 Then
          HOUR = 0 & HOUR
        End If
        Dim MINUTE As String = DateTime.Now.Minute
        ZS = MINUTE.Length
        If ZS = 1 Then
          MINUTE = 0 & MINUTE
        End If

        '.................................
        Dim FILENAME As String = DateTime.Now.Year & "_" & MONTH & "_" & DAY &
                               "__" &
                                 HOUR & "_" & MINUTE
        ' Produces names of the form Year_MM_DD__HH_mm_TL-Kalkulation_[user].xls, which sort by
        ' time within the folder.
        EXCELFILE = BAUAKTE_PROJEKT & "\" & FILENAME & "_TL-Kalkulation_" & "[" & AppVar.BENUTZER & "].xls"

        ' The project folder is created on first use.
        If Not System.IO.Directory.Exists(BAUAKTE_PROJEKT) Then
          System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
        End If

      End If

      Cursor.Current = Cursors.WaitCursor
      iBS_SetStatusText("Starten von Excel aktiv...[-->" & EXCELFILE & "]")
      Me.Refresh()

      Try
        ' An existing file of the same name is removed first. If that fails, for example because
        ' the file is open, the user is told, but the export below is still attempted.
        If System.IO.File.Exists(EXCELFILE) = True Then
          System.IO.File.Delete(EXCELFILE)
        End If
      Catch exp As Exception
        ASKText = ""
        PutItemID(ASKText, "T0", "Die Datei '" & EXCELFILE & "'kann nicht geöffnet werden!")
        PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
        PutItemID(ASKText, "BI", "F")           'F- Fehler  I- Info   W- Warnung   Z- Fragezeichen
        DollarStatus = 0
        Call ASK()
      End Try

      Try
        ' The exporter writes the DRANZ grid, so whatever the grid currently shows is what ends up
        ' in the file.
        UltraGridExcelExporter.Export(DRANZ, EXCELFILE)
        ' The path is wrapped in quotes so that spaces in the folder or user name reach Excel as
        ' one argument.
        System.Diagnostics.Process.Start("excel.exe", """" & EXCELFILE & """")
      Catch exp As Exception
        ASKText = ""
        PutItemID(ASKText, "T0", "Die Datei '" & EXCELFILE & "'kann nicht geöffnet werden!")
        PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
        PutItemID(ASKText, "BI", "F")         'F- Fehler  I- Info   W- Warnung   Z- Fragezeichen
        DollarStatus = 0
        Call ASK()
      End Try

      iBS_SetStatusText("")
      Me.Refresh()

      Cursor.Current = Cursors.Arrow

    End If

  End Sub
#End Region

#Region "KABTK215_Kostenelemente"
  ''' <summary>
  ''' Returns the nine KA values of one KABTL line (position _oz, line _tlnr) as display strings
  ''' through the ByRef arguments, with one KABEKT query per KA number 1 to 9.
  ''' </summary>
  Private Sub L_LESE_EKT(ByVal _oz As String, ByVal _tlnr As Integer,
                         ByRef _ka1 As String,
                         ByRef _ka2 As String,
                         ByRef _ka3 As String,
                         ByRef _ka4 As String,
                         ByRef _ka5 As String,
                         ByRef _ka6 As String,
                         ByRef _ka7 As String,
                         ByRef _ka8 As String,
                         ByRef _ka9 As String)

    ' All outputs start empty, so a KA with no KABEKT row, or with zero STD and KOS, shows as a
    ' blank cell.
    _ka1 = ""
    _ka2 = ""
    _ka3 = ""
    _ka4 = ""
    _ka5 = ""
    _ka6 = ""
    _ka7 = ""
    _ka8 = ""
    _ka9 = ""

    Dim KA As String = ""         '...KA1 - '9'...
    Dim D_KA As String = ""

    Dim myCommand As New OdbcCommand
    Dim dtKA As New DataTable
    For I As Integer = 0 To 8

      If I = 0 Then KA = "1"
      If I = 1 Then KA = "2"
      If I = 2 Then KA = "3"
      If I = 3 Then KA = "4"
      If I = 4 Then KA = "5"
      If I = 5 Then KA = "6"
      If I = 6 Then KA = "7"
      If I = 7 Then KA = "8"
      If I = 8 Then KA = "9"

      ' One command object serves all nine queries. Its parameters are cleared and added again in
      ' the order of the ? placeholders, since ODBC binds them by position.
      myCommand.Parameters.Clear()
      myCommand.Connection = cnnPGMKAIBS
      myCommand.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? AND KA = ?"
      myCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
      myCommand.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
      myCommand.Parameters.Add("OZ", OdbcType.Char).Value = _oz
      myCommand.Parameters.Add("TL", OdbcType.Int).Value = _tlnr
      myCommand.Parameters.Add("KA", OdbcType.Char).Value = KA
      myCommand.CommandType = CommandType.Text
      daKABEKT.SelectCommand = myCommand
      dtKA.Clear()
      dtKA = New DataTable
      D_KA = ""
      ' Only the first matching row counts, and KOS overrides STD when both are non-zero. For
      ' example, STD 1.5 with KOS 0 gives "1.5000", while STD 1.5 with KOS 20 gives "20.00".
      If daKABEKT.Fill(dtKA) > 0 Then
        If Not iBSDec(dtKA.Rows(0).Item("STD")) = 0 Then
          D_KA = iBSDec(dtKA.Rows(0).Item("STD")).ToString("###,###,##0.0000")     'F6
        End If
        If Not iBSDec(dtKA.Rows(0).Item("KOS")) = 0 Then
          D_KA = iBSDec(dtKA.Rows(0).Item("KOS")).ToString("###,###,##0.00")       'F2
        End If
      End If

      If I = 0 Then _ka1 = D_KA
      If I = 1 Then _ka2 = D_KA
      If I = 2 Then _ka3 = D_KA
      If I = 3 Then _ka4 = D_KA
      If I = 4 Then _ka5 = D_KA
      If I = 5 Then _ka6 = D_KA
      If I = 6 Then _ka7 = D_KA
      If I = 7 Then _ka8 = D_KA
      If I = 8 Then _ka9 = D_KA
    Next I
    If Not myCommand Is Nothing Then
      myCommand.Dispose()
    End If

  End Sub
#End Region

End Class
