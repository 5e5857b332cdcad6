' Builds a semicolon-separated export of project positions within a chosen OZ range and hands it
' to an Excel template. First it forms the lower and upper OZ keys from the von/bis fields with
' KAS113_RSHIFT. It looks up labels for up to eight selected calculation types in the KAANZ grid,
' reads the matching KABPOS rows into dtKABPOS, and writes a title line, a count line and a column
' header line into dtEX. Next it calls L_GR100 for each position that is not a help text, checking
' for cancellation at progress steps. Finally it writes every dtEX row to Pfadname and calls
' OUTEXCEL with the KAPELLMANN.XLS template.
Option Explicit On
Imports BAR.DB.DBTable
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports CYLARIA.ENTW.iBS
Imports VB = Microsoft.VisualBasic


Partial Public Class KAL374K
    Inherits iBSForm

#Region "Funktionen für Druck"

    ''' <summary>
    ''' Aufruf des Excel-Exports
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub L_EXPORT()
        ' AktItem holds ListLine modulo a step size chosen from the row count; a value of zero
        ' marks a row where a progress step is due.
        Dim AktItem As Integer
        Dim KABEZ1 As String = "", KABEZ2 As String = "", KABEZ3 As String = "", KABEZ4 As String = "", KABEZ5 As String = ""
        Dim KABEZ6 As String = "", KABEZ7 As String = "", KABEZ8 As String = ""
        Dim VONOZ As String = "", BISOZ As String = ""
        Dim objKABPOSBefehl As OdbcCommand
        Dim AnzPos As Integer
        Dim ListLine As Integer
        Dim ListRow As DataRow
        Dim ExportDatei As String
        Dim ExportVorlage As String

        Dim TPAKSt As String = ""

        ' Von und Bis OZ setzen
        Call KAS113_RSHIFT(VONOZ, TPAKSt, CStr(ST5_VON.Value), CStr(ST4_VON.Value), CStr(ST3_VON.Value), CStr(ST2_VON.Value), CStr(ST1_VON.Value), CStr(POS_VON.Value), CStr(IND_VON.Value))
        ' TPAKSt is reset so that the BIS call starts from the same empty value as the VON call.
        TPAKSt = ""
        Call KAS113_RSHIFT(BISOZ, TPAKSt, CStr(ST5_BIS.Value), CStr(ST4_BIS.Value), CStr(ST3_BIS.Value), CStr(ST2_BIS.Value), CStr(ST1_BIS.Value), CStr(POS_BIS.Value), CStr(IND_BIS.Value))

        ' Refresh is called so the status text is painted before the blocking label lookup and
        ' database query.
        iBS_SetStatusText("Exportieren aktiv...")
        Me.Refresh()

        'Hinweistexte der Kalkulationsarten
        If KA11.Value <> "" Then
            ' Each filled KA field is matched against the trimmed NUMMER cells of KAANZ, and the
            ' first match's trimmed KBEZ becomes its label. If nothing matches, the label stays
            ' empty and its header columns read only " Brutto", " BGK" and so on.
            For Each AktRow As UltraGridRow In KAANZ.Rows
                If iBSStr(AktRow.Cells("NUMMER").Value).Trim = KA11.Value Then
                    KABEZ1 = iBSStr(AktRow.Cells("KBEZ").Value).Trim
                    Exit For
                End If
            Next
        End If
        If KA21.Value <> "" Then
            For Each AktRow As UltraGridRow In KAANZ.Rows
                If iBSStr(AktRow.Cells("NUMMER").Value).Trim = KA21.Value Then
                    KABEZ2 = iBSStr(AktRow.Cells("KBEZ").Value).Trim
                    Exit For
                End If
            Next
        End If
        If KA31.Value <> "" Then
            For Each AktRow As UltraGridRow In KAANZ.Rows
                If iBSStr(AktRow.Cells("NUMMER").Value).Trim = KA31.Value Then
                    KABEZ3 = iBSStr(AktRow.Cells("KBEZ").Value).Trim
                    Exit For
                End If
            Next
        End If
        If KA41.Value <> "" Then
            For Each AktRow As UltraGridRow In KAANZ.Rows
                If iBSStr(AktRow.Cells("NUMMER").Value).Trim = KA41.Value Then
                    KABEZ4 = iBSStr(AktRow.Cells("KBEZ").Value).Trim
                    Exit For
                End If
            Next
        End If
        If KA51.Value <> "" Then
            For Each AktRow As UltraGridRow In KAANZ.Rows
                If iBSStr(AktRow.Cells("NUMMER").Value).Trim = KA51.Value Then
                    KABEZ5 = iBSStr(AktRow.Cells("KBEZ").Value).Trim
                    Exit For
                End If
            Next
        End If
        If KA61.Value <> "" Then
            For Each AktRow As UltraGridRow In KAANZ.Rows
                If iBSStr(AktRow.Cells("NUMMER").Value).Trim = KA61.Value Then
                    KABEZ6 = iBSStr(AktRow.Cells("KBEZ").Value).Trim
                    Exit For
                End If
            Next
        End If
        If KA71.Value <> "" Then
            For Each AktRow As UltraGridRow In KAANZ.Rows
                If iBSStr(AktRow.Cells("NUMMER").Value).Trim = KA71.Value Then
                    KABEZ7 = iBSStr(AktRow.Cells("KBEZ").Value).Trim
                    Exit For
                End If
            Next
        End If
        If KA81.Value <> "" Then
            For Each AktRow As UltraGridRow In KAANZ.Rows
                If iBSStr(AktRow.Cells("NUMMER").Value).Trim = KA81.Value Then
                    KABEZ8 = iBSStr(AktRow.Cells("KBEZ").Value).Trim
                    Exit For
                End If
            Next
        End If

        ' An empty lower key becomes an all-blank key, and an empty or all-blank upper key becomes
        ' an all-"z" key, so an unset bound leaves the OZ range open on that side. Both keys keep
        ' the colon-separated field widths 3,3,3,3,3,8,3.
        If VONOZ = "" Then VONOZ = "   :   :   :   :   :        :zzz"
        If BISOZ = "" Or BISOZ = "   :   :   :   :   :        :   " Then BISOZ = "zzz:zzz:zzz:zzz:zzz:zzzzzzzz:zzz"

        ' Einlesen der zu druckenden Positionen
        objKABPOSBefehl = New OdbcCommand
        Try
            With objKABPOSBefehl
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' The ? placeholders are bound by position, not by name, so the two parameters
                ' both named "OZ" do not clash. The Add order must stay FIRMA, PROJEKT, lower OZ,
                ' upper OZ, then KZ_STUFE. ORDER BY OZ fixes the order in which positions are
                ' processed.
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? AND KZ_STUFE = ? ORDER BY OZ"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", OdbcType.Char).Value = VONOZ
                .Parameters.Add("OZ", OdbcType.Char).Value = BISOZ
                MacheCmdParameterBool(objKABPOSBefehl, "KZ_STUFE", False)
                .CommandType = CommandType.Text
            End With
            daKABPOS.SelectCommand = objKABPOSBefehl
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' With no rows, a single-button warning is shown through ASK, L_ENDE runs, and the
            ' export stops before anything is written.
            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Positionen im angegebenen Von/Bis Bereich im Projekt gefunden!")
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
                L_ENDE()
                Exit Sub
            End If
        Catch ex As Exception
            ' Any error while reading is reported through Fehlermeldung with the current stack
            ' trace, then L_ENDE runs. The Finally block still disposes the command on this path
            ' and on both early exits.
            Dim st As Diagnostics.StackTrace = New Diagnostics.StackTrace()
            Dim FM As New Fehlermeldung(st, ex)
            L_ENDE()
            Exit Sub
        Finally
            If Not objKABPOSBefehl Is Nothing Then objKABPOSBefehl.Dispose()
        End Try

        ' AnzPos is one less than the row count. For 25 positions, the second line of the file
        ' begins "24;".
        AnzPos = dtKABPOS.Rows.Count - 1

        ' Anzahl der Kalkulationsarten ermitteln
        AnzKA = 0
        ' AnzKA counts the filled KA fields. The header emits one Brutto, BGK, AGK and W+G column
        ' per counted type, so with KA11 and KA31 filled, AnzKA is 2 and each of the four blocks
        ' is two columns wide.
        If KA11.Value <> "" Then AnzKA = AnzKA + 1
        If KA21.Value <> "" Then AnzKA = AnzKA + 1
        If KA31.Value <> "" Then AnzKA = AnzKA + 1
        If KA41.Value <> "" Then AnzKA = AnzKA + 1
        If KA51.Value <> "" Then AnzKA = AnzKA + 1
        If KA61.Value <> "" Then AnzKA = AnzKA + 1
        If KA71.Value <> "" Then AnzKA = AnzKA + 1
        If KA81.Value <> "" Then AnzKA = AnzKA + 1

        ' dtEX is reduced to a single SATZ column, where each row becomes one line of the file.
        ' Here the first line is the title and the second holds "AnzPos;AnzKA;".
        dtEX.Columns.Clear()
        dtEX.Columns.Add("SATZ", GetType(System.String))
        dtEX.Rows.Add(New Object() {"Firma: " & FIRMA & "/Kapellmannliste vom " & Date.Today & "/Projekt: " & PROJEKT_ANZ})
        dtEX.Rows.Add(New Object() {AnzPos & ";" & AnzKA & ";"})
        D2 = "OZ" & ";" &
            "ME" & ";" &
            "PA" & ";" &
            "Kurztext" & ";"
        ' The checkboxes only choose which quantity label appears in the header (LV or VA, Fak. or
        ' SF).
        If CB_SOLL_LV.Checked = True Then
            D2 = D2 & "LV-Menge" & ";"
        Else
            D2 = D2 & "VA-Menge" & ";"
        End If
        D2 = D2 & "90 %" & ";"
        D2 = D2 & "100 %" & ";"
        If CB_IST_MAS.Checked = True Then
            D2 = D2 & "Fak.-Menge" & ";"
        Else
            D2 = D2 & "SF-Menge" & ";"
        End If

        ' Two empty header columns are added after the quantity columns.
        D2 = D2 & ";"
        D2 = D2 & ";"

        D2 = D2 & "EP" & ";"
        ' The calculation-type columns are grouped by kind, not by type: all Brutto columns first,
        ' then all BGK plus their sum, then AGK plus sum, then W+G plus sum, each in KA1 to KA8
        ' order.
        If KA11.Value <> "" Then D2 = D2 & KABEZ1 & " Brutto" & ";"
        If KA21.Value <> "" Then D2 = D2 & KABEZ2 & " Brutto" & ";"
        If KA31.Value <> "" Then D2 = D2 & KABEZ3 & " Brutto" & ";"
        If KA41.Value <> "" Then D2 = D2 & KABEZ4 & " Brutto" & ";"
        If KA51.Value <> "" Then D2 = D2 & KABEZ5 & " Brutto" & ";"
        If KA61.Value <> "" Then D2 = D2 & KABEZ6 & " Brutto" & ";"
        If KA71.Value <> "" Then D2 = D2 & KABEZ7 & " Brutto" & ";"
        If KA81.Value <> "" Then D2 = D2 & KABEZ8 & " Brutto" & ";"
        If KA11.Value <> "" Then D2 = D2 & KABEZ1 & " BGK" & ";"
        If KA21.Value <> "" Then D2 = D2 & KABEZ2 & " BGK" & ";"
        If KA31.Value <> "" Then D2 = D2 & KABEZ3 & " BGK" & ";"
        If KA41.Value <> "" Then D2 = D2 & KABEZ4 & " BGK" & ";"
        If KA51.Value <> "" Then D2 = D2 & KABEZ5 & " BGK" & ";"
        If KA61.Value <> "" Then D2 = D2 & KABEZ6 & " BGK" & ";"
        If KA71.Value <> "" Then D2 = D2 & KABEZ7 & " BGK" & ";"
        If KA81.Value <> "" Then D2 = D2 & KABEZ8 & " BGK" & ";"
        D2 = D2 & "Summe BGK" & ";"
        If KA11.Value <> "" Then D2 = D2 & KABEZ1 & " AGK" & ";"
        If KA21.Value <> "" Then D2 = D2 & KABEZ2 & " AGK" & ";"
        If KA31.Value <> "" Then D2 = D2 & KABEZ3 & " AGK" & ";"
        If KA41.Value <> "" Then D2 = D2 & KABEZ4 & " AGK" & ";"
        If KA51.Value <> "" Then D2 = D2 & KABEZ5 & " AGK" & ";"
        If KA61.Value <> "" Then D2 = D2 & KABEZ6 & " AGK" & ";"
        If KA71.Value <> "" Then D2 = D2 & KABEZ7 & " AGK" & ";"
        If KA81.Value <> "" Then D2 = D2 & KABEZ8 & " AGK" & ";"
        D2 = D2 & "Summe AGK" & ";"
        If KA11.Value <> "" Then D2 = D2 & KABEZ1 & " W+G" & ";"
        If KA21.Value <> "" Then D2 = D2 & KABEZ2 & " W+G" & ";"
        If KA31.Value <> "" Then D2 = D2 & KABEZ3 & " W+G" & ";"
        If KA41.Value <> "" Then D2 = D2 & KABEZ4 & " W+G" & ";"
        If KA51.Value <> "" Then D2 = D2 & KABEZ5 & " W+G" & ";"
        If KA61.Value <> "" Then D2 = D2 & KABEZ6 & " W+G" & ";"
        If KA71.Value <> "" Then D2 = D2 & KABEZ7 & " W+G" & ";"
        If KA81.Value <> "" Then D2 = D2 & KABEZ8 & " W+G" & ";"
        D2 = D2 & "Summe W+G" & ";"
        D2 = D2 & "B" & ";"
        D2 = D2 & "A" & ";"
        D2 = D2 & "N" & ";"
        ' The last header column has no trailing semicolon, unlike all the others.
        D2 = D2 & "E"

        dtEX.Rows.Add(New Object() {D2})

        ' DruckenAktiv is set here and checked inside the loop at each progress step.
        DruckenAktiv = True

        iBS_SetStatusText("Export der Positionen aktiv...")
        Me.Refresh()

        F7.Text = "F7: Abbrechen"
        ' The progress bar is switched on with the full row count and switched off with "AUS" on
        ' both the cancel path and the normal end.
        Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        Windows.Forms.Cursor.Current = Cursors.WaitCursor


        AktItem = 0
        Dim KABPOSRow As DataRow = Nothing

        For ListLine = 0 To dtKABPOS.Rows.Count - 1

            ' Larger results use coarser steps. With 250 rows the step is 50, so progress is
            ' updated at rows 50, 100, 150 and 200.
            If dtKABPOS.Rows.Count < 100 Then
                AktItem = ListLine Mod 10                       ' Zehntel
            ElseIf dtKABPOS.Rows.Count < 500 Then
                AktItem = ListLine Mod 50                       ' Fünfzigstel
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                AktItem = ListLine Mod 100                      ' Hundertstel
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                AktItem = ListLine Mod 200                      ' Zweihundertstel
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                AktItem = ListLine Mod 300                      ' Drei...
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                AktItem = ListLine Mod 400                      ' Vier...
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                AktItem = ListLine Mod 500                      ' Fünf...
            Else
                AktItem = ListLine Mod 1000                     ' Tausendstel
            End If

            ' ListLine > 0 prevents a step at the first row. DoEvents lets pending UI events run
            ' before DruckenAktiv is tested.
            If AktItem = 0 And ListLine > 0 Then
                UPB.PerformStep()
                Call iBS_SetStatusText("Einlesen der Positionen ['" & ListLine & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Me.Refresh()
                System.Windows.Forms.Application.DoEvents()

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
                    ' When ASK leaves DollarStatus at 1, the export stops here without writing the
                    ' file or calling OUTEXCEL. Any other result sets DruckenAktiv back to True
                    ' and processing continues.
                    If DollarStatus = 1 Then
                        F7.Text = "F7: Ende"
                        DruckenAktiv = False
                        Call L_PB_ANZ("AUS", 0)
                        Windows.Forms.Cursor.Current = Cursors.Default
                        F7.PerformClick()
                        Exit Sub
                    Else
                        DruckenAktiv = True
                    End If
                End If

            End If

            KABPOSRow = dtKABPOS.Rows(ListLine)
            ' Rows with POSART "HT" are skipped entirely, so L_GR100 is never called for them.
            If iBSStr(dtKABPOS.Rows(ListLine).Item("POSART")).Trim = "HT" Then Continue For ' wenn es sich um einen Hilfstext handelt, braucht keine Berechnung der Grundpositionen erfolgen
            Call L_GR100(KABPOSRow)
        Next

        Dim LogInfo As String = ""

        ' Die Liste exportieren
        Dim wData As StreamWriter
        Dim sZeile As String

        Try
            ' File.CreateText creates or overwrites Pfadname and writes UTF-8 text.
            wData = File.CreateText(Pfadname)
            For Each ListRow In dtEX.Rows
                sZeile = iBSStr(ListRow.Item("SATZ")).Trim
                'Sonderzeichen ersetzen
                sZeile = sZeile.Replace("ä", "ae")
                sZeile = sZeile.Replace("ö", "oe")
                sZeile = sZeile.Replace("ü", "ue")
                sZeile = sZeile.Replace("Ä", "Ae")
                sZeile = sZeile.Replace("Ö", "Oe")
                sZeile = sZeile.Replace("Ü", "Ue")
                sZeile = sZeile.Replace("ß", "ss")
                sZeile = sZeile.Replace("m²", "m2")
                sZeile = sZeile.Replace("m³", "m3")
                ' An embedded CRLF would split one record across two file lines, so it is replaced
                ' with a space.
                sZeile = sZeile.Replace(vbCrLf, " ") 'Zeilenumbrüche ersetzen, da Absatzende
                ' Non-breaking spaces (character 160) are removed entirely rather than turned into
                ' normal spaces.
                sZeile = sZeile.Replace(ChrW(160), "")
                wData.Write(sZeile & vbCrLf)
            Next
            wData.Close()
        Catch ex As Exception
            Dim st As Diagnostics.StackTrace = New Diagnostics.StackTrace()
            Dim FM As New Fehlermeldung(st, ex)
        End Try

        ' Den Export ausführen
        ExportVorlage = ExcelVerzeichnis & "\KAPELLMANN.XLS"

        ExportDatei = Pfadname

        Call OUTEXCEL(ExportVorlage, ExportDatei)

        ' On the normal path, DruckenAktiv is cleared before F7 is clicked, as on the cancel path,
        ' but the progress bar is switched off only after the click.
        DruckenAktiv = False
        F7.PerformClick()                       ' aufräumen
        Call L_PB_ANZ("AUS", 0)

    End Sub



#End Region

End Class
