' Imports a bill-of-quantities XML file into the form's GAEB_EIN table, binds that table to DTANZ
' and stores the derived OZ mask on the current project. L_XML_EIN reads the file that L_XML_NEU
' produces in separate passes: first the project label, then the first <dp> value, then the
' <length> widths, and finally each section or item start line that carries rnopart=, which goes
' into the local staging table G_dt. After that file is deleted, section numbers are carried down
' to the rows below them, and tag searches turn each staged row into one GAEB_EIN record. Dialogs
' can stop the method before the widths and mask are written to KABPRO and dtKABPRO.
Imports System.Data.Odbc
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.IO
Imports System.Xml

Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Standard Prozeduren"

    '########################################################################################
    '#### EINLESEN XML
    '########################################################################################
    Private Sub L_XML_EIN(ByVal OFD As String)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        iBS_SetStatusText("Einlesen XML aktiv...")
        Refresh()

        ' DataTable.Clear removes the rows but keeps the columns, so the MA column added near the
        ' end of an earlier import is still there. Any rows from L_GAEB_XML_VB come first,
        ' followed by the 01 project row, the 00 mask row and then one record per staged row, in
        ' that order.
        GAEB_EIN.Clear()

        ' Staging table for the fourth pass, with one row per section start line (ART_ 'S') or
        ' item start line (ART_ 'P'). ASS_ holds the section nesting depth, STNR the section
        ' number text, OZ__ and IX__ the item number and index, and TEXT the raw XML lines of the
        ' element. ST5_ to ST1_ receive the level numbers later. LT__, KT__, ME__, LVME and PART
        ' are not written anywhere in this method.
        Dim G_dt As New DataTable
        ' Placeholder only. Text is appended to G_dr only while intV or intP is positive, and both
        ' become positive only after a real section or item row has been created and assigned to
        ' G_dr.
        Dim G_dr As DataRow = G_dt.NewRow
        G_dt.Columns.Add("ART_", GetType(String))
        G_dt.Columns.Add("STNR", GetType(String))
        G_dt.Columns.Add("ASS_", GetType(String))
        G_dt.Columns.Add("ST5_", GetType(String))
        G_dt.Columns.Add("ST4_", GetType(String))
        G_dt.Columns.Add("ST3_", GetType(String))
        G_dt.Columns.Add("ST2_", GetType(String))
        G_dt.Columns.Add("ST1_", GetType(String))
        G_dt.Columns.Add("OZ__", GetType(String))
        G_dt.Columns.Add("IX__", GetType(String))
        G_dt.Columns.Add("LT__", GetType(String))
        G_dt.Columns.Add("KT__", GetType(String))
        G_dt.Columns.Add("ME__", GetType(String))
        G_dt.Columns.Add("LVME", GetType(String))
        G_dt.Columns.Add("PART", GetType(String))
        G_dt.Columns.Add("TEXT", GetType(String))

        iBS_SetStatusText("XML Normierung aktiv...")
        Refresh()

        Dim strINPUT As New StringBuilder
        Dim strXML As String = ""
        ' Every later pass opens OFD with a StreamReader, and the file is deleted after the fourth
        ' pass. From here on, whatever L_XML_NEU returns in strXML is used as a file path, not as
        ' XML text.
        L_XML_NEU(OFD, strXML)
        OFD = strXML

        Dim Zeile As String
        Dim intV, intP As Integer
        Dim intStart, intEnd As Integer

        Dim strOZG_MASKE, strOZG_LVNOSTUFE_5, strOZG_LVNOSTUFE_4, strOZG_LVNOSTUFE_3 As String
        Dim strOZG_LVNOSTUFE_2, strOZG_LVNOSTUFE_1, strOZG_LVNOTEXTMASKE As String
        Dim strOZG_LVNOGESAMT As String

        ' Starts at 0 for this import. It is read after the KABPOS and 'Auftrag' dialogs further
        ' down to decide whether the method stops there.
        DollarStatus = 0

        ' With CB_VB checked, L_GAEB_XML_VB runs on the normalized file. The text in RTB_VB,
        ' stripped of tabs and carriage returns, replaces the LT value of the first GAEB_EIN row.
        ' Any exception here is swallowed, so the import goes on without that text.
        If CB_VB.Checked Then
            'XML Austauschdatei einlesen()
            Try
                L_GAEB_XML_VB(OFD)
                RTB_VB.Text = RTB_VB.Text.Replace(vbTab, "")
                RTB_VB.Text = RTB_VB.Text.Replace(vbCr, "")
                ' GAEB_EIN was cleared above, so a first row can exist here only if L_GAEB_XML_VB
                ' added one. The check keeps Rows(0) from being read on an empty table.
                If GAEB_EIN.Rows.Count > 0 Then
                    GAEB_EIN.Rows(0).Item("LT") = RTB_VB.Text
                End If
            Catch ex As Exception
            End Try
        End If

        Zeile = "" 'XML Datei Zeile
        intV = 0 'Verzeichnisebene
        intP = 0 'Referenzzeilenzähler Anfang
        intStart = 0 'Position Beginn
        intEnd = 0 'Position Ende

        iBS_SetStatusText("Bestimmung der Baumassnahme aktiv...")
        Refresh()
        Dim PROJLBL As String = ""
        'Projektbezeichnung bestimmen
        Try

            ' First pass: finds the project label. The loop ends at the first boqlevel/lot line,
            ' where the label is unknown. It also ends at the first <prjinfo> line, where the
            ' label is searched within that block, or at end of file.
            Using red As TextReader = New StreamReader(OFD)
                While Zeile IsNot Nothing
                    Zeile = red.ReadLine()
                    ' The tests match only text sitting between '>' and '<' on one line, i.e.
                    ' element content such as '<x>BoQLevel</x>'. When such a line comes before any
                    ' <prjinfo>, the 01 row gets '????' as its label.
                    If iBSStr(Zeile).Trim.ToLower.IndexOf(">boqlevel<") >= 0 _
                        Or iBSStr(Zeile).Trim.ToLower.IndexOf(">lot<") >= 0 Then
                        GAEB_EIN.Rows.Add("01", "", "", "", "", "", "", "", "", "", "", "", "????", "", "", "")
                        Exit While
                    Else

                        ' IndexOf's result is turned into a string and compared with 0, which
                        ' Visual Basic does by converting the string back to a number: '-1' fails,
                        ' while '0' or more passes. Once ReadLine returns Nothing at end of file,
                        ' Zeile.ToLower throws. The Catch below then adds the same '????' 01 row
                        ' as the boqlevel case.
                        If iBSStr(Zeile.ToLower.IndexOf("<prjinfo>")).Trim >= 0 Then
                            Dim l As Integer
                            l = 10
                            ' The loop ends only through one of its two Exit While statements.
                            ' PROJLBL keeps the whole trimmed <lblprj> line, tags included. It
                            ' stays empty when </prjinfo> comes first.
                            While l > 0
                                If iBSStr(Zeile).Trim.ToLower.IndexOf("<lblprj>") >= 0 Then
                                    PROJLBL = iBSStr(Zeile).Trim
                                    Exit While
                                End If

                                'Es wurde die Projektbezeichnung NICHT gefunden!
                                If iBSStr(Zeile).Trim.ToLower.IndexOf("</prjinfo>") >= 0 Then Exit While

                                Zeile = red.ReadLine()
                            End While

                            'Prozedur zur Anreicherung/Analyse des Projektnamen aufrufen.
                            L_ANAL(PROJLBL)
                            ' L_ANAL and L_GAEB_XML_SZ both receive PROJLBL before it is stored,
                            ' so the 01 row holds whatever value PROJLBL has after these two
                            ' calls.
                            L_GAEB_XML_SZ(PROJLBL)
                            ' The 01 row carries the label in its 13th value. This is the same
                            ' slot that the 11, 21 and 23 records later fill with detail text.
                            GAEB_EIN.Rows.Add("01", "", "", "", "", "", "", "", "", "", "", "", PROJLBL, "", "", "")
                            ' Exit Try also leaves the Using block, so the reader is disposed and
                            ' the remaining lines are not read. On this path the 01 row is added
                            ' exactly once.
                            Exit Try
                        End If
                    End If
                End While
            End Using

        Catch
            ' Any failure in the first pass, including the end-of-file case described above, still
            ' yields one 01 row with '????' as its label.
            GAEB_EIN.Rows.Add("01", "", "", "", "", "", "", "", "", "", "", "", "????", "", "", "")
        End Try

        iBS_SetStatusText("Bestimmung der Art (83, 84...) aktiv...")
        Refresh()
        Try
            ' Zeile is shared by all passes and is reset before each of them, so each pass runs
            ' even when the previous one stopped at end of file.
            Zeile = ""
            Using red As TextReader = New StreamReader(OFD)
                ' Second pass: only the first line containing '<dp>' is examined, and the loop
                ' stops there in either case.
                While Zeile IsNot Nothing
                    Zeile = red.ReadLine()

                    'Status der Positionspositionen 83 oder 84 verwendet oder nicht?
                    If iBSStr(Zeile).Trim.ToLower.IndexOf("<dp>") >= 0 Then
                        ' GAEB_84 becomes True only when that line holds '<dp>84</dp>'; in every
                        ' other case this pass leaves GAEB_84 unchanged. Its value later decides
                        ' whether items are written as 23 or 21 records.
                        If iBSStr(Zeile).Trim.ToLower.IndexOf("<dp>84</dp>") >= 0 Then
                            'Hier: ist im Text vom XML die 84 enthalten
                            GAEB_84 = True
                            Exit While
                        Else
                            'Hier: ist im Text vom XML die 84 nicht enthalten, also wird von 83 ausgegangen
                            Exit While
                        End If
                    End If

                End While
            End Using
        Catch
        End Try

        '###############################
        'Begin Ermittlung OZ Struktur laut Datei
        'Bestimmung der Stellen der LV Stufen (OZ Abschnittsart); max. Stellen 5 = Deutschland
        iBS_SetStatusText("Bestimmung der OZ Maske aktiv...")
        Refresh()
        ' Third pass: collects the digit widths from the <length> elements of the header. Level
        ' widths are stored in the order they appear, so the first level found goes to intXMLLVST5
        ' even when the file has fewer than five levels. The shift after this pass moves them
        ' down.
        Dim intXMLLVST5, intXMLLVST4, intXMLLVST3, intXMLLVST2, intXMLLVST1 As Integer
        Dim intXMLPOS, intXMLIND As Integer
        intXMLLVST5 = 0
        intXMLLVST4 = 0
        intXMLLVST3 = 0
        intXMLLVST2 = 0
        intXMLLVST1 = 0
        intXMLPOS = 0
        intXMLIND = 0
        Dim ITEM_Status As Integer
        ' ITEM_Status remembers which kind of element the most recent matching line named. That
        ' decides whether a following <length> line is assigned to a level, to the item number or
        ' to the index.
        ITEM_Status = 0 '1 = BOQLEVEL/LOT, 2 = ITEM, 3 = INDEX
        Try
            Zeile = ""
            Using red As TextReader = New StreamReader(OFD)
                While Zeile IsNot Nothing
                    Zeile = red.ReadLine()
                    If iBSStr(Zeile).Trim.ToLower.IndexOf(">boqlevel<") >= 0 _
                        Or iBSStr(Zeile).Trim.ToLower.IndexOf(">lot<") >= 0 Then
                        ITEM_Status = 1
                    ElseIf iBSStr(Zeile).Trim.ToLower.IndexOf(">item<") >= 0 Then
                        ITEM_Status = 2
                    ElseIf iBSStr(Zeile).Trim.ToLower.IndexOf(">index<") >= 0 Then
                        ITEM_Status = 3
                    End If

                    Try
                        ' The line is lowercased and both tags are removed, leaving only the
                        ' number for iBSInt. For example, '<Length>2</Length>' becomes '2'.
                        If iBSStr(Zeile).Trim.ToLower.IndexOf("<length>") >= 0 Then
                            strINPUT.Clear()
                            strINPUT.Append(iBSStr(Zeile).Trim.ToLower)
                            strINPUT.Replace("<length>", "")
                            strINPUT.Replace("</length>", "")
                            If ITEM_Status = 1 Then
                                ' Fills the first slot that is still zero, from intXMLLVST5
                                ' downwards. A width that iBSInt turns into 0 leaves its slot at
                                ' zero, so the next level width lands in that same slot.
                                If intXMLLVST5 = 0 Then
                                    intXMLLVST5 = iBSInt(strINPUT.ToString)
                                Else
                                    If intXMLLVST4 = 0 Then
                                        intXMLLVST4 = iBSInt(strINPUT.ToString)
                                    Else
                                        If intXMLLVST3 = 0 Then
                                            intXMLLVST3 = iBSInt(strINPUT.ToString)
                                        Else
                                            If intXMLLVST2 = 0 Then
                                                intXMLLVST2 = iBSInt(strINPUT.ToString)
                                            Else
                                                ' Once the first four slots are filled, the fifth
                                                ' and every further level width go to intXMLLVST1,
                                                ' each one overwriting the previous value.
                                                intXMLLVST1 = iBSInt(strINPUT.ToString)
                                            End If
                                        End If
                                    End If
                                End If
                            ElseIf ITEM_Status = 2 Then
                                strINPUT.Clear()
                                strINPUT.Append(iBSStr(Zeile).Trim.ToLower)
                                strINPUT.Replace("<length>", "")
                                strINPUT.Replace("</length>", "")
                                intXMLPOS = iBSInt(strINPUT.ToString)
                            ElseIf ITEM_Status = 3 Then
                                strINPUT.Clear()
                                strINPUT.Append(iBSStr(Zeile).Trim.ToLower)
                                strINPUT.Replace("<length>", "")
                                strINPUT.Replace("</length>", "")
                                intXMLIND = iBSInt(strINPUT.ToString)
                                ' The pass stops at the index width. An item width found later in
                                ' the header overwrites an earlier one.
                                Exit While
                            End If
                        End If
                        ' Ends the pass at the end of the header block even when no index width
                        ' was given, leaving intXMLIND at 0.
                        If iBSStr(Zeile).Trim.ToLower.IndexOf("</boqinfo>") >= 0 Then Exit While
                    Catch ex As Exception
                    End Try
                End While
            End Using
        Catch
        End Try
        ' All five level widths are cleared first, because each branch below assigns only the
        ' levels it uses. G_OZPOS and G_OZIND are set in every branch.
        G_OZST1 = 0
        G_OZST2 = 0
        G_OZST3 = 0
        G_OZST4 = 0
        G_OZST5 = 0
        ' Shifts the widths, which were read top-down, so that the deepest level present becomes
        ' G_OZST1. Example: level widths 2 and 2, item 4 and index 1 give intXMLLVST5 = 2 and
        ' intXMLLVST4 = 2. The intXMLLVST4 branch then sets G_OZST2 = 2, G_OZST1 = 2, G_OZPOS = 4
        ' and G_OZIND = 1, leaving G_OZST3 to G_OZST5 at 0.
        If intXMLLVST1 <> 0 Then
            G_OZST5 = intXMLLVST5
            G_OZST4 = intXMLLVST4
            G_OZST3 = intXMLLVST3
            G_OZST2 = intXMLLVST2
            G_OZST1 = intXMLLVST1
            G_OZPOS = intXMLPOS
            G_OZIND = intXMLIND
        ElseIf intXMLLVST2 <> 0 Then
            G_OZST4 = intXMLLVST5
            G_OZST3 = intXMLLVST4
            G_OZST2 = intXMLLVST3
            G_OZST1 = intXMLLVST2
            G_OZPOS = intXMLPOS
            G_OZIND = intXMLIND
        ElseIf intXMLLVST3 <> 0 Then
            G_OZST3 = intXMLLVST5
            G_OZST2 = intXMLLVST4
            G_OZST1 = intXMLLVST3
            G_OZPOS = intXMLPOS
            G_OZIND = intXMLIND
        ElseIf intXMLLVST4 <> 0 Then
            G_OZST2 = intXMLLVST5
            G_OZST1 = intXMLLVST4
            G_OZPOS = intXMLPOS
            G_OZIND = intXMLIND
        ElseIf intXMLLVST5 <> 0 Then
            G_OZST1 = intXMLLVST5
            G_OZPOS = intXMLPOS
            G_OZIND = intXMLIND
        Else
            G_OZPOS = intXMLPOS
            G_OZIND = intXMLIND
        End If
        ' Templates for the mask text. Each present level gets a run of one digit, numbered 1 from
        ' the top level down; positions are shown as 'P' and the index as 'I'.
        strOZG_LVNOGESAMT = "III"
        strOZG_MASKE = "PPPPPPPP"
        strOZG_LVNOSTUFE_5 = ""
        strOZG_LVNOSTUFE_4 = ""
        strOZG_LVNOSTUFE_3 = ""
        strOZG_LVNOSTUFE_2 = ""
        strOZG_LVNOSTUFE_1 = ""
        strOZG_LVNOTEXTMASKE = ""
        ' The caps match the template lengths: three characters for each level and for the index,
        ' and eight for the position. This keeps every Substring(0, n) below within its template.
        If G_OZST5 > 3 Then G_OZST5 = 3
        If G_OZST4 > 3 Then G_OZST4 = 3
        If G_OZST3 > 3 Then G_OZST3 = 3
        If G_OZST2 > 3 Then G_OZST2 = 3
        If G_OZST1 > 3 Then G_OZST1 = 3
        If G_OZPOS > 8 Then G_OZPOS = 8
        If G_OZIND > 3 Then G_OZIND = 3
        '################
        If G_OZST5 > 0 Then
            strOZG_LVNOSTUFE_5 = "111"
            strOZG_LVNOSTUFE_4 = "222"
            strOZG_LVNOSTUFE_3 = "333"
            strOZG_LVNOSTUFE_2 = "444"
            strOZG_LVNOSTUFE_1 = "555"
            strOZG_LVNOTEXTMASKE = strOZG_LVNOSTUFE_5.Substring(0, G_OZST5) +
                                    strOZG_LVNOSTUFE_4.Substring(0, G_OZST4) +
                                    strOZG_LVNOSTUFE_3.Substring(0, G_OZST3) +
                                    strOZG_LVNOSTUFE_2.Substring(0, G_OZST2) +
                                    strOZG_LVNOSTUFE_1.Substring(0, G_OZST1) +
                                    strOZG_MASKE.Substring(0, G_OZPOS) +
                                    strOZG_LVNOGESAMT.Substring(0, G_OZIND)
        ElseIf G_OZST4 > 0 Then
            strOZG_LVNOSTUFE_4 = "111"
            strOZG_LVNOSTUFE_3 = "222"
            strOZG_LVNOSTUFE_2 = "333"
            strOZG_LVNOSTUFE_1 = "444"
            strOZG_LVNOTEXTMASKE = strOZG_LVNOSTUFE_4.Substring(0, G_OZST4) +
                                    strOZG_LVNOSTUFE_3.Substring(0, G_OZST3) +
                                    strOZG_LVNOSTUFE_2.Substring(0, G_OZST2) +
                                    strOZG_LVNOSTUFE_1.Substring(0, G_OZST1) +
                                    strOZG_MASKE.Substring(0, G_OZPOS) +
                                    strOZG_LVNOGESAMT.Substring(0, G_OZIND)
        ElseIf G_OZST3 > 0 Then
            strOZG_LVNOSTUFE_3 = "111"
            strOZG_LVNOSTUFE_2 = "222"
            strOZG_LVNOSTUFE_1 = "333"
            strOZG_LVNOTEXTMASKE = strOZG_LVNOSTUFE_3.Substring(0, G_OZST3) +
                                    strOZG_LVNOSTUFE_2.Substring(0, G_OZST2) +
                                    strOZG_LVNOSTUFE_1.Substring(0, G_OZST1) +
                                    strOZG_MASKE.Substring(0, G_OZPOS) +
                                    strOZG_LVNOGESAMT.Substring(0, G_OZIND)
        ElseIf G_OZST2 > 0 Then
            strOZG_LVNOSTUFE_2 = "111"
            strOZG_LVNOSTUFE_1 = "222"
            strOZG_LVNOTEXTMASKE = strOZG_LVNOSTUFE_2.Substring(0, G_OZST2) +
                                    strOZG_LVNOSTUFE_1.Substring(0, G_OZST1) +
                                    strOZG_MASKE.Substring(0, G_OZPOS) +
                                    strOZG_LVNOGESAMT.Substring(0, G_OZIND)
        ElseIf G_OZST1 > 0 Then
            strOZG_LVNOSTUFE_1 = "111"
            strOZG_LVNOTEXTMASKE = strOZG_LVNOSTUFE_1.Substring(0, G_OZST1) +
                                    strOZG_MASKE.Substring(0, G_OZPOS) +
                                    strOZG_LVNOGESAMT.Substring(0, G_OZIND)
        Else
            strOZG_LVNOTEXTMASKE = strOZG_MASKE.Substring(0, G_OZPOS) +
                                    strOZG_LVNOGESAMT.Substring(0, G_OZIND)
        End If
        Try
            ' The 00 row records the widths and the mask as read from the file, before the
            ' verification step below can clear level widths. A failure is reported through
            ' Fehlermeldung, and the import continues without this row.
            GAEB_EIN.Rows.Add("00", G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, "", "", "", strOZG_LVNOTEXTMASKE, "Eröffnungssatz | OZ Maske", "", "", "")
        Catch ex As Exception
            Dim FF As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
        'ENDE Ermittlung OZ Struktur Datei
        '###############################

        iBS_SetStatusText("Erzeugen der internen XML Tabelle aktiv...")
        Refresh()
        '##### INTERNE XML-TABELLE etc. (SB_GAEBDT_XML_ERSTELLEN)
        Try
            ' Fourth pass: walks every line. It creates one G_dt row per section or item start
            ' line and appends the element's following lines to that row's TEXT. intV tracks
            ' section nesting, intP counts items since the last section start or item end, and q
            ' counts lines for the progress text.
            Dim q, q100 As Integer
            Dim SFXImage As Boolean
            q = 0
            q100 = 0
            SFXImage = False
            Zeile = ""
            Using red As TextReader = New StreamReader(OFD)
                While Zeile IsNot Nothing
                    Zeile = red.ReadLine()
                    q = q + 1
                    q100 = q Mod 100
                    ' Every 100 lines the status text shows the line count, noting when an image
                    ' is being skipped.
                    If q100 = 0 And q > 0 Then
                        If SFXImage Then
                            iBS_SetStatusText("Erzeugen der internen XML Tabelle '" & q & "' (Image überlesen) aktiv...")
                        Else
                            iBS_SetStatusText("Erzeugen der internen XML Tabelle '" & q & "'  aktiv...")
                        End If
                        Refresh()
                    End If

                    'Dieser Block geht alle Zeilen vom XML durch und durchsucht die Kapitelzeilen und die Textzeilen.
                    If iBSStr(Zeile).Trim.ToLower.IndexOf("<image") >= 0 Then SFXImage = True
                    If iBSStr(Zeile).Trim.ToLower.IndexOf("</image") >= 0 Then SFXImage = False
                    If SFXImage Then
                    Else
                        ' A section start needs both '<boqctgy' and 'rnopart=' on the same line.
                        ' Its depth in ASS_ is the nesting level after the increment, so the
                        ' outermost section gets '1'.
                        If iBSStr(Zeile).Trim.ToLower.IndexOf("<boqctgy") >= 0 _
                            And iBSStr(Zeile).Trim.ToLower.IndexOf("rnopart=") >= 0 Then
                            'START
                            intV = intV + 1
                            intP = 0
                            G_dr = G_dt.NewRow
                            'wenn, Abschnittszeile kommt
                            G_dr("ART_") = "S"
                            G_dr("ASS_") = intV.ToString("#####0")
                            ' The section number is the rest of the line after 'rnopart=' (8
                            ' characters), with every quote and '>' removed. For RNoPart="01"> at
                            ' the end of the line, STNR becomes '01'. Any attribute that follows
                            ' RNoPart stays in STNR and is cut off at the first space in the main
                            ' loop.
                            intStart = Zeile.ToLower.IndexOf("rnopart=")
                            strINPUT.Clear()
                            strINPUT.Append(Zeile.Substring(intStart + 8, Zeile.Length - intStart - 8))
                            strINPUT.Replace("""", "") 'trim clear (Anführungszeichen weg)
                            strINPUT.Replace(">", "") 'trim clear (spitze Klammer weg)
                            G_dr("STNR") = strINPUT.ToString
                            'TEXT einfügen:
                            G_dr("TEXT") = Zeile

                            G_dt.Rows.Add(G_dr)
                            '
                        ElseIf iBSStr(Zeile).Trim.ToLower.IndexOf("</boqctgy") >= 0 Then
                            'ENDE
                            intV = intV - 1
                        ElseIf (iBSStr(Zeile).Trim.ToLower.IndexOf("<item id=") >= 0 _
                                Or iBSStr(Zeile).Trim.ToLower.IndexOf("<markupitem id=") >= 0 _
                                Or iBSStr(Zeile).Trim.ToLower.IndexOf("<item") >= 0) _
                                And iBSStr(Zeile).Trim.ToLower.IndexOf("rnopart=") >= 0 Then

                            'START
                            intP = intP + 1
                            ' An item start needs 'rnopart=' plus either '<item' or '<markupitem
                            ' id=' on the same line. intP counts items and is reset when a section
                            ' starts or an item ends.
                            G_dr = G_dt.NewRow
                            'wenn, Positionszeile kommt
                            G_dr("ART_") = "P"
                            intStart = Zeile.ToLower.IndexOf("rnopart=")
                            strINPUT.Clear()
                            strINPUT.Append(Zeile.Substring(intStart + 8, Zeile.Length - intStart - 8))
                            strINPUT.Replace("""", "") 'trim clear (Anführungszeichen weg)
                            strINPUT.Replace(">", "") 'trim clear (spitze Klammer weg)
                            Try
                                ' With an index, the text after removing quotes and '>' looks like
                                ' '0010 RNoIndex=A'. 'rnoindex=' starts at 5, so OZ__ is the first
                                ' 4 characters, '0010'. After every '=' is removed the string is
                                ' '0010 RNoIndexA', and the index starts 8 characters after
                                ' position 5, giving IX__ = 'A'. If either Substring fails, OZ__
                                ' keeps the whole text.
                                If strINPUT.ToString.ToLower.IndexOf("rnoindex=") >= 0 Then
                                    'trim clear Positions Nr bestimmen
                                    intStart = strINPUT.ToString.ToLower.IndexOf("rnoindex=")
                                    'OZ einfügen:
                                    G_dr("OZ__") = iBSStr(strINPUT.ToString.Substring(0, intStart - 1)).Trim
                                    'trim clear IX nummer bestimmen
                                    strINPUT.Replace("=", "")
                                    'IX einfügen:
                                    G_dr("IX__") = iBSStr(strINPUT.ToString.Substring(intStart + 8, strINPUT.ToString.Length - intStart - 8)).Trim
                                Else
                                    'OZ einfügen:
                                    G_dr("OZ__") = strINPUT.ToString
                                End If
                            Catch ex As Exception
                                'OZ einfügen:
                                G_dr("OZ__") = strINPUT.ToString
                            End Try
                            'TEXT einfügen:
                            G_dr("TEXT") = Zeile

                            G_dt.Rows.Add(G_dr)
                            '
                        ElseIf iBSStr(Zeile).Trim.ToLower.IndexOf("</item") >= 0 Then
                            'ENDE
                            intP = 0
                        Else
                            ' Any other line outside an image is appended, without a separator, to
                            ' the row created last, as long as a section or an item is open. After
                            ' '</item' resets intP, lines still inside the section go to that same
                            ' last row, which may be the item just closed.
                            If intV > 0 Or intP > 0 Then
                                G_dr("TEXT") = iBSStr(G_dr("TEXT")).Trim & Zeile
                            End If
                        End If
                    End If
                End While
            End Using
        Catch ex As Exception
            ' A failure stops the pass. The rows staged so far are kept and processed below.
            Dim FF As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
        'Löschen der XML Importdatei
        Try
            ' All four passes are done, so the normalized file is no longer read. A failed delete
            ' is ignored.
            File.Delete(OFD)
        Catch ex As Exception
        End Try

        ' s5 to s1 carry the current section number of each level from one row to the next. The
        ' block below seeds them from the first staged rows. They also supply the level values for
        ' any item row met before a section row resets them.
        Dim s5, s4, s3, s2, s1 As String
        Dim si1, si2 As Integer
        s5 = ""
        s4 = ""
        s3 = ""
        s2 = ""
        s1 = ""
        si1 = 0
        si2 = 0

        'OZ aufsteigend
        If G_OZST5 > 0 Then
            ' Because And does not short-circuit, this condition reads rows 0 to 4 in every case,
            ' so the five-level path needs at least five staged rows. If neither this test nor the
            ' next one holds, si2 stays 0.
            If (G_dt.Rows(0).Item("ART_") = "S" And G_dt.Rows(1).Item("ART_") = "S" And G_dt.Rows(2).Item("ART_") = "S" And G_dt.Rows(3).Item("ART_") = "S" And G_dt.Rows(4).Item("ART_") = "S") Then
                si2 = 5
                s5 = G_dt.Rows(0).Item("STNR")
                s4 = G_dt.Rows(1).Item("STNR")
                s3 = G_dt.Rows(2).Item("STNR")
                s2 = G_dt.Rows(3).Item("STNR")
                s1 = G_dt.Rows(4).Item("STNR")
            ElseIf (G_dt.Rows(0).Item("ART_") = "S" And G_dt.Rows(1).Item("ART_") = "S" And G_dt.Rows(2).Item("ART_") = "S" And G_dt.Rows(3).Item("ART_") = "S" And G_dt.Rows(4).Item("ART_") <> "S") Then
                si2 = 5
                s5 = G_dt.Rows(0).Item("STNR")
                s4 = G_dt.Rows(1).Item("STNR")
                s3 = G_dt.Rows(2).Item("STNR")
                s2 = G_dt.Rows(3).Item("STNR")
                s1 = ""
            End If
        ElseIf G_OZST4 > 0 Then
            ' With four levels, si2 is 4 whatever the first rows are. The leading chain of section
            ' rows gets ST4_ to ST1_ filled, each row showing its own number and the numbers above
            ' it.
            si2 = 4
            If (G_dt.Rows(0).Item("ART_") = "S" And G_dt.Rows(1).Item("ART_") = "S" And G_dt.Rows(2).Item("ART_") = "S" And G_dt.Rows(3).Item("ART_") = "S") Then
                s4 = G_dt.Rows(0).Item("STNR")
                s3 = G_dt.Rows(1).Item("STNR")
                s2 = G_dt.Rows(2).Item("STNR")
                s1 = G_dt.Rows(3).Item("STNR")
                G_dt.Rows(0).Item("ST4_") = s4
                G_dt.Rows(0).Item("ST3_") = ""
                G_dt.Rows(0).Item("ST2_") = ""
                G_dt.Rows(0).Item("ST1_") = ""
                G_dt.Rows(1).Item("ST4_") = s4
                G_dt.Rows(1).Item("ST3_") = s3
                G_dt.Rows(1).Item("ST2_") = ""
                G_dt.Rows(1).Item("ST1_") = ""
                G_dt.Rows(2).Item("ST4_") = s4
                G_dt.Rows(2).Item("ST3_") = s3
                G_dt.Rows(2).Item("ST2_") = s2
                G_dt.Rows(2).Item("ST1_") = ""
                G_dt.Rows(3).Item("ST4_") = s4
                G_dt.Rows(3).Item("ST3_") = s3
                G_dt.Rows(3).Item("ST2_") = s2
                G_dt.Rows(3).Item("ST1_") = s1
            ElseIf (G_dt.Rows(0).Item("ART_") = "S" And G_dt.Rows(1).Item("ART_") = "S" And G_dt.Rows(2).Item("ART_") = "S") Then
                s4 = G_dt.Rows(0).Item("STNR")
                s3 = G_dt.Rows(1).Item("STNR")
                s2 = G_dt.Rows(2).Item("STNR")
                s1 = ""
                G_dt.Rows(0).Item("ST4_") = s4
                G_dt.Rows(0).Item("ST3_") = ""
                G_dt.Rows(0).Item("ST2_") = ""
                G_dt.Rows(0).Item("ST1_") = ""
                G_dt.Rows(1).Item("ST4_") = s4
                G_dt.Rows(1).Item("ST3_") = s3
                G_dt.Rows(1).Item("ST2_") = ""
                G_dt.Rows(1).Item("ST1_") = ""
                G_dt.Rows(2).Item("ST4_") = s4
                G_dt.Rows(2).Item("ST3_") = s3
                G_dt.Rows(2).Item("ST2_") = s2
                G_dt.Rows(2).Item("ST1_") = ""
            ElseIf (G_dt.Rows(0).Item("ART_") = "S" And G_dt.Rows(1).Item("ART_") = "S") Then
                s4 = G_dt.Rows(0).Item("STNR")
                s3 = G_dt.Rows(1).Item("STNR")
                s2 = ""
                s1 = ""
                G_dt.Rows(0).Item("ST4_") = s4
                G_dt.Rows(0).Item("ST3_") = ""
                G_dt.Rows(0).Item("ST2_") = ""
                G_dt.Rows(0).Item("ST1_") = ""
                G_dt.Rows(1).Item("ST4_") = s4
                G_dt.Rows(1).Item("ST3_") = s3
                G_dt.Rows(1).Item("ST2_") = ""
                G_dt.Rows(1).Item("ST1_") = ""
            End If
            '
        ElseIf G_OZST3 > 0 Then
            ' Same pattern for three levels. When only the first two rows are sections, row 0 also
            ' receives s2 in ST2_. The loop below overwrites this with an empty value, because
            ' that row has depth 1.
            si2 = 3
            If (G_dt.Rows(0).Item("ART_") = "S" And G_dt.Rows(1).Item("ART_") = "S" And G_dt.Rows(2).Item("ART_") = "S") Then
                s3 = G_dt.Rows(0).Item("STNR")
                s2 = G_dt.Rows(1).Item("STNR")
                s1 = G_dt.Rows(2).Item("STNR")
                G_dt.Rows(0).Item("ST3_") = s3
                G_dt.Rows(0).Item("ST2_") = ""
                G_dt.Rows(0).Item("ST1_") = ""
                G_dt.Rows(1).Item("ST3_") = s3
                G_dt.Rows(1).Item("ST2_") = s2
                G_dt.Rows(1).Item("ST1_") = ""
                G_dt.Rows(2).Item("ST3_") = s3
                G_dt.Rows(2).Item("ST2_") = s2
                G_dt.Rows(2).Item("ST1_") = s1
            ElseIf (G_dt.Rows(0).Item("ART_") = "S" And G_dt.Rows(1).Item("ART_") = "S") Then
                s3 = G_dt.Rows(0).Item("STNR")
                s2 = G_dt.Rows(1).Item("STNR")
                s1 = ""
                G_dt.Rows(0).Item("ST3_") = s3
                G_dt.Rows(0).Item("ST2_") = s2
                G_dt.Rows(0).Item("ST1_") = ""
                G_dt.Rows(1).Item("ST3_") = s3
                G_dt.Rows(1).Item("ST2_") = s2
                G_dt.Rows(1).Item("ST1_") = ""
            ElseIf (G_dt.Rows(0).Item("ART_") = "S") Then
                s3 = G_dt.Rows(0).Item("STNR")
                s2 = ""
                s1 = ""
                G_dt.Rows(0).Item("ST3_") = s3
                G_dt.Rows(0).Item("ST2_") = ""
                G_dt.Rows(0).Item("ST1_") = ""
            End If
        ElseIf G_OZST2 > 0 Then
            ' Two levels: si2 is 2, and the first one or two section rows get ST2_ and ST1_.
            si2 = 2
            If (G_dt.Rows(0).Item("ART_") = "S" And G_dt.Rows(1).Item("ART_") = "S") Then
                s2 = G_dt.Rows(0).Item("STNR")
                s1 = G_dt.Rows(1).Item("STNR")
                G_dt.Rows(0).Item("ST2_") = s2
                G_dt.Rows(0).Item("ST1_") = ""
                G_dt.Rows(1).Item("ST2_") = s2
                G_dt.Rows(1).Item("ST1_") = s1
            Else
                If G_dt.Rows(0).Item("ART_") = "S" Then
                    s2 = G_dt.Rows(0).Item("STNR")
                    s1 = ""
                    G_dt.Rows(0).Item("ST2_") = s2
                    G_dt.Rows(0).Item("ST1_") = ""
                End If
            End If
        ElseIf G_OZST1 > 0 Then
            ' With one level only s1 is seeded; with no level widths si2 is 0.
            si2 = 1
            If G_dt.Rows(0).Item("ART_") = "S" Then
                s1 = G_dt.Rows(0).Item("STNR")
            End If
        Else
            si2 = 0
        End If

        ' Verification keeps the top si2 level widths. For one to four levels, si2 equals the
        ' number of levels already found, so only widths that are already 0 are cleared. With five
        ' levels whose first staged rows fail both tests above, si2 is 0 and all five level widths
        ' are cleared. The mask text and the 00 row were built earlier and keep the widths read
        ' from the file.
        iBS_SetStatusText("Verifizierung der OZ Maske...")
        Refresh()
        '##### OZ MASKE VERIFIZIEREN (SB_OZ_VERIFIZIEREN)

        If si2 = 5 Then
        ElseIf si2 = 4 Then
            G_OZST5 = 0
        ElseIf si2 = 3 Then
            G_OZST5 = 0
            G_OZST4 = 0
        ElseIf si2 = 2 Then
            G_OZST5 = 0
            G_OZST4 = 0
            G_OZST3 = 0
        ElseIf si2 = 1 Then
            G_OZST5 = 0
            G_OZST4 = 0
            G_OZST3 = 0
            G_OZST2 = 0
        Else
            G_OZST5 = 0
            G_OZST4 = 0
            G_OZST3 = 0
            G_OZST2 = 0
            G_OZST1 = 0
        End If
        'OZ-Stufen auf max. 3 Stellen begrenzen
        If G_OZST5 > 3 Then G_OZST5 = 3
        If G_OZST4 > 3 Then G_OZST4 = 3
        If G_OZST3 > 3 Then G_OZST3 = 3
        If G_OZST2 > 3 Then G_OZST2 = 3
        If G_OZST1 > 3 Then G_OZST1 = 3
        '

        iBS_SetStatusText("Bearbeitung der internen XML Tabelle...")
        Refresh()
        ' Carries the section numbers down. Each section row sets the carry value of its own depth
        ' from STNR, clears the deeper carries and writes all its level columns; each item row
        ' copies the current carries. In every branch with levels, depth 1 maps to the highest
        ' level in use.
        For i As Integer = 0 To G_dt.Rows.Count - 1
            If G_dt.Rows(i).Item("ART_") = "S" Then '== Abschnittsart
                ' With five levels the depth-1 row sets s5 and writes its own ST5_ along with the
                ' cleared ST4_ to ST1_.
                If G_OZST5 > 0 Then
                    If iBSInt(G_dt.Rows(i).Item("ASS_")) = 1 Then
                        s5 = G_dt.Rows(i).Item("STNR")
                        s4 = ""
                        s3 = ""
                        s2 = ""
                        s1 = ""
                        G_dt.Rows(i).Item("ST5_") = s5
                        G_dt.Rows(i).Item("ST4_") = s4
                        G_dt.Rows(i).Item("ST3_") = s3
                        G_dt.Rows(i).Item("ST2_") = s2
                        G_dt.Rows(i).Item("ST1_") = s1
                    ElseIf iBSInt(G_dt.Rows(i).Item("ASS_")) = 2 Then
                        s4 = G_dt.Rows(i).Item("STNR")
                        s3 = ""
                        s2 = ""
                        s1 = ""
                        G_dt.Rows(i).Item("ST5_") = s5
                        G_dt.Rows(i).Item("ST4_") = s4
                        G_dt.Rows(i).Item("ST3_") = s3
                        G_dt.Rows(i).Item("ST2_") = s2
                        G_dt.Rows(i).Item("ST1_") = s1
                    ElseIf iBSInt(G_dt.Rows(i).Item("ASS_")) = 3 Then
                        s3 = G_dt.Rows(i).Item("STNR")
                        s2 = ""
                        s1 = ""
                        G_dt.Rows(i).Item("ST5_") = s5
                        G_dt.Rows(i).Item("ST4_") = s4
                        G_dt.Rows(i).Item("ST3_") = s3
                        G_dt.Rows(i).Item("ST2_") = s2
                        G_dt.Rows(i).Item("ST1_") = s1
                    ElseIf iBSInt(G_dt.Rows(i).Item("ASS_")) = 4 Then
                        s2 = G_dt.Rows(i).Item("STNR")
                        s1 = ""
                        G_dt.Rows(i).Item("ST5_") = s5
                        G_dt.Rows(i).Item("ST4_") = s4
                        G_dt.Rows(i).Item("ST3_") = s3
                        G_dt.Rows(i).Item("ST2_") = s2
                        G_dt.Rows(i).Item("ST1_") = s1
                    ElseIf iBSInt(G_dt.Rows(i).Item("ASS_")) = 5 Then
                        s1 = G_dt.Rows(i).Item("STNR")
                        G_dt.Rows(i).Item("ST5_") = s5
                        G_dt.Rows(i).Item("ST4_") = s4
                        G_dt.Rows(i).Item("ST3_") = s3
                        G_dt.Rows(i).Item("ST2_") = s2
                        G_dt.Rows(i).Item("ST1_") = s1
                    End If
                    '
                ElseIf G_OZST4 > 0 Then
                    ' Depths beyond the number of levels, here 5 or more, match no branch. Such a
                    ' row keeps whatever level columns it already had, and the carries stay as
                    ' they were.
                    If iBSInt(G_dt.Rows(i).Item("ASS_")) = 1 Then
                        s4 = G_dt.Rows(i).Item("STNR")
                        s3 = ""
                        s2 = ""
                        s1 = ""
                        G_dt.Rows(i).Item("ST4_") = s4
                        G_dt.Rows(i).Item("ST3_") = s3
                        G_dt.Rows(i).Item("ST2_") = s2
                        G_dt.Rows(i).Item("ST1_") = s1
                    ElseIf iBSInt(G_dt.Rows(i).Item("ASS_")) = 2 Then
                        s3 = G_dt.Rows(i).Item("STNR")
                        s2 = ""
                        s1 = ""
                        G_dt.Rows(i).Item("ST4_") = s4
                        G_dt.Rows(i).Item("ST3_") = s3
                        G_dt.Rows(i).Item("ST2_") = s2
                        G_dt.Rows(i).Item("ST1_") = s1
                    ElseIf iBSInt(G_dt.Rows(i).Item("ASS_")) = 3 Then
                        s2 = G_dt.Rows(i).Item("STNR")
                        s1 = ""
                        G_dt.Rows(i).Item("ST4_") = s4
                        G_dt.Rows(i).Item("ST3_") = s3
                        G_dt.Rows(i).Item("ST2_") = s2
                        G_dt.Rows(i).Item("ST1_") = s1
                    ElseIf iBSInt(G_dt.Rows(i).Item("ASS_")) = 4 Then
                        s1 = G_dt.Rows(i).Item("STNR")
                        G_dt.Rows(i).Item("ST4_") = s4
                        G_dt.Rows(i).Item("ST3_") = s3
                        G_dt.Rows(i).Item("ST2_") = s2
                        G_dt.Rows(i).Item("ST1_") = s1
                    End If
                ElseIf G_OZST3 > 0 Then
                    If iBSInt(G_dt.Rows(i).Item("ASS_")) = 1 Then
                        s3 = G_dt.Rows(i).Item("STNR")
                        s2 = ""
                        s1 = ""
                        G_dt.Rows(i).Item("ST3_") = s3
                        G_dt.Rows(i).Item("ST2_") = s2
                        G_dt.Rows(i).Item("ST1_") = s1
                    ElseIf iBSInt(G_dt.Rows(i).Item("ASS_")) = 2 Then
                        s2 = G_dt.Rows(i).Item("STNR")
                        s1 = ""
                        G_dt.Rows(i).Item("ST3_") = s3
                        G_dt.Rows(i).Item("ST2_") = s2
                        G_dt.Rows(i).Item("ST1_") = s1
                    ElseIf iBSInt(G_dt.Rows(i).Item("ASS_")) = 3 Then
                        s1 = G_dt.Rows(i).Item("STNR")
                        G_dt.Rows(i).Item("ST3_") = s3
                        G_dt.Rows(i).Item("ST2_") = s2
                        G_dt.Rows(i).Item("ST1_") = s1
                    End If
                ElseIf G_OZST2 > 0 Then
                    ' With two levels, a depth-1 section '01' sets s2 = '01' and clears s1. A
                    ' depth-2 section '02' then sets s1 = '02', so that row and every following
                    ' item get ST2_ = '01' and ST1_ = '02' until the next section row.
                    If iBSInt(G_dt.Rows(i).Item("ASS_")) = 1 Then
                        s2 = G_dt.Rows(i).Item("STNR")
                        s1 = ""
                        G_dt.Rows(i).Item("ST2_") = s2
                        G_dt.Rows(i).Item("ST1_") = s1
                    ElseIf iBSInt(G_dt.Rows(i).Item("ASS_")) = 2 Then
                        s1 = G_dt.Rows(i).Item("STNR")
                        G_dt.Rows(i).Item("ST2_") = s2
                        G_dt.Rows(i).Item("ST1_") = s1
                    End If
                Else
                    ' With no level widths, every section row becomes the single carried level in
                    ' ST1_, whatever its depth.
                    s1 = G_dt.Rows(i).Item("STNR")
                    G_dt.Rows(i).Item("ST1_") = s1
                    '
                End If
                '=================================================
            ElseIf G_dt.Rows(i).Item("ART_") = "P" Then
                '::: Positionsart
                G_dt.Rows(i).Item("ST5_") = s5
                ' Item rows take the carries as they stand, so each item gets the numbers of the
                ' sections that enclose it in the staged order.
                G_dt.Rows(i).Item("ST4_") = s4
                G_dt.Rows(i).Item("ST3_") = s3
                G_dt.Rows(i).Item("ST2_") = s2
                G_dt.Rows(i).Item("ST1_") = s1
            End If
        Next

        ' Paired with one PB_OZ.PerformStep per staged row in the loop below and with the
        ' L_PB_ANZ('AUS', 0) call after that loop.
        L_PB_ANZ("EIN", G_dt.Rows.Count) 'Progressbar-Anzahl GESAMT
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        iBS_SetStatusText("Erzeugen der GAEB Tabelle aktiv...")
        Refresh()

        ' Set before any record is built; this method does not read it again.
        GAEB_TYP = "XML"
        'WRITE GAEBDT_XML
        Dim zq As Integer
        Dim DPB, DPE, anzDetail As Integer
        Dim st5, st4, st3, st2, st1 As String
        Dim oz, ix, ok As String
        Dim pr, [me], rz, ht As String
        Dim ltGAEB_XML, DPT_Inhalt, DT1 As String
        Dim anzt1, anzt2 As Integer
        Dim rb As String
        ' ltGAEB_XML, DPT_Inhalt and rb are reset at the start of every row, while pr, [me], rz
        ' and ok are reset only for item rows. DPB and DPE are reused by every tag search and are
        ' always recomputed before use.
        zq = 0
        DPB = 0
        DPE = 0
        anzDetail = 0
        oz = ""
        ix = ""
        pr = ""
        ok = ""
        rz = ""
        [me] = ""
        ltGAEB_XML = ""
        DPT_Inhalt = ""
        DT1 = ""
        anzt1 = 0
        anzt2 = 0
        rb = ""

        For x As Integer = 0 To G_dt.Rows.Count - 1
            PB_OZ.PerformStep() 'Progressbar-Step
            ' Status text every 10 rows, skipping row 0.
            zq = x Mod 10
            If zq = 0 And x > 0 Then
                iBS_SetStatusText("Auswertung XML ['" & x & "' von'" & G_dt.Rows.Count & " Zeilen'] aktiv...")
                Refresh()
            End If
            'aufbereiten der OZ STUFEN
            st5 = iBSStr(G_dt.Rows(x).Item("ST5_")).Trim
            Try
                ' If row 0 still has an empty ST5_, the value is taken from row 1, which carries
                ' the same s5 when it lies inside the same section. Without a row 1 the error is
                ' ignored.
                If G_OZST5 > 0 And st5 = "" And x = 0 Then
                    st5 = iBSStr(G_dt.Rows(1).Item("ST5_")).Trim
                End If
            Catch ex As Exception
            End Try
            st4 = iBSStr(G_dt.Rows(x).Item("ST4_")).Trim
            st3 = iBSStr(G_dt.Rows(x).Item("ST3_")).Trim
            st2 = iBSStr(G_dt.Rows(x).Item("ST2_")).Trim
            st1 = iBSStr(G_dt.Rows(x).Item("ST1_")).Trim
            oz = iBSStr(G_dt.Rows(x).Item("OZ__")).Trim
            'Trimmt die Vorlaufnullen der OZ Stufen 1 und 2 auf 3 Stellen
            Try
                ' A level number with four characters loses its first character, and one with five
                ' loses its first two, so '0001' becomes '001'. anzt1 and anzt2 count every value
                ' longer than three characters. This includes values that only the space split
                ' below shortens, such as '01 Foo=x'.
                If st1.Length > 3 Then
                    If st1.Length = 4 Then
                        st1 = iBSStr(G_dt.Rows(x).Item("ST1_")).Trim.Substring(1, 3)
                    ElseIf st1.Length = 5 Then
                        st1 = iBSStr(G_dt.Rows(x).Item("ST1_")).Trim.Substring(2, 3)
                    End If
                    anzt1 = anzt1 + 1
                End If
            Catch ex As Exception
            End Try
            Try
                If st2.Length > 3 Then
                    If st2.Length = 4 Then
                        st2 = iBSStr(G_dt.Rows(x).Item("ST2_")).Trim.Substring(1, 3)
                    ElseIf st2.Length = 5 Then
                        st2 = iBSStr(G_dt.Rows(x).Item("ST2_")).Trim.Substring(2, 3)
                    End If
                    anzt2 = anzt2 + 1
                End If
            Catch ex As Exception
            End Try
            '::: EDIT TEXT in OZ RAUSNEHMEN
            Dim TT_S5_S4_S3_S2_S1_POS() As String
            ' Each level number longer than three characters keeps only the part before its first
            ' space, which removes attributes that followed RNoPart on the start line. A longer
            ' value without a space stays unchanged.
            Try
                If st5.Length > 3 Then
                    TT_S5_S4_S3_S2_S1_POS = st5.Split(New Char() {" "c})
                    st5 = TT_S5_S4_S3_S2_S1_POS(0)
                End If
            Catch ex As Exception
            End Try
            Try
                If st4.Length > 3 Then
                    TT_S5_S4_S3_S2_S1_POS = st4.Split(New Char() {" "c})
                    st4 = TT_S5_S4_S3_S2_S1_POS(0)
                End If
            Catch ex As Exception
            End Try
            Try
                If st3.Length > 3 Then
                    TT_S5_S4_S3_S2_S1_POS = st3.Split(New Char() {" "c})
                    st3 = TT_S5_S4_S3_S2_S1_POS(0)
                End If
            Catch ex As Exception
            End Try
            Try
                If st2.Length > 3 Then
                    TT_S5_S4_S3_S2_S1_POS = st2.Split(New Char() {" "c})
                    st2 = TT_S5_S4_S3_S2_S1_POS(0)
                End If
            Catch ex As Exception
            End Try
            Try
                If st1.Length > 3 Then
                    TT_S5_S4_S3_S2_S1_POS = st1.Split(New Char() {" "c})
                    st1 = TT_S5_S4_S3_S2_S1_POS(0)
                End If
            Catch ex As Exception
            End Try
            Try
                ' The item number uses a limit of four characters, so '0010' stays as it is and
                ' '0010 Foo=x' becomes '0010'. An item number of five or more characters without a
                ' space stays unchanged.
                If oz.Length > 4 Then
                    TT_S5_S4_S3_S2_S1_POS = oz.Split(New Char() {" "c})
                    oz = TT_S5_S4_S3_S2_S1_POS(0)
                End If
            Catch ex As Exception
            End Try
            '::: ENDE EDIT TEXT in OZ RAUSNEHMEN
            ix = iBSStr(G_dt.Rows(x).Item("IX__")).Trim
            ltGAEB_XML = ""
            DPT_Inhalt = ""
            rb = ""
            ' Section rows become 11 records. The short text in the 12th value comes from
            ' outlinetext or lbltx. The 13th value collects perflbl, remark, STLB number and
            ' detail texts, in that order.
            If G_dt.Rows(x).Item("ART_") = "S" Then
                'wenn, Abschnittszeile kommt
                'Texte zusammensetzen für alle KODIERUNGEN!!!
                aus_lt_ = iBSStr(G_dt.Rows(x).Item("TEXT")).Trim
                Try
                    ' Every tag search here and below finds the first occurrence in the trimmed
                    ' lowercase text and takes the content from the trimmed original, whose
                    ' positions match. The DPB > 0 test skips a tag at the very start. DPB < DPE
                    ' skips a closing tag found before the opening one. '<perflbl>' is 9
                    ' characters long, which gives the offsets.
                    If iBSStr(aus_lt_).Trim.ToLower.IndexOf("<perflbl>") >= 0 Then
                        'Gefunden
                        ht = ""
                        Try
                            DPB = iBSStr(aus_lt_).Trim.ToLower.IndexOf("<perflbl>") 'Pos Begin
                            DPE = iBSStr(aus_lt_).Trim.ToLower.IndexOf("</perflbl>") 'Pos End
                            If DPB > 0 And DPB < DPE Then
                                ht = iBSStr(aus_lt_).Trim.Substring(DPB + 9, DPE - DPB - 9)
                            End If
                        Catch
                        End Try
                        If DPT_Inhalt = "" Then
                            DPT_Inhalt = ht & vbCrLf
                        Else
                            DPT_Inhalt = DPT_Inhalt & vbCrLf & ht
                        End If
                    End If
                Catch
                End Try
                Try
                    ' The remark content goes through L_ANAL and is added under a
                    ' '***Hinweistext***' heading. The heading is added even when the remark could
                    ' not be cut out, with rb still empty from the reset above.
                    If iBSStr(G_dt.Rows(x).Item("TEXT")).Trim.ToLower.IndexOf("<remark") >= 0 Then
                        Try
                            DPB = iBSStr(G_dt.Rows(x).Item("TEXT")).Trim.ToLower.IndexOf("<remark") 'Pos Begin
                            DPE = iBSStr(G_dt.Rows(x).Item("TEXT")).Trim.ToLower.IndexOf("</remark") 'Pos End
                            If DPB > 0 And DPB < DPE Then
                                rb = iBSStr(G_dt.Rows(x).Item("TEXT")).Trim.Substring(DPB + 9, DPE - DPB - 9)
                                L_ANAL(rb)
                            End If
                        Catch
                        End Try
                        If DPT_Inhalt = "" Then
                            DPT_Inhalt = "***Hinweistext***" & vbCrLf & rb & vbCrLf
                        Else
                            DPT_Inhalt = DPT_Inhalt & vbCrLf & "***Hinweistext***" & vbCrLf & rb & vbCrLf
                        End If
                    End If
                Catch
                End Try
                'optionsgeschaltet
                'STLB-Nummer einlesen
                If tsm_XML_NEU_oSTLBNR.Checked = False Then
                    'Ausschliesslich 'stlb' zulassen
                    '    <stlno type="stlb">1013</stlno>
                    Try
                        ' Unless tsm_XML_NEU_oSTLBNR is checked, the content of the first '<stlno
                        ' type="stlb">' element (a 19-character tag) is appended to the detail
                        ' text as its own line.
                        If iBSStr(aus_lt_).Trim.ToLower.IndexOf("<stlno type=""stlb"">") >= 0 Then
                            'Gefunden
                            Dim STLB As String = ""
                            Try
                                DPB = iBSStr(aus_lt_).Trim.ToLower.IndexOf("<stlno type=""stlb"">") 'Pos Begin
                                DPE = iBSStr(aus_lt_).Trim.ToLower.IndexOf("</stlno>") 'Pos End
                                If DPB > 0 And DPB < DPE Then
                                    STLB = iBSStr(aus_lt_).Trim.Substring(DPB + 19, DPE - DPB - 19)
                                End If
                            Catch
                            End Try
                            If DPT_Inhalt = "" Then
                                DPT_Inhalt = STLB
                            Else
                                DPT_Inhalt = DPT_Inhalt & vbCrLf & STLB
                            End If
                        End If
                    Catch
                    End Try
                End If
                'Crystal Ausgabe Langtext/Textkennung
                If iBSStr(aus_lt_).Trim.ToLower.IndexOf("<outlinetext>") >= 0 Then
                    ' The content of outlinetext (tag 13 characters) becomes the short text after
                    ' passing through L_ANAL.
                    Try
                        DPB = iBSStr(aus_lt_).Trim.ToLower.IndexOf("<outlinetext>") 'Pos Begin
                        DPE = iBSStr(aus_lt_).Trim.ToLower.IndexOf("</outlinetext>") 'Pos End
                        If DPB > 0 And DPB < DPE Then
                            ' DT1 keeps the full text while aus_lt_ briefly holds the extracted
                            ' part for L_ANAL. aus_lt_ is restored afterwards so the following
                            ' searches still see the whole element.
                            DT1 = aus_lt_ 'Inhalt sichern
                            aus_lt_ = iBSStr(aus_lt_).Trim.Substring(DPB + 13, DPE - DPB - 13)
                            L_ANAL(aus_lt_)
                            ltGAEB_XML = aus_lt_
                            aus_lt_ = DT1 'Inhalt zurücklesen
                        End If
                    Catch
                    End Try
                End If
                ' lbltx is checked after outlinetext and overwrites ltGAEB_XML, so when both are
                ' present the lbltx content becomes the short text.
                If iBSStr(aus_lt_).Trim.ToLower.IndexOf("<lbltx>") >= 0 Then
                    Try
                        DPB = iBSStr(aus_lt_).Trim.ToLower.IndexOf("<lbltx>") 'Pos Begin
                        DPE = iBSStr(aus_lt_).Trim.ToLower.IndexOf("</lbltx>") 'Pos End
                        If DPB > 0 And DPB < DPE Then
                            DT1 = aus_lt_ 'Inhalt sichern
                            aus_lt_ = iBSStr(aus_lt_).Trim.Substring(DPB + 7, DPE - DPB - 7)
                            L_ANAL(aus_lt_)
                            ltGAEB_XML = aus_lt_
                            aus_lt_ = DT1 'Inhalt zurücklesen
                        End If
                    Catch
                    End Try
                End If
                ' Takes each detailtxt block in turn. After each block, aus_lt_ is cut to the text
                ' starting 10 characters after the point where '</detailtxt>' begins, so the next
                ' search finds the following block. The loop ends when no '<detailtxt>' remains,
                ' when the tag sits at position 0, or when its closing tag comes first.
                Do While iBSStr(aus_lt_).Trim.ToLower.IndexOf("<detailtxt>") >= 0
                    Try
                        DPB = iBSStr(aus_lt_).Trim.ToLower.IndexOf("<detailtxt>") 'Pos Begin
                        DPE = iBSStr(aus_lt_).Trim.ToLower.IndexOf("</detailtxt>") 'Pos End
                        If DPB > 0 And DPB < DPE Then
                            DT1 = aus_lt_ 'Inhalt sichern
                            aus_lt_ = iBSStr(aus_lt_).Trim.Substring(DPB + 11, DPE - DPB - 11)
                            L_ANAL(aus_lt_)
                            If DPT_Inhalt = "" Then
                                DPT_Inhalt = aus_lt_
                            Else
                                If rb = "" Then
                                    DPT_Inhalt = DPT_Inhalt & vbCrLf & aus_lt_
                                Else
                                    ' When a remark was found and its text already appears in
                                    ' DPT_Inhalt, this detail block is not appended.
                                    If DPT_Inhalt.IndexOf(rb) >= 0 Then
                                        'Art Remark gefunden -> Abbruch dieser Zeile!
                                    Else
                                        DPT_Inhalt = DPT_Inhalt & vbCrLf & aus_lt_
                                    End If
                                End If
                            End If
                            aus_lt_ = DT1.Substring(DPE + 10, DT1.Length - DPE - 10)
                        Else
                            Exit Do
                        End If
                    Catch
                    End Try
                Loop
                'Crystal Ausgabe Langtextkennung Max. 250 möglich
                If ltGAEB_XML.Length > 250 And DPT_Inhalt = "" Then
                    ' Applies only when no detail text was collected. A short text longer than 250
                    ' characters is copied whole into the detail text and then cut to its first
                    ' 250 characters: for 300 characters, DPT_Inhalt gets all 300 and ltGAEB_XML
                    ' the first 250. When detail text is present, a long short text stays uncut.
                    DPT_Inhalt = ltGAEB_XML
                    ltGAEB_XML = ltGAEB_XML.Substring(0, 250)
                End If

                'Langtext = Textkennung aus Textblock Einfügen
                GAEB_EIN.Rows.Add("11", st5, st4, st3, st2, st1, "", "", "", "", "", ltGAEB_XML, DPT_Inhalt, "", "", "")
                '
            Else
                ' Item rows become 23 records when GAEB_84 is True and 21 records otherwise. The
                ' values are: record type, five level numbers, OZ, index, the <qty> value, the
                ' <qu> value, ok, short text, detail text, an empty value, price and another empty
                ' value.
                rz = ""
                [me] = "" 'Menge
                pr = "" 'Preis
                ok = ""
                '
                aus_lt_ = iBSStr(G_dt.Rows(x).Item("TEXT")).Trim
                ' '<qu>' is 4 characters long; its trimmed content goes to rz.
                If iBSStr(aus_lt_).Trim.ToLower.IndexOf("<qu>") >= 0 Then
                    Try
                        DPB = aus_lt_.ToLower.IndexOf("<qu>") 'Pos Begin
                        DPE = aus_lt_.ToLower.IndexOf("</qu>") 'Pos End
                        If DPB > 0 And DPB < DPE Then
                            rz = iBSStr(aus_lt_.Substring(DPB + 4, DPE - DPB - 4)).Trim
                        End If
                    Catch
                    End Try
                End If
                ' Items whose text contains 'withouttotal' are logged to dtPROTO for the protocol
                ' file written at the end, and ok becomes PA11.
                If iBSStr(aus_lt_).Trim.ToLower.IndexOf("withouttotal") >= 0 Then
                    Try
                        drPROTO = dtPROTO.NewRow

                        ' KAS113_RSHIFT receives ozneu together with the row's levels, OZ and
                        ' index. KAS113_LSHIFT then receives ozneu with the current widths. The
                        ' protocol line is built from G_DROZ afterwards.
                        Call KAS113.KAS113_RSHIFT(ozneu, "", st5, st4, st3, st2, st1, oz, ix)
                        Call KAS113.KAS113_LSHIFT(ozneu, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        drPROTO("TEXT") = G_DROZ & "-->" & "Diese Position ist eine Bedarfsposition ohne Ausgabe 'GP'!"
                        dtPROTO.Rows.Add(drPROTO)
                        nrPROTO = nrPROTO + 1
                    Catch ex As Exception
                        ' Any failure above, for example a dtPROTO that is Nothing, replaces
                        ' dtPROTO with a new one-column table named PROTO before the message is
                        ' added. The message uses G_DROZ as it stands at that moment.
                        dtPROTO = New DataTable("PROTO")
                        dtPROTO.Columns.Add("TEXT", GetType(String))
                        drPROTO = dtPROTO.NewRow
                        drPROTO("TEXT") = G_DROZ & "-->" & "Diese Position ist eine Bedarfsposition ohne Ausgabe 'GP'!"
                        dtPROTO.Rows.Add(drPROTO)
                        nrPROTO = nrPROTO + 1
                    End Try
                    ok = PA11
                End If
                ' The ok tests run in a fixed order, and a later match overwrites an earlier one:
                ' PA11, then PA12, then PA13_BAR and PA14_BAR.
                If iBSStr(aus_lt_).Trim.ToLower.IndexOf("withtotal") >= 0 Then
                    ok = PA12
                End If
                ' The text is lowercased before the search, so PA13_XML and PA14_XML can match
                ' only if they are written in lowercase. The empty check is needed because IndexOf
                ' with an empty string returns 0, which would match every item.
                If iBSStr(aus_lt_).Trim.ToLower.IndexOf(iBSStr(PA13_XML).Trim) >= 0 And iBSStr(PA13_XML).Trim <> "" Then
                    ok = PA13_BAR
                End If
                If iBSStr(aus_lt_).Trim.ToLower.IndexOf(iBSStr(PA14_XML).Trim) >= 0 And iBSStr(PA14_XML).Trim <> "" Then
                    ok = PA14_BAR
                End If
                If iBSStr(aus_lt_).Trim.ToLower.IndexOf("<up>") >= 0 Then
                    Try
                        DPB = iBSStr(aus_lt_).Trim.ToLower.IndexOf("<up>") 'Pos Begin
                        DPE = iBSStr(aus_lt_).Trim.ToLower.IndexOf("</up>") 'Pos End
                        If DPB > 0 And DPB < DPE Then
                            ' The price swaps '.' for ',' before iBSDec parses it and is then
                            ' formatted with two decimals; for example, '<up>12.5</up>' hands
                            ' '12,5' to iBSDec. The quantity below gets the same swap but is kept
                            ' as text.
                            pr = iBSStr(aus_lt_).Trim.Substring(DPB + 4, DPE - DPB - 4).Replace(".", ",")
                            pr = iBSDec(pr).ToString("#######0.00")
                        End If
                    Catch
                    End Try
                End If
                If iBSStr(aus_lt_).Trim.ToLower.IndexOf("<qty>") >= 0 Then
                    Try
                        DPB = iBSStr(aus_lt_).Trim.ToLower.IndexOf("<qty>") 'Pos Begin
                        DPE = iBSStr(aus_lt_).Trim.ToLower.IndexOf("</qty>") 'Pos End
                        If DPB > 0 And DPB < DPE Then
                            [me] = iBSStr(aus_lt_).Trim.Substring(DPB + 5, DPE - DPB - 5).Replace(".", ",")
                        End If
                    Catch
                    End Try
                End If
                'optionsgeschaltet
                If tsm_XML_NEU_oSTLBNR.Checked = False Then
                    'Ausschliesslich 'ctlgname', 'versdate', 'group', 'wctg', 'stlno type="stlk" und type="stlb" zulassen
                    '    <ctlgname>StLb Bauarbeitenkatalog</ctlgname>
                    '    <versdate>1999</versdate>
                    '    <wctg>211</wctg>
                    '    <group>SW1</group>
                    '    <stlno type="stlb">1013</stlno>
                    '    <stlno type="stlk">18299-SS13M</stlno>
                    Try
                        ' With tsm_XML_NEU_oSTLBNR unchecked and a <ctlgname> present, the catalog
                        ' name, versdate, wctg and group are joined with spaces into one
                        ' short-text line. Without <ctlgname>, the other three are ignored.
                        If iBSStr(aus_lt_).Trim.ToLower.IndexOf("<ctlgname>") >= 0 Then
                            'Gefunden
                            Dim toLangtext As String
                            toLangtext = ""
                            Try
                                DPB = iBSStr(aus_lt_).Trim.ToLower.IndexOf("<ctlgname>") 'Pos Begin
                                DPE = iBSStr(aus_lt_).Trim.ToLower.IndexOf("</ctlgname>") 'Pos End
                                If DPB > 0 And DPB < DPE Then
                                    toLangtext = iBSStr(aus_lt_).Trim.Substring(DPB + 10, DPE - DPB - 10)
                                End If
                            Catch
                            End Try
                            If iBSStr(aus_lt_).Trim.ToLower.IndexOf("<versdate>") >= 0 Then
                                Try
                                    DPB = iBSStr(aus_lt_).Trim.ToLower.IndexOf("<versdate>") 'Pos Begin
                                    DPE = iBSStr(aus_lt_).Trim.ToLower.IndexOf("</versdate>") 'Pos End
                                    If DPB > 0 And DPB < DPE Then
                                        toLangtext = toLangtext & " " & iBSStr(aus_lt_).Trim.Substring(DPB + 10, DPE - DPB - 10)
                                    End If
                                Catch
                                End Try
                            End If
                            If iBSStr(aus_lt_).Trim.ToLower.IndexOf("<wctg>") >= 0 Then
                                Try
                                    DPB = iBSStr(aus_lt_).Trim.ToLower.IndexOf("<wctg>") 'Pos Begin
                                    DPE = iBSStr(aus_lt_).Trim.ToLower.IndexOf("</wctg>") 'Pos End
                                    If DPB > 0 And DPB < DPE Then
                                        toLangtext = toLangtext & " " & iBSStr(aus_lt_).Trim.Substring(DPB + 6, DPE - DPB - 6)
                                    End If
                                Catch
                                End Try
                            End If
                            If iBSStr(aus_lt_).Trim.ToLower.IndexOf("<group>") >= 0 Then
                                Try
                                    DPB = iBSStr(aus_lt_).Trim.ToLower.IndexOf("<group>") 'Pos Begin
                                    DPE = iBSStr(aus_lt_).Trim.ToLower.IndexOf("</group>") 'Pos End
                                    If DPB > 0 And DPB < DPE Then
                                        toLangtext = toLangtext & " " & iBSStr(aus_lt_).Trim.Substring(DPB + 7, DPE - DPB - 7)
                                    End If
                                Catch
                                End Try
                            End If
                            'Langtext einrücken
                            If ltGAEB_XML = "" Then
                                ltGAEB_XML = toLangtext
                            Else
                                ltGAEB_XML = ltGAEB_XML & vbCrLf & toLangtext
                            End If
                        End If
                    Catch
                    End Try
                End If
                If tsm_XML_NEU_oSTLBNR.Checked = False Then
                    Try
                        ' The STLB number and then the STLK number follow as separate lines; both
                        ' tags are 19 characters long.
                        If iBSStr(aus_lt_).Trim.ToLower.IndexOf("<stlno type=""stlb"">") >= 0 Then
                            'Gefunden
                            Dim STLB As String = ""
                            Try
                                DPB = iBSStr(aus_lt_).Trim.ToLower.IndexOf("<stlno type=""stlb"">") 'Pos Begin
                                DPE = iBSStr(aus_lt_).Trim.ToLower.IndexOf("</stlno>") 'Pos End
                                If DPB > 0 And DPB < DPE Then
                                    STLB = iBSStr(aus_lt_).Trim.Substring(DPB + 19, DPE - DPB - 19)
                                End If
                            Catch
                            End Try
                            If ltGAEB_XML = "" Then
                                ltGAEB_XML = STLB
                            Else
                                ltGAEB_XML = ltGAEB_XML & vbCrLf & STLB
                            End If
                        End If
                    Catch
                    End Try
                End If
                '
                If tsm_XML_NEU_oSTLBNR.Checked = False Then
                    Try
                        If iBSStr(aus_lt_).Trim.ToLower.IndexOf("<stlno type=""stlk"">") >= 0 Then
                            'Gefunden
                            Dim STLK As String = ""
                            Try
                                DPB = iBSStr(aus_lt_).Trim.ToLower.IndexOf("<stlno type=""stlk"">") 'Pos Begin
                                DPE = iBSStr(aus_lt_).Trim.ToLower.IndexOf("</stlno>") 'Pos End
                                If DPB > 0 And DPB < DPE Then
                                    STLK = iBSStr(aus_lt_).Trim.Substring(DPB + 19, DPE - DPB - 19)
                                End If
                            Catch
                            End Try
                            If ltGAEB_XML = "" Then
                                ltGAEB_XML = STLK
                            Else
                                ltGAEB_XML = ltGAEB_XML & vbCrLf & STLK
                            End If
                        End If
                    Catch
                    End Try
                End If
                '
                If iBSStr(aus_lt_).Trim.ToLower.IndexOf("<outlinetext>") >= 0 Then
                    ' Short-text lines are stacked in this order: catalog line, STLB number, STLK
                    ' number, outlinetext, perflbl.
                    Try
                        DPB = iBSStr(aus_lt_).Trim.ToLower.IndexOf("<outlinetext>") 'Pos Begin
                        DPE = iBSStr(aus_lt_).Trim.ToLower.IndexOf("</outlinetext>") 'Pos End
                        If DPB > 0 And DPB < DPE Then
                            DT1 = aus_lt_ 'Inhalt sichern
                            aus_lt_ = iBSStr(aus_lt_).Trim.Substring(DPB + 13, DPE - DPB - 13)
                            L_ANAL(aus_lt_)
                            If ltGAEB_XML = "" Then
                                ltGAEB_XML = aus_lt_
                            Else
                                ltGAEB_XML = ltGAEB_XML & vbCrLf & aus_lt_
                            End If
                            aus_lt_ = DT1 'Inhalt zurücklesen
                        End If
                    Catch
                    End Try
                End If
                ' A perflbl that starts the short text is followed by a line break; otherwise it
                ' is appended after one.
                If iBSStr(aus_lt_).Trim.ToLower.IndexOf("<perflbl>") >= 0 Then
                    Try
                        DPB = iBSStr(aus_lt_).Trim.ToLower.IndexOf("<perflbl>") 'Pos Begin
                        DPE = iBSStr(aus_lt_).Trim.ToLower.IndexOf("</perflbl>") 'Pos End
                        If DPB > 0 And DPB < DPE Then
                            DT1 = aus_lt_ 'Inhalt sichern
                            aus_lt_ = iBSStr(aus_lt_).Trim.Substring(DPB + 9, DPE - DPB - 9)
                            If ltGAEB_XML = "" Then
                                ltGAEB_XML = aus_lt_ & vbCrLf
                            Else
                                ltGAEB_XML = ltGAEB_XML & vbCrLf & aus_lt_
                            End If
                            aus_lt_ = DT1 'Inhalt zurücklesen
                        End If
                    Catch
                    End Try
                End If

                '::: remark
                Try
                    ' For items, the remark is only stored in rb here. Further down it is either
                    ' added to the detail text after the 250-character rule or written as its own
                    ' record.
                    If iBSStr(G_dt.Rows(x).Item("TEXT")).Trim.ToLower.IndexOf("<remark") >= 0 Then
                        Try
                            DPB = iBSStr(G_dt.Rows(x).Item("TEXT")).Trim.ToLower.IndexOf("<remark") 'Pos Begin
                            DPE = iBSStr(G_dt.Rows(x).Item("TEXT")).Trim.ToLower.IndexOf("</remark") 'Pos End
                            If DPB > 0 And DPB < DPE Then
                                rb = iBSStr(G_dt.Rows(x).Item("TEXT")).Trim.Substring(DPB + 9, DPE - DPB - 9) 'REMARK Hinweis
                                L_ANAL(rb)
                            End If
                        Catch
                        End Try
                    End If
                Catch
                End Try
                'detailtxt
                anzDetail = 0
                ' For items, the detail blocks are joined with '____' rather than line breaks, and
                ' the first block replaces whatever DPT_Inhalt held.
                Do While iBSStr(aus_lt_).Trim.ToLower.IndexOf("<detailtxt>") >= 0
                    Try
                        DPB = iBSStr(aus_lt_).Trim.ToLower.IndexOf("<detailtxt>") 'Pos Begin
                        DPE = iBSStr(aus_lt_).Trim.ToLower.IndexOf("</detailtxt>") 'Pos End
                        If DPB > 0 And DPB < DPE Then
                            DT1 = aus_lt_ 'Inhalt sichern
                            aus_lt_ = iBSStr(aus_lt_).Trim.Substring(DPB + 11, DPE - DPB - 11)
                            If CB_GR.Checked = True Then
                                ' With CB_GR checked, a detail block containing '<image' triggers
                                ' L_IMAGE with the item's levels, OZ and index, before the block
                                ' passes through L_ANAL.
                                If iBSStr(aus_lt_).Trim.ToLower.IndexOf("<image") >= 0 Then
                                    L_IMAGE(st5, st4, st3, st2, st1, oz, ix)
                                End If
                            End If
                            L_ANAL(aus_lt_)
                            If anzDetail = 0 Then
                                DPT_Inhalt = aus_lt_
                            Else
                                DPT_Inhalt = DPT_Inhalt & "____" & aus_lt_
                            End If
                            aus_lt_ = DT1.Substring(DPE + 10, DT1.Length - DPE - 10)
                            anzDetail = anzDetail + 1
                        Else
                            Exit Do
                        End If
                    Catch
                    End Try
                Loop
                'Crystal Ausgabe Langtextkennung Max. 250 möglich
                If ltGAEB_XML.Length > 250 And DPT_Inhalt = "" Then
                    DPT_Inhalt = ltGAEB_XML
                    ltGAEB_XML = ltGAEB_XML.Substring(0, 250)
                End If
                'Hinweistext anhängen
                If rb <> "" And tsm_HT.Checked = False Then
                    ' The remark goes into the detail text only while tsm_HT is unchecked. With
                    ' tsm_HT checked, it is written instead as a separate HT record in the 21
                    ' branch; with GAEB_84 True as well, it appears in neither place.
                    If DPT_Inhalt = "" Then
                        DPT_Inhalt = "***Hinweistext***" & vbCrLf & rb & vbCrLf
                    Else
                        DPT_Inhalt = DPT_Inhalt & vbCrLf & "***Hinweistext***" & vbCrLf & rb & vbCrLf
                    End If
                End If

                ' GAEB_84 from the second pass picks the record type for every item of the file.
                If GAEB_84 = True Then '84
                    GAEB_EIN.Rows.Add("23", st5, st4, st3, st2, st1, oz, ix, [me], rz, ok, ltGAEB_XML, DPT_Inhalt, "", pr, "")
                Else
                    GAEB_EIN.Rows.Add("21", st5, st4, st3, st2, st1, oz, ix, [me], rz, ok, ltGAEB_XML, DPT_Inhalt, "", pr, "")
                    If rb <> "" And tsm_HT.Checked = True Then 'Hinweistextposition bei GAEB83
                        If tsm_HT.Checked = True Then
                            ok = HTPositionsart_Nr
                            ' The extra record shares the item's levels and OZ and uses 'HT' as
                            ' its index, 0 as quantity and price, HTPositionsart_Nr as ok and the
                            ' remark as detail text. ok is overwritten only after the item's own
                            ' record was added.
                            GAEB_EIN.Rows.Add("21", st5, st4, st3, st2, st1, oz, "HT", 0, "", ok, "***Hinweistextposition", rb, "", 0, "")
                        End If
                    End If
                End If

            End If
        Next
        ' Only one notice is shown: the level-1 message when anzt1 is positive, otherwise the
        ' level-2 message. ASKText is filled through PutItemID with keys T0 to T5, B0 to B5 and
        ' BI. DollarStatus is next read only after the KABPOS dialog below.
        If anzt1 > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "In den Positionen wurde in der Stufe 1 (=Titel) die Vorlaufnull entfernt!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            ASK()
        ElseIf anzt2 > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "In den Positionen wurde in der Stufe 2 (=Los) die Vorlaufnull entfernt!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            ASK()
        End If

        iBS_SetStatusText("")
        Refresh()

        Try
            ' GAEB_EIN.Clear keeps columns, so on a repeated import the MA column already exists.
            ' Add then throws a duplicate-name exception, which is ignored.
            GAEB_EIN.Columns.Add("MA", GetType(Boolean))
        Catch ex As Exception
        End Try
        For x As Integer = 0 To GAEB_EIN.Rows.Count - 1
            ' Every record starts with MA set to True before the table is bound to DTANZ.
            GAEB_EIN.Rows(x).Item("MA") = True
        Next

        DTANZ.DataSource = GAEB_EIN

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
        L_PB_ANZ("AUS", 0) 'Progressbar-Anzahl GESAMT

        ' Loads the existing KABPOS rows of this firm and project into dtKABPOS through daKABPOS;
        ' only their count is used below.
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds '?' markers by position, so the parameters must be added in the order
            ' they appear in the SQL; their names do not bind them.
            cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            cmd.CommandType = CommandType.Text

            daKABPOS.SelectCommand = cmd

            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' More than two existing rows trigger the warning. If DollarStatus is above 1
            ' afterwards, the method ends here: GAEB_EIN is already bound to DTANZ, but KABPRO has
            ' not been updated.
            If dtKABPOS.Rows.Count > 2 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Projekt '" & PROJEKT_NR & "' enthält bereits '" & dtKABPOS.Rows.Count & "' Positionen!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Abbruch")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                ASK()
                If DollarStatus > 1 Then
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Dim FF As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' A failed query is reported and ends the method before any KABPRO change; Finally
            ' still disposes the command.
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        ' For projects flagged IstAuftrag, the user must confirm overwriting the mask. If
        ' DollarStatus is 1 afterwards, the method ends without touching KABPRO.
        If IstAuftrag Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Projekt ist als 'Auftrag' definiert!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Soll die vorhandene OZ-Maske dieses Projektes überschrieben werden?")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "OK")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            ASK()
            If DollarStatus = 1 Then
                Exit Sub
            End If
        End If

        '========================================

        Dim cmd2 As New OdbcCommand
        Try
            cmd2.Connection = cnnPGMKAIBS
            cmd2.Parameters.Clear()
            ' Writes the verified widths and the mask text built earlier to the project row
            ' identified by FIRMA and NUMMER, again with the parameters in SQL order.
            cmd2.CommandText = "UPDATE KABPRO SET OZ_S5_STELLEN = ?, OZ_S4_STELLEN = ?, OZ_S3_STELLEN = ?, OZ_S2_STELLEN = ?, OZ_S1_STELLEN = ?, OZ_PO_STELLEN = ?, OZ_IX_STELLEN = ?, OZ_MASKE = ? WHERE FIRMA = ? AND NUMMER = ?"
            cmd2.Parameters.Add("OZ_S5_STELLEN", OdbcType.Int).Value = G_OZST5
            cmd2.Parameters.Add("OZ_S4_STELLEN", OdbcType.Int).Value = G_OZST4
            cmd2.Parameters.Add("OZ_S3_STELLEN", OdbcType.Int).Value = G_OZST3
            cmd2.Parameters.Add("OZ_S2_STELLEN", OdbcType.Int).Value = G_OZST2
            cmd2.Parameters.Add("OZ_S1_STELLEN", OdbcType.Int).Value = G_OZST1
            cmd2.Parameters.Add("OZ_PO_STELLEN", OdbcType.Int).Value = G_OZPOS
            cmd2.Parameters.Add("OZ_IX_STELLEN", OdbcType.Int).Value = G_OZIND
            cmd2.Parameters.Add("OZ_MASKE", OdbcType.Char).Value = strOZG_LVNOTEXTMASKE
            cmd2.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd2.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_AKT
            cmd2.CommandType = CommandType.Text
            cmd2.ExecuteNonQuery()
            ' The project row read at the start takes the same values, so that F8 (L_SPEICHERN_PR)
            ' can save the descriptions on it instead of failing as changed by another.
            For i As Integer = 0 To 7
                ' The first eight parameters are the OZ columns, and each parameter name is used
                ' as a dtKABPRO column name. So the names must match those columns, and FIRMA and
                ' NUMMER must stay last. dtKABPRO needs a row 0; if the copy fails, the error is
                ' reported after the UPDATE has already run.
                dtKABPRO.Rows(0).Item(cmd2.Parameters(i).ParameterName) = cmd2.Parameters(i).Value
            Next
            ' AcceptChanges makes the copied values the row's original values, so they are not
            ' treated as pending edits of that row.
            dtKABPRO.Rows(0).AcceptChanges()
        Catch ex As Exception
            Dim FF As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If cmd2 IsNot Nothing Then cmd2.Dispose()
        End Try

        ' nrPROTO counts the logged withouttotal items. When any were logged, a text file with a
        ' header and one line per dtPROTO row is written and opened in Notepad.
        If nrPROTO > 0 Then
            Dim tFile As String
            ' File.CreateText overwrites a file of the same name, so each import replaces the
            ' previous protocol of the same user in TMPDIR.
            tFile = TMPDIR & "\" & "DAxx_" & AppVar.BENUTZER & ".txt"
            Dim aProto As StreamWriter = File.CreateText(tFile)
            aProto.Write("Protokoll der gefundenen Bedarfspositionen: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf)
            aProto.Write("Projekt: " & PROJEKT_AKT & vbCrLf & vbCrLf)
            For Each dr As DataRow In dtPROTO.Rows
                aProto.Write(dr("TEXT") & vbCrLf)
            Next
            ' The writer is closed before Notepad starts, so the file is complete when it is
            ' shown.
            aProto.Close()
            Process.Start("notepad.exe", tFile)
        End If

    End Sub

#End Region

End Class
