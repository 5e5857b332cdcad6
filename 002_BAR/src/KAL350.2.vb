' Prints the active sheets of the chosen range for the current project, once for each row of dtVT
' whose DRU column is "T". It checks that the selected template file exists, loads the matching
' KABMEK rows, then for each flagged row walks all sheets. For each sheet it calls the L_DEF_KOP,
' L_BLATT_ME and L_GR… helpers, then writes totals and payment terms into the KOPF and POSITION
' tables of LLDRUCK. The helpers and this loop share form state: gpn, verteiler_nr, BlattNummer,
' Verbindung and DruckenAktiv. L_DEF_TAB must run before each batch, and L_AUSGABE outputs a batch
' either per flagged row or only once.
Imports System
Imports System.Threading


Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Shared
Imports Infragistics.Win.Misc


Imports CtlML
Imports DLLOutlook
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Net.Mail
Imports System.IO
Imports Aloaha.ZUGFeRD
Imports System.Math
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Public Class KAL350
  Inherits iBSForm
#Region " L_BLATT procedure"

  ''' <summary>
  ''' Returns early after showing a message if the template file is missing, if no active sheet is
  ''' in range or if the query fails. After that, every way out either goes through L_ENDE or resets
  ''' the progress display, the F7 caption and DruckenAktiv.
  ''' </summary>
  Private Sub L_BLATT()
    Dim Temp_DV() As String

    ' Only the text before the first "-->" names the template. For example, "ABC-->Some text"
    ' selects ABC.LST in the DRUCKVORLAGEN folder.
    Temp_DV = DD_DV.Value.ToString().Split(New String() {"-->"}, StringSplitOptions.None)

    Dim DruckVorlage As String = BAR_Global.DRUCKVORLAGEN + "\" + Temp_DV(0) + ".LST"

    If Not System.IO.File.Exists(DruckVorlage) Then
      BAR_Global.ASKText = ""
      UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die Druckvorlagendatei '" & DD_DV.Value & "' ist nicht vorhanden!")
      UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
      UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
      UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
      UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
      UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
      UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
      UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
      UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
      UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
      UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
      UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
      UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
      BAR_Global.DollarStatus = 0
      BAR_Subs.ASK() ' Nachricht anzeigen
      Exit Sub
    End If

    ' Collects one row per sheet (number, first text line, total, sheet key), filled only during
    ' the pass for the first flagged row.
    dtBLPR = New DataTable("BLPR")
    dtBLPR.Columns.Add("BNR", GetType(String))
    dtBLPR.Columns.Add("BEZ", GetType(String))
    dtBLPR.Columns.Add("SUM", GetType(String))
    dtBLPR.Columns.Add("BLA", GetType(String))

    ' l_blnr is the running number given to each sheet. L_alt_blnr keeps the start value so that
    ' each flagged row can be numbered again from the same start.
    Dim l_blnr As Long = GLModule.iBSLng(H_BNR.Value)
    Dim L_alt_blnr As Long = GLModule.iBSLng(H_BNR.Value)

    Dim L_cmd_kabmek As New OdbcCommand

    Try
      L_cmd_kabmek.Connection = cnnPGMKAIBS
      ' ODBC binds "?" markers by position, so the parameters must be added in exactly this order.
      ' The two "BLATT" parameters are the lower and upper bounds of the range.
      L_cmd_kabmek.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND AKTIV_KZ = ? AND BLATT >= ? AND BLATT <= ?"
      L_cmd_kabmek.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
      L_cmd_kabmek.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
      DBZugriff.MacheCmdParameterBool(L_cmd_kabmek, "AKTIV_KZ", True)
      ' The bounds are bound as Char, so the range test on BLATT compares text, not numbers.
      L_cmd_kabmek.Parameters.Add("BLATT", OdbcType.Char).Value = H_BLVON.Value
      L_cmd_kabmek.Parameters.Add("BLATT", OdbcType.Char).Value = H_BLBIS.Value
      L_cmd_kabmek.CommandType = CommandType.Text

      daKABMEK.SelectCommand = L_cmd_kabmek
      dtKABMEK = New DataTable()
      daKABMEK.Fill(dtKABMEK)
      If dtKABMEK.Rows.Count = 0 Then
        BAR_Global.ASKText = ""
        UFModule.PutItemID(BAR_Global.ASKText, "T0", "Kein 'aktiviertes' Aufmaßblatt im Bereich '" & H_BLVON.Value & "/" & H_BLBIS.Value & "' gefunden!")
        UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
        UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
        UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
        UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
        UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
        UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
        UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
        UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
        UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
        UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
        UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
        UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK() ' Nachricht anzeigen
        H_BLVON.Focus()
        Exit Sub
      End If
    Catch ex As Exception
      ' Any failure while loading the sheets is reported through Fehlermeldung and stops the run.
      ' The Finally block still disposes the command.
      Dim FehlerMeld As New Fehlermeldung(New StackTrace(), ex,,)
      Exit Sub
    Finally
      L_cmd_kabmek.Dispose()
    End Try

    Dim LLT1 As Boolean = False

    ' DruckenAktiv stays True while printing runs. The check after Application.DoEvents ends the
    ' run as soon as it has been cleared.
    DruckenAktiv = True
    AnzFeh = 0

    Call L_DEF_TAB()

    F7.Text = "F7: Abbrechen"
    Cursor.Current = Cursors.WaitCursor
    ' verteiler_nr counts the flagged rows processed so far, starting at 1. It is used in
    ' Verbindung, in the POSITION rows and in the end-of-run checks.
    verteiler_nr = 1

    ' Sets up the progress display with one step per sheet. UPB.PerformStep advances it once per
    ' sheet, and it is reset with "AUS" and restarted for each further flagged row.
    Call L_PB_ANZ("EIN", dtKABMEK.Rows.Count)

    ' Only rows flagged "T" are printed. Name, DRA and NDB are copied to form fields so the helper
    ' routines can use them.
    For Each drow As DataRow In dtVT.Rows
      If drow("DRU") = "T" Then
        Verteiler_Name = drow("BEZ")
        Verteiler_Drucker = drow("DRA")
        VT_NDB = drow("NDB")
        gp1 = 0
        gp2 = 0
        gp3 = 0
        gp4 = 0
        gp5 = 0
        gpn = 0

        ' The gp1 to gp5 and gpn totals are cleared again per sheet, so each sheet's totals start
        ' at zero before the L_GR… helpers add to them.
        For i As Integer = 0 To dtKABMEK.Rows.Count - 1
          gp1 = 0
          gp2 = 0
          gp3 = 0
          gp4 = 0
          gp5 = 0
          gpn = 0

          ' A failure while updating the progress display or the status text is ignored, so it
          ' never stops printing.
          Try
            UPB.PerformStep()
            iBS_SetStatusText("Verteiler: " & drow("BEZ") & " -->Drucken Aufmaßblatt '" & GLModule.iBSStr(dtKABMEK.Rows(i).Item("BLATT")).Trim() & "' aktiv...")

          Catch ex As Exception

          End Try

          BlattNummer = GLModule.iBSStr(dtKABMEK.Rows(i).Item("BLATT")).Trim()
          BlattText_1 = GLModule.iBSStr(dtKABMEK.Rows(i).Item("TEXT_01")).Trim()
          BlattText_2 = GLModule.iBSStr(dtKABMEK.Rows(i).Item("TEXT_02")).Trim()
          BlattText_3 = GLModule.iBSStr(dtKABMEK.Rows(i).Item("TEXT_03")).Trim()
          ' Joins the sheet key with the flagged-row counter. For example, sheet "12" for the
          ' second flagged row gives "12.2".
          Verbindung = BlattNummer + "." & verteiler_nr
          BlattText_4 = GLModule.iBSStr(dtKABMEK.Rows(i).Item("TEXT_04")).Trim()
          BlattText_5 = GLModule.iBSStr(dtKABMEK.Rows(i).Item("TEXT_05")).Trim()
          BlattText_6 = GLModule.iBSStr(dtKABMEK.Rows(i).Item("TEXT_06")).Trim()
          BlattText_7 = GLModule.iBSStr(dtKABMEK.Rows(i).Item("TEXT_07")).Trim()
          BlattText_8 = GLModule.iBSStr(dtKABMEK.Rows(i).Item("TEXT_08")).Trim()

          Call L_DEF_KOP()

          ' Lets pending UI events run, so a change to DruckenAktiv made meanwhile is seen by the
          ' check below.
          Application.DoEvents()

          ' Cancelling always calls L_ENDE, whatever the state of tsm_ENDE.
          If Not DruckenAktiv Then
            BAR_Global.ASKText = ""
            UFModule.PutItemID(BAR_Global.ASKText, "T0", "Der Druckvorgang wurde vom Benutzer abgebrochen!")
            UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK() ' Nachricht anzeigen
            F7.Text = "F7: Ende"
            DruckenAktiv = False
            Call L_PB_ANZ("AUS", 0)
            Cursor.Current = Cursors.Default
            Call L_ENDE()
            Exit Sub
          End If

          ' The helpers run in this order, and gpn holds their combined result afterwards.
          Call L_BLATT_ME(GLModule.iBSStr(dtKABMEK.Rows(i).Item("BLATT")).Trim())
          Call L_GR210()

          Call L_GR220()

          Call L_GR230()

          Call L_GR240()

          Call L_GR250()

          ' Saves gpn before L_GRLEI and L_GRBMW run. The saved value is used as the sheet total
          ' if gpn is zero when the summary row is written.
          Dim Gesamtpreis_Temp As Decimal = gpn

          Call L_GRLEI()
          Call L_GRBMW()

          Dim i_LL As Integer = 0
          Try
            i_LL = 0
            ' Scans KOPF rows from index 0 for the current sheet. Reading past the last row
            ' throws, the Catch resets i_LL and ends the scan, and a sheet with no KOPF row gets
            ' no totals or payment terms. Any other error in this block also silently skips the
            ' remaining fields.
            Do While i_LL <= 10000
              If LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Blattnummer") = BlattNummer Then
                LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Anforderungs_Summe_Brutto") = gpn.ToString("###,###,##0.00")
                LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Anforderungs_Summe_Brutto_1619") = gpn.ToString("###,###,##0.00")
                LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Anforderungs_Summe_Brutto_Zahl") = gpn
                ' Takes the net amount out of the gross total. For example, gpn 119.00 with
                ' mwst_satz 19 gives net 100.00 and tax 19.00. The format strings use the current
                ' culture's separators.
                Dim nettox As Decimal = Round(gpn / (1 + (mwst_satz / 100)), 2, MidpointRounding.AwayFromZero)
                LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Anforderungs_Summe_Mwst") = (gpn - nettox).ToString("###,###,##0.00")
                LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Anforderungs_Summe_Netto") = nettox.ToString("###,###,##0.00")
                LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Erhaltene_Zahlung_EKZ") = "€"

                Dim dr_lln As DataRow = LLDRUCK.Tables("POSITION").NewRow()
                LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Anforderungs_Summe_Brutto_1619") = gpn.ToString("###,###,##0.00")
                ' The payment-terms text becomes a POSITION row of group "585" and is also copied
                ' to KOPF.
                If glzb_text <> "" Then
                  dr_lln = LLDRUCK.Tables("POSITION").NewRow()
                  dr_lln("Verbindung") = Verbindung
                  dr_lln("Verteiler") = verteiler_nr
                  dr_lln("GRUPPE") = "585"
                  dr_lln("OZ") = ""
                  dr_lln("KURZTEXT") = glzb_text
                  LLDRUCK.Tables("POSITION").Rows.Add(dr_lln)
                  LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Text") = glzb_text
                End If

                ' Each of the three payment tiers counts its due date from H_DATUM on its own. The
                ' days are not added up from one tier to the next.
                Dim neuedatum As Date = H_DATUM.Value
                Dim j As Integer = 1
                Dim neuerwochentag As System.DayOfWeek

                If glzb_tag1 > 0 Then
                  ' Counts only Monday to Friday. On a Saturday an extra day is added, and that
                  ' day and Sundays are not counted. For example, Friday with glzb_tag1 = 2 goes
                  ' Sat→Sun, Mon (1), Tue (2) and ends on Tuesday.
                  If ZZWerkTage = True Then
                    Do While j <= glzb_tag1
                      neuedatum = neuedatum.AddDays(1)
                      neuerwochentag = neuedatum.DayOfWeek
                      ' DayOfWeek.ToString returns the English enum name whatever the culture, so
                      ' these string tests are reliable.
                      If neuerwochentag.ToString = "Saturday" Or neuerwochentag.ToString = "Sunday" Then
                        If neuerwochentag.ToString = "Saturday" Then neuedatum = neuedatum.AddDays(1)
                      Else
                        j = j + 1
                      End If
                    Loop
                  Else
                    ' Without the working-day setting the days are plain calendar days.
                    neuedatum = neuedatum.AddDays(glzb_tag1)
                  End If

                  ' Formats the date as a short date in the current culture and passes it through
                  ' iBSDate.
                  Dim glzb_datum As String = GLModule.iBSDate(neuedatum.ToString("d"))
                  dr_lln = LLDRUCK.Tables("POSITION").NewRow()
                  dr_lln("Verbindung") = Verbindung
                  dr_lln("Verteiler") = verteiler_nr
                  dr_lln("GRUPPE") = "586"
                  dr_lln("S1") = glzb_datum
                  dr_lln("SK") = glzb_pro1.ToString("##0.00")
                  ' The discount amount is rounded to cents away from zero. For example, gpn
                  ' 1000.00 at 2 % gives 20.00.
                  dr_lln("S2") = GLModule.iBSDec(System.Math.Round((gpn * glzb_pro1 / 100), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                  LLDRUCK.Tables("POSITION").Rows.Add(dr_lln)

                  If glzb_pro1 = 0 Then
                    LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage1") = "Zahlbar ohne Abzug bis zum: " + glzb_datum
                  Else
                    LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage1") = "Zahlbar bis zum: " & glzb_datum & " mit " & glzb_pro1.ToString("##0.00") & " % Skonto = " & dr_lln("S2") & " €"
                  End If

                  ' The amount payable is gpn minus the discount read back from the formatted S2
                  ' text. For example, 1000.00 − 20.00 gives 980.00.
                  LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage1_Betrag") = (gpn - GLModule.iBSDec(dr_lln("S2"))).ToString("###,###,##0.00")
                  LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage1_Prozent") = glzb_pro1.ToString("##0.00")
                  LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage1_Skonto") = GLModule.iBSDec(dr_lln("S2")).ToString("###,###,##0.00")
                  LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage1_Datum") = glzb_datum
                  ' With a 0 % tier, the discount and percent fields are written first and then
                  ' blanked, leaving only the date and the full amount.
                  If glzb_pro1 = 0 Then
                    LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage1_Skonto") = ""
                    LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage1_Prozent") = ""
                  End If
                End If

                ' Second tier, same steps as the first, with group "587" and glzb_tag2/glzb_pro2.
                ' A day count of zero or less leaves the tier out.
                If glzb_tag2 > 0 Then
                  neuedatum = H_DATUM.Value
                  j = 1
                  If ZZWerkTage = True Then
                    Do While j <= glzb_tag2
                      neuedatum = neuedatum.AddDays(1)
                      neuerwochentag = neuedatum.DayOfWeek
                      If neuerwochentag.ToString = "Saturday" Or neuerwochentag.ToString = "Sunday" Then
                        If neuerwochentag.ToString = "Saturday" Then neuedatum = neuedatum.AddDays(1)
                      Else
                        j = j + 1
                      End If
                    Loop
                  Else
                    neuedatum = neuedatum.AddDays(glzb_tag2)
                  End If

                  Dim glzb_datum As String = GLModule.iBSDate(neuedatum.ToString("d"))
                  dr_lln = LLDRUCK.Tables("POSITION").NewRow()
                  dr_lln("Verbindung") = Verbindung
                  dr_lln("Verteiler") = verteiler_nr
                  dr_lln("GRUPPE") = "587"
                  dr_lln("S1") = glzb_datum
                  dr_lln("SK") = glzb_pro2.ToString("##0.00")
                  dr_lln("S2") = GLModule.iBSDec(System.Math.Round((gpn * glzb_pro2 / 100), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                  LLDRUCK.Tables("POSITION").Rows.Add(dr_lln)

                  If glzb_pro2 = 0 Then
                    LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage2") = "Zahlbar ohne Abzug bis zum: " + glzb_datum
                  Else
                    LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage2") = "Zahlbar bis zum: " & glzb_datum & " mit " & glzb_pro2.ToString("##0.00") & " % Skonto = " & dr_lln("S2") & " €"
                  End If

                  LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage2_Betrag") = (gpn - GLModule.iBSDec(dr_lln("S2"))).ToString("###,###,##0.00")
                  LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage2_Prozent") = glzb_pro2.ToString("##0.00")
                  LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage2_Skonto") = GLModule.iBSDec(dr_lln("S2")).ToString("###,###,##0.00")
                  LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage2_Datum") = glzb_datum
                  If glzb_pro2 = 0 Then
                    LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage2_Skonto") = ""
                    LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage2_Prozent") = ""
                  End If
                End If

                ' Third tier, group "588", same rules as the first tier.
                If glzb_tag3 > 0 Then
                  neuedatum = H_DATUM.Value
                  j = 1
                  If ZZWerkTage = True Then
                    Do While j <= glzb_tag3
                      neuedatum = neuedatum.AddDays(1)
                      neuerwochentag = neuedatum.DayOfWeek
                      If neuerwochentag.ToString = "Saturday" Or neuerwochentag.ToString = "Sunday" Then
                        If neuerwochentag.ToString = "Saturday" Then neuedatum = neuedatum.AddDays(1)
                      Else
                        j = j + 1
                      End If
                    Loop
                  Else
                    neuedatum = neuedatum.AddDays(glzb_tag3)
                  End If

                  Dim glzb_datum As String = GLModule.iBSDate(neuedatum.ToString("d"))
                  dr_lln = LLDRUCK.Tables("POSITION").NewRow()
                  dr_lln("Verbindung") = Verbindung
                  dr_lln("Verteiler") = verteiler_nr
                  dr_lln("GRUPPE") = "588"
                  dr_lln("S1") = glzb_datum
                  dr_lln("SK") = glzb_pro3.ToString("##0.00")
                  dr_lln("S2") = GLModule.iBSDec(System.Math.Round((gpn * glzb_pro3 / 100), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00")
                  LLDRUCK.Tables("POSITION").Rows.Add(dr_lln)

                  If glzb_pro3 = 0 Then
                    LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage3") = "Zahlbar ohne Abzug bis zum: " + glzb_datum
                  Else
                    LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage3") = "Zahlbar bis zum: " & glzb_datum & " mit " & glzb_pro3.ToString("##0.00") & " % Skonto = " & dr_lln("S2") & " €"
                  End If

                  LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage3_Betrag") = (gpn - GLModule.iBSDec(dr_lln("S2"))).ToString("###,###,##0.00")
                  LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage3_Prozent") = glzb_pro3.ToString("##0.00")
                  LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage3_Skonto") = GLModule.iBSDec(dr_lln("S2")).ToString("###,###,##0.00")
                  LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage3_Datum") = glzb_datum
                  If glzb_pro3 = 0 Then
                    LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage3_Skonto") = ""
                    LLDRUCK.Tables("KOPF").Rows(i_LL).Item("Zahlungsbedingung_Tage3_Prozent") = ""
                  End If
                End If
                ' Stops after the first KOPF row that matches, so a repeated sheet key updates
                ' only its first row.
                Exit Do
              End If
              i_LL += 1
            Loop
          Catch ex As Exception
            i_LL = 0
          End Try

          ' The summary table and L_UP_PRA are handled only during the first flagged row's pass,
          ' so each sheet is counted once.
          If verteiler_nr = 1 Then
            L_UP_PRA()

            drBLPR = dtBLPR.NewRow()
            ' The "######" format has no zero placeholder, so a sheet number of 0 becomes an empty
            ' string.
            drBLPR("BNR") = l_blnr.ToString("######")
            drBLPR("BEZ") = BlattText_1
            If gpn = 0 Then gpn = Gesamtpreis_Temp

            drBLPR("SUM") = gpn.ToString("###,###,##0.00")
            drBLPR("BLA") = GLModule.iBSStr(dtKABMEK.Rows(i).Item("BLATT")).Trim()
            dtBLPR.Rows.Add(drBLPR)

          End If

          ' DD_BKR must contain a dot. The parts before and after the first dot are read as
          ' integers, and a value with no dot makes the second index throw.
          Dim Temp_BK() As String = DD_BKR.Value.Split("."c)
          Dim L_kom2 As Integer = GLModule.iBSInt(Temp_BK(0))
          Dim L_kom3 As Integer = GLModule.iBSInt(Temp_BK(1))

          ' L_NR_UP gets the current sheet number before it is incremented below.
          Call L_NR_UP(GLModule.iBSInt(H_BNR.Value), L_kom2, L_kom3)

          ' With CB_RNR checked, sheets are numbered one after another. For example, start 500 and
          ' three sheets give 500, 501, 502, and H_BNR is left at 503.
          If CB_RNR.Checked Then
            l_blnr += 1
            H_BNR.Value = l_blnr
          End If
        Next

        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")

        Me.Refresh()

        ' Errors counted in AnzFeh are shown only after the first flagged row, not again for later
        ' rows.
        If AnzFeh > 0 And verteiler_nr = 1 Then
          L_ANZFE()
        End If

        ' With CB_VT_AKTIV unchecked, only the first flagged row is output and the run ends.
        ' L_ENDE is called only when tsm_ENDE is not checked.
        If CB_VT_AKTIV.Checked = False Then
          Call L_AUSGABE()

          If tsm_ENDE.Checked = False Then Call L_ENDE()
          Exit Sub
        End If

        ' With CB_WARTEN checked, each flagged row is output right away and the user is asked
        ' before the next one.
        If CB_WARTEN.Checked = True Then
          Call L_AUSGABE()

          ' Reaching the recipient count in SB_VT ends the run here. If fewer rows are flagged,
          ' the run ends after the loop once the last batch is output.
          If verteiler_nr = SB_VT.Value Then
            If tsm_ENDE.Checked = False Then
              Call L_ENDE()
            Else
              H_BNR.Focus()
              Call L_PB_ANZ("AUS", 0)
              F7.Text = "F7: Ende"
              DruckenAktiv = False
            End If
            Exit Sub
          Else
            ' Asks after each printed row. A DollarStatus above 1 on return ends the run, and any
            ' other answer goes on to the next flagged row.
            BAR_Global.ASKText = ""
            UFModule.PutItemID(BAR_Global.ASKText, "T0", "Der Verteiler '" + GLModule.iBSStr(drow("BEZ")).Trim() + "' ist gedruckt worden.")
            UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            UFModule.PutItemID(BAR_Global.ASKText, "B1", "Druck abbrechen")
            UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK() ' Nachricht anzeigen
            If BAR_Global.DollarStatus > 1 Then
              If tsm_ENDE.Checked = False Then
                Call L_ENDE()
              Else
                H_BNR.Focus()
                Call L_PB_ANZ("AUS", 0)
                F7.Text = "F7: Ende"
                DruckenAktiv = False
              End If
              Exit Sub
            End If

            Dim LL_DDS3 As New System.Data.DataSet
            ' Calling L_DEF_TAB again starts a fresh batch for the next flagged row.
            Call L_DEF_TAB()
          End If



        End If

        ' Without waiting, each flagged row is output and a 100 ms pause runs before the tables
        ' are set up again.
        If CB_WARTEN.Checked = False Then
          Call L_AUSGABE()

          If verteiler_nr = SB_VT.Value Then
            If tsm_ENDE.Checked = False Then
              Call L_ENDE()
            Else
              H_BNR.Focus()
              Call L_PB_ANZ("AUS", 0)
              F7.Text = "F7: Ende"
              DruckenAktiv = False
            End If
            Exit Sub
          End If
          System.Threading.Thread.Sleep(GLModule.iBSInt(100))

          Dim LL_DDS3 As New System.Data.DataSet
          Call L_DEF_TAB()

        End If

        ' Moves on to the next flagged row: raises the counter, restores the starting sheet number
        ' and restarts the progress display.
        verteiler_nr = verteiler_nr + 1
        l_blnr = L_alt_blnr
        H_BNR.Value = L_alt_blnr
        Call L_PB_ANZ("AUS", 0)
        Call L_PB_ANZ("EIN", dtKABMEK.Rows.Count)

      End If
    Next

    ' The output after the loop covers the case where no recipient was output in the loop.
    Call L_PB_ANZ("AUS", 0)

    ' A flagged row always either leaves the method or raises verteiler_nr, so the value 1 here
    ' means no row in dtVT had DRU = "T".
    If verteiler_nr = 1 Then Call L_AUSGABE()

    If tsm_ENDE.Checked = False Then Call L_ENDE()

  End Sub
#End Region

End Class
