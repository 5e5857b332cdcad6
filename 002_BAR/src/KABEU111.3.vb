' Splits the OZ string of every row in the EXANZ grid into the parts v_st5, v_st4, v_st3, v_st2,
' v_st1, v_pos and v_ind, using a matrix of checkboxes with one row of boxes per character. Each
' row's parts go to KAS113.KAS113_RSHIFT, and rows inside the EIN_VON to EIN_BIS window also go to
' L_IMPORT_OZ. Before reading the grid, L_IMPORT asks the user through the ASK dialog to confirm
' the selected options. After the loop it either reports the unit-price count, or stores the oz_*
' digit counts in the first dtKABPRO row through daKABPRO and reports the row count. A final
' dialog decides whether KABPO113 is shown, the form closes, or the form stays open for another
' run.
Imports GL

Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs the whole import in one pass. It returns early, before any grid row is touched and with
    ''' the form still open, when either confirmation dialog ends with DollarStatus 2.
    ''' </summary>
    Private Sub L_IMPORT()
        Dim rw As Infragistics.Win.UltraWinGrid.UltraGridRow
        ' s_lv is declared once, outside the loop, and starts empty, so any value L_OZ_UP or
        ' KAS113_RSHIFT leave in it carries over from one row to the next.
        Dim s_oz As String, s_lv As String = ""
        ' z counts only rows with a non-empty OZ and drives the EIN_VON/EIN_BIS window, so rows
        ' skipped for an empty OZ do not shift the window.
        Dim z As Integer = 0
        ' EinlesenEP is zeroed here and only reported below, because nothing in this method
        ' increments it. EinlesenOZ is not reset here, so its reported count includes whatever
        ' value it held when L_IMPORT started.
        EinlesenEP = 0
        ' When CB_EP1 is checked, the user must confirm before any row is read. DollarStatus is
        ' set to 0 before ASK so that a value left from an earlier dialog cannot trigger the exit
        ' check.
        If CB_EP1.Checked = True Then
            ASKText = ""
            ' ASKText was emptied on the line above, so only the keys written here reach ASK: T0
            ' to T5 hold text lines, B0 to B5 button captions, and BI a single marker character.
            PutItemID(ASKText, "T0", "Es werden nur Einheitspreise importiert?")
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
            DollarStatus = 0
            ASK()
            ' A status of 2 aborts before any grid row is activated, so nothing is imported and no
            ' summary appears.
            If DollarStatus = 2 Then Exit Sub
        End If
        ' This confirmation is independent of the first one. Both can appear in sequence, and
        ' either can end the method.
        If tsm_LVADD.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben die Option 'LV Mengen addieren' aktiviert!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Bei bereits vorhandenen Positionen wird hierbei die LV Menge hinzu addiert!")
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
            DollarStatus = 0
            ASK()
            If DollarStatus = 2 Then Exit Sub
        End If
        ' Each row is activated and selected while it is processed and released again at NextLine,
        ' so the grid visibly follows the import.
        For Each rw In EXANZ.Rows
            rw.Activated = True
            rw.Selected = True
            ' Reading the OZ cell can throw, for example when a DBNull value cannot convert to
            ' String. Any such failure is treated like an empty OZ.
            Try
                s_oz = rw.Cells("OZ").Value
            Catch ex As Exception
                s_oz = ""
            End Try
            ' Rows without an OZ go to L_OZ_UP with the current s_lv. They skip the splitting and
            ' the z counter but still pass through NextLine.
            If s_oz = "" Then
                L_OZ_UP(s_lv)
                GoTo NextLine
            End If
            ' The seven target parts are cleared for every row, because each character block below
            ' only appends to them.
            v_st5 = ""
            v_st4 = ""
            v_st3 = ""
            v_st2 = ""
            v_st1 = ""
            v_pos = ""
            v_ind = ""
            ' Each StelleNN block handles one OZ character, and the label's comment gives its
            ' zero-based index. A checked CB_nnN box excludes that character. Otherwise the
            ' separators '.', ',' and ':' are dropped, and any other character is appended to the
            ' first target whose box is checked, tested in the order v_st5, v_st4, v_st3, v_st2,
            ' v_st1, v_pos, v_ind. If no target box is checked, the character is discarded.
            If CB_01N.Checked = True Then
                GoTo Stelle02
            End If
            ' s_oz is known to be non-empty here, so reading the first character cannot throw and
            ' needs no Try; every later block does need one.
            If s_oz.Substring(0, 1) = "" Then
                GoTo Stelle02
            End If
            If s_oz.Substring(0, 1) = "." Or s_oz.Substring(0, 1) = "," Or s_oz.Substring(0, 1) = ":" Then
                GoTo Stelle02
            End If
            ' Worked example: with OZ "01.0030", CB_011 and CB_021 checked, and CB_04P through
            ' CB_07P checked, the row yields v_st1 = "01" and v_pos = "0030". Character 2 is
            ' dropped as a separator, and all other parts stay empty.
            If CB_015.Checked = True Then
                v_st5 = s_oz.Substring(0, 1)
            ElseIf CB_014.Checked = True Then
                v_st4 = s_oz.Substring(0, 1)
            ElseIf CB_013.Checked = True Then
                v_st3 = s_oz.Substring(0, 1)
            ElseIf CB_012.Checked = True Then
                v_st2 = s_oz.Substring(0, 1)
            ElseIf CB_011.Checked = True Then
                v_st1 = s_oz.Substring(0, 1)
            ElseIf CB_01P.Checked = True Then
                v_pos = s_oz.Substring(0, 1)
            ElseIf CB_01I.Checked = True Then
                v_ind = s_oz.Substring(0, 1)
            End If
Stelle02: 'Zeichen 1
            If CB_02N.Checked = True Then
                GoTo Stelle03
            End If
            ' When the OZ is shorter than this position, Substring throws
            ' ArgumentOutOfRangeException. The empty Catch then lets control fall through to the
            ' next label, so short OZ values simply stop contributing characters. Leaving the Try
            ' with GoTo is allowed in Visual Basic.
            Try
                If s_oz.Substring(1, 1) = "" Then
                    GoTo Stelle03
                End If
                If s_oz.Substring(1, 1) = "." Or s_oz.Substring(1, 1) = "," Or s_oz.Substring(1, 1) = ":" Then
                    GoTo Stelle03
                End If
                ' Appending rather than assigning lets separate characters build one part. For
                ' example, characters 0 and 3 both mapped to v_pos give a two-character position,
                ' with the characters in between going elsewhere or nowhere.
                If CB_025.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(1, 1)
                ElseIf CB_024.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(1, 1)
                ElseIf CB_023.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(1, 1)
                ElseIf CB_022.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(1, 1)
                ElseIf CB_021.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(1, 1)
                ElseIf CB_02P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(1, 1)
                ElseIf CB_02I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(1, 1)
                End If
            Catch ex As Exception
            End Try
' The same skip, separator and priority rules repeat in every block below; only the character
' index and the checkbox names change.
Stelle03: 'Zeichen 2
            If CB_03N.Checked = True Then
                GoTo Stelle04
            End If
            Try
                If s_oz.Substring(2, 1) = "" Then
                    GoTo Stelle04
                End If
                If s_oz.Substring(2, 1) = "." Or s_oz.Substring(2, 1) = "," Or s_oz.Substring(2, 1) = ":" Then
                    GoTo Stelle04
                End If
                If CB_035.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(2, 1)
                ElseIf CB_034.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(2, 1)
                ElseIf CB_033.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(2, 1)
                ElseIf CB_032.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(2, 1)
                ElseIf CB_031.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(2, 1)
                ElseIf CB_03P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(2, 1)
                ElseIf CB_03I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(2, 1)
                End If
            Catch ex As Exception
            End Try
Stelle04: 'Zeichen 3
            If CB_04N.Checked = True Then
                GoTo Stelle05
            End If
            Try
                If s_oz.Substring(3, 1) = "" Then
                    GoTo Stelle05
                End If
                If s_oz.Substring(3, 1) = "." Or s_oz.Substring(3, 1) = "," Or s_oz.Substring(3, 1) = ":" Then
                    GoTo Stelle05
                End If
                If CB_045.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(3, 1)
                ElseIf CB_044.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(3, 1)
                ElseIf CB_043.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(3, 1)
                ElseIf CB_042.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(3, 1)
                ElseIf CB_041.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(3, 1)
                ElseIf CB_04P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(3, 1)
                ElseIf CB_04I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(3, 1)
                End If
            Catch ex As Exception
            End Try
Stelle05: 'Zeichen 4
            If CB_05N.Checked = True Then
                GoTo Stelle06
            End If
            Try
                If s_oz.Substring(4, 1) = "" Then
                    GoTo Stelle06
                End If
                If s_oz.Substring(4, 1) = "." Or s_oz.Substring(4, 1) = "," Or s_oz.Substring(4, 1) = ":" Then
                    GoTo Stelle06
                End If
                If CB_055.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(4, 1)
                ElseIf CB_054.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(4, 1)
                ElseIf CB_053.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(4, 1)
                ElseIf CB_052.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(4, 1)
                ElseIf CB_051.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(4, 1)
                ElseIf CB_05P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(4, 1)
                ElseIf CB_05I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(4, 1)
                End If
            Catch ex As Exception
            End Try
Stelle06: 'Zeichen 5
            If CB_06N.Checked = True Then
                GoTo Stelle07
            End If
            Try
                If s_oz.Substring(5, 1) = "" Then
                    GoTo Stelle07
                End If
                If s_oz.Substring(5, 1) = "." Or s_oz.Substring(5, 1) = "," Or s_oz.Substring(5, 1) = ":" Then
                    GoTo Stelle07
                End If
                If CB_065.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(5, 1)
                ElseIf CB_064.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(5, 1)
                ElseIf CB_063.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(5, 1)
                ElseIf CB_062.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(5, 1)
                ElseIf CB_061.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(5, 1)
                ElseIf CB_06P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(5, 1)
                ElseIf CB_06I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(5, 1)
                End If
            Catch ex As Exception
            End Try
Stelle07: 'Zeichen 6
            If CB_07N.Checked = True Then
                GoTo Stelle08
            End If
            Try
                If s_oz.Substring(6, 1) = "" Then
                    GoTo Stelle08
                End If
                If s_oz.Substring(6, 1) = "." Or s_oz.Substring(6, 1) = "," Or s_oz.Substring(6, 1) = ":" Then
                    GoTo Stelle08
                End If
                If CB_075.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(6, 1)
                ElseIf CB_074.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(6, 1)
                ElseIf CB_073.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(6, 1)
                ElseIf CB_072.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(6, 1)
                ElseIf CB_071.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(6, 1)
                ElseIf CB_07P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(6, 1)
                ElseIf CB_07I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(6, 1)
                End If
            Catch ex As Exception
            End Try
Stelle08: 'Zeichen 7
            If CB_08N.Checked = True Then
                GoTo Stelle09
            End If
            Try
                If s_oz.Substring(7, 1) = "" Then
                    GoTo Stelle09
                End If
                If s_oz.Substring(7, 1) = "." Or s_oz.Substring(7, 1) = "," Or s_oz.Substring(7, 1) = ":" Then
                    GoTo Stelle09
                End If
                If CB_085.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(7, 1)
                ElseIf CB_084.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(7, 1)
                ElseIf CB_083.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(7, 1)
                ElseIf CB_082.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(7, 1)
                ElseIf CB_081.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(7, 1)
                ElseIf CB_08P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(7, 1)
                ElseIf CB_08I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(7, 1)
                End If
            Catch ex As Exception
            End Try
Stelle09: 'Zeichen 8
            If CB_09N.Checked = True Then
                GoTo Stelle10
            End If
            Try
                If s_oz.Substring(8, 1) = "" Then
                    GoTo Stelle10
                End If
                If s_oz.Substring(8, 1) = "." Or s_oz.Substring(8, 1) = "," Or s_oz.Substring(8, 1) = ":" Then
                    GoTo Stelle10
                End If
                If CB_095.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(8, 1)
                ElseIf CB_094.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(8, 1)
                ElseIf CB_093.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(8, 1)
                ElseIf CB_092.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(8, 1)
                ElseIf CB_091.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(8, 1)
                ElseIf CB_09P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(8, 1)
                ElseIf CB_09I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(8, 1)
                End If
            Catch ex As Exception
            End Try
Stelle10: 'Zeichen 9
            If CB_10N.Checked = True Then
                GoTo Stelle11
            End If
            Try
                If s_oz.Substring(9, 1) = "" Then
                    GoTo Stelle11
                End If
                If s_oz.Substring(9, 1) = "." Or s_oz.Substring(9, 1) = "," Or s_oz.Substring(9, 1) = ":" Then
                    GoTo Stelle11
                End If
                If CB_105.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(9, 1)
                ElseIf CB_104.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(9, 1)
                ElseIf CB_103.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(9, 1)
                ElseIf CB_102.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(9, 1)
                ElseIf CB_101.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(9, 1)
                ElseIf CB_10P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(9, 1)
                ElseIf CB_10I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(9, 1)
                End If
            Catch ex As Exception
            End Try
Stelle11: 'Zeichen 10
            If CB_11N.Checked = True Then
                GoTo Stelle12
            End If
            Try
                If s_oz.Substring(10, 1) = "" Then
                    GoTo Stelle12
                End If
                If s_oz.Substring(10, 1) = "." Or s_oz.Substring(10, 1) = "," Or s_oz.Substring(10, 1) = ":" Then
                    GoTo Stelle12
                End If
                If CB_115.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(10, 1)
                ElseIf CB_114.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(10, 1)
                ElseIf CB_113.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(10, 1)
                ElseIf CB_112.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(10, 1)
                ElseIf CB_111.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(10, 1)
                ElseIf CB_11P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(10, 1)
                ElseIf CB_11I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(10, 1)
                End If
            Catch ex As Exception
            End Try
Stelle12: 'Zeichen 11
            If CB_12N.Checked = True Then
                GoTo Stelle13
            End If
            Try
                If s_oz.Substring(11, 1) = "" Then
                    GoTo Stelle13
                End If
                If s_oz.Substring(11, 1) = "." Or s_oz.Substring(11, 1) = "," Or s_oz.Substring(11, 1) = ":" Then
                    GoTo Stelle13
                End If
                If CB_125.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(11, 1)
                ElseIf CB_124.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(11, 1)
                ElseIf CB_123.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(11, 1)
                ElseIf CB_122.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(11, 1)
                ElseIf CB_121.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(11, 1)
                ElseIf CB_12P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(11, 1)
                ElseIf CB_12I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(11, 1)
                End If
            Catch ex As Exception
            End Try
Stelle13: 'Zeichen 12
            If CB_13N.Checked = True Then
                GoTo Stelle14
            End If
            Try
                If s_oz.Substring(12, 1) = "" Then
                    GoTo Stelle14
                End If
                If s_oz.Substring(12, 1) = "." Or s_oz.Substring(12, 1) = "," Or s_oz.Substring(12, 1) = ":" Then
                    GoTo Stelle14
                End If
                If CB_135.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(12, 1)
                ElseIf CB_134.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(12, 1)
                ElseIf CB_133.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(12, 1)
                ElseIf CB_132.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(12, 1)
                ElseIf CB_131.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(12, 1)
                ElseIf CB_13P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(12, 1)
                ElseIf CB_13I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(12, 1)
                End If
            Catch ex As Exception
            End Try
Stelle14: 'Zeichen 13
            If CB_14N.Checked = True Then
                GoTo Stelle15
            End If
            Try
                If s_oz.Substring(13, 1) = "" Then
                    GoTo Stelle15
                End If
                If s_oz.Substring(13, 1) = "." Or s_oz.Substring(13, 1) = "," Or s_oz.Substring(13, 1) = ":" Then
                    GoTo Stelle15
                End If
                If CB_145.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(13, 1)
                ElseIf CB_144.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(13, 1)
                ElseIf CB_143.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(13, 1)
                ElseIf CB_142.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(13, 1)
                ElseIf CB_141.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(13, 1)
                ElseIf CB_14P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(13, 1)
                ElseIf CB_14I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(13, 1)
                End If
            Catch ex As Exception
            End Try
Stelle15: 'Zeichen 14
            If CB_15N.Checked = True Then
                GoTo Stelle16
            End If
            Try
                If s_oz.Substring(14, 1) = "" Then
                    GoTo Stelle16
                End If
                If s_oz.Substring(14, 1) = "." Or s_oz.Substring(14, 1) = "," Or s_oz.Substring(14, 1) = ":" Then
                    GoTo Stelle16
                End If
                If CB_155.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(14, 1)
                ElseIf CB_154.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(14, 1)
                ElseIf CB_153.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(14, 1)
                ElseIf CB_152.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(14, 1)
                ElseIf CB_151.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(14, 1)
                ElseIf CB_15P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(14, 1)
                ElseIf CB_15I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(14, 1)
                End If
            Catch ex As Exception
            End Try
Stelle16: 'Zeichen 15
            If CB_16N.Checked = True Then
                GoTo Stelle17
            End If
            Try
                If s_oz.Substring(15, 1) = "" Then
                    GoTo Stelle17
                End If
                If s_oz.Substring(15, 1) = "." Or s_oz.Substring(15, 1) = "," Or s_oz.Substring(15, 1) = ":" Then
                    GoTo Stelle17
                End If
                If CB_165.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(15, 1)
                ElseIf CB_164.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(15, 1)
                ElseIf CB_163.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(15, 1)
                ElseIf CB_162.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(15, 1)
                ElseIf CB_161.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(15, 1)
                ElseIf CB_16P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(15, 1)
                ElseIf CB_16I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(15, 1)
                End If
            Catch ex As Exception
            End Try
Stelle17: 'Zeichen 16
            If CB_17N.Checked = True Then
                GoTo Stelle18
            End If
            Try
                If s_oz.Substring(16, 1) = "" Then
                    GoTo Stelle18
                End If
                If s_oz.Substring(16, 1) = "." Or s_oz.Substring(16, 1) = "," Or s_oz.Substring(16, 1) = ":" Then
                    GoTo Stelle18
                End If
                If CB_175.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(16, 1)
                ElseIf CB_174.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(16, 1)
                ElseIf CB_173.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(16, 1)
                ElseIf CB_172.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(16, 1)
                ElseIf CB_171.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(16, 1)
                ElseIf CB_17P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(16, 1)
                ElseIf CB_17I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(16, 1)
                End If
            Catch ex As Exception
            End Try
Stelle18: 'Zeichen 17
            If CB_18N.Checked = True Then
                GoTo Stelle19
            End If
            Try
                If s_oz.Substring(17, 1) = "" Then
                    GoTo Stelle19
                End If
                If s_oz.Substring(17, 1) = "." Or s_oz.Substring(17, 1) = "," Or s_oz.Substring(17, 1) = ":" Then
                    GoTo Stelle19
                End If
                If CB_185.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(17, 1)
                ElseIf CB_184.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(17, 1)
                ElseIf CB_183.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(17, 1)
                ElseIf CB_182.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(17, 1)
                ElseIf CB_181.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(17, 1)
                ElseIf CB_18P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(17, 1)
                ElseIf CB_18I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(17, 1)
                End If
            Catch ex As Exception
            End Try
Stelle19: 'Zeichen 18
            If CB_19N.Checked = True Then
                GoTo Stelle20
            End If
            Try
                If s_oz.Substring(18, 1) = "" Then
                    GoTo Stelle20
                End If
                If s_oz.Substring(18, 1) = "." Or s_oz.Substring(18, 1) = "," Or s_oz.Substring(18, 1) = ":" Then
                    GoTo Stelle20
                End If
                If CB_195.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(18, 1)
                ElseIf CB_194.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(18, 1)
                ElseIf CB_193.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(18, 1)
                ElseIf CB_192.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(18, 1)
                ElseIf CB_191.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(18, 1)
                ElseIf CB_19P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(18, 1)
                ElseIf CB_19I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(18, 1)
                End If
            Catch ex As Exception
            End Try
' This is the last character examined, so any OZ characters from index 20 onward are ignored.
Stelle20: 'Zeichen 19
            If CB_20N.Checked = True Then
                GoTo Stelleende
            End If
            Try
                If s_oz.Substring(19, 1) = "" Then
                    GoTo Stelleende
                End If
                If s_oz.Substring(19, 1) = "." Or s_oz.Substring(19, 1) = "," Or s_oz.Substring(19, 1) = ":" Then
                    GoTo Stelleende
                End If
                If CB_205.Checked = True Then
                    v_st5 = v_st5 & s_oz.Substring(19, 1)
                ElseIf CB_204.Checked = True Then
                    v_st4 = v_st4 & s_oz.Substring(19, 1)
                ElseIf CB_203.Checked = True Then
                    v_st3 = v_st3 & s_oz.Substring(19, 1)
                ElseIf CB_202.Checked = True Then
                    v_st2 = v_st2 & s_oz.Substring(19, 1)
                ElseIf CB_201.Checked = True Then
                    v_st1 = v_st1 & s_oz.Substring(19, 1)
                ElseIf CB_20P.Checked = True Then
                    v_pos = v_pos & s_oz.Substring(19, 1)
                ElseIf CB_20I.Checked = True Then
                    v_ind = v_ind & s_oz.Substring(19, 1)
                End If
            Catch ex As Exception
            End Try
Stelleende:
            ' A non-empty META_ST replaces, rather than extends, the part chosen by CB_META_1 to
            ' CB_META_5, so the characters collected above for that part are lost. Here the boxes
            ' are tested from 1 upward, so if several are checked the lowest number wins.
            If META_ST.Value <> "" Then
                If CB_META_1.Checked = True Then
                    v_st1 = META_ST.Value
                ElseIf CB_META_2.Checked = True Then
                    v_st2 = META_ST.Value
                ElseIf CB_META_3.Checked = True Then
                    v_st3 = META_ST.Value
                ElseIf CB_META_4.Checked = True Then
                    v_st4 = META_ST.Value
                ElseIf CB_META_5.Checked = True Then
                    v_st5 = META_ST.Value
                End If
            End If
            ' erno is created fresh for every row and passed to KAS113_RSHIFT together with s_lv
            ' and the seven parts. This method does not read it afterwards.
            Dim erno As String = ""
            KAS113.KAS113_RSHIFT(s_lv, erno, v_st5, v_st4, v_st3, v_st2, v_st1, v_pos, v_ind)
            ' z is incremented before the window test, so the first row with an OZ has z = 1.
            z = z + 1
            ' Worked example: with EIN_VON = 3 and EIN_BIS = 5, the OZ rows numbered 3, 4 and 5
            ' reach L_IMPORT_OZ. Rows 1 and 2 are still split and passed to KAS113_RSHIFT but are
            ' not imported.
            If z >= EIN_VON.Value Then
                EinlesenOZ = EinlesenOZ + 1
                L_IMPORT_OZ(s_lv, v_pos)
            End If
            ' The loop exits after importing the row where z equals EIN_BIS, so the window
            ' includes both ends. Because Exit For skips NextLine, that last row stays activated
            ' and selected, and its status text is not shown.
            If z > EIN_BIS.Value - 1 Then Exit For
            iBS_SetStatusText("Einlesen der Positionen '" & z & "' aktiv...")
' Rows with an empty OZ jump here as well, so every visited row except the one that ends the loop
' is deselected.
NextLine:
            rw.Activated = False
            rw.Selected = False
        Next
        ' With CB_EP checked, the run ends in this block: the OZ_*_STELLEN columns below are not
        ' written. The form closes after the summary whichever button is chosen, unless showing
        ' KABPO113 fails.
        If CB_EP.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & EinlesenEP & "' Einheitspreise eingelesen.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Positionen anzeigen/verwalten")
            PutItemID(ASKText, "B1", "Ende")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
                Dim dlg As New KABPO113
                Try
                    ' The form is disabled while the modal KABPO113 runs. The Finally re-enables
                    ' it even if showing the dialog throws.
                    Me.Enabled = False
                    dlg.AutoScroll = True
                    dlg.ShowInTaskbar = False
                    dlg.ShowDialog()
                    dlg.Dispose()
                Catch ex As Exception
                    ' On failure the error is reported through Fehlermeldung, and Exit Sub skips
                    ' Me.Close, so this form stays open. Dispose is also skipped on this path.
                    Dim st As New StackTrace
                    Dim fm As New Fehlermeldung(st, ex, False, "")
                    Exit Sub
                Finally
                    Me.Enabled = True
                End Try
            End If
            ' Reached for every status other than a failed KABPO113 call, including status 1 after
            ' the dialog has been closed.
            Me.Close()
            Exit Sub
        End If
        ' Derives a digit count from META_ST: a value below 10 gives 1, below 100 gives 2, and
        ' anything else gives 3. For example, if iBSInt returns 42, o_z is 2; if it returns 7, o_z
        ' is 1.
        If META_ST.Value <> "" Then
            Dim o_z As Integer = 0
            If iBSInt(META_ST) < 10 Then
                o_z = 1
            ElseIf iBSInt(META_ST) < 100 Then
                o_z = 2
            Else
                o_z = 3
            End If
            ' The count goes to the oz_sN field of the same part that META_ST replaced in the
            ' loop, tested in the same 1-to-5 order.
            If CB_META_1.Checked = True Then
                oz_s1 = o_z
            ElseIf CB_META_2.Checked = True Then
                oz_s2 = o_z
            ElseIf CB_META_3.Checked = True Then
                oz_s3 = o_z
            ElseIf CB_META_4.Checked = True Then
                oz_s4 = o_z
            ElseIf CB_META_5.Checked = True Then
                oz_s5 = o_z
            End If
        End If
        ' Only the first row of dtKABPRO receives the seven counts, and daKABPRO.Update then
        ' writes the change back. An empty table makes Rows(0) throw, which leads into the Catch.
        Try
            dtKABPRO.Rows(0)("OZ_S5_STELLEN") = oz_s5
            dtKABPRO.Rows(0)("OZ_S4_STELLEN") = oz_s4
            dtKABPRO.Rows(0)("OZ_S3_STELLEN") = oz_s3
            dtKABPRO.Rows(0)("OZ_S2_STELLEN") = oz_s2
            dtKABPRO.Rows(0)("OZ_S1_STELLEN") = oz_s1
            dtKABPRO.Rows(0)("OZ_PO_STELLEN") = oz_po
            dtKABPRO.Rows(0)("OZ_IX_STELLEN") = oz_ix
            daKABPRO.Update(dtKABPRO)
        Catch ex As Exception
            ' A failed write reports the error and returns before the summary, leaving the form
            ' open with the rows already imported.
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try
        ASKText = ""
        ' EinlesenOZ is shown as it stands after the loop, counting only rows inside the
        ' EIN_VON/EIN_BIS window together with any value it held before L_IMPORT started.
        PutItemID(ASKText, "T0", "Es wurden '" & EinlesenOZ & "' Positionen eingelesen.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Positionen anzeigen/verwalten")
        PutItemID(ASKText, "B1", "Weiter Einlesen")
        PutItemID(ASKText, "B2", "Ende")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' Status 1 shows KABPO113 and then closes the form. Status 2 returns with the form still
        ' open, so another import can be started. Any other status closes the form straight away.
        If DollarStatus = 1 Then
            Dim dlg As New KABPO113
            Try
                Me.Enabled = False
                dlg.AutoScroll = True
                dlg.ShowInTaskbar = False
                dlg.ShowDialog()
                dlg.Dispose()
            Catch ex As Exception
                ' As in the CB_EP branch, a failure reports the error and skips Me.Close, while
                ' the Finally still re-enables the form.
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        ElseIf DollarStatus = 2 Then
            Exit Sub
        End If
        Me.Close()
    End Sub
End Class
