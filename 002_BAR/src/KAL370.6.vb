' Builds the data set that a List & Label report prints from, and opens the designer on that same
' data. The row builders each append rows to the POSITION table of LLDRUCK. Every row carries a
' GRUPPE code plus the current Verbindung and verteiler_nr. L_GR100 handles one bill-of-quantities
' position: it queries its KABMED measurement rows, prices it, adds a summary row to dtZUSA and
' logs warnings to dtPROT. L_GR200 and L_GR205 add sheet and address lines. Shared fields carry
' state from one call to the next: OZ_Aktuell_OZ/KT, SummeProzent and Gesamtsumme. Because of
' that, positions must be processed in list order.
Imports Infragistics.Win
Imports Infragistics.Win.Printing
Imports Infragistics.Win.UltraWinGrid
Imports System.IO
Imports combit.Reporting
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinMaskedEdit
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.iBSuTextEditor
Imports CYLARIA.ENTW.iBS.iBSGrid
Imports GL
Imports GL.iBSVariable

Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Disable Warning IDE0044 ' Modifizierer "readonly" hinzufügen
#Enable Warning IDE0044 ' Modifizierer "readonly" hinzufügen

#Disable Warning IDE0044 ' Modifizierer "readonly" hinzufügen
#Enable Warning IDE0044 ' Modifizierer "readonly" hinzufügen

    '*****************************************************
    Private Sub L_LLDESIGNER(ue_WOHER As String, _vorlage As String)
        ' The designer opens on LLDRUCK with KOPF as the master table and linked tables exposed as
        ' fields. The file dialog is switched off, so _vorlage is opened or created directly as a
        ' list project.
        Using LL As New ListLabel
            Try
                ' If the licensing info cannot be applied, the error is reported and the designer
                ' never opens.
                LL.LicensingInfo = GLDLLVar.LL_LicensingInfo
            Catch ex As Exception
                Dim ST As New StackTrace()
                Dim F As New Fehlermeldung(ST, ex, False, "")
                Exit Sub
            End Try
            LL.CompressStorage = True
            LL.DataSource = LLDRUCK
            LL.DataMember = "KOPF"
            LL.AutoMasterMode = LlAutoMasterMode.AsFields
            LL.AutoDialogTitle = "Vorlagen-Name: KAL370..."
            LL.AutoProjectType = LlProject.List
            LL.AutoProjectFile = _vorlage
            LL.AutoShowSelectFile = False
            Try
                LL.Design()
            Catch ex As Exception
                ' Designer failures go through the shared ASK dialog. ASKText is cleared and
                ' rebuilt item by item: a heading on T0, the exception text on T2, a single OK
                ' button on B0 and BI set to F. DollarStatus is reset before ASK runs.
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Fehler beim Aufrufen des Designers!")
                Call PutItemID(ASKText, "T1", "")
                Call PutItemID(ASKText, "T2", ex.Message)
                Call PutItemID(ASKText, "T3", "")
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                Call ASK()
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Adds the print rows for one position: group 100 is the short line, 110 the long text, 150
    ''' the graphic and 160 an optional extra line. It also adds the dtZUSA summary row and updates
    ''' the running totals.
    ''' </summary>
    Private Sub L_GR100(_drpos As DataRow)
        Dim BTGRS As Decimal

        Dim TEXT As String
        Dim GRAFIK As String
        Dim LANGTEXT As String
        Dim [DIM] As String
        Dim EP As Decimal
        Dim LV_ME As Decimal
        Dim BTAUF As Decimal
        Dim BTAUS As Decimal
        Dim GP As Decimal
        '----------------------------------------
        If tsm_ADRINF.Checked = True Then
            dtADR = New DataTable("ADR")
            dtADR.Columns.Add("TEXT", GetType(String))
        End If
        ' Both sheet bounds must be set; otherwise the position produces no rows at all.
        If H_BLVON.Value = Nothing Or H_BLBIS.Value = Nothing Then Exit Sub
        Dim kom As New System.Data.Odbc.OdbcCommand
        kom.Parameters.Clear()
        Try
            kom.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so parameters must be added in the order FIRMA,
            ' PROJEKT, OZ, lower BLATT, upper BLATT. The two parameters named BLATT are
            ' distinguished only by that order.
            kom.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND KABMED.OZ = ? AND BLATT >= ? AND BLATT <= ?"
            kom.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            kom.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            kom.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _drpos.Item("OZ")
            ' With CB_VORTRAG ticked, the lower bound becomes "0", so sheets before H_BLVON are
            ' included as well.
            If CB_VORTRAG.Checked = True Then
                kom.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = "0"
            Else
                kom.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = H_BLVON.Value
            End If
            kom.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = H_BLBIS.Value

            kom.CommandType = CommandType.Text
            daKABMED.SelectCommand = kom
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            ' A position without measurement rows is skipped entirely unless tsm_Menge_0 is
            ' ticked.
            If dtKABMED.Rows.Count = 0 Then
                If tsm_Menge_0.Checked = False Then
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ' A query failure is reported and the position skipped; the command is still disposed
            ' in Finally.
            Dim ST As New StackTrace()
            Dim F As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            If kom IsNot Nothing Then
                kom.Dispose()
            End If
        End Try



        BTGRS = 0
        BTAUF = 0
        BTAUS = 0

        ' The counters are only advanced once the position is known to be printed.
        poanz_merker = poanz_merker + 1
        anzpo = anzpo + 1

        ' The G_ outputs are read further down: G_DROZ as the printed OZ, and G_ST5 to G_IND
        ' against the upper bound.
        Call KAS113_LSHIFT(_drpos.Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

        TEXT = iBSStr(_drpos.Item("TEXT")).Trim
        GRAFIK = iBSStr(_drpos.Item("Grafik")).Trim
        If RTF_AKTIV = True Then
            LANGTEXT = iBSStr(_drpos.Item("RTF_LANG")).Trim
            ' In VB, comparing a string to Nothing with = is also true for "". An empty RTF_LANG
            ' therefore falls back to the plain LANG text, converted to RTF through the RTB
            ' control.
            If LANGTEXT = Nothing Then
                Dim rtb_Text As String = iBSStr(_drpos.Item("LANG")).Trim
                RTB.Text = rtb_Text
                LANGTEXT = RTB.Rtf
            End If
        Else
            RTB.Text = iBSStr(_drpos.Item("LANG")).Trim
            LANGTEXT = RTB.Rtf
        End If
        [DIM] = iBSStr(_drpos.Item("DIM")).Trim
        LV_ME = iBSDec(_drpos.Item("LV_MENGE"))
        EP = iBSDec(_drpos.Item("EP_FAK"))
        ' The surcharge is applied to EP_FAK and rounded to cents. Example: EP 12.345 with PROZENT
        ' 10 gives 12.345 + 1.2345 = 13.5795, which rounds to 13.58.
        If iBSDec(_drpos.Item("PROZENT")) = 0 Then

        Else
            EP = System.Math.Round(EP + (EP * iBSDec(_drpos.Item("PROZENT"))) / 100, 2, MidpointRounding.AwayFromZero)
        End If

        ' Warnings are only logged when verteiler_nr is 1, so the same problem is not repeated for
        ' other values.
        If verteiler_nr = 1 Then

            If EP < 0 Then
                drPROT = dtPROT.NewRow
                drPROT.Item("TEXT") = G_DROZ & "<-- EP ist kleiner Null!"
                dtPROT.Rows.Add(drPROT)
                AnzahlHinweise = AnzahlHinweise + 1
            End If
            If EP = 0 Then
                drPROT = dtPROT.NewRow
                drPROT.Item("TEXT") = G_DROZ & "<-- EP ist gleich Null!"
                dtPROT.Rows.Add(drPROT)
                AnzahlHinweise = AnzahlHinweise + 1
            End If

            If LV_ME < 0 Then
                drPROT = dtPROT.NewRow
                drPROT.Item("TEXT") = G_DROZ & "<-- Die Menge der Position ist kleiner Null!"
                dtPROT.Rows.Add(drPROT)
                AnzahlHinweise = AnzahlHinweise + 1
            End If
        End If
        Dim drLL As DataRow

        drLL = LLDRUCK.Tables("POSITION").NewRow
        drLL = LLDRUCK.Tables("POSITION").NewRow
        drLL.Item("GRUPPE") = "100"
        drLL.Item("Verbindung") = Verbindung
        drLL.Item("Verteiler") = verteiler_nr
        drLL.Item("OZ") = G_DROZ
        If iBSStr(_drpos.Item("DRUCK_OZ")).Trim <> "" Then drLL.Item("OZ") = iBSStr(_drpos.Item("DRUCK_OZ")).Trim
        drLL.Item("KURZTEXT") = TEXT
        ' Only short texts get their line breaks replaced in KURZTEXT. A 50-character text keeps
        ' its breaks there, while KURZTEXT_40 receives its first 40 characters with breaks turned
        ' into spaces.
        If TEXT.Length > 40 Then
            drLL.Item("KURZTEXT_40") = TEXT.Substring(0, 40).Replace(vbCrLf, " ")
        Else
            drLL.Item("KURZTEXT") = TEXT.Replace(vbCrLf, " ")
            drLL.Item("KURZTEXT_40") = drLL.Item("KURZTEXT")
        End If

        drLL.Item("ME") = [DIM]
        drLL.Item("EP") = EP.ToString("###,###,##0.00")
        drLL.Item("GP_Optional") = ""
        EPOptional = 0
        If CB_EP.Checked = True Then
            drLL.Item("EP_Optional") = EP.ToString("###,###,##0.00") & " " & ChrW(&H20AC)
            EPOptional = EP
        Else
            drLL.Item("EP_Optional") = ""
        End If

        ' The current OZ and text are kept in fields and written onto every later row of this
        ' position and of L_GR200/L_GR205. They are left blank on the 100 row itself.
        OZ_Aktuell_OZ = drLL.Item("OZ")
        OZ_Aktuell_KT = TEXT
        drLL.Item("OZ_Aktuell_OZ") = ""
        drLL.Item("OZ_Aktuell_KT") = ""

        drLL.Item("MENGE_LV") = iBSDec(_drpos.Item("LV_MENGE")).ToString("###,###,##0.000")

        LLDRUCK.Tables("POSITION").Rows.Add(drLL)

        drLL = LLDRUCK.Tables("POSITION").NewRow
        drLL.Item("GRUPPE") = "110"
        drLL.Item("Verbindung") = Verbindung
        drLL.Item("Verteiler") = verteiler_nr
        drLL.Item("LANGTEXT") = LANGTEXT
        drLL.Item("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
        drLL.Item("OZ_Aktuell_KT") = OZ_Aktuell_KT
        LLDRUCK.Tables("POSITION").Rows.Add(drLL)


        If GRAFIK = "" Then
        Else
            drLL = LLDRUCK.Tables("POSITION").NewRow
            drLL.Item("GRUPPE") = "150"
            drLL.Item("Verbindung") = Verbindung
            drLL.Item("Verteiler") = verteiler_nr
            drLL.Item("Grafik") = GRAFIK
            LLDRUCK.Tables("POSITION").Rows.Add(drLL)
        End If

        Dim BLATT_VOLLST As Decimal
        Dim Vollmenge As Decimal

        ' Both start at zero. The values used below are whatever they hold after L_KABMED returns.
        BLATT_VOLLST = 0
        Vollmenge = 0

        Call L_KABMED(_drpos.Item("OZ"), BLATT_VOLLST, "D", iBSStr(_drpos.Item("DIM")).Trim, EP, Vollmenge)

        ' Marked positions feed the base for the following percentage positions. The unsurcharged
        ' EP_FAK is used here. Example: BLATT_VOLLST 4 × EP_FAK 250.00 adds 1000.00.
        If iBSBool(_drpos.Item("KZ_ZUSCHLAG")) = True Then
            SummeProzent = SummeProzent + System.Math.Round(BLATT_VOLLST * iBSDec(_drpos.Item("EP_FAK")), 2, MidpointRounding.AwayFromZero)
        End If



        ' A DIM of "%", "pro" or "proz" makes this a percentage position priced on the accumulated
        ' base. Example: SummeProzent 2000.00 and BLATT_VOLLST 5 give EP 2000.00 and GP 100.00.
        ' With a zero base, GP stays 0.
        If iBSStr(_drpos.Item("DIM")).Trim = "%" Or iBSStr(_drpos.Item("DIM")).Trim.ToLower = "pro" Or iBSStr(_drpos.Item("DIM")).Trim.ToLower = "proz" Then
            If SummeProzent <> 0 Then
                EP = SummeProzent
                GP = System.Math.Round(EP * BLATT_VOLLST / 100, 2, MidpointRounding.AwayFromZero)

                ' The base is kept while the next dtKABPOS row is also a percentage position, so
                ' consecutive ones share it. If there is no next row, the exception is swallowed
                ' and the base is not reset.
                Try
                    If iBSStr(dtKABPOS.Rows(AktuellePosition + 1).Item("DIM")).Trim = "%" Or iBSStr(dtKABPOS.Rows(AktuellePosition + 1).Item("DIM")).Trim.ToLower = "pro" Or iBSStr(dtKABPOS.Rows(AktuellePosition + 1).Item("DIM")).Trim.ToLower = "proz" Then

                    Else
                        SummeProzent = 0
                    End If

                Catch ex As Exception

                End Try

            End If

        Else
            ' Example: EP 11.50 × BLATT_VOLLST 3.25 = 37.375, which rounds to 37.38.
            GP = System.Math.Round(EP * BLATT_VOLLST, 2, MidpointRounding.AwayFromZero)
        End If

        ' The grand total is added before the summary row is built, so it still counts GP if a
        ' later formatting step exits.
        Gesamtsumme = Gesamtsumme + GP

        drZUSA = dtZUSA.NewRow
        drZUSA.Item("DOZ") = G_DROZ
        If iBSStr(_drpos.Item("DRUCK_OZ")).Trim <> "" Then drZUSA.Item("DOZ") = iBSStr(_drpos.Item("DRUCK_OZ")).Trim
        drZUSA.Item("BEZ") = TEXT
        drZUSA.Item("MEN") = BLATT_VOLLST.ToString("###,###,##0.000")
        ' NaKo23 = 2 switches the printed quantity to two decimals instead of three.
        If NaKo23 = 2 Then
            drZUSA.Item("MEN") = BLATT_VOLLST.ToString("###,###,##0.00")
        End If

        drZUSA.Item("DIM") = [DIM]
        ' On a formatting failure, the error is reported and the summary row is never added.
        Try
            drZUSA.Item("EP_") = EP.ToString("###,###,##0.00")
            drZUSA.Item("GP_") = GP.ToString("###,###,##0.00")
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim F As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        End Try
        Try
            drZUSA.Item("VME") = Vollmenge.ToString("###,###,##0.000")
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim F As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        End Try
        Try
            drZUSA.Item("LME") = iBSDec(_drpos.Item("LV_MENGE")).ToString("###,###,##0.000")
        Catch ex As Exception

        End Try

        dtZUSA.Rows.Add(drZUSA)



        ' With CB_1OZ, each position is closed by L_GR999, except the one matching the upper OZ
        ' bound ST5_BIS to IND_BIS.
        If CB_1OZ.Checked = True Then
            If CB_UNZ.Checked = True Then
                drLL = LLDRUCK.Tables("POSITION").NewRow
                drLL.Item("GRUPPE") = "160"
                drLL.Item("Verbindung") = Verbindung
                drLL.Item("Verteiler") = verteiler_nr
                drLL.Item("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
                drLL.Item("OZ_Aktuell_KT") = OZ_Aktuell_KT
                LLDRUCK.Tables("POSITION").Rows.Add(drLL)
            End If
            If ST5_BIS.Value = G_ST5 And ST4_BIS.Value = G_ST4 And ST3_BIS.Value = G_ST3 And ST2_BIS.Value = G_ST2 And ST1_BIS.Value = G_ST1 And POS_BIS.Value = G_POS And IND_BIS.Value = G_IND Then
                Exit Sub
            End If
            Call L_GR999()
        End If


    End Sub
    ''' <summary>
    ''' Adds a sheet line (group 200) and, when a graphic is given, a graphic line (group 202). It
    ''' also stores _tex in RText01.
    ''' </summary>
    Private Sub L_GR200(_bnr As String, _tex As String, _dat As String, _grafik As String)
        Dim drLL As DataRow

        drLL = LLDRUCK.Tables("POSITION").NewRow
        drLL.Item("GRUPPE") = "200"
        drLL.Item("Verbindung") = Verbindung
        drLL.Item("Verteiler") = verteiler_nr
        drLL.Item("OZ") = _bnr
        drLL.Item("KURZTEXT") = _tex
        drLL.Item("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
        drLL.Item("OZ_Aktuell_KT") = OZ_Aktuell_KT
        drLL.Item("Blatt_Erfasst") = _dat
        LLDRUCK.Tables("POSITION").Rows.Add(drLL)

        If _grafik <> "" Then
            drLL = LLDRUCK.Tables("POSITION").NewRow
            drLL.Item("GRUPPE") = "202"
            drLL.Item("Verbindung") = Verbindung
            drLL.Item("Verteiler") = verteiler_nr
            drLL.Item("Grafik") = _grafik
            LLDRUCK.Tables("POSITION").Rows.Add(drLL)
        End If
        RText01 = _tex
    End Sub
    ''' <summary>
    ''' Adds the address and sheet line (group 205). It adds a graphic line (group 275) only when
    ''' the file exists; otherwise it logs the missing file.
    ''' </summary>
    Private Sub L_GR205(_adr As String, _bnr As String, _kz As String, _kom As String, _ktr As String, _grafik As String)
        Dim drLL As DataRow
        drLL = LLDRUCK.Tables("POSITION").NewRow
        drLL = LLDRUCK.Tables("POSITION").NewRow
        drLL.Item("GRUPPE") = "205"
        drLL.Item("Verbindung") = Verbindung
        drLL.Item("Verteiler") = verteiler_nr
        ' The address is only filled when tsm_DRUADR is ticked. The missing-file message below
        ' reads it back from this same row.
        If tsm_DRUADR.Checked = True Then
            drLL.Item("ADRESSE") = _adr
        End If
        drLL.Item("Kostenträgernummer") = _ktr
        drLL.Item("BLATT") = _bnr
        drLL.Item("KZ") = _kz
        drLL.Item("KOM_56") = _kom
        drLL.Item("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
        drLL.Item("OZ_Aktuell_KT") = OZ_Aktuell_KT
        LLDRUCK.Tables("POSITION").Rows.Add(drLL)

        If _grafik = "" Then
        Else
            ' Errors while adding the graphic row are swallowed, so the rest of the print data is
            ' still built.
            If File.Exists(_grafik) = True Then
                Try
                    drLL = LLDRUCK.Tables("POSITION").NewRow
                    drLL.Item("GRUPPE") = "275"
                    drLL.Item("Verbindung") = Verbindung
                    drLL.Item("Verteiler") = verteiler_nr
                    drLL.Item("Grafik") = _grafik
                    LLDRUCK.Tables("POSITION").Rows.Add(drLL)
                Catch ex As Exception

                End Try


            Else
                ' Missing graphic files are logged as hints and increase AnzahlHinweise instead of
                ' stopping the print.
                drPROT = dtPROT.NewRow
                drPROT.Item("TEXT") = "Die Grafikdatei '" & _grafik & "' an der Adresse '" & drLL.Item("ADRESSE") & "' ist nicht vorhanden!"
                dtPROT.Rows.Add(drPROT)
                AnzahlHinweise = AnzahlHinweise + 1

            End If
        End If
    End Sub

End Class
