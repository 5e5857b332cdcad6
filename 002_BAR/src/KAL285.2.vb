' Builds a bidder comparison for the one trade marked in the grid GWANZ. The output is either a
' report produced through LLAufruf or a semicolon-separated text file for Excel. L_DRUCKEN first
' checks that the template chosen in DD_DV exists and that exactly one row has DRU set. It then
' reads that trade's bidder positions from KABGOZ over ODBC, collects the distinct bidders into
' dtBI, and walks the positions in OZ order, calling L_GR110 once per distinct OZ and L_GR210,
' L_GR220 and L_GR250 at group changes and at the end. Shared form state ties it together: LLDRUCK
' and its POSITION table, dtEX for the text export, drucken_aktiv as the cancel signal, and
' DollarStatus holding the button pressed in each ASK dialog.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Imports Infragistics
Imports combit.Reporting

Imports System.IO

Imports System.Drawing.Printing

Partial Public Class KAL285
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Holds one double-quote character, since a doubled quote inside a VB string literal stands
    ''' for a single quote. It wraps file paths handed to PDF_Anzeige and WINWORD.EXE so that paths
    ''' containing spaces stay one argument.
    ''' </summary>
    Private Const AnfuehrungsZ As String = """"

#Region "Subs"
    ''' <summary>
    ''' Runs the whole print in one pass. On every early exit after drucken_aktiv is set, the caller
    ''' relies on the F7/F8 captions, cursor and status text being reset the way the exit paths
    ''' below do it.
    ''' </summary>
    Private Sub L_DRUCKEN()
        ' #######################################################################################################################
        ' Drucken der Daten
        ' #######################################################################################################################
        '
        ' ñMODUL: KAL285/L_DRUCKEN() 
        '
        Dim POSIT As Integer
        ' VB names are case-insensitive, so the character filter loop "For I" further down reuses
        ' this variable.
        Dim i As Integer
        '  
        Dim STR() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        Dim Vorlage As String = DRUCKVORLAGEN & "\" & STR(0) & ".LST"
        '

#Disable Warning BC42105 ' Funktionsergebnis wird nie zurückgegeben.
#Disable Warning BC42105 ' Funktionsergebnis wird nie zurückgegeben.

        ' ### LL Topic ##########################################################################################
        If System.IO.File.Exists(Vorlage) = False Then
            ' Every message in this method follows the same pattern: ASKText is filled with
            ' PutItemID, T keys carry text lines, B keys button captions, BI a kind code, and ASK
            ' shows it. DollarStatus is set to 0 beforehand; afterwards it holds the number of the
            ' pressed button, so B1 gives 1 and B2 gives 2.
            ASKText = ""
            PutItemID(ASKText, "T1", "Die Druckvorlagendatei '" & DD_DV.Value & "' ist nicht vorhanden!")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B1", "OK")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "B6", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            Exit Sub
        End If
        ' ### Ende LL Topic #####################################################################################

        Dim AnzahlMarkiert As Integer = 0
        ' Counts the rows whose DRU check cell is True. The checks below need this count to be
        ' exactly 1.
        For Each R2 In Me.GWANZ.Rows
            If R2.Cells("DRU").Value = True Then
                AnzahlMarkiert += 1
            End If
        Next

        ' Zero and more than one marked trades are both refused with a message. Focus goes back to
        ' the grid so the user can correct the marks before anything has been changed.
        If AnzahlMarkiert = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T1", "Keine markierten Gewerke zum Drucken gefunden.")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B1", "OK")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "B6", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            GWANZ.Focus()
            Exit Sub
        ElseIf AnzahlMarkiert > 1 Then
            ASKText = ""
            PutItemID(ASKText, "T1", "Bitte nur genau '1' Gewerk markieren.")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B1", "OK")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "B6", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            GWANZ.Focus()
            Exit Sub
        End If

        ' Set before the long loop. Anything that clears drucken_aktiv while Application.DoEvents
        ' lets UI events run is seen as a cancel request in the position loop.
        drucken_aktiv = True
        ' Shows the marked count next to the key, e.g. "F8: OK [1]". F7 is relabelled so the same
        ' key now means cancel.
        F8.Text = "F8: OK" & " [" & AnzahlMarkiert & "]"
        Me.iBS_SetStatusText("Drucken der Daten aktiv...")
        F7.Text = "F7: Abbrechen"
        Cursor.Current = Cursors.WaitCursor

        ' LLDRUCK und die Struktur der Liste definieren
        '          ------------
        L_DEF_TAB()
        ' Both calls come before any row is added to LLDRUCK.Tables("POSITION") below.
        L_DEF_KOP()
        '             ::::::::
        ' ### 2. Printvorschau ##################################################################################
        dtST.Columns.Clear()    ' DataTable für den Datenstrom 1
        ' The columns are cleared first so that a second print in the same session does not add
        ' columns with names that already exist, which DataColumnCollection.Add would reject.
        dtST.Columns.Add("INR", GetType(Int32))
        dtST.Columns.Add("IBZ", GetType(String))
        dtST.Columns.Add("SNR", GetType(String))
        dtST.Columns.Add("SBZ", GetType(String))
        dtST.Columns.Add("SUM", GetType(Decimal))
        dtST.Columns.Add("PRO", GetType(Decimal))
        ' ### Ende Printvorschau ################################################################################


        ' ### Excel #############################################################################################
        If CB_EXL.Checked = True Then
            dtEX.Columns.Clear()    ' DataTable für den Datenstrom 1
            ' Each dtEX row is one line of the export file, written later as SATZ. The "U;" prefix
            ' starts every line added here.
            dtEX.Columns.Add("SATZ", GetType(String))
            '
            dtEX.Rows.Add("U;" & "Preisspiegel vom " & Date.Today & " · " & TimeOfDay)
            ' Reads row 0 of dtKOPF, so dtKOPF must already hold a row when the Excel export is
            ' chosen.
            dtEX.Rows.Add("U;" & "Projekt: " & iBSStr(dtKOPF.Rows(0).Item("Projektnummer_Kurzbezeichnung_1")).Trim)
        End If
        ' ### Ende Excel #########################################################################################


        ' ### LLDRUCK ###########################################################################################
#Disable Warning BC42105 ' Funktionsergebnis wird nie zurückgegeben.
#Disable Warning BC42105 ' Funktionsergebnis wird nie zurückgegeben.
        ' --- Statische Druckvorlage -------------------------------------------------------------------------------
        For Each R4 In Me.GWANZ.Rows

            ' Only the single marked row passes this test, because the count check above has
            ' already refused every other case.
            If R4.Cells("DRU").Value = True Then

                ' ### LLDRUCK POSITION ###################################################################################
                '          :::::::
                Dim R100 As DataRow = LLDRUCK.Tables("POSITION").NewRow
                '
                R100 = LLDRUCK.Tables("POSITION").NewRow
                ' Verbindung is the column that the relation V0 joins between the header and
                ' position tables before output. Without it this row would not be matched to its
                ' header row.
                R100("Verbindung") = Verbindung
                ' Group code "100" together with GNR and BEZ marks this POSITION row as belonging
                ' to the trade itself rather than to a position of it.
                R100("GRUPPE") = "100"
                R100("GEWERK_GNR") = R4.Cells("GNR").Value
                R100("GEWERK_BEZ") = R4.Cells("BEZ").Value
                '
                LLDRUCK.Tables("POSITION").Rows.Add(R100)
                '          ::::::::
                ' ### Ende LLDRUCK POSITION #############################################################################

                If CB_EXL.Checked = True Then
                    If tsm_MH_VA.Checked = True Then
                        ' The quantity source is named in the heading only when tsm_MH_VA is
                        ' checked. The plain variant carries just trade number and name.
                        dtEX.Rows.Add("U;" & "Gewerk: " & R4.Cells("GNR").Value & " / " & R4.Cells("BEZ").Value & " / " & "Mengenherkunft: VA Mengen")
                    Else
                        dtEX.Rows.Add("U;" & "Gewerk: " & R4.Cells("GNR").Value & " / " & R4.Cells("BEZ").Value)
                    End If
                End If

                '###############################################################################################################
                ' Bieterpositionen des jeweiligen Gewerks sammeln
                '###############################################################################################################
                Dim COM100 As New OdbcCommand
                ' If this block fails or finds nothing, the trade row just added to POSITION is
                ' removed again and the UI is reset before leaving.
                Try
                    With COM100
                        .Parameters.Clear()
                        .Connection = cnnPGMKAIBS
                        ' SUB > 0 leaves out rows with SUB 0. Ordering by OZ then SUB keeps all
                        ' bidders' rows for one OZ adjacent, which the duplicate skip in the
                        ' position loop depends on.
                        .CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB > ? ORDER BY OZ ASC, SUB ASC"
                        '
                        .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        ' OdbcCommand binds "?" placeholders by position, not by name, so the
                        ' order of these Add calls must match the order of the "?" marks in
                        ' CommandText.
                        .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        .Parameters.Add("GEWERK", OdbcType.Char).Value = R4.Cells("GNR").Value
                        .Parameters.Add("SUB", OdbcType.Int).Value = 0
                        '
                        .CommandType = CommandType.Text
                    End With
                    '
                    daKABGOZ.SelectCommand = COM100
                    ' A new table per trade means no rows of a previously printed trade are left
                    ' in dtKABGOZ.
                    dtKABGOZ = New DataTable
                    daKABGOZ.Fill(dtKABGOZ)
                    '
                    If dtKABGOZ.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T1", "Keine Bieterpositionen im Gewerk '" & R4.Cells("GNR").Value & "' vorhanden!")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B1", "OK")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "B6", "")
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        '
                        DollarStatus = -1
                        LLDRUCK.Tables("POSITION").Rows.Remove(R100)
                        drucken_aktiv = False
                        Cursor.Current = Cursors.Default
                        F7.Text = "F7: Ende"
                        F8.Text = "F8: OK"
                        Me.iBS_SetStatusText("")
                        Exit Sub
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T1", "Execption im SQL Script [Zeile ~175]!")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B1", "OK")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "B6", "")
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    '
                    LLDRUCK.Tables("POSITION").Rows.Remove(R100)
                    drucken_aktiv = False
                    Cursor.Current = Cursors.Default
                    F7.Text = "F7: Ende"
                    F8.Text = "F8: OK"
                    Me.iBS_SetStatusText("")
                    Exit Sub
                Finally
                    ' Finally also runs on the Exit Sub paths inside Try and Catch, so the command
                    ' is disposed in every case.
                    If Not (COM100 Is Nothing) Then
                        COM100.Dispose()
                    End If
                End Try
                '###############################################################################################################

                ' NEU: Bietersummen
                '#################################
                dtBI = New DataTable
                ' One row per bidder, with INR taken from SUB and SUM from the SUMME of the row
                ' where the bidder first appears. A fresh table per trade and print keeps the
                ' bidders of a previous one out.
                dtBI.Columns.Add("INR", GetType(Int32))
                ' Only INR, BEZ and SUM are filled in this method. GEW, GES, ANZ and FSU start at
                ' 0 here.
                dtBI.Columns.Add("BEZ", GetType(String))
                dtBI.Columns.Add("GEW", GetType(Decimal))
                dtBI.Columns.Add("GES", GetType(Decimal))
                dtBI.Columns.Add("ANZ", GetType(Int32))
                dtBI.Columns.Add("SUM", GetType(Decimal))
                dtBI.Columns.Add("FSU", GetType(Decimal))
                '
                Call L_LESE_AD(iBSInt(dtKABGOZ.Rows(0).Item("SUB")), "XX")
                '
                Dim st_XX_NAME1 As String = ""
                Try
                    ' The name list st_XX_NAME1 starts with the first bidder's name and a trailing
                    ' ";". If adding fails, the error is only reported and the list stays empty.
                    dtBI.Rows.Add(iBSInt(dtKABGOZ.Rows(0).Item("SUB")), xx_name1, 0, 0, 0, dtKABGOZ.Rows(0).Item("SUMME"), 0)
                    st_XX_NAME1 = xx_name1 & ";"
                Catch ex As Exception
                    Dim FM As New Fehlermeldung(New StackTrace, ex)
                End Try
                '#################################
                ' Ende: Bietersummen

                L_PB_ANZ("EIN", dtKABGOZ.Rows.Count)
                For POSIT = 0 To (dtKABGOZ.Rows.Count - 1)
                    Call UPB.PerformStep()
                    ' Anzahl der an der Ausschreibung teilnehmenden Bieter ermitteln:
                    For K = 0 To 1000
                        Try
                            If dtBI.Rows(K).Item("INR") = iBSInt(dtKABGOZ.Rows(POSIT).Item("SUB")) Then
                                '
                                ' bereits vorhanden !!!
                                '
                                Exit For
                            End If
                        Catch ex As Exception
                            ' neuer Bieter -> Eintragen !!!
                            Call L_LESE_AD(iBSInt(dtKABGOZ.Rows(POSIT).Item("SUB")), "XX")
                            '
                            dtBI.Rows.Add(iBSInt(dtKABGOZ.Rows(POSIT).Item("SUB")), xx_name1, 0, 0, 0, dtKABGOZ.Rows(POSIT).Item("SUMME"), 0)
                            ' Appending each new name with ";" keeps st_XX_NAME1 in the same order
                            ' as the dtBI rows. It becomes the bidder columns of the Excel
                            ' heading.
                            st_XX_NAME1 = st_XX_NAME1 & xx_name1 & ";"
                            '
                            Exit For
                        End Try
                    Next K
                    '
                Next
                '############################################
                'NEU: Ende !!!

                '######################################################################################################
                ' Excel:   4. Zeile füllen (Überschriften)
                '######################################################################################################
                If CB_EXL.Checked = True Then

                    ' NEU Excel   4. Zeile füllen (Überschriften) -------------------------------------------------------
                    If CB_EP_LO.Checked = True Then
                        ' The price column is labelled by the checked option: CB_EP_LO gives Lohn,
                        ' CB_EP_MA gives Stoff, otherwise EP. Because st_XX_NAME1 ends in ";",
                        ' "Niedrigster Bieter" follows the last bidder name directly.
                        dtEX.Rows.Add("U;" & "Ordnungszahl;Kurztext;LV-Menge;ME;Po-Art;Lohn;" & st_XX_NAME1 & "Niedrigster Bieter")
                    ElseIf CB_EP_MA.Checked = True Then
                        dtEX.Rows.Add("U;" & "Ordnungszahl;Kurztext;LV-Menge;ME;Po-Art;Stoff;" & st_XX_NAME1 & "Niedrigster Bieter")
                    Else ' CB_EP.Checked = True
                        dtEX.Rows.Add("U;" & "Ordnungszahl;Kurztext;LV-Menge;ME;Po-Art;EP;" & st_XX_NAME1 & "Niedrigster Bieter")
                    End If
                    ' Excel Ende ----------------------------------------------------------------------------------------
                End If
                '######################################################################################################

                ' Aktuelle OZ: sets
                Call KAS113.KAS113_LSHIFT(dtKABGOZ.Rows(0).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                Call KAS113.KAS113_RSHIFT(st_sta, "", G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, "", "")
                '
                Dim AKTUELL_OZ As String = ""
                Try
                    ' One pass over all bidder rows, sorted by OZ. L_GR210 runs whenever the value
                    ' from KAS113_RSHIFT changes, and L_GR110 once per distinct OZ.
                    For POSIT = 0 To (dtKABGOZ.Rows.Count - 1)
                        ' Aktuelle OZ: sets
                        Call KAS113.KAS113_LSHIFT(dtKABGOZ.Rows(POSIT).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        Call KAS113.KAS113_RSHIFT(st_akt, "", G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, "", "")
                        '
                        ' TOPIC: Gewerke ###################################################################################
                        If st_akt <> st_sta Then
                            ' L_GR210 is called before st_sta takes the new value, so it still
                            ' runs while the previous group is current.
                            Call L_GR210()
                            st_sta = st_akt
                        End If
                        ' ### Ende TOPIC ####################################################################################
                        '
                        If AKTUELL_OZ = dtKABGOZ.Rows(POSIT).Item("OZ") Then
                            GoTo WEITER_C
                        End If
                        '
                        Call L_GR110(dtKABGOZ.Rows(POSIT).Item("OZ"), R4.Cells("GNR").Value)
                        '
#Disable Warning BC42351 ' Da für diesen Aufruf keine Zugriffsebene angegeben wurde, wurde der Typ "KAL285" als "Public" geschlossen, um übereinstimmende zugängliche Typen in "System.Windows.Forms, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089" bereitstellen zu können.
                        ' Lets pending window messages run during the long loop, which is the only
                        ' point where a cancel request can change drucken_aktiv before the check
                        ' below.
                        Application.DoEvents()
#Disable Warning BC42351 ' Da für diesen Aufruf keine Zugriffsebene angegeben wurde, wurde der Typ "KAL285" als "Public" geschlossen, um übereinstimmende zugängliche Typen in "System.Windows.Forms, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089" bereitstellen zu können.
                        ' In the confirmation, B1 "OK" gives DollarStatus 1, and the print is
                        ' ended through L_ENDE. B2 "Nicht Abbrechen" sets drucken_aktiv back to
                        ' True, and the loop continues with the next row.
                        If drucken_aktiv = False Then
                            ASKText = ""
                            PutItemID(ASKText, "T1", "Der Druckvorgang wurde vom Benutzer abgebrochen!")
                            PutItemID(ASKText, "T2", "")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B1", "OK")
                            PutItemID(ASKText, "B2", "Nicht Abbrechen")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "B6", "")
                            PutItemID(ASKText, "BI", "I")
                            DollarStatus = 0
                            ASK()
                            If DollarStatus = 1 Then
                                F7.Text = "F7: Ende"
                                '
                                drucken_aktiv = False
                                L_PB_ANZ("AUS", 0)
                                '
                                Cursor.Current = Cursors.Default
                                '
                                L_ENDE()
                                Exit Sub
                            Else
                                drucken_aktiv = True
                            End If
                        End If
                        '
WEITER_C:
                        AKTUELL_OZ = dtKABGOZ.Rows(POSIT).Item("OZ")
                        '
                    Next
                Catch ex As Exception
                    ' An error inside the loop is reported, but the trade is still closed by the
                    ' three calls below with whatever was collected so far.
                    Dim FM As New Fehlermeldung(New StackTrace, ex)
                End Try

                ' L_GR210 otherwise runs only when the group changes, so the last group gets its
                ' call here, before L_GR220 and L_GR250.
                Call L_GR210()
                Call L_GR220()
                Call L_GR250()


            End If

        Next
        ' --- Ende statische Druckvorlage --------------------------------------------------------------------------
        '

        ' ### Excel #############################################################################################
        If CB_EXL.Checked = True Then
            ' With CB_EXL checked the export file is written and the report call below is never
            ' reached.
            Dim Satz As String = ""

            ' The file name is fixed per user with no extension. For example, user "ab" gives
            ' TMPDIR\KAL285ab, and File.CreateText overwrites an earlier file of that name.
            Dim DTAFILE As String = TMPDIR & "\" & "KAL285" & AppVar.BENUTZER

            Dim sw As StreamWriter = System.IO.File.CreateText(DTAFILE)
            For Each dtROW As DataRow In dtEX.Rows
                ' ### LL Post Filter ###########################################################################
                Satz = iBSStr(dtROW("SATZ")).Trim
                ' Umlauts, ß and the superscript 2 and 3 are spelled out in ASCII. Each CR+LF pair
                ' becomes a space so that one dtEX row stays one line in the file.
                Satz = Satz.Replace("ä", "ae")
                Satz = Satz.Replace("ö", "oe")
                Satz = Satz.Replace("ü", "ue")
                Satz = Satz.Replace("Ä", "Ae")
                Satz = Satz.Replace("Ö", "Oe")
                Satz = Satz.Replace("Ü", "Ue")
                Satz = Satz.Replace("ß", "ss")
                Satz = Satz.Replace("m²", "m2")
                Satz = Satz.Replace("m³", "m3")
                Satz = Satz.Replace(vbCr & vbLf, " ")
                '' ### LL Post Filter --> Ende ################################################################
                Dim NSTR As String = ""
                Dim NSTS As String = ""
                ' Every character that compares less than a space is replaced by a space, which
                ' catches a lone CR or LF and tabs. For example, "A" & vbTab & "B" becomes "A B".
                ' Both branches of the inner If give the same result.
                For I = 0 To (Satz.Length - 1)
                    NSTS = Satz.Substring(I, 1)
                    If NSTS < " " Then
                        NSTS = " "
                    End If
                    If NSTR = "" Then
                        NSTR = NSTS
                    Else
                        NSTR = NSTR & NSTS
                    End If
                Next
                Satz = NSTR
                ' XLS_POST_FILTER -------------------------------------------------------------------
                sw.Write(Satz & vbCrLf)
            Next
            ' The writer is closed before the file name is passed on, so the data is flushed and
            ' the file is no longer held open.
            sw.Close()
            '
            If CB_KAX285.Checked Then
                Cursor.Current = Cursors.WaitCursor
                '
                DollarStatus = 0
                '
                VerbindungsOffizier = DTAFILE
                '
                Dim KAPRE As New KAX285
                With KAPRE
                    .ShowInTaskbar = False
                    If tsm_MH_LV.Checked Then
                        .LV_VA = "LV Menge"
                    Else
                        .LV_VA = "VA Menge"
                    End If
                    Try
                        ' This form is disabled while the modal dialog is open. Finally turns it
                        ' back on even when ShowDialog throws.
                        Me.Enabled = False
                        .ShowDialog()
                        .Dispose()
                        VerbindungsOffizier = ""
                    Catch ex As Exception
                        Dim FM As New Fehlermeldung(New StackTrace, ex)
                        Exit Sub
                    Finally
                        Me.Enabled = True
                    End Try
                End With
                ' DollarStatus was set to 0 before the dialog. Unless something changes it while
                ' the dialog runs, this form closes; otherwise it is reset and L_SETZE_VG is
                ' called.
                If DollarStatus = 0 Then Me.Close()
                DollarStatus = 0
                '
                Call L_SETZE_VG()

            Else
                ' ### Starten Excel #################################################################################
                '
                Dim ExcelVorlageDatei As String = Environment.CommandLine.Substring(1, 3) & "IBS\KA\EXCEL\KASEX285.XLS"
                If AppVar.BENUTZER = "tb" Then ExcelVorlageDatei = Environment.CommandLine.Substring(1, 3) & "BAU\EXCEL\KASEX285.XLS"
                If System.IO.File.Exists(ExcelVorlageDatei) = False Then ExcelVorlageDatei = Environment.CommandLine.Substring(1, 3) & "DOTNET\IBSBAR\EXCEL\KASEX285.XLS"
                '
                Dim OBJ1 As XLS_Aufrufe
                ' XLS_Aufrufe is given the template and the data file. Errors raised by Dispose
                ' are ignored so the UI reset below still runs.
                OBJ1 = New XLS_Aufrufe(ExcelVorlageDatei, DTAFILE)
                Try
                    OBJ1.Dispose()
                Catch ex As Exception
                End Try
                '
                ' ### Ende Starten Excel ############################################################################
                '
                L_PB_ANZ("AUS", 0)
                Cursor.Current = Cursors.Default
                '
                drucken_aktiv = False
                F7.Text = "F7: Ende"
                F8.Text = "F8: OK"
                Me.iBS_SetStatusText("")
                L_ENDE()
            End If
        Else


            ' === LL VERBINDUNG ================================================================================
            ' --- LLDRUCK aktualisieren und dier Relation zwischen LLDRUCK-Datenstrom 1 und LLDRUCK-Datenstrom 2 wieder bilden
            '                                          :::::::::
            Try
                ' Adding relation V0 links each header row to its position rows through
                ' Verbindung. If Add throws, for example because the name already exists, the
                ' print stops after the error report.
                LLDRUCK.Relations.Add(New DataRelation("V0", dtKOPF.Columns("Verbindung"), dtPOSITION.Columns("Verbindung")))
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try
            ' === LL DRUCK: ====================================================================================

            Dim CACHE As String = ""
            Try
                ' When more than one output option is checked, the order of these tests decides:
                ' PDF, then preview, then Excel, then CB_DRW, and printer when none is set.
                Dim OPT As LLAufruf.CLSAusgabeFormat = LLAufruf.CLSAusgabeFormat.UserDefinedOutput

                If CB_PDF.Checked = True Then
                    OPT = LLAufruf.CLSAusgabeFormat.PDF
                ElseIf CB_VOR.Checked = True Then
                    OPT = LLAufruf.CLSAusgabeFormat.PREVIEW
                ElseIf CB_EXL.Checked = True Then
                    OPT = LLAufruf.CLSAusgabeFormat.EXCEL
                ElseIf CB_DRW.Checked = True Then
                    OPT = LLAufruf.CLSAusgabeFormat.UserDefinedOutput
                Else
                    OPT = LLAufruf.CLSAusgabeFormat.PRINTER
                End If

                ' The template folder is set in the shared GL settings before the report call
                ' reads them.
                GL.iBSVariable.GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN

                Dim STR_LL() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
                Dim VorlageLL As String = DRUCKVORLAGEN & "\" & STR_LL(0) & ".LST"

                ' Without a BAUAKTE_PROJEKT folder, the output goes to one fixed file per user,
                ' which has to be deleted first. A failed delete is treated as the file still
                ' being open in a viewer.
                If BAUAKTE_PROJEKT = "" Then
                    CACHE = TMPDIR & "KAL285" & "_" & AppVar.BENUTZER & ".PDF"
                    If System.IO.File.Exists(CACHE) = True Then
                        Try
                            System.IO.File.Delete(CACHE)
                        Catch ex As Exception

                            Dim allProcesses() As Process = Process.GetProcesses
                            For Each theProcess As Process In allProcesses
                                ' Only processes with a main window are considered. A match is a
                                ' name containing "acrord32", or a name that occurs inside the
                                ' configured PDFVIEWER or PDFVIEWER_USER string. For example, a
                                ' setting "...\viewer.exe" matches a process named "viewer".
                                If theProcess.MainWindowHandle <> IntPtr.Zero Then
                                    If theProcess.ProcessName.ToLower.IndexOf("acrord32") >= 0 Or _
                                       PDFVIEWER.ToLower.IndexOf(theProcess.ProcessName.ToLower) >= 0 Or _
                                       PDFVIEWER_USER.ToLower.IndexOf(theProcess.ProcessName.ToLower) >= 0 Then

                                        ASKText = ""
                                        PutItemID(ASKText, "T1", "Eine Anzeige dieser Liste ist momentan noch aktiv, kann jetzt aber beendet werden!")
                                        PutItemID(ASKText, "T2", "")
                                        PutItemID(ASKText, "T3", "")
                                        PutItemID(ASKText, "T4", "")
                                        PutItemID(ASKText, "T5", "")
                                        PutItemID(ASKText, "B1", "OK, Anzeige beenden")
                                        PutItemID(ASKText, "B2", "Abbruch")
                                        PutItemID(ASKText, "B3", "")
                                        PutItemID(ASKText, "B4", "")
                                        PutItemID(ASKText, "B5", "")
                                        PutItemID(ASKText, "B6", "")
                                        PutItemID(ASKText, "BI", "?")
                                        DollarStatus = 0
                                        ASK()
                                        ' B1 kills the first matching process and waits 500 ms
                                        ' before the second delete attempt. B2 leaves the method
                                        ' without printing.
                                        If DollarStatus = 1 Then
                                            theProcess.Kill()
                                            System.Threading.Thread.Sleep(500)
                                            Exit For
                                        Else
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            Next

                        End Try
                        ' The second attempt is final. If the file is still locked, the print is
                        ' abandoned with an error message.
                        Try
                            System.IO.File.Delete(CACHE)
                        Catch ex As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T1", "Die Anzeige der Liste ist immer noch aktiv, Abbruch!")
                            PutItemID(ASKText, "T2", "")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B1", "OK")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "B6", "")
                            PutItemID(ASKText, "BI", "F")
                            DollarStatus = 0
                            ASK()
                            Exit Sub
                        End Try
                    End If
                Else
                    ' nach BAUAKTE copieren, wenn diese vorhanden ist!
                    ' Aktuellen Monat etc. als 2 stellige Zahl
                    Dim tmpTextAnzahl As Integer = 0
                    ' Month, day, hour, minute and second are padded to two digits by prefixing 0
                    ' when the converted string has one character. For example, month 3 becomes
                    ' "03" and hour 9 becomes "09". The stamp has the form year_MM_dd__HH_mm_ss.
                    Dim tmpTextMonat As String = Date.Now.Month
                    tmpTextAnzahl = tmpTextMonat.Length
                    If tmpTextAnzahl = 1 Then tmpTextMonat = 0 & tmpTextMonat
                    '
                    Dim tmpTextTag As String = Date.Now.Day
                    tmpTextAnzahl = tmpTextTag.Length
                    If tmpTextAnzahl = 1 Then tmpTextTag = 0 & tmpTextTag
                    '
                    Dim tmpTextStunde As String = Date.Now.Hour
                    tmpTextAnzahl = tmpTextStunde.Length
                    If tmpTextAnzahl = 1 Then tmpTextStunde = 0 & tmpTextStunde
                    '
                    Dim tmpTextMinute As String = Date.Now.Minute
                    tmpTextAnzahl = tmpTextMinute.Length
                    If tmpTextAnzahl = 1 Then tmpTextMinute = 0 & tmpTextMinute
                    '
                    Dim tmpTextSekunde As String = Date.Now.Second
                    tmpTextAnzahl = tmpTextSekunde.Length
                    If tmpTextAnzahl = 1 Then tmpTextSekunde = 0 & tmpTextSekunde
                    '
                    Dim tmpTextDatum As String = Date.Now.Year & "_" & tmpTextMonat & "_" & tmpTextTag & "__" & tmpTextStunde & "_" & tmpTextMinute & "_" & tmpTextSekunde
                    '
                    CACHE = BAUAKTE_PROJEKT & "\" & tmpTextDatum & "_Preisspiegel_" & "[285]_[" & AppVar.BENUTZER & "]"
                    If Directory.Exists(BAUAKTE_PROJEKT) = False Then
                        Try
                            ' If the folder cannot be created, CACHE becomes empty, and that empty
                            ' value is what Starten receives.
                            Directory.CreateDirectory(BAUAKTE_PROJEKT)
                        Catch ex As Exception
                            CACHE = ""
                        End Try
                    End If
                End If

                Cursor.Current = Cursors.WaitCursor
                Me.iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
                ' Refresh repaints now so the wait cursor and status text are visible before the
                ' blocking report call.
                Call Me.Refresh()

                'LLDesigner aufrufen:, zum Anpassen der Liste
                If LLDesignerAufrufen Then
                    ' In designer mode the template is opened for editing instead of producing
                    ' output. The data tables and LLDRUCK are disposed, and the method returns
                    ' without the final UI reset.
                    Call L_LLDESIGNER("", VorlageLL)
                    dtKOPF.Dispose()
                    dtPOSITION.Dispose()
                    LLDRUCK.Dispose()
                    Exit Sub
                End If

                'bestehende Liste mit aktuellem Drucker drucken():
                Me.iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
                Call Me.Refresh()

                Dim Druckausgabe As New LLAufruf

                ' "KOPF" names the root table of LLDRUCK, from which the report reaches the
                ' positions through relation V0. Starten returns False on failure, and the message
                ' then shows the target path CACHE.
                If Not Druckausgabe.Starten(GL.iBSVariable.GLDLLVar.LL_LicensingInfo, GL.iBSVariable.GLDLLVar.Benutzer, VorlageLL, LLDRUCK, "KOPF", LlProject.List, LlAutoMasterMode.AsFields, OPT, CACHE) Then

                    ASKText = ""
                    PutItemID(ASKText, "T1", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                    PutItemID(ASKText, "T2", "(Eventuell ist auch kein Standarddrucker definiert!?)")
                    PutItemID(ASKText, "T3", CACHE)
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B1", "OK")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "B6", "")
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                Else
                    ' Called after every successful Starten, whatever output option was chosen,
                    ' with CACHE wrapped in quotes.
                    Call PDF_Anzeige("A", "" & AnfuehrungsZ & CACHE & AnfuehrungsZ & "")

                    ' Offered only for PDF output when WORD_Aufruf is set. B2 "Ja" gives
                    ' DollarStatus 2.
                    If CB_PDF.Checked And WORD_Aufruf = True Then
                        ASKText = ""
                        PutItemID(ASKText, "T1", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B1", "Nein")
                        PutItemID(ASKText, "B2", "Ja")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "B6", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 2 Then
                            Try
                                ' The ".pdf" test ignores case. A project-folder name without
                                ' extension gets ".pdf" appended before it is quoted for
                                ' WINWORD.EXE.
                                If CACHE.ToLower.IndexOf(".pdf") >= 0 Then
                                    Process.Start("WINWORD.EXE", AnfuehrungsZ & CACHE & AnfuehrungsZ)
                                Else
                                    Process.Start("WINWORD.EXE", AnfuehrungsZ & CACHE & ".pdf" & AnfuehrungsZ)
                                End If
                            Catch EX As Exception
                                Dim FM As New Fehlermeldung(New StackTrace, EX)
                            End Try
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Any unexpected error in the output block is reported, and the method leaves
                ' before the UI reset below.
                Dim FM As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try

            ' The normal end of the report path: the progress display is switched off, the
            ' captions and status text are restored, and L_ENDE is called, as on the Excel path.
            L_PB_ANZ("AUS", 0)
            Cursor.Current = Cursors.Default
            '
            drucken_aktiv = False
            F7.Text = "F7: Ende"
            F8.Text = "F8: OK"
            Me.iBS_SetStatusText("")
            L_ENDE()
            ' ### Ende LL Verbindung ############################################################################
            '
        End If
        ' ### Ende LLDRUCK ######################################################################################
        ' #######################################################################################################################
#Enable Warning BC42105 ' Funktionsergebnis wird nie zurückgegeben.
#Enable Warning BC42105 ' Funktionsergebnis wird nie zurückgegeben.
    End Sub
#End Region

End Class
