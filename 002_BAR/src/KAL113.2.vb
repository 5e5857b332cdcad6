' Builds a print list of the positions of one project, feeds it to a report template and hands the
' result to the printer, a screen preview, a PDF or XML file, Excel, or the report designer.
' L_DRUCKEN first checks the template chosen in DD_DV. It then reads KABPOS rows for the chosen OZ
' range, or for all rows sorted by GP_KAL. In one loop it calls the level routines and appends a
' formatted row per position to LLDRUCK.Tables("KABPOS"), adding to the running gp/gh sums. The
' loop polls DruckenAktiv after Application.DoEvents so it can be stopped, and every way out of a
' normal run resets F7 and DruckenAktiv.
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics
Imports combit.Reporting
Imports Aloaha_ZUGFeRD.Aloaha_ZUGFeRD

Partial Public Class KAL113
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Control moves through fixed stages: template check, range and query, the position loop, then
    ''' the closing level calls and L_GRGES(anzpo), output target, and last the report call. Most
    ''' failures show an ASK dialog and leave early. An exception inside the position loop goes to
    ''' GL.Fehlermeldung and the closing steps still run.
    ''' </summary>
    Private Sub L_DRUCKEN()

        ' These hold the rounded price share and hours share of the current position. Each row
        ' resets them to 0 before they are computed, so a failed or NEP calculation adds nothing
        ' to the sums, the percentage or anzpo.
        Dim Anteil_Gesamtpreis, Anteil_Gesamtaufwand As Decimal

        ' Only the first part, before any "-->", names the template. For example, a value
        ' "LISTE-->X" leads to DRUCKVORLAGEN\LISTE.LST.
        dim fileparts as string() = CType(DD_DV.Value, Object).Split(New String() {"-->"}, StringSplitOptions.None)     'Trennen der Dateinamen (und SQL Verbindung)
        Dim file As String = DRUCKVORLAGEN & "\" & fileparts(0) & ".LST" 'Test auf vorhandensein der Druckvorlage (sonst Fehlermeldung...)
        If System.IO.File.Exists(file) = False Then

            ' Each dialog is built the same way. T0–T5 are text lines and B0–B5 are button
            ' captions, where an empty value means unused. BI takes one letter that differs by
            ' message kind. DollarStatus is reset to 0 before ASK(), so the value read afterwards
            ' comes from this dialog.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Druckvorlagendatei '" & DD_DV.Value & "' ist nicht vorhanden!")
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

        Else

            ' DruckenAktiv is the stop flag. An event handled during Application.DoEvents inside
            ' the position loop can clear it, and the loop then asks whether to cancel.
            DruckenAktiv = True
            iBS_SetStatusText("Drucken der Positionen aktiv...")
            Refresh()
            ' The F7 caption shows that F7 now stops the run. Every exit path sets it back to "F7:
            ' Ende".
            F7.Text = "F7: Abbrechen"

            ' Both routines run before the range is read and before any row is built, so anything
            ' they prepare is in place for the level routines and the report.
            L_DEF_KOP()            'Allgemeine Werte Bereitstellen
            L_DEF_VB()             'Einlesen der Parameter für Vorgabebeleg

            ' Einlesen und Plausibi der Parameter-Objektfelder VON-BIS aus ButtonLeiste
            Dim Bereich_von As String = ""
            Dim Bereich_bis As String = ""
            Dim BereichStr As String = ""
            ' KAS113_RSHIFT assembles the lower OZ bound from the seven level fields. BereichStr
            ' is a second output and is cleared between the two calls so the upper bound does not
            ' inherit it.
            KAS113_RSHIFT(Bereich_von, BereichStr, Me.ST5_VON.Value, Me.ST4_VON.Value, Me.ST3_VON.Value, Me.ST2_VON.Value, Me.ST1_VON.Value, Me.POS_VON.Value, Me.IND_VON.Value)
            BereichStr = ""
            KAS113_RSHIFT(Bereich_bis, BereichStr, Me.ST5_BIS.Value, Me.ST4_BIS.Value, Me.ST3_BIS.Value, Me.ST2_BIS.Value, Me.ST1_BIS.Value, Me.POS_BIS.Value, Me.IND_BIS.Value)
            ' The default strings show the OZ layout: seven fields split by colons, six of width 3
            ' and the position field of width 8. An empty lower bound becomes all blanks, which
            ' sorts before any real OZ.
            If Bereich_von = "" Then Bereich_von = "   :   :   :   :   :        :zzz"
            ' An upper bound that is empty, or that has only blanks and separators, becomes all
            ' "zzz" so that every OZ compares at or below it.
            If Bereich_bis = "" Or Bereich_bis = "   :   :   :   :   :        :   " Then Bereich_bis = "zzz:zzz:zzz:zzz:zzz:zzzzzzzz:zzz"

            ' Optionale Verkürzung des Bereiches um Stufen Ebene 5, 4, 3 ....
            If Me.POS_VON.Value <> "" Then Bereich_von = Bereich_von.TrimEnd(New Char() {" ", ":"})

            'Einlesen der zu druckenden Positionen (Stufe, Kalkulationsebene, ungerade)
            anzpo = 0      'Anzahl (log.) Zeilen 

            ' In sales-ranking mode the typed range is overridden with the full range. Rows are
            ' ordered by GP_KAL descending instead of by OZ, so consecutive rows need not share a
            ' level.
            If CB_UM.Checked = True Then
                Bereich_von = "   :   :   :   :   :        :zzz"
                Bereich_bis = "zzz:zzz:zzz:zzz:zzz:zzzzzzzz:zzz"
                'Sortierung nach Gesamtpreis und Gesamtumfang (GP_KAL desc)
                Using cmdKABPOS As New OdbcCommand
                    Try
                        cmdKABPOS.Parameters.Clear()
                        cmdKABPOS.Connection = cnnPGMKAIBS
                        ' ODBC binds "?" placeholders by position, not by name. The two parameters
                        ' both called "OZ" work only because they are added in the order lower
                        ' bound, then upper bound. Both queries request KZ_STUFE = false.
                        cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? AND KZ_STUFE = ? ORDER BY GP_KAL DESC"
                        cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = Bereich_von
                        cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = Bereich_bis
                        GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                        cmdKABPOS.CommandType = System.Data.CommandType.Text
                        ' daKABPOS and dtKABPOS are form fields. A fresh DataTable is filled on
                        ' every run, so rows from an earlier print never mix in, and the later
                        ' loop and the Excel step read this table.
                        daKABPOS.SelectCommand = cmdKABPOS

                        dtKABPOS = New DataTable
                        daKABPOS.Fill(dtKABPOS)
                        ' An empty result ends the run after the message and resets F7 and
                        ' DruckenAktiv. The progress bar has not been switched on yet at this
                        ' point.
                        If dtKABPOS.Rows.Count = 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Keine Positionen mit einem vorhandenen Umsatz vorhanden?")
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
                            F7.Text = "F7: Ende"
                            DruckenAktiv = False
                            Return
                        End If
                    Catch ex As Exception
                        ' In this branch a query failure goes to the shared error report instead
                        ' of an ASK dialog, and then ends the run.
                        Dim StackTra As New StackTrace()
                        Dim I_Err As New GL.Fehlermeldung(StackTra, ex, False, Messagetxt)
                        F7.Text = "F7: Ende"
                        DruckenAktiv = False
                        Return
                    End Try
                End Using

                ' The progress bar is sized to the number of fetched rows. Position marks are not
                ' counted in this mode.
                L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            Else
                ' Ordering by OZ keeps the positions of each level next to each other in the loop.
                Using cmdKABPOS As New OdbcCommand
                    Try
                        cmdKABPOS.Parameters.Clear()
                        cmdKABPOS.Connection = cnnPGMKAIBS
                        ' The statement matches the ranking query in every part except the ORDER
                        ' BY clause.
                        cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? AND KZ_STUFE = ? ORDER BY OZ"
                        cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = Bereich_von
                        cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = Bereich_bis
                        GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                        cmdKABPOS.CommandType = System.Data.CommandType.Text
                        daKABPOS.SelectCommand = cmdKABPOS

                        dtKABPOS = New DataTable
                        daKABPOS.Fill(dtKABPOS)
                        If dtKABPOS.Rows.Count = 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Im angegebenen Positionsbereich (Von/Bis) wurden keine Positionen gefunden!")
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
                            Me.POS_VON.Focus()
                            F7.Text = "F7: Ende"
                            DruckenAktiv = False
                            Return
                        End If
                    Catch ex As Exception
                        ' Any exception from the command setup or the fill ends up here and stops
                        ' the run.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Execption im SQL Script!")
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
                        F7.Text = "F7: Ende"
                        DruckenAktiv = False
                        Return
                    End Try
                End Using
                ' With positions marked in the OZANZ grid, the bar is sized to the mark count,
                ' because only marked positions produce rows.
                If AnzahlMarkierterPositionen = 0 Then
                    L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
                Else
                    L_PB_ANZ("EIN", AnzahlMarkierterPositionen)
                End If

            End If

            ' Start der Druckbearbeitung
            Cursor.Current = Cursors.WaitCursor

            ' The denominator for the sales percentages is summed over every fetched row,
            ' including rows later skipped because they are not marked. That sum comes from
            ' GP_KAL, while each numerator comes from the price and quantity worked out in the
            ' loop.
            Dim Gesamt_Umsatz_sortsum As Decimal = 0
            Dim Gesamt_Umsatz_kumsum As Decimal = 0
            For i = 0 To dtKABPOS.Rows.Count - 1
                Gesamt_Umsatz_sortsum = Gesamt_Umsatz_sortsum + iBSDec(dtKABPOS.Rows(i).Item("GP_KAL"))
            Next i

            ' prg_i is 0 on the rows where the progress bar advances.
            Dim prg_i As Integer = 0

            Dim Gesamt_Preis As Decimal = 0
            Dim Gesamt_EH As Decimal = 0
            Dim Gesamt_Menge As Decimal = 0
            Dim Druck_OZ As Boolean = True
            Try
                For i = 0 To dtKABPOS.Rows.Count - 1

                    ' The step interval grows with the row count. For example, 750 rows use i Mod
                    ' 100, so the bar steps at i = 100, 200 … 700, which is seven steps. Below 50
                    ' rows prg_i is always 0, so every row after the first steps.
                    If dtKABPOS.Rows.Count < 50 Then
                        prg_i = 0                           'Action läuft...
                    ElseIf dtKABPOS.Rows.Count < 100 Then
                        prg_i = i Mod 10                    'Action alle '10 Positionen...
                    ElseIf dtKABPOS.Rows.Count < 500 Then
                        prg_i = i Mod 50                    'Action alle '50 Positionen...
                    ElseIf dtKABPOS.Rows.Count < 1000 Then
                        prg_i = i Mod 100                   'Action alle '100 Positionen...
                    ElseIf dtKABPOS.Rows.Count < 2000 Then
                        prg_i = i Mod 200                   'Action alle '200 Positionen...
                    ElseIf dtKABPOS.Rows.Count < 3000 Then
                        prg_i = i Mod 300                   'Action alle '300 Positionen...
                    ElseIf dtKABPOS.Rows.Count < 4000 Then
                        prg_i = i Mod 400                   'Action alle '400 Positionen...
                    ElseIf dtKABPOS.Rows.Count < 5000 Then
                        prg_i = i Mod 500                   'Action alle '500 Positionen...
                    Else
                        prg_i = i Mod 1000                  'Action alle '1000 Positionen...
                    End If

                    ' The i > 0 test skips a step for the first row. F8 and the status line show
                    ' the current row index.
                    If prg_i = 0 And i > 0 Then UPB.PerformStep() : F8.Text = "[" & i & "]" : iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...") : Refresh()
                    ' DoEvents keeps the form responsive and lets the F7 handler clear
                    ' DruckenAktiv between rows.
                    Application.DoEvents()

                    ' The dialog offers B0 "OK" to stop and B1 "Nicht abbrechen" to go on.
                    If DruckenAktiv = False Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der Druckvorgang wurde vom Benutzer abgebrochen!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "Nicht abbrechen")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()
                        ' Here, as in the other dialogs, DollarStatus 1 answers B0 and 2 answers
                        ' B1. Stopping hides the progress bar, restores the cursor and calls
                        ' L_ENDE. It skips the closing level calls and the output.
                        If DollarStatus = 1 Then                'Abbrechen
                            F7.Text = "F7: Ende"
                            DruckenAktiv = False
                            L_PB_ANZ("AUS", 0)
                            Cursor.Current = Cursors.Default
                            L_ENDE()
                            Return
                        Else
                            ' Going on sets the flag again so the next row is not taken as a new
                            ' cancel.
                            DruckenAktiv = True
                        End If
                    End If

                    'NUR NOTWENDIG ZUR SICHERHEIT DA (bei z.B. Einfügen einer Position der OZ Bereiche nochmals plausi'sieren 
                    KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    ' Without marks every fetched row is printed. With marks a row prints only if
                    ' some grid row has MARK = True and a DROZ equal to this row's G_DROZ.
                    If AnzahlMarkierterPositionen = 0 Then
                        Druck_OZ = True
                    Else
                        Druck_OZ = False
                        ' Druck_OZ starts False and turns True only on a match. An exception while
                        ' reading a grid row ends the scan and the position is skipped.
                        For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                            Try
                                If Zeile.Cells("MARK").Value = True Then
                                    If Zeile.Cells("DROZ").Value = G_DROZ Then
                                        Druck_OZ = True
                                        Exit For
                                    End If
                                End If

                            Catch ex As Exception
                                Exit For
                            End Try
                        Next
                    End If

                    ' Druck der Positionen nur wenn Ozbereich auch markiert ist...
                    If Druck_OZ = True Then

                        ' Each level block compares the level value of the current OZ with
                        ' start_s5 … start_s1. When they differ, the called routines run from the
                        ' outer-level 2xx routines down to 210, then from the 1xx routine of that
                        ' level down to 110.
                        If G_ST5 = start_s5 Then
                        Else
                            ' A change at level 5 runs L_GR210–L_GR250, then L_GR150 down to
                            ' L_GR110. The four blocks below follow the same pattern for one level
                            ' less each time. The blocks are tested one after another, not as else
                            ' branches, so whether a higher change also enters lower blocks
                            ' depends on how these routines leave start_s1 … start_s5.
                            L_GR210()
                            L_GR220()
                            L_GR230()
                            L_GR240()
                            L_GR250()
                            L_GR150()
                            ' KAS113_LSHIFT is run again from this row's OZ after each 1xx
                            ' routine. Every following routine therefore finds the G_ level fields
                            ' filled from the current row.
                            KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                            L_GR140()
                            KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                            L_GR130()
                            KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                            L_GR120()
                            KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                            L_GR110()
                        End If

                        ' Level 4 changes run L_GR210–L_GR240, then L_GR140 down to L_GR110.
                        If G_ST4 = start_s4 Then
                        Else
                            L_GR210()
                            L_GR220()
                            L_GR230()
                            L_GR240()
                            L_GR140()
                            KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                            L_GR130()
                            KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                            L_GR120()
                            KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                            L_GR110()
                        End If

                        ' Level 3 changes run L_GR210–L_GR230, then L_GR130 down to L_GR110.
                        If G_ST3 = start_s3 Then
                        Else
                            L_GR210()
                            L_GR220()
                            L_GR230()
                            L_GR130()
                            KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                            L_GR120()
                            KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                            L_GR110()
                        End If

                        ' Level 2 changes run L_GR210 and L_GR220, then L_GR120 and L_GR110.
                        If G_ST2 = start_s2 Then
                        Else
                            L_GR210()
                            L_GR220()
                            L_GR120()
                            KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                            L_GR110()
                        End If

                        ' A level 1 change only runs L_GR210 and then L_GR110.
                        If G_ST1 = start_s1 Then
                        Else
                            L_GR210()
                            L_GR110()
                        End If

                        ' The new row takes the column layout of the print table. This method adds
                        ' only rows with A_KZ "OZ". Rows with other A_KZ values that the Excel
                        ' step reads come from the level routines.
                        Dim drDRUCK As DataRow = LLDRUCK.Tables("KABPOS").NewRow

                        drDRUCK.Item("Verbindung") = Verbindung
                        drDRUCK.Item("A_KZ") = "OZ"
                        ' G_DROZ is derived again from the row's OZ just before it is stored,
                        ' because the level routines called above may have changed the G_ fields.
                        KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        drDRUCK.Item("A_OZ") = G_DROZ
                        drDRUCK.Item("A_KURZTEXT") = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim

                        ' With RTF active, the stored RTF long text is used. A trimmed empty
                        ' string counts as Nothing in the VB comparison, so it falls back to the
                        ' plain LANG text. That text passes through the RTB control, and the
                        ' control's Rtf output is stored. Without RTF the plain text always goes
                        ' that route.
                        If RTF_AKTIV = True Then
                            drDRUCK.Item("A_LANGTEXT") = iBSStr(dtKABPOS.Rows(i).Item("RTF_LANG")).Trim         'RTF-Langtext Format
                            If drDRUCK.Item("A_LANGTEXT") = Nothing Then
                                RTB.Text = iBSStr(dtKABPOS.Rows(i).Item("LANG")).Trim                'Standard Text Format
                                drDRUCK.Item("A_LANGTEXT") = RTB.Rtf
                            End If
                        Else
                            RTB.Text = iBSStr(dtKABPOS.Rows(i).Item("LANG")).Trim                'Standard Text Format
                            drDRUCK.Item("A_LANGTEXT") = RTB.Rtf
                        End If

                        ' The note query runs once per printed row and reads only the first
                        ' matching KABPON row. A failure is ignored and leaves A_NOTIZ unset.
                        If CB_NOTIZ.Checked = True Then                        'Positionsnotiz dazu lesen
                            Using cmdKABPON As New OdbcCommand
                                Try
                                    cmdKABPON.Connection = cnnPGMKAIBS
                                    cmdKABPON.CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                    cmdKABPON.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                    cmdKABPON.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                    cmdKABPON.Parameters.Add("OZ", OdbcType.Char).Value = dtKABPOS.Rows(i).Item("OZ")
                                    cmdKABPON.CommandType = System.Data.CommandType.Text
                                    daKABPON.SelectCommand = cmdKABPON

                                    dtKABPON = New DataTable
                                    daKABPON.Fill(dtKABPON)
                                    If dtKABPON.Rows.Count > 0 Then
                                        drDRUCK.Item("A_NOTIZ") = iBSStr(dtKABPON.Rows(0).Item("NOTIZ")).Trim
                                    End If
                                Catch ex As Exception
                                End Try
                            End Using

                        Else
                            drDRUCK.Item("A_NOTIZ") = Nothing
                        End If

                        ' Quantity and unit hours are kept as numbers for the share calculation
                        ' below. The A_ fields receive formatted strings with thousands separators
                        ' and, for hours, a trailing " h".
                        Gesamt_Menge = iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE"))
                        Gesamt_EH = iBSDec(dtKABPOS.Rows(i).Item("STD_VOR"))
                        drDRUCK.Item("A_LV_MENGE") = iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000")
                        drDRUCK.Item("A_ME") = iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim
                        drDRUCK.Item("A_EH") = iBSDec(dtKABPOS.Rows(i).Item("STD_VOR")).ToString("###,###,##0.00") & " h"

                        ' With CB_KAL, a calculated unit price of 0 falls back to EP_ZIEL. When
                        ' CB_FAK is also checked, the block after it overwrites both the printed
                        ' price and Gesamt_Preis with EP_FAK.
                        If CB_KAL.Checked = True Then
                            If iBSDec(dtKABPOS.Rows(i).Item("EP_KAL")) = 0 Then                                                             'EP-VOR
                                drDRUCK.Item("A_EP") = iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL")).ToString("###,###,##0.00")
                                Gesamt_Preis = iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL"))
                            Else
                                drDRUCK.Item("A_EP") = iBSDec(dtKABPOS.Rows(i).Item("EP_KAL")).ToString("###,###,##0.00")
                                Gesamt_Preis = iBSDec(dtKABPOS.Rows(i).Item("EP_KAL"))
                            End If
                        End If
                        If CB_FAK.Checked = True Then
                            drDRUCK.Item("A_EP") = iBSDec(dtKABPOS.Rows(i).Item("EP_FAK")).ToString("###,###,##0.00")
                            Gesamt_Preis = iBSDec(dtKABPOS.Rows(i).Item("EP_FAK"))
                        End If

                        Try
                            Anteil_Gesamtpreis = 0
                            Anteil_Gesamtaufwand = 0
                            ' These defaults stay in place if anything in the share calculation
                            ' throws, because the Catch is empty.
                            drDRUCK.Item("A_POART") = ""
                            drDRUCK.Item("A_GP") = 0
                            drDRUCK.Item("A_GH") = 0

                            ' Setting PART.Value selects the position type in that control, and
                            ' the NEP flag is then read from its ActiveRow. If no row matches, the
                            ' access throws and the row keeps the defaults above.
                            Me.PART.Value = iBSStr(dtKABPOS.Rows(i).Item("POSART")).Trim
                            ' NEP positions print "***NEP" as total price and add nothing to the
                            ' shares, the sums, the percentages or the Excel hours.
                            If iBSBool(CType(PART.ActiveRow.Cells("NEP").Value, Object)) = True Then
                                Anteil_Gesamtpreis = 0          'POSA wird nur gedruckt, jedoch einheitliche Darstellung!
                                Anteil_Gesamtaufwand = 0
                                drDRUCK.Item("A_GP") = "***NEP"
                                drDRUCK.Item("A_GH") = ""
                                drDRUCK.Item("A_POART") = "NEP"
                            Else
                                ' Units "%", "pro" and "proz", compared after trimming and
                                ' ignoring case for the last two, turn the quantity into a
                                ' percentage. For example, price 1,200.00 × 5 / 100 gives 60.00,
                                ' and hours 8 × 5 / 100 gives 0.40 h.
                                If iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim = "%" Or iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim.ToLower = "pro" Or iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim.ToLower = "proz" Then
                                    Anteil_Gesamtpreis = Math.Round(Gesamt_Preis * Gesamt_Menge / 100, 2, MidpointRounding.AwayFromZero)
                                    Anteil_Gesamtaufwand = Math.Round(Gesamt_EH * Gesamt_Menge / 100, 2, MidpointRounding.AwayFromZero)
                                    drDRUCK.Item("A_GP") = Math.Round(Gesamt_Preis * Gesamt_Menge / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                                    drDRUCK.Item("A_GH") = Math.Round(Gesamt_EH * Gesamt_Menge / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " h"
                                Else
                                    ' Other units multiply directly and round half away from zero
                                    ' to two places. For example, 12.505 × 2 = 25.01.
                                    Anteil_Gesamtpreis = Math.Round(Gesamt_Preis * Gesamt_Menge, 2, MidpointRounding.AwayFromZero)
                                    Anteil_Gesamtaufwand = Math.Round(Gesamt_EH * Gesamt_Menge, 2, MidpointRounding.AwayFromZero)
                                    drDRUCK.Item("A_GP") = Math.Round(Gesamt_Preis * Gesamt_Menge, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                                    drDRUCK.Item("A_GH") = Math.Round(Gesamt_EH * Gesamt_Menge, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " h"

                                End If

                            End If
                        Catch ex As Exception
                        Finally

                        End Try
                        ' The text and price options only blank the printed strings. The shares
                        ' were worked out before this, so they still reach the totals and
                        ' percentages.
                        If CB_LT.Checked = False Then drDRUCK.Item("A_LANGTEXT") = ""
                        If CB_KT.Checked = False Then drDRUCK.Item("A_KURZTEXT") = ""

                        ' Hours are also blanked when the formatted hours value converts to 0
                        ' through iBSDec.
                        If CB_STD.Checked = False Or iBSDec(drDRUCK.Item("A_EH")) = 0 Then drDRUCK.Item("A_EH") = "" : drDRUCK.Item("A_GH") = ""
                        If CB_EP.Checked = False Then drDRUCK.Item("A_EP") = "" : drDRUCK.Item("A_GP") = ""

                        ' The N_ fields always carry the raw numbers, so the template has values
                        ' even where the A_ strings were blanked.
                        drDRUCK.Item("N_EP_KAL") = iBSDec(dtKABPOS.Rows(i).Item("EP_KAL"))
                        drDRUCK.Item("N_EP_FAK") = iBSDec(dtKABPOS.Rows(i).Item("EP_FAK"))
                        drDRUCK.Item("N_EP_ZIEL") = iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL"))
                        drDRUCK.Item("N_LV_MENGE") = iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE"))
                        drDRUCK.Item("N_VA_MENGE") = iBSDec(dtKABPOS.Rows(i).Item("VA_MENGE"))
                        drDRUCK.Item("N_SF_MENGE") = iBSDec(dtKABPOS.Rows(i).Item("SF_MENGE"))
                        drDRUCK.Item("N_STD_VOR") = iBSDec(dtKABPOS.Rows(i).Item("STD_VOR"))

                        Try
                            ' No percentage is printed when the denominator is 0, which also
                            ' avoids dividing by zero, or when the position has no price share.
                            If Gesamt_Umsatz_sortsum = 0 Or Anteil_Gesamtpreis = 0 Then                                 ' Prozent-Umsatz
                                drDRUCK.Item("Prozent_Umsatz") = ""
                                drDRUCK.Item("Prozent_Kumuliert") = ""
                            Else
                                ' For example, a share of 250.00 against a total of 10,000.00
                                ' gives 2.50 %. The running total adds the rounded percentages, so
                                ' it follows the printed values, and only rows that show a
                                ' percentage advance it.
                                drDRUCK.Item("Prozent_Umsatz") = Math.Round((Anteil_Gesamtpreis * 100) / (Gesamt_Umsatz_sortsum), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " %"
                                Gesamt_Umsatz_kumsum = Gesamt_Umsatz_kumsum + Math.Round((Anteil_Gesamtpreis * 100) / (Gesamt_Umsatz_sortsum), 2, MidpointRounding.AwayFromZero)
                                drDRUCK.Item("Prozent_Kumuliert") = Gesamt_Umsatz_kumsum.ToString("###,###,##0.00") & " %"                             ' Prozent-Umsatz-KUMULIERT
                            End If

                        Catch ex As Exception
                        End Try
                        drDRUCK.Item("Grafik") = ""
                        ' The graphic path is passed on only when the option is set and the stored
                        ' value is not blank.
                        If CB_GRAFIK.Checked = True And iBSStr(dtKABPOS.Rows(i).Item("GRAFIK")).Trim <> "" Then         'Grafikablage einlesen
                            drDRUCK.Item("Grafik") = iBSStr(dtKABPOS.Rows(i).Item("GRAFIK")).Trim
                        End If

                        'Speichern in die DataTable für die Druckausgabe
                        LLDRUCK.Tables("KABPOS").Rows.Add(drDRUCK)

                        ' Aufaddieren GP, GH in den Summen einerseits für die Zusammenfassung unter dem Grid und andererseits...
                        gp1 = gp1 + Anteil_Gesamtpreis : gp2 = gp2 + Anteil_Gesamtpreis : gp3 = gp3 + Anteil_Gesamtpreis : gp4 = gp4 + Anteil_Gesamtpreis : gp5 = gp5 + Anteil_Gesamtpreis : gpg = gpg + Anteil_Gesamtpreis
                        ' The share is added to every level sum at once (gp1–gp5, gh1–gh5) and to
                        ' the grand totals gpg/ghg.
                        gh1 = gh1 + Anteil_Gesamtaufwand : gh2 = gh2 + Anteil_Gesamtaufwand : gh3 = gh3 + Anteil_Gesamtaufwand : gh4 = gh4 + Anteil_Gesamtaufwand : gh5 = gh5 + Anteil_Gesamtaufwand : ghg = ghg + Anteil_Gesamtaufwand

                        ' anzpo counts printed positions that have a non-zero price or quantity.
                        ' It is later passed to L_GRGES.
                        If Gesamt_Preis = 0 And Gesamt_Menge = 0 Then
                        Else
                            anzpo = anzpo + 1
                        End If

                    End If          ' IF Druck_OZ = TRUE 

                Next i

            Catch ex As Exception
                ' An exception anywhere in the loop stops it. The closing level calls and the
                ' output below still run with the rows built so far.
                Dim StackTra As New StackTrace()
                Dim blub As New GL.Fehlermeldung(StackTra, ex, False, Messagetxt)
            End Try

            ' These calls after the last row run the outer-level routines once more before the
            ' grand total.
            L_GR210()
            L_GR220()
            L_GR230()
            L_GR240()
            L_GR250()

            'Grand Total
            L_GRGES(anzpo)

            ' From here the print table is complete. The steps below only decide where it goes.
            F8.Text = "F8: OK"
            L_PB_ANZ("AUS", 0)                              'ProgressBar 

            Cursor.Current = Cursors.Default
            ' ENDE der Druckbearbeitung

            Try
                ' plausibilisieren der Ausgabeparameter für die Formularafunktion....

                'Übergabeparameter für LL Druckroutinenen festlegen....
                Dim LL_DruckDateiTyp As GL.LLAufruf.CLSAusgabeFormat = GL.LLAufruf.CLSAusgabeFormat.Nochfragen
                ' The checkboxes take effect in this order of precedence: PDF, preview, Excel,
                ' XML. Excel leaves the format at Nochfragen because that branch returns before
                ' the report call.
                If CB_PDF.Checked = True Then                               'DRUCK in PDF_Datei (Siehe...)
                    LL_DruckDateiTyp = GL.LLAufruf.CLSAusgabeFormat.PDFDatei
                ElseIf CB_VOR.Checked = True Then                           'Druckvorschau auf dem Schirm (Siehe...)
                    LL_DruckDateiTyp = GL.LLAufruf.CLSAusgabeFormat.Bildschirm
                ElseIf CB_EXL.Checked = True Then                           'Excel Aufbereitung (Siehe...)
                ElseIf CB_DRW.Checked = True Then                           'XML Datei für DRW Export (Siehe...)
                    LL_DruckDateiTyp = GL.LLAufruf.CLSAusgabeFormat.XMLDatei
                Else                                                        'Direkt auf den Drucker (Siehe...)
                    LL_DruckDateiTyp = GL.LLAufruf.CLSAusgabeFormat.Drucker
                End If
                ' The template folder is put into the shared GL variable before the report is
                ' started.
                GL.iBSVariable.GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN

                ' Vorlagendatei (...LST-Datei) erneut ableiten...
                Dim fileparts2 As String() = CType(DD_DV.Value, Object).Split(New String() {"-->"}, StringSplitOptions.None)                                         'Trennen der Dateinamen (und SQL Verbindung)
                ' The template name is worked out again the same way as at the top of the method.
                Dim Dateiname As String = DRUCKVORLAGEN & "\" & fileparts2(0) & ".LST" 'Test auf vorhandensein der Druckvorlage (sonst Fehlermeldung...)

                Dim res As String = ""
                Dim excelFileName As String

                ' Without a project file folder, or with CB_BA unchecked, the output goes to one
                ' fixed PDF name per user in TMPDIR. An existing copy has to be deleted first.
                If BAUAKTE_PROJEKT = "" Or Me.CB_BA.Checked = False Then                                          'Normaler Anwender-Temp-Pfad
                    res = TMPDIR & "KAL113_" & AppVar.BENUTZER & ".PDF"                                            'Eine PDF-Datei erzeugen für die Druckausgabe im temporären Verzeichis....
                    If System.IO.File.Exists(res) Then
                        Try
                            System.IO.File.Delete(res)
                        Catch E As Exception
                            ' A failed delete leads to a scan of all windowed processes. A process
                            ' matches if its name contains "acrord32", or if its name is contained
                            ' in either PDF viewer setting. The check searches the setting for the
                            ' process name, not the other way round.
                            For Each p As Process In System.Diagnostics.Process.GetProcesses
                                If p.MainWindowHandle <> IntPtr.Zero Then
                                    If p.ProcessName.ToLower.IndexOf("acrord32") >= 0 Or PDFVIEWER.ToLower.IndexOf(p.ProcessName.ToLower) >= 0 Or PDFVIEWER_USER.ToLower.IndexOf(p.ProcessName.ToLower) >= 0 Then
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
                                        ' Only the first matching process is offered for closing.
                                        ' Closing kills it and waits 500 ms so the file handle can
                                        ' be released before the retry.
                                        If DollarStatus = 1 Then            ' Ja
                                            p.Kill()
                                            Threading.Thread.Sleep(500)
                                            Exit For
                                        Else
                                            ' Refusing leaves the method right away, without
                                            ' calling L_ENDE.
                                            Return                          ' Nein
                                        End If
                                    End If
                                End If
                            Next
                        End Try
                        ' The second delete covers both the case with no matching viewer and the
                        ' case where killing did not free the file. A further failure ends the
                        ' run.
                        Try
                            System.IO.File.Delete(res)
                        Catch ex As Exception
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
                            Return
                        End Try
                    End If
                Else
                    Dim Monat As String
                    Dim Tag As String
                    Dim Stunde As String
                    Dim Minute As String
                    Dim Sekunde As String
                    Dim IntR As Integer
                    IntR = 0
                    ' Each part is padded by hand to two digits, so month 3 becomes "03" and
                    ' minute 7 becomes "07". The name reads year_MM_dd__HH_mm_ss. Every part is
                    ' read from a separate DateTime.Now call.
                    Monat = DateTime.Now.Month
                    IntR = Monat.Length
                    If IntR = 1 Then Monat = 0 & Monat
                    Tag = DateTime.Now.Day
                    IntR = Tag.Length
                    If IntR = 1 Then Tag = 0 & Tag
                    Stunde = DateTime.Now.Hour
                    IntR = Stunde.Length
                    If IntR = 1 Then Stunde = 0 & Stunde
                    Minute = DateTime.Now.Minute
                    IntR = Minute.Length
                    If IntR = 1 Then Minute = 0 & Minute
                    Sekunde = DateTime.Now.Second
                    IntR = Sekunde.Length
                    If IntR = 1 Then Sekunde = 0 & Sekunde
                    Dim sDateTime As String
                    sDateTime = DateTime.Now.Year & "_" & Monat & "_" & Tag & "__" & Stunde & "_" & Minute & "_" & Sekunde

                    ' This path has no file extension and keeps each earlier file, since the
                    ' timestamp makes the name new on each run. The Word step below adds ".pdf"
                    ' when it is missing.
                    res = BAUAKTE_PROJEKT & "\" & sDateTime & "_LV Positionen_[" & AppVar.BENUTZER & "]"
                    If System.IO.Directory.Exists(BAUAKTE_PROJEKT) = False Then
                        System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
                    End If
                End If

                ' The Excel path ignores the report template. It rebuilds LLDRUCK's rows as a flat
                ' table, shows it in DRANZ, exports that grid and opens Excel.
                If CB_EXL.Checked = True Then                        'Verkürzte Feldausgabe zur weiteren Bearbeitung in Excel...
                    iBS_SetStatusText("Tabellenaufbereitung für Excel aktiv...") : Refresh()
                    ' Tabelle anlegen, die als Datasource für das Ultraanzeige-Grid dient...
                    dtPOS = New DataTable("POS")
                    ' The column keys are used only for the grid and the Excel export. GRU holds a
                    ' group code: 110 for the heading and V rows, 210 for S/GS/MW rows, and 100
                    ' for positions.
                    dtPOS.Columns.Add("GRU", GetType(String)) : dtPOS.Columns.Add("DOZ", GetType(String))
                    dtPOS.Columns.Add("LVM", GetType(Decimal)) : dtPOS.Columns.Add("ME_", GetType(String))
                    dtPOS.Columns.Add("BEZ", GetType(String)) : dtPOS.Columns.Add("ART", GetType(String))
                    dtPOS.Columns.Add("EP_", GetType(Decimal)) : dtPOS.Columns.Add("GP_", GetType(Decimal))
                    dtPOS.Columns.Add("EH_", GetType(Decimal)) : dtPOS.Columns.Add("GH_", GetType(Decimal))
                    'Dateiname für Excel und Desktop vorbereiten
                    Dim filenameExcel As String = TMPDIR & AppVar.BENUTZER
                    excelFileName = filenameExcel & ".xls"
                    ' The grid is detached before the new table is filled and attached again once
                    ' all rows are in.
                    DRANZ.DataSource = Nothing
                    drPOS = dtPOS.NewRow : drPOS.Item("GRU") = "110"
                    ' The heading row combines the project number, KUBEZ1 from the first dtKABPRO
                    ' row, and today's date. It assumes dtKABPRO has at least one row.
                    drPOS.Item("BEZ") = iBSStr(PROJEKT_NR).Trim & " / " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & " / " & Date.Today.ToString("dd.MM.yyyy")
                    dtPOS.Rows.Add(drPOS)
                    'Einlesen Kurz/Langtexte und P-Ankopf
                    For i = 0 To LLDRUCK.Tables("KABPOS").Rows.Count - 1
                        ' A_KZ values V1–V5 become text-only rows with their OZ and short text.
                        If iBSStr(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_KZ")).Trim = "V1" Or iBSStr(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_KZ")).Trim = "V2" Or _
                        iBSStr(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_KZ")).Trim = "V3" Or iBSStr(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_KZ")).Trim = "V4" Or iBSStr(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_KZ")).Trim = "V5" Then
                            drPOS = dtPOS.NewRow : drPOS.Item("GRU") = "110" : drPOS.Item("DOZ") = LLDRUCK.Tables("KABPOS").Rows(i).Item("A_OZ")
                            drPOS.Item("BEZ") = LLDRUCK.Tables("KABPOS").Rows(i).Item("A_KURZTEXT") : drPOS.Item("ART") = "  "
                            dtPOS.Rows.Add(drPOS)
                        ElseIf iBSStr(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_KZ")).Trim = "S1" Or iBSStr(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_KZ")).Trim = "S2" Or _
                        iBSStr(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_KZ")).Trim = "S3" Or iBSStr(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_KZ")).Trim = "S4" Or iBSStr(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_KZ")).Trim = "S5" Or _
                        iBSStr(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_KZ")).Trim = "GS" Or iBSStr(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_KZ")).Trim = "MW" Then
                            ' Sum rows (S1–S5, GS, MW) carry their total price. Their hours are
                            ' taken from the text before the first space in strings like "12.50
                            ' h", and become 0 if that fails.
                            drPOS = dtPOS.NewRow : drPOS.Item("GRU") = "210" : drPOS.Item("DOZ") = LLDRUCK.Tables("KABPOS").Rows(i).Item("A_OZ")
                            drPOS.Item("BEZ") = LLDRUCK.Tables("KABPOS").Rows(i).Item("A_KURZTEXT") : drPOS.Item("ART") = "  " : drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_GP"))
                            Dim part_x As String()
                            Try
                                part_x = CType(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_GH"), Object).split(" ")
                                drPOS.Item("GH_") = iBSDec(part_x(0))
                            Catch ex As Exception
                                drPOS.Item("GH_") = 0
                            End Try
                            dtPOS.Rows.Add(drPOS)
                        ElseIf iBSStr(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_KZ")).Trim = "OZ" Then
                            ' Position rows copy quantity, unit, text, type and prices. iBSDec
                            ' converts the printed, formatted strings back to numbers.
                            drPOS = dtPOS.NewRow : drPOS.Item("GRU") = "100"
                            drPOS.Item("DOZ") = LLDRUCK.Tables("KABPOS").Rows(i).Item("A_OZ") : drPOS.Item("LVM") = iBSDec(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_LV_MENGE"))
                            drPOS.Item("ME_") = LLDRUCK.Tables("KABPOS").Rows(i).Item("A_ME") : drPOS.Item("BEZ") = LLDRUCK.Tables("KABPOS").Rows(i).Item("A_KURZTEXT")
                            drPOS.Item("ART") = LLDRUCK.Tables("KABPOS").Rows(i).Item("A_POART") : drPOS.Item("EP_") = iBSDec(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_EP"))
                            drPOS.Item("GP_") = iBSDec(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_GP")) : drPOS.Item("EH_") = iBSDec(LLDRUCK.Tables("KABPOS").Rows(i).Item("N_STD_VOR"))
                            drPOS.Item("GH_") = iBSDec(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_GH"))
                            ' Total hours are recomputed as unit hours times quantity, replacing
                            ' the value just set. For percentage units the product is divided
                            ' by 100.
                            If iBSStr(drPOS.Item("ME_")).Trim = "%" Or iBSStr(drPOS.Item("ME_")).Trim.ToLower = "pro" Or iBSStr(drPOS.Item("ME_")).Trim.ToLower = "proz" Then
                                drPOS.Item("GH_") = Math.Round(iBSDec(LLDRUCK.Tables("KABPOS").Rows(i).Item("N_STD_VOR")) * iBSDec(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_LV_MENGE")) / 100, 2, MidpointRounding.AwayFromZero)
                            Else
                                drPOS.Item("GH_") = Math.Round(iBSDec(LLDRUCK.Tables("KABPOS").Rows(i).Item("N_STD_VOR")) * iBSDec(LLDRUCK.Tables("KABPOS").Rows(i).Item("A_LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                            End If
                            ' An empty type becomes two spaces like the other rows. NEP positions
                            ' get 0 hours, even after the calculation above.
                            If iBSStr(drPOS.Item("ART")).Trim = Nothing Then
                                drPOS.Item("ART") = "  "
                            ElseIf iBSStr(drPOS.Item("ART")).Trim = "NEP" Then
                                drPOS.Item("GH_") = 0
                            End If
                            dtPOS.Rows.Add(drPOS)
                        End If
                    Next
                    DRANZ.DataSource = dtPOS

                    Try
                        ' Starten von Excel
                        iBS_SetStatusText("Starten von Excel aktiv...[-->" & excelFileName & "]") : Refresh()
                        ' The export writes the grid as shown to TMPDIR plus the user name plus
                        ' ".xls" and then starts Excel on it. A failure, such as a file already
                        ' open, only shows a message.
                        UltraGridExcelExporter.Export(DRANZ, excelFileName)
                        System.Diagnostics.Process.Start("excel.exe", excelFileName)
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Datei '" & excelFileName & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
                    End Try
                    ' The Excel path ends here, so none of the report, designer, PDF or Word steps
                    ' run for it.
                    L_ENDE()
                    Return

                End If

                Cursor.Current = Cursors.WaitCursor
                iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...") : Refresh()

                ' In designer mode the template opens in the report designer instead of printing.
                ' LLDRUCK is disposed and the method returns without calling L_ENDE.
                If LLDesignerAufrufen = True Then
                    L_LLDESIGNER("", Dateiname)
                    LLDRUCK.Dispose()
                    Return

                Else '── Aufbereitung für LL Berichtserstellung...
                    Cursor.Current = Cursors.WaitCursor
                    iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...") : Refresh()
                    Dim llA As New GL.LLAufruf
                    ' The report gets the template, the LLDRUCK data set with "KOPF", the list
                    ' project type, master fields, the output format and the target path in res. A
                    ' False result shows the path in the error dialog.
                    If llA.Starten(GL.iBSVariable.GLDLLVar.LL_LicensingInfo, GL.iBSVariable.GLDLLVar.Benutzer, _
                                        Dateiname, LLDRUCK, "KOPF", LlProject.List, LlAutoMasterMode.AsFields, LL_DruckDateiTyp, res) = False Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                        PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
                        PutItemID(ASKText, "T2", res)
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
                    Else
                        ' After success, PDF_Anzeige is given the target path with mode "A".
                        PDF_Anzeige("A", res)
                        ' The Word offer appears only for PDF output with WORD_Aufruf set. Here B1
                        ' "Ja" gives DollarStatus 2.
                        If CB_PDF.Checked = True And WORD_Aufruf = True Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "Nein")
                            PutItemID(ASKText, "B1", "Ja")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "?")
                            DollarStatus = 0
                            ASK()
                            If DollarStatus = 2 Then            ' WORD-Verarbeitung...

                                Try         'Starten der Anwendung Winword mit dem Pfad deer pdf-Datei
                                    ' The path is quoted so spaces survive. ".pdf" is added for
                                    ' the project folder name, which has no extension.
                                    If res.ToLower.IndexOf(".pdf") >= 0 Then
                                        System.Diagnostics.Process.Start("WINWORD.EXE", """" & res & """")
                                    Else
                                        System.Diagnostics.Process.Start("WINWORD.EXE", """" & res & ".pdf""")
                                    End If

                                Catch ex As Exception
                                    Dim StackTra As New StackTrace()
                                    Dim I_Err As New GL.Fehlermeldung(StackTra, ex, False, Messagetxt)
                                End Try

                            End If
                        End If
                    End If

                End If

            Catch eks As Exception
                ' Exceptions from the output stage go to the shared error report, and L_ENDE still
                ' runs after it.
                Dim StackTra As New StackTrace()
                Dim blub As New GL.Fehlermeldung(StackTra, eks, False, Messagetxt)
            End Try
            ' L_ENDE is reached after a normal print, a failed report call and a caught output
            ' exception.
            L_ENDE()
        End If
    End Sub
End Class
