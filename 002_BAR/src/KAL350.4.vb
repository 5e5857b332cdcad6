Imports System.Data.OleDb
Imports System.Data.Odbc
Imports combit.ListLabel27
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports GL

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "L_DRUCKEN"
    ''' <summary>
    ''' Takes no arguments and returns nothing; its result is the filled LLDRUCK tables handed over
    ''' through L_AUSGABE, plus the changes to form fields. Every Exit Sub before the distributor
    ''' loop leaves without output, and only the position read errors also call L_ENDE on the way
    ''' out.
    ''' </summary>
    Private Sub L_DRUCKEN()

        '*****************************************************************************
        '* Dekl.: Private Sub L_DRUCKEN()                                             *
        '* Zweck: - Check der Eingabebed.                                            *
        '*        - Start der Schleife in Bezug auf die Einlese menge                *
        '*        - Einlesen der Datensätze                                          *
        '* Aufr.: L_DRUCKEN                                                        *
        '*****************************************************************************


        ' *** Prüfen ob neue Blätter vorhanden sind.->Wenn ja Zuwachs_Merker wird auf "True" gesetzt (Für ZUGFeRD)
        Zuwachs_Merker = False

        ' Zuwachs_Merker is reset first so a value from an earlier run cannot carry over; the loop
        ' stops at the first BLANZ row whose NEU cell is True, and an empty grid leaves the flag
        ' False.
        For Each row As UltraGridRow In BLANZ.Rows
            If row.Cells("NEU").Value = True Then
                Zuwachs_Merker = True
                Exit For
            End If
        Next

        ' *** Texte der Gruppen löschen
        Lohnstunden = 0
        ' Lohnstunden and Summe_NEP are form-level totals; zeroing them here keeps a second print
        ' in the same session from adding onto the first.
        Summe_NEP = 0


        ' *** Prüfen ob Druckvorlage vorhanden ist (ansonsten Abbruch)
        Dim AktDruckText() As String = DD_DV.Value.split(New String() {"-->"}, StringSplitOptions.None)
        ' Only the part before the first "-->" names the template: a DD_DV value of
        ' "RECH01-->Rechnung" yields BAR_Global.DRUCKVORLAGEN & "\RECH01.LST". A value without
        ' "-->" is used whole.
        Dim Druckvorlage_Pfad As String = BAR_Global.DRUCKVORLAGEN + "\" + AktDruckText(0) + ".LST"

        ' The existence check runs before any database access, so a missing template stops the run
        ' without reading positions or touching the distributor state.
        If Not System.IO.File.Exists(Druckvorlage_Pfad) Then
            ' Message dialogs are assembled as keyed items in ASKText: T0 to T5 are text lines, B0
            ' to B5 button captions and BI the message kind, marked in the code as "I" for info,
            ' "F" for error and "?" for a question. ASK shows the dialog, and every later message
            ' in this method follows the same pattern.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Druckvorlagendatei '" & AktDruckText(0) & "' ist nicht vorhanden!")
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
            PutItemID(ASKText, "BI", "I")                'Infomeldung

            ' DollarStatus is cleared before each ASK call; only the distributor question further
            ' down reads it afterwards, treating a value above 1 as the abort button.
            DollarStatus = 0

            ASK()
            Exit Sub
        End If

        ' *** Prüfen ob Negativ-Minus Berechnung ausgewählt worden ist -> Nachträglich keine Kontrolle....29.09.2021 Mellavio

        If (DD_MKZ.Value = "8" Or DD_MKZ.Value = "9" Or PauschalRechnung) Or (DD_ART.Value = "G") Then
        Else

            ' The Then branch is empty, so L_NR runs only for an ordinary invoice: DD_MKZ other
            ' than "8" or "9", not a PauschalRechnung and DD_ART not "G".
            Call L_NR()
        End If


        ' Within this method the wait cursor is set back to Default only on a user cancel and at
        ' the end when tsm_ENDE is checked.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' *** Prüfen ob SB_NRBIS >= SB_NRVON
        If SB_NRBIS.Value < SB_NRVON.Value Then SB_NRBIS.Value = SB_NRVON.Value


        ' *** Neue Datatable für BLASU Daten erzeugen
        If CB_BLASU.Checked = True Then
            ' A new dtBLASU is created only when CB_BLASU is checked, giving an empty table with a
            ' BNR text column and FAK and STD decimal columns for this run; when unchecked, the
            ' field keeps whatever table it already referenced.
            dtBLASU = New DataTable("BLASU")
            dtBLASU.Columns.Add("BNR", GetType(System.String))     'Blattnummer
            dtBLASU.Columns.Add("FAK", GetType(System.Decimal))     'Fakturbetrag zu Blatt
            dtBLASU.Columns.Add("STD", GetType(System.Decimal))     'Stunden
        End If

        ' *** passende Positionen aus der DB-Tabelle KABPOS in DataTable KABPOS einlesen 
        iBS_SetStatusText("Einlesen der Positionen aktiv...")
        ' DoEvents processes pending window messages so the status text paints; the same pattern
        ' inside the position loop gives UI event handlers the chance to change DruckenAktiv,
        ' which the loop checks right after.
        System.Windows.Forms.Application.DoEvents()
        Me.Refresh()

        ' For a PauschalRechnung or DD_ART "G" no positions are read, so dtKABPOS is not refreshed
        ' by this run and later code works with the table already held in the field.
        If (PauschalRechnung) Or (DD_ART.Value = "G") Then

            ' *** Prüfen ob B-Abrechnung.
            ' *** ist dies der Fall brauchen die Positionen nicht eingelesen werden.
        Else

            ' *** Variablen für Verarbeitung der Von/Bis Bereiche
            Dim SuchString_VON As String = ""
            Dim SuchString_BIS As String = ""
            ' bis_vz is an extra argument to KAS113_RSHIFT; it is emptied again before the second
            ' call so both bounds start from the same input.
            Dim bis_vz As String = ""


            ' KAS113_RSHIFT combines the stage fields ST5 to ST1 and POS into one comparison key
            ' in SuchString_VON; the same call with the BIS fields builds the upper key, and both
            ' are compared against KABPOS.OZ in the OZ query below.
            KAS113.KAS113_RSHIFT(SuchString_VON, bis_vz, ST5_VON.Value, ST4_VON.Value, ST3_VON.Value, ST2_VON.Value, ST1_VON.Value, POS_VON.Value, "")
            bis_vz = ""
            KAS113.KAS113_RSHIFT(SuchString_BIS, bis_vz, ST5_BIS.Value, ST4_BIS.Value, ST3_BIS.Value, ST2_BIS.Value, ST1_BIS.Value, POS_BIS.Value, "")


            ' Open bounds get fixed keys: an empty lower key becomes blanks and colons, and an
            ' empty or all-blank upper key becomes all "z" characters, so an empty Von or Bis
            ' entry leaves that end of the range open.
            If SuchString_VON = "" Then SuchString_VON = "   :   :   :   :   :        :zzz"
            If SuchString_BIS = "" Or SuchString_BIS = "   :   :   :   :   :        :   " Then SuchString_BIS = "zzz:zzz:zzz:zzz:zzz:zzzzzzzz:zzz"

            ' *** Abschliessender Flageinbezug Ebene/UP/Position ???
            ' *** Wir belassen die Vorgabe mal auf immer ALLES
            If Not POS_VON.Value = "" Then SuchString_VON = SuchString_VON.TrimEnd(CType(":", Char), CType(" ", Char))

            ' The trim above, done only when POS_VON is filled, strips trailing colons and blanks
            ' from the lower key, so it becomes a prefix and any OZ beginning with it compares
            ' equal or greater. KABPOS_Cmd serves whichever query branch runs and is disposed in
            ' that branch's Finally block.
            Dim KABPOS_Cmd As New OdbcCommand

            ' *** Passende Positionen aus der DB-Tabelle KABPOS in Datatable einlesen (Von/Bis Bereich und MwSt-Satz)
            If SB_NRVON.Value > 0 And SB_NRBIS.Value > 0 Then

                ' *** Wenn Nachtragsnummern auszulesen sind?

                Try
                    ' With both SB_NRVON and SB_NRBIS above zero the positions are chosen by
                    ' NACH_NR alone and the OZ range is ignored: SB_NRVON 2 and SB_NRBIS 4 read
                    ' NACH_NR 2, 3 and 4. Because SB_NRBIS was raised to SB_NRVON beforehand,
                    ' entries 5 and 3 become 5 to 5.
                    With KABPOS_Cmd
                        .Parameters.Clear()
                        .Connection = cnnPGMKAIBS
                        ' OdbcCommand binds parameters by position to the ? markers, not by name,
                        ' so the duplicate NACH_NR names do not matter, but the Add calls must
                        ' follow the marker order FIRMA, PROJEKT, KZ_STUFE, NACH_NR, NACH_NR.
                        .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? AND NACH_NR >= ? AND NACH_NR <= ? ORDER BY OZ"
                        .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        ' MacheCmdParameterBool is called third here because KZ_STUFE is the third
                        ' marker in this query; moving either the call or the marker would shift
                        ' every following value.
                        Call MacheCmdParameterBool(KABPOS_Cmd, "KZ_STUFE", False)
                        .Parameters.Add("NACH_NR", OdbcType.Int).Value = SB_NRVON.Value
                        .Parameters.Add("NACH_NR", OdbcType.Int).Value = SB_NRBIS.Value
                        .CommandType = CommandType.Text
                    End With
                    daKABPOS.SelectCommand = KABPOS_Cmd
                    dtKABPOS = New DataTable
                    ' Fill opens and closes cnnPGMKAIBS itself when it is closed; the new
                    ' DataTable ensures no rows from a previous run remain in dtKABPOS.
                    daKABPOS.Fill(dtKABPOS)
                    ' An empty result in addendum mode shows an info message, puts the focus back
                    ' on SB_NRVON for correction and leaves without L_ENDE.
                    If dtKABPOS.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Positionen innerhalb der eingegebenen Nachtragsnummern gefunden [Überprüfen Sie bitte die Nachtragsnummer]")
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
                        PutItemID(ASKText, "BI", "I")                'Infomeldung
                        DollarStatus = 0
                        ASK()
                        SB_NRVON.Focus()
                        Exit Sub

                    Else
                    End If

                Catch ex As Exception
                    ' A read failure, unlike an empty result, also calls L_ENDE after the error
                    ' message; the exception text itself is not shown.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Einlesen der Positionen!")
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
                    PutItemID(ASKText, "BI", "F")                   'Fehlermeldung
                    DollarStatus = 0
                    ASK()
                    Call L_ENDE()
                    Exit Sub
                Finally
                    ' Finally also runs when Exit Sub is reached inside Try or Catch, so the
                    ' command is disposed on every path out of this block.
                    If Not KABPOS_Cmd Is Nothing Then KABPOS_Cmd.Dispose()
                End Try

            Else

                ' In OZ mode the KZ_STUFE value is bound last, matching its marker after the two
                ' OZ bounds; both OZ parameters are Char, so the range test is a text comparison
                ' of the keys built above, and the rows come back in OZ order.
                Try
                    With KABPOS_Cmd
                        .Parameters.Clear()
                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? AND KZ_STUFE = ? ORDER BY OZ"
                        .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        .Parameters.Add("OZ", OdbcType.Char).Value = SuchString_VON
                        .Parameters.Add("OZ", OdbcType.Char).Value = SuchString_BIS
                        Call MacheCmdParameterBool(KABPOS_Cmd, "KZ_STUFE", False)
                        .CommandType = CommandType.Text
                    End With

                    daKABPOS.SelectCommand = KABPOS_Cmd
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)

                    ' An empty OZ range leaves after the info message without moving the focus and
                    ' without L_ENDE.
                    If dtKABPOS.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Positionen im Von/Bis Bereich gefunden!")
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
                        PutItemID(ASKText, "BI", "I")                'Infomeldung
                        DollarStatus = 0
                        ASK()
                        Exit Sub
                    Else

                    End If

                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Einlesen der Positionen!")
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
                    PutItemID(ASKText, "BI", "F")                   'Fehlermeldung
                    DollarStatus = 0
                    ASK()
                    Call L_ENDE()
                    Exit Sub
                Finally
                    If Not KABPOS_Cmd Is Nothing Then KABPOS_Cmd.Dispose()
                End Try
            End If
        End If

        Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)           ' ProgressBar für Einlesen anzeigen (und AKTIV).

        ' *** Druck der Rechnung
        Dim l_m16 As Boolean

        l_m16 = False
        ' Setting DruckenAktiv to True marks the run as active, and the position loop treats a
        ' False value as a cancel request. AnzFeh counts the protocol rows added below and decides
        ' whether L_ANZFE runs for the first distributor.
        DruckenAktiv = True
        AnzFeh = 0



        ' L_DEF_TAB runs before the cost-bearer check adds rows to dtPROTO, and again before each
        ' further distributor, so the per-distributor fills start from the tables it defines.
        Call L_DEF_TAB()                                ' *** Tabellencursor für verschiedene Datatables für die Ablage neu definieren


        '*** Alternativer Kosten und Druckempfänger eintragen.... (19.08.2021 Mellavio)

        If DD_KTR.Value = "" Then

        Else

            ' *** Prüfen ob bei dem Positionsblatt, ein Kosten und/oder Druckempfänger angelegt ist
            ' *** ist dies nicht der Fall wird eine Prüfliste erstellt...

            If Not PauschalRechnung Then

                ' The cost-bearer check runs only when DD_KTR is filled and the invoice is not a
                ' PauschalRechnung; it looks for KABMED rows of the sheet range H_BLVON to H_BLBIS
                ' whose KTR is NULL. Finding some does not stop the print: each one becomes a
                ' protocol line and adds one to AnzFeh.
                Dim KABMED_Cmd As New OdbcCommand
                KABMED_Cmd.Parameters.Clear()

                Try
                    With KABMED_Cmd
                        .Connection = cnnPGMKAIBS

                        ' BLATT is bound as Char, so the sheet range test is a text comparison.
                        .CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND BLATT >= ? AND BLATT <= ? AND KTR IS NULL ORDER BY OZ ASC"

                        .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        .Parameters.Add("BLATT", OdbcType.Char).Value = H_BLVON.Value
                        .Parameters.Add("BLATT", OdbcType.Char).Value = H_BLBIS.Value

                        .CommandType = CommandType.Text
                    End With
                    daKABMED.SelectCommand = KABMED_Cmd

                    dtKABMED = New DataTable
                    Call daKABMED.Fill(dtKABMED)

                    If dtKABMED.Rows.Count > 0 Then

                        ' *** Prüflistentabelle...(dtPROTO) enfüllen 

                        For qq As Integer = 0 To dtKABMED.Rows.Count - 1
                            drPROTO = dtPROTO.NewRow()

                            ' *** OZ in Itemvariablen zerlegen
                            KAS113.KAS113_LSHIFT(iBSStr(dtKABMED.Rows(qq).Item("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                            ' The protocol text is pipe-separated: a printable OZ D and an address
                            ' A give "D|A<-- Kein Kostenträger bei dieser Position|Adresse!".
                            drPROTO("TEXT") = G_DROZ & "|" & dtKABMED.Rows(qq).Item("ADRESSE") & "<-- Kein Kostenträger bei dieser Position|" & "Adresse!"

                            dtPROTO.Rows.Add(drPROTO)
                            AnzFeh = AnzFeh + 1
                        Next

                    Else

                    End If

                Catch ex As Exception
                    ' A failed check is reported through a Fehlermeldung object built from the
                    ' stack trace and the exception, and then the method leaves without printing
                    ' and without L_ENDE.
                    Dim MyStackTrace As New System.Diagnostics.StackTrace()
                    Dim MyException As System.Exception = ex ' Or capture exception in some other way
                    Dim bLogTheStackTrace As Boolean = False
                    Dim MyErrMsg As String = ""
                    Dim Fehlermeldung As New Fehlermeldung(MyStackTrace, MyException, bLogTheStackTrace, MyErrMsg)
                    Exit Sub
                Finally
                    If Not KABMED_Cmd Is Nothing Then KABMED_Cmd.Dispose()
                End Try
            End If
        End If


        ' *** Es erfolgt die Ausgabe der Rechnung
        Me.F7.Text = "F7: Abbrechen"
        iBS_SetStatusText("Drucken der Rechnung aktiv...")
        System.Windows.Forms.Application.DoEvents()
        Me.Refresh()


        ' *** Vorgabe der Verteiler-Nr. für Excelanwendungen...
        verteiler_nr = 1

        ' verteiler_nr, set to 1 just above, counts the distributors handled in this run; it is
        ' compared with SB_VT.Value to find the last one, and with 1 to limit CB_EXL runs and the
        ' error statistics to the first.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' *** Sicherheitscheck Nr.
        Dim Prx_NR() As String = DD_BKR.Value.Split(CType(".", Char))
        ' DD_BKR must hold a dotted value: "12.345" gives Prx_KRS 12 and Prx_LFD 345, which
        ' L_NR_UP receives together with the H_BNR number. A value without a dot has no element 1
        ' and raises an exception at the next line.
        Dim Prx_KRS As Integer = iBSInt(Prx_NR(0))
        Dim Prx_LFD As Integer = iBSInt(Prx_NR(1))


        ' *** Die aktuelle Block-Nr. in die Fakturtabelle schreiben.
        Call L_NR_UP(iBSInt(H_BNR.Value), Prx_KRS, Prx_LFD)

        ' *** Bei Vorauszahlungsblättern wird das Skontofeld als Behealtervariable genutzt
        Dim dummy_var As Decimal = 0
        ' Setzung des Rechnungsabzug....01.04.2021 Mellavio
        If DD_ART.Value = "G" Or PauschalRechnung Then
            ' *** Bei der Jahreszahlung ist die Höhe des Rechnungsabzuges in DD_ABZUG eingetragen
            dummy_var = iBSDec(BABZUG.Value)
            ' For DD_ART "G" and PauschalRechnung, the amount in BABZUG is moved into dummy_var
            ' and the field is emptied. A nonzero dummy_var later replaces the position loop: with
            ' BABZUG holding 1500, gpn starts at 1500 for every distributor and no position
            ' reaches L_GR300.
            BABZUG.Value = ""
        End If


        iBS_SetStatusText("Drucken der Positionen aktiv...")
        System.Windows.Forms.Application.DoEvents()
        Me.Refresh()

        ' qq0 is declared outside the distributor loop; the For statement resets it for each
        ' distributor, and it also serves as the zero-based AktuellePosition.
        Dim qq0 As Integer

        ' Only dtVT rows with DRU "T" are processed. Because verteiler_nr grows only after a
        ' processed row, a checked CB_EXL stops the loop as soon as one distributor has been
        ' handled.
        For Each dr_vt As DataRow In dtVT.Rows

            ' *** Bei Double-Click-Ausgabe alle Verteiler auslesen, obwohl "EXL" markiert ist
            If verteiler_nr > 1 And CB_EXL.Checked = True Then Exit For

            ' *** Verteiler Header ausfüllen.
            If dr_vt.Item("DRU") = "T" Then

                ' *** alle Verteilernamen kopieren 
                Verteiler_Name = dr_vt.Item("BEZ")
                ' The name, printer and NDB value of the current distributor are copied into
                ' form-level fields before L_DEF_KOP is called and before the output is triggered
                ' for this distributor.
                Verteiler_Drucker = dr_vt.Item("DRA")
                VT_NDB = dr_vt.Item("NDB")

                ' *** Gruppen auf "0" setzen
                gp1 = 0                                                             ' *** Gruppenpos1
                ' The group counters gp1 to gp5 and gpn restart at zero for every distributor, so
                ' each distributor's sums are built from its own pass over the positions.
                gp2 = 0                                                             ' *** Gruppenpos2
                gp3 = 0                                                             ' *** Gruppenpos3
                gp4 = 0                                                             ' *** Gruppenpos4
                gp5 = 0                                                             ' *** Gruppenpos5
                gpn = 0                                                             ' *** Gruppensumme
                '
                ' *** Empfangsdaten bereitstellen
                Call L_DEF_KOP()
                ' F8 shows the distributor number, for example "F8: OK [2]" for the second; with
                ' tsm_OZANZ checked, the position loop overwrites it with the row index.
                Me.F8.Text = "F8: OK [" & verteiler_nr & "]"

                '
                If dummy_var <> 0 Then
                    ' *** Bei Auftraggeberabzug gleich Betrag übergeben
                    gpn = dummy_var
                Else
                    ' *** Summe Auftragnehmer abziehen (DD_ABZUG = "" und B - "False" bzw 
                    ' *** Anzahl der "OZPOSITIONEN" aus selektierter tabelle ermitteln

                    Dim tonstu As Integer = 0
                    ' tonstu decides whether the current row is a progress step: it is qq0 Mod
                    ' teiler, and a step happens where it is zero.
                    Dim teiler As Integer = 0

                    ' AnzPos restarts at zero for each distributor, before the positions are
                    ' processed again.
                    AnzPos = 0                                                      ' *** 19.08.2021    Anzpos auf 0 zurückstezen (Mellavio)


                    ' The full dtKABPOS is walked again for every distributor, so the positions
                    ' are read once per run but processed once per distributor.
                    For qq0 = 0 To dtKABPOS.Rows.Count - 1


                        ' The step width grows with the row count: under 50 rows tonstu is fixed
                        ' at 0, so every row after the first is a step. From 50 to 99 rows it
                        ' steps every 10, under 500 every 50, under 1000 every 100, then every
                        ' 200, 300, 400 and 500 up to 4999 rows, and every 1000 beyond that. With
                        ' 250 rows, teiler 50 gives steps at 50, 100, 150 and 200.
                        If dtKABPOS.Rows.Count < 50 Then

                            tonstu = 0

                        ElseIf dtKABPOS.Rows.Count < 100 Then

                            teiler = 10
                            tonstu = qq0 Mod teiler

                        ElseIf dtKABPOS.Rows.Count < 500 Then

                            teiler = 50
                            tonstu = qq0 Mod teiler

                        ElseIf dtKABPOS.Rows.Count < 1000 Then

                            teiler = 100
                            tonstu = qq0 Mod teiler

                        ElseIf dtKABPOS.Rows.Count < 2000 Then

                            teiler = 200
                            tonstu = qq0 Mod teiler

                        ElseIf dtKABPOS.Rows.Count < 3000 Then

                            teiler = 300
                            tonstu = qq0 Mod teiler

                        ElseIf dtKABPOS.Rows.Count < 4000 Then

                            teiler = 400
                            tonstu = qq0 Mod teiler

                        ElseIf dtKABPOS.Rows.Count < 5000 Then

                            teiler = 500
                            tonstu = qq0 Mod teiler

                        Else
                            teiler = 1000
                            tonstu = qq0 Mod teiler


                        End If

                        ' qq0 > 0 keeps row 0 from counting as a step. A cancel is noticed only at
                        ' step points, so with 250 rows up to 49 more positions can be processed
                        ' after the request before the check sees it.
                        If (tonstu = 0 And qq0 > 0) Then

                            Me.UPB.PerformStep()
                            ' The status text counts from zero: at qq0 100 of 250 rows it reads
                            ' "Einlesen der Positionen ['100' von'250'] aktiv...".
                            iBS_SetStatusText("Einlesen der Positionen ['" & qq0 & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                            Me.Refresh()
                            System.Windows.Forms.Application.DoEvents()

                            ' *** In Abständen Check F7 aktiv?
                            If Not DruckenAktiv Then
                                ' *** ja -->Ende
                                ' *** (Text erneut anzeigen)
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Der Druckvorgang wurde vom Benutzer abgebrochen!")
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
                                PutItemID(ASKText, "BI", "I")                'Infomeldung
                                DollarStatus = 0
                                ASK()

                                ' On cancel the run is fully reset: the F7 caption, DruckenAktiv,
                                ' the progress bar and the cursor are restored before L_ENDE, and
                                ' no output is produced for this or any later distributor.
                                Me.F7.Text = "F7: Ende"
                                DruckenAktiv = False
                                Call L_PB_ANZ("AUS", 0)     ' ProgressBar für Einlesen aktiv.

                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                                Call L_ENDE()
                                Exit Sub
                            End If
                        Else
                            ' *** nein
                            ' *** nichts machen
                        End If

                        ' *** Sicherheitscheck Nr.
                        Call KAS113.KAS113_LSHIFT(dtKABPOS.Rows(qq0).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)


                        ' *** nach OZ in G_DROZ anzeigen (Einstellbar)
                        If tsm_OZANZ.Checked = True Then
                            ' Showing G_DROZ costs a Refresh and a DoEvents for every row, so it
                            ' is tied to tsm_OZANZ; F8 then shows the zero-based row index instead
                            ' of the distributor number.
                            Me.F8.Text = "F8: OK [" & qq0 & "]"
                            iBS_SetStatusText("Aktuelle Position: " & G_DROZ)
                            System.Windows.Forms.Application.DoEvents()
                            Me.Refresh()
                        Else
                            ' *** Void
                        End If

                        ' drKABPOS and AktuellePosition are form-level fields, set to the current
                        ' row and its index before L_GR300 is called with that same row.
                        drKABPOS = dtKABPOS.Rows(qq0)

                        AktuellePosition = qq0

                        ' *** Nach Rechnungsnummermerkmal entsprechende aufbereitung starten.
                        If (DD_MKZ.Value = "8" Or DD_MKZ.Value = "9") Or (PauschalRechnung) Or (DD_ART.Value = "G") Then

                            ' For DD_MKZ "8" or "9", PauschalRechnung or DD_ART "G", every
                            ' position goes to L_GR300 without the KABMED test; any exception from
                            ' it is swallowed, so one failing position does not end the loop.
                            Try
                                Call L_GR300(drKABPOS)
                            Catch ex As Exception
                            End Try
                        Else

                            ' Otherwise a new command is built for each position, bound to
                            ' cnnPGMKAIBS and disposed in its Finally block.
                            Dim KABMED100_Cmd As New OdbcCommand
                            KABMED100_Cmd.Parameters.Clear()

                            Try
                                With KABMED100_Cmd
                                    .Connection = cnnPGMKAIBS

                                    ' The KABMED test asks for rows of this OZ within the trimmed
                                    ' sheet range; no distributor value is bound, so the answer is
                                    ' the same for every distributor.
                                    .CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND BLATT >= ? AND BLATT <= ? " &
                                        "ORDER BY BLATT ASC, ADRESSE ASC"

                                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                    .Parameters.Add("OZ", OdbcType.Char).Value = dtKABPOS.Rows(qq0).Item("OZ")
                                    .Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(H_BLVON.Value).Trim
                                    .Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(H_BLBIS.Value).Trim

                                    .CommandType = CommandType.Text
                                End With

                                ' ExecuteScalar returns the first column of the first row of this
                                ' SELECT *, or Nothing when no row matches, and the value is
                                ' passed through iBSInt. Unlike Fill, ExecuteScalar needs
                                ' cnnPGMKAIBS to be open already.
                                Dim Anzahl100er As Integer = iBSInt(KABMED100_Cmd.ExecuteScalar())

                                ' A position reaches L_GR300 when Anzahl100er is above zero, or
                                ' whenever tsm_ME0 is checked regardless of KABMED; otherwise it
                                ' is skipped for this distributor.
                                If Anzahl100er > 0 Or tsm_ME0.Checked Then

                                    Try

                                        Call L_GR300(drKABPOS)

                                    Catch ex As Exception

                                    End Try

                                Else

                                End If

                            Catch ex As Exception
                                ' A failed KABMED test is logged through Fehlermeldung, the
                                ' position is skipped and the loop carries on with the next row.
                                Dim MyStackTrace As New System.Diagnostics.StackTrace()
                                Dim MyException As System.Exception = ex ' Or capture exception in some other way
                                Dim bLogTheStackTrace As Boolean = False
                                Dim MyErrMsg As String = ""
                                Dim Fehlermeldung As New Fehlermeldung(MyStackTrace, MyException, bLogTheStackTrace, MyErrMsg)
                            Finally
                                If Not KABMED100_Cmd Is Nothing Then KABMED100_Cmd.Dispose()
                            End Try

                        End If

                    Next

                End If


                ' *** Summenausdruck je Projektblock
                Call L_GR210()
                ' The summary routines run once per distributor after the position loop, from
                ' L_GR210 through L_GR250 and then L_GRZUS; with a nonzero dummy_var they work on
                ' the preset gpn with no positions processed.
                Call L_GR220()
                Call L_GR230()
                Call L_GR240()
                Call L_GR250()

                ' *** Block-Zusatzdaten
                Call L_GRZUS()
                ' BD_BSU, set right after L_GRLEI, is gpn plus mwst_satz percent, rounded half
                ' away from zero: gpn 1000 at 19 gives 1190.00, and gpn 10.005 at 0 gives 10.01.
                ' The DD_ART "A" cases in the DIF block below can replace it.
                Call L_GRLEI()

                '*** Bruttosumme ohne Skonto  
                BD_BSU = Math.Round(gpn * (1 + mwst_satz / 100), 2, MidpointRounding.AwayFromZero)


                '*** Wenn CALVAVEL im Firmennamen enthalten ist, dann die folgenden Textfelder in Null setzen

                If (AppVar.BEZ_FIRMA.ToLower.IndexOf("calvavel") >= 0) Then
                    ' When AppVar.BEZ_FIRMA contains a fixed marker text, compared in lower case,
                    ' tsm_BRUAB is unchecked before the firm-specific routine runs; this skips the
                    ' whole payment block below, and the item stays unchecked for later
                    ' distributors and runs.
                    tsm_BRUAB.Checked = False

                    Call L_LUXEMBURG_Calvavel()

                End If


                ' *** Bruttosumme (brutto) IN Excelsatz aufnehmen 
                Call L_GRBMW()

                ' ****** Neues Feld (01.06.2021 Mellavio)
                Try
                    ' The same marker test stores gpn as a number in
                    ' Anforderungs_Summe_Brutto_1619, and any exception is ignored; when the
                    ' payment block runs, it writes this field again.
                    If (AppVar.BEZ_FIRMA.ToLower.IndexOf("calvavel") >= 0) Then
                        ' All header values go to row 0 of the KOPF table in LLDRUCK, so that row
                        ' has to exist before this point.
                        LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto_1619") = gpn
                    End If

                Catch ex As Exception
                End Try
                ' The payment block runs only with tsm_BRUAB checked; L_GREZB, L_GROZB and L_GREZF
                ' are called before ezb, ozb and the BAR_ received, open and discount amounts are
                ' read below.
                If tsm_BRUAB.Checked = True Then
                    Call L_GREZB()          ' *** Erhaltene Zahlungen brutto    
                    Call L_GROZB()          ' *** offene Zahlungen brutto
                    Call L_GREZF()          ' *** erhaltene Zahlungen aufgeteilt 19% und 16% MwSt-Satz (Überarbeitung 01.06.2021)

                    ' Without received payments, only the two main fields are blanked; the 16 %
                    ' and discount fields are not written in this case.
                    If ezb = 0 Then
                        ' leeres Feld übergeben
                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Brutto") = ""
                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Netto") = ""
                    Else

                        ' *** Damit Fibuch nicht überbefüllt wird, exakten Abzug aus "EZB" noch mal abziehen...!!!!
                        If (Fibuch_EZ_Brutto <> 0) Then

                            ' *** 20.08.2021
                            ezb = iBSDec(Fibuch_EZ_Brutto - BAR_EZ_BR_16)
                            ' When a Fibuch amount exists, ezb, ezn and ezm are recomputed as the
                            ' Fibuch value minus the 16 % share: Fibuch_EZ_Brutto 11900 and
                            ' BAR_EZ_BR_16 1160 give ezb 10740.
                            ezn = iBSDec(Fibuch_EZ_Netto - BAR_EZ_NE_16)
                            ezm = iBSDec(Fibuch_EZ_MWST - BAR_EZ_MW_16)

                        End If

                        '29.09.2021
                        If (AppVar.BEZ_FIRMA.ToLower.IndexOf("mellavio") >= 0) And (BAR_EZ_NE_16 <> 0) Then
                            ' *** 20.08.2021...bei Fibuchabzug 19% als 16% SATZ
                            BAR_EZ_BR_16 = BAR_EZ_BR_16 + BAR_SK_BR_16
                            ' When AppVar.BEZ_FIRMA contains another marker text and the 16 % net
                            ' share is nonzero, the 16 % discount is added to the 16 % gross and
                            ' VAT received amounts, but not to the net; BAR_EZ_BR_16 1160 plus
                            ' BAR_SK_BR_16 23.20 prints as 1183.20.
                            BAR_EZ_MW_16 = BAR_EZ_MW_16 + BAR_SK_MW_16
                        End If


                        ' Amounts are formatted with "###,###,##0.00" in the current culture;
                        ' under German settings 1234.5 becomes "1.234,50", and zero still prints
                        ' "0,00" because of the 0 digits.
                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Brutto") = BAR_EZ_BR_19.ToString("###,###,##0.00")

                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Brutto_16") = BAR_EZ_BR_16.ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Mwst_16") = BAR_EZ_MW_16.ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Netto_16") = BAR_EZ_NE_16.ToString("###,###,##0.00")


                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Brutto_ohne_Skonto_16") = (BAR_EZ_BR_16 - BAR_SK_BR_16).ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Mwst_ohne_Skonto_16") = (BAR_EZ_MW_16 - BAR_SK_MW_16).ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Netto_ohne_Skonto_16") = (BAR_EZ_NE_16 - BAR_SK_NE_16).ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Brutto_ohne_Skonto_16") = iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Brutto_16")).ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Mwst_ohne_Skonto_16") = iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Mwst_16")).ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Netto_ohne_Skonto_16") = iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Netto_16")).ToString("###,###,##0.00")

                        ' The 16 % fields are written first and blanked afterwards when
                        ' BAR_EZ_BR_16 is zero, so no "0,00" line is printed for a missing 16 %
                        ' share.
                        If BAR_EZ_BR_16 = 0 Then
                            LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Brutto_16") = ""
                            LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Mwst_16") = ""
                            LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Netto_16") = ""
                        End If

                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Mwst") = BAR_EZ_MW_19.ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Netto") = BAR_EZ_NE_19.ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto") = BAR_SK_BR_19.ToString("###,###,##0.00")

                        ' The zero test compares the formatted text with "0,00", so it relies on a
                        ' culture with comma decimals; it also blanks amounts that round to zero,
                        ' such as 0.004.
                        If BAR_SK_BR_19.ToString("###,###,##0.00") = "0,00" Then
                            LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto") = ""
                        End If

                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Netto_Skonto") = BAR_SK_NE_19.ToString("###,###,##0.00")


                        ' The "ohne Skonto" fields show the received amount minus the discount for
                        ' each kind: BAR_EZ_BR_19 11900 with BAR_SK_BR_19 238 prints "11.662,00"
                        ' under German settings.
                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Brutto_ohne_Skonto") = (BAR_EZ_BR_19 - BAR_SK_BR_19).ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Mwst_ohne_Skonto") = (BAR_EZ_MW_19 - BAR_SK_MW_19).ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Netto_ohne_Skonto") = (BAR_EZ_NE_19 - BAR_SK_NE_19).ToString("###,###,##0.00")


                        ' The discount detail fields are blanked when the gross discount is zero
                        ' and filled with all three amounts otherwise; any exception here is
                        ' ignored.
                        Try

                            '' *** Skontotexte 16%
                            If BAR_SK_BR_16 = 0 Then
                                LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto_Brutto_16") = ""
                                LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto_Mwst_16") = ""
                                LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto_Netto_16") = ""

                            Else
                                LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto_Brutto_16") = BAR_SK_BR_16.ToString("###,###,##0.00")
                                LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto_Mwst_16") = BAR_SK_MW_16.ToString("###,###,##0.00")
                                LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto_Netto_16") = BAR_SK_NE_16.ToString("###,###,##0.00")

                            End If


                            ' *** Skontotexte
                            If BAR_SK_BR_19 = 0 Then
                                LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto_Brutto") = ""
                                LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto_Mwst") = ""
                                LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto_Netto") = ""

                            Else
                                LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto_Brutto") = BAR_SK_BR_19.ToString("###,###,##0.00")
                                LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto_Mwst") = BAR_SK_MW_19.ToString("###,###,##0.00")
                                LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto_Netto") = BAR_SK_NE_19.ToString("###,###,##0.00")

                            End If

                        Catch ex As Exception

                        End Try

                    End If


                    ' Without open payments, the gross field and the currency sign are blanked;
                    ' the other open-payment fields keep whatever they held.
                    If ozb = 0 Then
                        ' leeres Feld übergeben
                        LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Brutto") = ""
                        ' leere EKZ übergeben
                        LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_EKZ") = ""
                    Else

                        ' ozb, ozn and ozm are reduced by their 16 % shares, so the main open
                        ' amount shows only the rest: ozb 5000 with BAR_OZ_BR_16 1160 prints 3840.
                        ozb = ozb - BAR_OZ_BR_16

                        ozn = ozn - BAR_OZ_NE_16
                        ozm = ozm - BAR_OZ_MW_16

                        LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Brutto") = ozb.ToString("###,###,##0.00")

                        LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Brutto_16") = BAR_OZ_BR_16.ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Mwst_16") = BAR_OZ_MW_16.ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Netto_16") = BAR_OZ_NE_16.ToString("###,###,##0.00")

                        If BAR_OZ_BR_16 = 0 Then
                            LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Brutto_16") = ""
                            LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Mwst_16") = ""
                            LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Netto_16") = ""
                        End If

                        ' The open VAT is derived as BAR_OZ_BR_19 minus BAR_OZ_NE_19, so 2380
                        ' minus 2000 gives 380.00.
                        LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Mwst") = (BAR_OZ_BR_19 - BAR_OZ_NE_19).ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Netto") = BAR_OZ_NE_19.ToString("###,###,##0.00")

                        ' offene EKZ übergeben
                        LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_EKZ") = "€"
                    End If

                    ' *** Für den Fall, dass nur die der Fibuch übergebenen Erhaltenen Anzahlungen vorhanden sind,
                    ' *** eben diese einrechnen

                    If FIBUCHMerker = True Then
                        ' With FIBUCHMerker set, the received gross ezb, which may have been
                        ' replaced by the Fibuch value above, is added to gpn before the demand
                        ' totals are written.
                        gpn = gpn + ezb
                    End If


                    ' gpn is written out three ways: as formatted text, as a plain number in
                    ' Anforderungs_Summe_Brutto_Zahl, and as ZUGFeRD_Anforderung. Later changes to
                    ' gpn in the discount block do not reach these.
                    LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto") = gpn.ToString("###,###,##0.00")
                    ' *** 08.05.2021.....Für ZUgfERD die Anforderungsbruttosumme als Zahlwert hinzufügen (bei ZUGFERD (Dezimalzahl hingegen ein ".")
                    LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto_Zahl") = gpn
                    ZUGFeRD_Anforderung = gpn


                    ' The net is derived from the gross, and the VAT is taken as the difference,
                    ' so net plus VAT always equals gpn: gpn 1190 at 19 gives 1000.00 and 190.00,
                    ' and gpn 100 gives 84.03 and 15.97.
                    Dim ano As Decimal = Math.Round(gpn / (1 + (mwst_satz / 100)), 2, MidpointRounding.AwayFromZero)
                    LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Mwst") = (gpn - ano).ToString("###,###,##0.00")
                    LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Netto") = ano.ToString("###,###,##0.00")
                    LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_EKZ") = "€"

                    ' cas1 to cas5 read formatted header fields back through iBSDec, and cas6 adds
                    ' both net discount amounts to their sum.
                    Dim cas1 As Decimal = iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Bruttosumme_Netto"))
                    Dim cas2 As Decimal = iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Netto"))
                    Dim cas3 As Decimal = iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Netto_16"))
                    Dim cas4 As Decimal = iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Netto"))
                    Dim cas5 As Decimal = iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Netto_16"))
                    Dim cas6 As Decimal = cas1 + cas2 + cas3 + cas4 + cas5 + BAR_SK_NE_19 + BAR_SK_NE_16
                    LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Netto_1619") = cas6.ToString("###,###,##0.00")

                    ' The 1619 gross is cas6 plus mwst_satz percent, rounded half away from zero,
                    ' and the 1619 VAT is that gross minus the net read back: cas6 1000 at 19
                    ' gives 1190.00 and 190.00. This replaces any value stored earlier under the
                    ' firm marker.
                    LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto_1619") = Math.Round(cas6 * (1 + (mwst_satz / 100)), 2,
                                            MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Mwst_1619") =
                        (iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto_1619")) -
                        iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Netto_1619"))).ToString("###,###,##0.00")

                    '' ****** zusätzliche Anforderungsdaten.....19.08.2021 eine neue ANF (für den Fall, dass Vorabzüge nur per Fibuch eingesendet wurden)
                    LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Mwst_Satz_1619") = mwst_satz.ToString("##0.00")
                    ' Netto_DIF starts as cas6 and is replaced inside the Try below by whichever
                    ' branch runs; on an exception the cas6 value stays.
                    LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Netto_DIF") = cas6.ToString("###,###,##0.00")

                    Try

                        ' Without a Fibuch amount, the DIF fields add up the printed gross, net
                        ' and VAT fields; with one, the Bruttosumme fields are increased by
                        ' Fibuch_EZ_Brutto, Fibuch_EZ_Netto and Fibuch_EZ_MWST instead.
                        If (Fibuch_EZ_Brutto = 0) Then
                            LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto_DIF") = (iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Bruttosumme_Betrag")) +
                                                                                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Brutto_16")) +
                                                                                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto_Brutto_16")) +
                                                                                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto_Brutto")) +
                                                                                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Brutto")) +
                                                                                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Brutto_16")) +
                                                                                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Brutto"))).ToString("###,###,##0.00")

                            LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Netto_DIF") = (iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Bruttosumme_Netto")) +
                                                                                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Netto_16")) +
                                                                                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto_Netto_16")) +
                                                                                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto_Netto")) +
                                                                                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Netto")) +
                                                                                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Netto_16")) +
                                                                                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Netto"))).ToString("###,###,##0.00")

                            LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Mwst_DIF") = (iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Mehrwertsteuer_Betrag")) +
                                                                                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Mwst")) +
                                                                                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Mwst_16")) +
                                                                                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Skonto_Mwst")) +
                                                                                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Mwst_16")) +
                                                                                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Offene_Zahlung_Mwst"))).ToString("###,###,##0.00")
                            ' For DD_ART "A" without a Fibuch amount, BD_BSU is replaced by the
                            ' gross DIF total just computed.
                            If DD_ART.Value = "A" Then
                                '*** Hier aus Vernunftsgründen der "Abzug" hier die Abschlagszahlung negieren, da bei der Position 0 (19.08.2021)
                                BD_BSU = iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto_DIF"))
                            End If

                        Else

                            '29.09.2021
                            '' Brutto bleiben...Netto wie erhaltene Fibuchnetto
                            LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Netto_DIF") = (iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Bruttosumme_Netto")) + Fibuch_EZ_Netto).ToString("###,###,##0.00")
                            LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Mwst_DIF") = (iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Mehrwertsteuer_Betrag")) + Fibuch_EZ_MWST).ToString("###,###,##0.00")

                            LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto_DIF") = (iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Bruttosumme_Betrag")) + Fibuch_EZ_Brutto).ToString("###,###,##0.00")

                            ' With a Fibuch amount and DD_ART "A", BD_BSU is rebuilt from
                            ' Bruttosumme_Netto minus Fibuch_FO_Netto, using mwst_satz_projekt
                            ' rather than mwst_satz: 5000 minus 1000 at 19 gives 4760.00.
                            If DD_ART.Value = "A" Then
                                '*** Hier aus Vernunftsgründen der "Abzug" hier die Abschlagszahlung negieren, da bei der Position 0 (19.08.2021)
                                BD_BSU = iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Bruttosumme_Netto")) - Fibuch_FO_Netto
                                BD_BSU = Math.Round(BD_BSU * (1 + (mwst_satz_projekt / 100)), 2, MidpointRounding.AwayFromZero)
                            End If

                        End If

                    Catch ex As Exception
                        ' Errors in the DIF block are logged through Fehlermeldung, and the print
                        ' continues with whatever fields were already written.
                        Dim MyStackTrace As New System.Diagnostics.StackTrace()
                        Dim MyException As System.Exception = ex ' Or capture exception in some other way
                        Dim bLogTheStackTrace As Boolean = False
                        Dim MyErrMsg As String = ""
                        Dim Fehlermeldung As New Fehlermeldung(MyStackTrace, MyException, bLogTheStackTrace, MyErrMsg)
                    End Try

                    ' *** Prüfen ob ezB bei 19% vorhanden ist, wenn ja netto und mwst löschen
                    If ezb <> 0 And BAR_EZ_BR_16 <> 0 And Not tsm_P13.Checked Then
                        ' With received payments at both rates and tsm_P13 unchecked, the
                        ' single-rate net and VAT of the demand are blanked; the gross stays.
                        LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Mwst") = ""
                        LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Netto") = ""
                    End If
                    ' tsm_P13 blanks the demand VAT and gross, sets the numeric gross to 0 and
                    ' blanks the received VAT; the demand net and ZUGFeRD_Anforderung keep their
                    ' values.
                    If tsm_P13.Checked = True Then
                        LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Mwst") = ""
                        LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto") = ""
                        LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto_Zahl") = 0
                        LLDRUCK.Tables("KOPF").Rows(0)("Erhaltene_Zahlung_Mwst") = ""
                    End If
                End If

                ' *** ErfüllungsNachlass 09 eintragen (Prozentuale Eintragung wird hier berechnet....)
                Try

                    ' Both discount levels come from row 0 of dtKABPRO; a missing row or column
                    ' throws into the Catch at the end and skips both. Neither level applies for
                    ' DD_ART "B".
                    Dim NAEINZELNETTO2009 As Decimal = 0
                    ' NL_PRO09 is read as a percentage when its absolute value is below 100, and
                    ' as a fixed amount otherwise. A value of 3 on a demand net of 10000 gives
                    ' -300.00 and prints the rate, while -250 is taken directly as -250 with an
                    ' empty rate field. A percentage is negated; a fixed amount keeps its sign.
                    Dim NAEINZELNETTO2010 As Decimal = 0

                    If iBSDec(dtKABPRO.Rows(0)("NL_PRO09")) <> 0 And (Not (DD_ART.Value = "B")) Then
                        ' *** VV: Prüfen ob nur ein Prozentsatz eingetragen worden ist....


                        If Math.Abs(iBSDec(dtKABPRO.Rows(0)("NL_PRO09"))) < 100 Then
                            ' *** Wenn ja --> Umrechnung und eintrag (mit Abzug der ErfüllungsNachlass)
                            NAEINZELNETTO2009 = Math.Round(iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Netto")) * iBSDec(
                                                                                 dtKABPRO.Rows(0)("NL_PRO09")) * -1 / 100, 2,
                             MidpointRounding.AwayFromZero)
                            LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_09_PRO") = iBSDec(dtKABPRO.Rows(0)("NL_PRO09")).ToString("##0.00")
                        Else
                            ' *** Wenn nein --> direkte Eintragung (mit Abzug der ErfüllungsNachlass)
                            NAEINZELNETTO2009 = iBSDec(dtKABPRO.Rows(0)("NL_PRO09"))
                            LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_09_PRO") = ""
                        End If


                        LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_09_BEZ") = iBSStr(dtKABPRO.Rows(0)("NL_BEZ09")).Trim
                        LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_09_NAL") = NAEINZELNETTO2009.ToString("###,###,##0.00")
                        ' The NBR gross after discount adds the discount amount to the demand
                        ' gross: 11900 with -300 gives 11600.00.
                        LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_09_NBR") =
                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto") + NAEINZELNETTO2009).ToString(
                                "###,###,##0.00")
                        ' NNE is the discount divided by 1 plus mwst_satz percent, and NMW is the
                        ' rest: -300 at 19 gives -252.10 and -47.90.
                        LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_09_NNE") =
                            Math.Round(NAEINZELNETTO2009 / (1 + (mwst_satz / 100)), 2, MidpointRounding.AwayFromZero
                            ).ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_09_NMW") =
                            (iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_09_NAL")) -
                         iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_09_NNE"))).ToString("###,###,##0.00")
                        ' NBN and NBM split NBR the same way: 11600 at 19 gives 9747.90 net and
                        ' 1852.10 VAT.
                        LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_09_NBN") =
                            Math.Round(iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_09_NBR")) / (1 + (mwst_satz / 100)), 2,
                                MidpointRounding.
                                    AwayFromZero).ToString(
                                "###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_09_NBM") =
                            (iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_09_NBR")) -
                             iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_09_NBN"))
                            ).ToString("###,###,##0.00")
                    End If

                    ' The second level follows the same percentage-or-amount rule, and its
                    ' percentage is also taken on the undiscounted demand net.
                    If iBSDec(dtKABPRO.Rows(0)("NL_PRO10")) <> 0 And (Not (DD_ART.Value = "B")) Then

                        ' *** VV: Prüfen ob nur ein Prozentsatz eingetragen worden ist....

                        If Math.Abs(iBSDec(dtKABPRO.Rows(0)("NL_PRO10"))) < 100 Then
                            ' *** Wenn ja --> Umrechnung und eintrag (mit Abzug der ErfüllungsNachlass)
                            NAEINZELNETTO2010 = Math.Round(iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Netto")) *
                                                           iBSDec(dtKABPRO.Rows(0)("NL_PRO10")) *
                                                                                                  -1 / 100, 2, MidpointRounding.AwayFromZero)
                            LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_10_PRO") = iBSDec(dtKABPRO.Rows(0)("NL_PRO10")).ToString("##0.00")
                        Else
                            ' *** Wenn nein --> direkte Eintragung (mit Abzug der ErfüllungsNachlass)
                            NAEINZELNETTO2010 = iBSDec(dtKABPRO.Rows(0)("NL_PRO10"))
                            LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_10_PRO") = ""
                        End If

                        LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_10_BEZ") = iBSStr(dtKABPRO.Rows(0)("NL_BEZ10")).Trim
                        LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_10_NAL") = NAEINZELNETTO2010.ToString("###,###,##0.00")

                        ' The second NBR adds both levels to the demand gross: 11900 with -300 and
                        ' -200 gives 11400.00. Without a first level, NAEINZELNETTO2009 is 0.
                        LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_10_NBR") =
                            iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto") + NAEINZELNETTO2009 +
                                   NAEINZELNETTO2010).ToString(
                                "###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_10_NNE") =
                            Math.Round(NAEINZELNETTO2010 / (1 + (mwst_satz / 100)), 2, MidpointRounding.AwayFromZero
                            ).ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_10_NMW") =
                            (iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_10_NAL")) -
                             iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_10_NNE"))
                            ).ToString("###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_10_NBN") =
                            Math.Round(iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_10_NBR")) / (1 + (mwst_satz / 100)), 2,
                            MidpointRounding.
                                AwayFromZero).ToString(
                                "###,###,##0.00")
                        LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_10_NBM") =
                            (iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_10_NBR")) -
                             iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Nachlaß_10_NBN"))
                            ).ToString("###,###,##0.00")
                    End If
                Catch ex As Exception

                End Try

                ' *** Zusatz "Brutto-Nachlaß" Brutto-Nachlaß Text.....07.03.2021
                LLDRUCK.Tables("KOPF").Rows(0)("Brutto_Nachlass_Text") = ""

                ' Brutto_Nachlass_Text, blanked just above, is filled only when BRUNAL_Merker is
                ' set and BRUNAL_Summe is nonzero. The amount is then recomputed from
                ' BRUNAL_Prozent on the demand net and negated: 2 on 10000 gives "-200,00" under
                ' German settings.
                If BRUNAL_Merker = True And iBSDec(BRUNAL_Summe) <> 0 Then

                    Try

                        LLDRUCK.Tables("KOPF").Rows(0)("Brutto_Nachlass_Text") = BRUNAL_Text
                        BRUNAL_Summe = Math.Round(iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Netto")) *
                                                  iBSDec(BRUNAL_Prozent) * -1 / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                        BRUNAL_Basis = LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Netto")
                        LLDRUCK.Tables("KOPF").Rows(0)("Brutto_Nachlass_Betrag") = BRUNAL_Summe
                        LLDRUCK.Tables("KOPF").Rows(0)("Brutto_Nachlass_Basis") = BRUNAL_Basis
                        LLDRUCK.Tables("KOPF").Rows(0)("Brutto_Nachlass_Prozent") = BRUNAL_Prozent
                        ' gpn becomes the demand gross plus that discount, so 11900 and -200 give
                        ' 11700; ZUGFeRD_Anforderung and the demand fields written earlier keep
                        ' the value from before the discount.
                        gpn = iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto")) + iBSDec(BRUNAL_Summe)
                        LLDRUCK.Tables("KOPF").Rows(0)("Brutto_Nachlass_Brutto") = gpn.ToString("###,###,##0.00")


                    Catch ex As Exception

                    End Try


                End If


                ' *** Luxumburg Zusatztext
                If (AppVar.BEZ_FIRMA.ToLower.IndexOf("obvito") >= 0) Then


                    ' Under a third firm marker, both discount levels are applied as percentages,
                    ' without the amount rule above, on Bruttosumme_Netto and added to
                    ' Bruttosumme_Betrag; Lux_NL10_Sum builds on Lux_NL09_Sum.
                    Try
                        Dim niveau1 As Decimal = 0
                        Dim niveau2 As Decimal = 0

                        If iBSDec(dtKABPRO.Rows(0)("NL_PRO09")) <> 0 Then

                            niveau1 = Math.Round((iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Bruttosumme_Netto")) *
                                                   iBSDec(dtKABPRO.Rows(0)("NL_PRO09")) * (-1)) / 100, 2, MidpointRounding.AwayFromZero)

                            LLDRUCK.Tables("KOPF").Rows(0)("Lux_NL09_Bez") = iBSStr(dtKABPRO.Rows(0)("NL_BEZ09")).Trim
                            LLDRUCK.Tables("KOPF").Rows(0)("Lux_NL09_Pro") = iBSDec(dtKABPRO.Rows(0)("NL_PRO09")).ToString("##0.00")
                            LLDRUCK.Tables("KOPF").Rows(0)("Lux_NL09_Eur") = niveau1.ToString("###,###,##0.00")
                            LLDRUCK.Tables("KOPF").Rows(0)("Lux_NL09_Sum") = iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Bruttosumme_Betrag") + niveau1).ToString("###,###,##0.00")
                            LLDRUCK.Tables("KOPF").Rows(0)("Lux_NL09_Neu") = LLDRUCK.Tables("KOPF").Rows(0)("Lux_NL09_Sum")
                        End If

                        If iBSDec(dtKABPRO.Rows(0)("NL_PRO10")) <> 0 Then

                            niveau2 = Math.Round((iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Bruttosumme_Netto")) *
                                                   iBSDec(dtKABPRO.Rows(0)("NL_PRO10")) * (-1)) / 100, 2, MidpointRounding.AwayFromZero)

                            LLDRUCK.Tables("KOPF").Rows(0)("Lux_NL10_Bez") = iBSStr(dtKABPRO.Rows(0)("NL_BEZ10")).Trim
                            LLDRUCK.Tables("KOPF").Rows(0)("Lux_NL10_Pro") = iBSDec(dtKABPRO.Rows(0)("NL_PRO10")).ToString("##0.00")
                            LLDRUCK.Tables("KOPF").Rows(0)("Lux_NL10_Eur") = niveau2.ToString("###,###,##0.00")
                            LLDRUCK.Tables("KOPF").Rows(0)("Lux_NL10_Sum") = iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Lux_NL09_Sum") + niveau2).ToString("###,###,##0.00")
                            LLDRUCK.Tables("KOPF").Rows(0)("Lux_NL10_Neu") = LLDRUCK.Tables("KOPF").Rows(0)("Lux_NL10_Sum")
                        End If

                        ' With both rates set, the new total adds both levels: Bruttosumme_Netto
                        ' 10000, rates 3 and 2, and Bruttosumme_Betrag 11900 give -300, -200 and
                        ' 11400.00. With neither rate set, Bruttosumme_Betrag is stored as a
                        ' number, and otherwise only niveau1 is added.
                        If iBSDec(dtKABPRO.Rows(0)("NL_PRO09")) = 0 And iBSDec(dtKABPRO.Rows(0)("NL_PRO10")) = 0 Then
                            LLDRUCK.Tables("KOPF").Rows(0)("Lux_RSUM_Neu") = iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Bruttosumme_Betrag"))


                        ElseIf iBSDec(dtKABPRO.Rows(0)("NL_PRO09")) <> 0 And iBSDec(dtKABPRO.Rows(0)("NL_PRO10")) <> 0 Then
                            LLDRUCK.Tables("KOPF").Rows(0)("Lux_RSUM_Neu") = (iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Bruttosumme_Betrag")) +
                                                                              niveau1 + niveau2).ToString("###,###,##0.00")
                        Else
                            LLDRUCK.Tables("KOPF").Rows(0)("Lux_RSUM_Neu") = (iBSDec(LLDRUCK.Tables("KOPF").Rows(0)("Bruttosumme_Betrag")) +
                                                                              niveau1).ToString("###,###,##0.00")

                        End If

                        ' The result replaces the printed Anforderungs_Summe_Brutto; the numeric
                        ' field and gpn are not changed.
                        LLDRUCK.Tables("KOPF").Rows(0)("Anforderungs_Summe_Brutto") = LLDRUCK.Tables("KOPF").Rows(0)("Lux_RSUM_Neu")

                    Catch ex As Exception

                    End Try

                End If


                Call L_GREND()                                                      ' *** Ab hier, keine erfassung in die KOPFDATA Rechnung mehr......

                ' *** Feld Zwischenposten Ja/Nein aktualisieren
                Call L_UP_PRA()


                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
                System.Windows.Forms.Application.DoEvents()
                Me.Refresh()

                ' *** Eventuelle Fehlerausgabe (Fehlerstatistik ausgben)
                If AnzFeh > 0 And verteiler_nr = 1 Then
                    ' The error statistics from the cost-bearer check are output only for the
                    ' first distributor, since AnzFeh is not reset inside the loop.
                    Call L_ANZFE()
                End If

                ' *** Prüfen ob (CB_WARTEN)?
                If CB_WARTEN.Checked = True Then

                    ' In wait mode each distributor is output straight away; reaching SB_VT.Value
                    ' ends the method here, before the code after the loop.
                    Call L_AUSGABE()

                    ' *** Am Ende des letzten Verteilers angekommen?
                    If verteiler_nr = SB_VT.Value Then
                        '*** Ja --> Ist DUALMODUS aktiv?
                        If tsm_ENDE.Checked = False Then
                            ' *** Nein --> Ende
                            Call L_ENDE()

                        Else
                            ' *** Ja --> Schleifenfortschaltung unterbinden
                            H_BNR.Focus()

                            ' With tsm_ENDE checked the form stays open: focus returns to H_BNR,
                            ' the progress bar is hidden and DruckenAktiv is cleared, ready for
                            ' another print.
                            Call L_PB_ANZ("AUS", 0)     ' ProgressBar für Einlesen aktiv.
                            Me.F7.Text = "F7: Ende"
                            DruckenAktiv = False
                        End If
                        Exit Sub


                        ' *** Aufruf der Rückfrage löschen?
                    Else
                        ' Between distributors in wait mode, the user confirms each printed
                        ' distributor, and the second button aborts the remaining ones.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der Verteiler '" & iBSStr(dr_vt.Item("BEZ")).Trim & "' ist gedruckt worden.")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "Druck abbrechen")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")                   'Infomeldung
                        DollarStatus = 0
                        ASK()
                        ' A DollarStatus above 1 is handled the same way as reaching the last
                        ' distributor.
                        If DollarStatus > 1 Then
                            '*** Ja --> Ist DUALMODUS aktiv?
                            If tsm_ENDE.Checked = False Then
                                ' *** Nein -->  Ende
                                Call L_ENDE()
                            Else
                                ' *** Ja --> Schleifenfortschaltung unterbinden
                                H_BNR.Focus()
                                Call L_PB_ANZ("AUS", 0)     ' ProgressBar für Einlesen aktiv.
                                Me.F7.Text = "F7: Ende"
                                DruckenAktiv = False
                            End If
                            Exit Sub
                        Else
                        End If
                        ' *** Def. Filotabelle
                        Dim ds As New DataSet
                        ' L_DEF_TAB redefines the working tables before the next distributor fills
                        ' them.
                        Call L_DEF_TAB()
                    End If
                Else

                End If


                ' 2005 Verteilername mitliefern
                If CB_WARTEN.Checked = False Then

                    ' Without wait mode the output follows directly; for the last distributor,
                    ' Exit For leaves before the counter is incremented, so verteiler_nr then
                    ' equals SB_VT.Value.
                    Call L_AUSGABE()
                    If verteiler_nr = SB_VT.Value Then
                        Exit For
                    Else
                    End If

                    ' A 100 ms pause separates consecutive outputs before the tables are
                    ' redefined.
                    System.Threading.Thread.Sleep(iBSInt(100))

                    Dim ds As New DataSet
                    Call L_DEF_TAB()


                End If

                '*** verteiler_nr um eins erhöhen
                verteiler_nr = verteiler_nr + 1
                '*** Gibt es innerhalb der Schleife weitere Verteiler die "aktiv" sind?
                '*** dann die Verteilerschleife verlassen...
                If Not CB_VT_AKTIV.Checked Then Exit For

            End If

        Next
        ' When a run without wait mode ends through CB_VT_AKTIV or the end of dtVT, verteiler_nr
        ' is left one above the last distributor handled.
        Call L_PB_ANZ("AUS", 0)

        ' The progress bar is shown again with the position count, and the status names the
        ' current verteiler_nr.
        Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        iBS_SetStatusText("Warten auf Verteiler '" & verteiler_nr & "'")

        System.Windows.Forms.Application.DoEvents()
        Me.Refresh()

        Me.F8.Text = "F8: OK"

        '*** Gibt es innerhalb der Schleife weitere Verteiler die "aktiv" sind?
        '*** dann die Exceldatei schreiben und das Programm beenden
        If verteiler_nr > 1 And CB_EXL.Checked = True Then

            ' With CB_EXL checked and at least one distributor handled, the run ends here through
            ' L_ENDE.
            Call L_ENDE()
            Exit Sub
        End If


        ' *** Am Ende des letzten Verteilers angekommen?
        Call L_PB_ANZ("AUS", 0)

        ' The progress bar is hidden just above. tsm_ENDE keeps the form open for another print;
        ' otherwise L_ENDE is called unless LLDesignerAufrufen is set.
        If tsm_ENDE.Checked = True Then
            ' *** Ja --> Ist DUALMODUS aktiv?

            ' *** auf F7 "Ende" und F8 "OK" umbenennen
            Me.F7.Text = "F7: Ende"
            DruckenAktiv = False
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Else
            If Not LLDesignerAufrufen Then
                ' *** Nein -->   
                Call L_ENDE()
            Else
                ' *** LL Designer wurde aufgerufen -->
            End If
        End If
    End Sub
#End Region

End Class
