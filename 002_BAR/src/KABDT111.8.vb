' Parses fixed-width lines held in SATZ_EIN and turns them into rows of GAEB_EIN. L_GAEB90_00
' reads a nine-character layout pattern to derive the digit widths of the ordinal levels, the
' position and the index. It checks those widths, keeps them in the shared oz_* fields, and stores
' them in dtKABPRO and the G_OZ* fields. L_OZMASKE rebuilds the pattern as a mask string from the
' same widths. The other handlers slice the ordinal number from column 2 using the oz_* widths, so
' the pattern line must be handled before any of them, and their results stay in the shared aus_*
' fields.
Option Explicit On

Imports System.Data.Odbc
Imports System.ComponentModel

Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Aloaha_ZUGFeRD
Imports Infragistics.Documents.Report
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents.Report.Text
Imports Infragistics.Documents.Report.Section
Imports Infragistics.Documents.Report.Table
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Data.OleDb
Imports GL

Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_GAEB90_00()
        ' Reset so the result of any earlier dialog cannot trigger the early exits below.
        DollarStatus = 0

        Dim a As Integer = 0
        Dim e As Integer = 0
        Dim l As Integer = 0
        Dim o As Integer = 0
        Dim s As Integer = 0
        Dim v As Integer = 0

        ' Columns 62 to 70 (zero-based, nine characters) hold the layout pattern. Each character
        ' is counted by kind: "I" counts index digits, "P" counts position digits, and "1" to "4"
        ' count the digits of each level. For example, "1122PPPPI" gives l=2, o=2, e=4, a=1.
        For i = 62 To 70
            If SATZ_EIN.Substring(i, 1) = "I" Then a += 1
            If SATZ_EIN.Substring(i, 1) = "P" Then e += 1
            If SATZ_EIN.Substring(i, 1) = "1" Then l += 1
            If SATZ_EIN.Substring(i, 1) = "2" Then o += 1
            If SATZ_EIN.Substring(i, 1) = "3" Then s += 1
            If SATZ_EIN.Substring(i, 1) = "4" Then v += 1
        Next
        oz_s5 = 0
        ' An all-blank pattern is treated as "1122PPPPI": two levels of two digits, four position
        ' digits and one index digit.
        If SATZ_EIN.Substring(62, 9) = "         " Then
            o = 2
            l = 2
            e = 4
            a = 1
        End If
        oz_s5 = 0
        ' The highest level digit found decides the mapping, and its count goes into oz_s1. Lower
        ' digits fill oz_s2 upward, so digit "1" (the leftmost block) always lands in the highest
        ' oz_s field in use. For "1122PPPPI", v and s are 0 and o is 2, so oz_s2=2 (the "1"s) and
        ' oz_s1=2 (the "2"s). oz_s5 always stays 0 here.
        If v > 0 Then
            oz_s4 = l
            oz_s3 = o
            oz_s2 = s
            oz_s1 = v
            oz_po = e
            oz_ix = a
        Else
            If s > 0 Then
                oz_s4 = 0
                oz_s3 = l
                oz_s2 = o
                oz_s1 = s
                oz_po = e
                oz_ix = a
            Else
                If o > 0 Then
                    oz_s4 = 0
                    oz_s3 = 0
                    oz_s2 = l
                    oz_s1 = o
                    oz_po = e
                    oz_ix = a
                Else
                    If l > 0 Then
                        oz_s4 = 0
                        oz_s3 = 0
                        oz_s2 = 0
                        oz_s1 = l
                        oz_po = e
                        oz_ix = a
                    Else
                        If l = 0 Then
                            oz_s4 = 0
                            oz_s3 = 0
                            oz_s2 = 0
                            oz_s1 = 0
                            oz_po = e
                            oz_ix = a
                        End If
                    End If
                End If
            End If
        End If
        ' The checks run in order: position, then levels 1 to 4, and only the first width that is
        ' too large is reported. The limits match the template lengths in L_OZMASKE (8 for
        ' position, 3 for each level), whose Substring calls would throw on longer widths. If ASK
        ' leaves DollarStatus at 1 the sub returns; otherwise the selected file opens in Notepad.
        ' In both cases nothing is stored and no row is added.
        If oz_po > 8 Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stellenanzahl der Position '=" & CStr(oz_po) & " Stellen' ist zu lang [Maximal 8 Stellen möglich]!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Ggf. diese Datei mit dem Editor bearbeiten!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "OK") ' Antwort0
            PutItemID(ASKText, "B1", "Datei bearbeiten")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")

            PutItemID(ASKText, "BI", "W") ' "w" Warnsymbol 
            ASK()
            If DollarStatus = 1 Then Exit Sub
            Process.Start("notepad.exe", Me.OFD.FileName)

        Else

            If oz_s1 > 3 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Die Stellenanzahl der Stufe 1 '=" & CStr(oz_s1) & " Stellen' ist zu lang [Maximal 3 Stellen möglich]!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Ggf. diese Datei mit dem Editor bearbeiten!")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")

                PutItemID(ASKText, "B0", "OK") ' Antwort0
                PutItemID(ASKText, "B1", "Datei bearbeiten")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")

                PutItemID(ASKText, "BI", "W") ' "w" Warnsymbol 
                ASK()
                If DollarStatus = 1 Then Exit Sub
                Process.Start("notepad.exe", Me.OFD.FileName)


            Else

                If oz_s2 > 3 Then

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Stellenanzahl der Stufe 2 '=" & CStr(oz_s2) & " Stellen' ist zu lang [Maximal 3 Stellen möglich]!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Ggf. diese Datei mit dem Editor bearbeiten!")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")

                    PutItemID(ASKText, "B0", "OK") ' Antwort0
                    PutItemID(ASKText, "B1", "Datei bearbeiten")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")

                    PutItemID(ASKText, "BI", "W") ' "w" Warnsymbol 
                    ASK()
                    If DollarStatus = 1 Then Exit Sub
                    Process.Start("notepad.exe", Me.OFD.FileName)

                Else
                    If oz_s3 > 3 Then

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Stellenanzahl der Stufe 3 '=" & CStr(oz_s3) & " Stellen' ist zu lang [Maximal 3 Stellen möglich]!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "Ggf. diese Datei mit dem Editor bearbeiten!")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")

                        PutItemID(ASKText, "B0", "OK") ' Antwort0
                        PutItemID(ASKText, "B1", "Datei bearbeiten")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")

                        PutItemID(ASKText, "BI", "W") ' "w" Warnsymbol 
                        ASK()
                        If DollarStatus = 1 Then Exit Sub
                        Process.Start("notepad.exe", Me.OFD.FileName)

                    Else
                        If oz_s4 > 3 Then

                            ASKText = ""
                            PutItemID(ASKText, "T0", "Die Stellenanzahl der Stufe 4 '=" & CStr(oz_s4) & " Stellen' ist zu lang [Maximal 3 Stellen möglich]!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "Ggf. diese Datei mit dem Editor bearbeiten!")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")

                            PutItemID(ASKText, "B0", "OK") ' Antwort0
                            PutItemID(ASKText, "B1", "Datei bearbeiten")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")

                            PutItemID(ASKText, "BI", "W") ' "w" Warnsymbol 
                            ASK()
                            If DollarStatus = 1 Then Exit Sub
                            Process.Start("notepad.exe", Me.OFD.FileName)

                        Else
                            ' When GAEB_84 is set, dtKABPRO is not written and control goes
                            ' straight to copying the widths into the G_OZ* fields.
                            If GAEB_84 Then GoTo Eln0
                            Try
                                ' Writes to the first row of dtKABPRO, so that row must already
                                ' exist. L_OZMASKE must run after the width columns are set and
                                ' before Update, because it writes OZ_MASKE into the same row from
                                ' the oz_* fields.
                                dtKABPRO.Rows(0).Item("OZ_S5_STELLEN") = oz_s5
                                dtKABPRO.Rows(0).Item("OZ_S4_STELLEN") = oz_s4
                                dtKABPRO.Rows(0).Item("OZ_S3_STELLEN") = oz_s3
                                dtKABPRO.Rows(0).Item("OZ_S2_STELLEN") = oz_s2
                                dtKABPRO.Rows(0).Item("OZ_S1_STELLEN") = oz_s1
                                dtKABPRO.Rows(0).Item("OZ_PO_STELLEN") = oz_po
                                dtKABPRO.Rows(0).Item("OZ_IX_STELLEN") = oz_ix
                                L_OZMASKE()
                                daKABPRO.Update(dtKABPRO)
                            Catch ex As Exception
                                ' Any failure here, including one thrown inside L_OZMASKE, is
                                ' reported through Fehlermeldung and leaves the sub. The G_OZ*
                                ' fields, the GAEB_EIN row and sa_00_merker are then not set.
                                Dim st As New System.Diagnostics.StackTrace()
                                Dim Fehlermeldung As New Fehlermeldung(st, ex, False, "")
                                Exit Sub
                            Finally

                            End Try
Eln0:
                            G_OZST5 = oz_s5
                            G_OZST4 = oz_s4
                            G_OZST3 = oz_s3
                            G_OZST2 = oz_s2
                            G_OZST1 = oz_s1
                            G_OZPOS = oz_po
                            G_OZIND = oz_ix

                            ' Adds the layout row: the record type (first two characters), the
                            ' seven widths, three empty columns, the raw pattern and the label
                            ' "Eröffnungssatz".
                            GAEB_EIN.Rows.Add(SATZ_EIN.Substring(0, 2), oz_s5, oz_s4, oz_s3, oz_s2, oz_s1, oz_po, oz_ix, "", "", "", SATZ_EIN.Substring(62, 9), "Eröffnungssatz", "", "", "")

                            ' Set only after the pattern passed every check and its row was added.
                            sa_00_merker = True

                        End If

                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the layout pattern from the oz_* widths, labelling the levels outward from the
    ''' leftmost with "1", "2" and so on. The branch is chosen by the highest level with a non-zero
    ''' width. With oz_s2=2, oz_s1=2, oz_po=4 and oz_ix=1, the ox_s2 branch yields "11" &amp; "22"
    ''' &amp; "PPPP" &amp; "I" = "1122PPPPI". Each width must fit its template (3 for levels and
    ''' index, 8 for position), or Substring throws. No exception is caught here, so it reaches the
    ''' caller.
    ''' </summary>
    Public Sub L_OZMASKE()
        Dim ox_s5, ox_s4, ox_s3, ox_s2, ox_s1, ox_po, ox_ix As Integer
        Dim OZ_MASKE As String = ""
        ox_s5 = oz_s5
        ox_s4 = oz_s4
        ox_s3 = oz_s3
        ox_s2 = oz_s2
        ox_s1 = oz_s1
        ox_po = oz_po
        ox_ix = oz_ix
        Dim k_ind As String = "III"
        Dim k_po As String = "PPPPPPPP"
        Dim k_s5 As String = ""
        Dim k_s4 As String = ""
        Dim k_s3 As String = ""
        Dim k_s2 As String = ""
        Dim k_s1 As String = ""
        ' Cleared first, so a thrown Substring leaves the column empty rather than holding a stale
        ' mask.
        dtKABPRO.Rows(0).Item("OZ_MASKE") = ""

        'NEUE STATT ALTE ROUTINEE------------------------------------------
        If ox_s5 > 0 Then
            k_s5 = "111"
            k_s4 = "222"
            k_s3 = "333"
            k_s2 = "444"
            k_s1 = "555"
            dtKABPRO.Rows(0).Item("OZ_MASKE") = k_s5.Substring(0, ox_s5) & k_s4.Substring(0, ox_s4) & k_s3.Substring(0, ox_s3) & k_s2.Substring(0, ox_s2) & k_s1.Substring(0, ox_s1) & k_po.Substring(0, ox_po) & k_ind.Substring(0, ox_ix)
        ElseIf ox_s4 > 0 Then
            k_s4 = "111"
            k_s3 = "222"
            k_s2 = "333"
            k_s1 = "444"
            dtKABPRO.Rows(0).Item("OZ_MASKE") = k_s4.Substring(0, ox_s4) & k_s3.Substring(0, ox_s3) & k_s2.Substring(0, ox_s2) & k_s1.Substring(0, ox_s1) & k_po.Substring(0, ox_po) & k_ind.Substring(0, ox_ix)
        ElseIf ox_s3 > 0 Then
            k_s3 = "111"
            k_s2 = "222"
            k_s1 = "333"
            dtKABPRO.Rows(0).Item("OZ_MASKE") = k_s3.Substring(0, ox_s3) & k_s2.Substring(0, ox_s2) & k_s1.Substring(0, ox_s1) & k_po.Substring(0, ox_po) & k_ind.Substring(0, ox_ix)
        ElseIf ox_s2 > 0 Then
            k_s2 = "111"
            k_s1 = "222"
            dtKABPRO.Rows(0).Item("OZ_MASKE") = k_s2.Substring(0, ox_s2) & k_s1.Substring(0, ox_s1) & k_po.Substring(0, ox_po) & k_ind.Substring(0, ox_ix)
        ElseIf ox_s1 > 0 Then
            k_s1 = "111"
            dtKABPRO.Rows(0).Item("OZ_MASKE") = k_s1.Substring(0, ox_s1) & k_po.Substring(0, ox_po) & k_ind.Substring(0, ox_ix)
        Else
            dtKABPRO.Rows(0).Item("OZ_MASKE") = k_po.Substring(0, ox_po) & k_ind.Substring(0, ox_ix)
        End If


    End Sub

    ''' <summary>
    ''' Builds the same mask as L_OZMASKE with the same templates and branch rules. The difference
    ''' is that an out-of-range width is caught here and reported with a message box instead of
    ''' being passed to the caller.
    ''' </summary>
    Public Sub L_OZMASKE_ALT()
        Dim ox_s5, ox_s4, ox_s3, ox_s2, ox_s1, ox_po, ox_ix As Integer
        Dim OZ_MASKE As String = ""
        ox_s5 = oz_s5
        ox_s4 = oz_s4
        ox_s3 = oz_s3
        ox_s2 = oz_s2
        ox_s1 = oz_s1
        ox_po = oz_po
        ox_ix = oz_ix
        Dim k_ind As String = "III"
        Dim k_po As String = "PPPPPPPP"
        Dim k_s5 As String = ""
        Dim k_s4 As String = ""
        Dim k_s3 As String = ""
        Dim k_s2 As String = ""
        Dim k_s1 As String = ""
        ' Cleared before the Try, so after a caught failure OZ_MASKE stays empty.
        dtKABPRO.Rows(0).Item("OZ_MASKE") = ""
        Try

        If ox_s5 > 0 Then
            k_s5 = "111"
            k_s4 = "222"
            k_s3 = "333"
            k_s2 = "444"
            k_s1 = "555"
            dtKABPRO.Rows(0).Item("OZ_MASKE") = k_s5.Substring(0, ox_s5) & k_s4.Substring(0, ox_s4) & k_s3.Substring(0, ox_s3) & k_s2.Substring(0, ox_s2) & k_s1.Substring(0, ox_s1) & k_po.Substring(0, ox_po) & k_ind.Substring(0, ox_ix)
        ElseIf ox_s4 > 0 Then
            k_s4 = "111"
            k_s3 = "222"
            k_s2 = "333"
            k_s1 = "444"
            dtKABPRO.Rows(0).Item("OZ_MASKE") = k_s4.Substring(0, ox_s4) & k_s3.Substring(0, ox_s3) & k_s2.Substring(0, ox_s2) & k_s1.Substring(0, ox_s1) & k_po.Substring(0, ox_po) & k_ind.Substring(0, ox_ix)
        ElseIf ox_s3 > 0 Then
            k_s3 = "111"
            k_s2 = "222"
            k_s1 = "333"
            dtKABPRO.Rows(0).Item("OZ_MASKE") = k_s3.Substring(0, ox_s3) & k_s2.Substring(0, ox_s2) & k_s1.Substring(0, ox_s1) & k_po.Substring(0, ox_po) & k_ind.Substring(0, ox_ix)
        ElseIf ox_s2 > 0 Then
            k_s2 = "111"
            k_s1 = "222"
            dtKABPRO.Rows(0).Item("OZ_MASKE") = k_s2.Substring(0, ox_s2) & k_s1.Substring(0, ox_s1) & k_po.Substring(0, ox_po) & k_ind.Substring(0, ox_ix)
        ElseIf ox_s1 > 0 Then
            k_s1 = "111"
            dtKABPRO.Rows(0).Item("OZ_MASKE") = k_s1.Substring(0, ox_s1) & k_po.Substring(0, ox_po) & k_ind.Substring(0, ox_ix)
        Else
            dtKABPRO.Rows(0).Item("OZ_MASKE") = k_po.Substring(0, ox_po) & k_ind.Substring(0, ox_ix)
        End If

        Catch ex As Exception
            MessageBox.Show("Fehler beim Erstellen der OZ Maske.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    Private Sub L_GAEB90_01()
        ' Adds a row holding only the record type and 50 characters from column 2, placed in the
        ' thirteenth column with the others empty. The line must be at least 52 characters long,
        ' or Substring throws.
        GAEB_EIN.Rows.Add(SATZ_EIN.Substring(0, 2), "", "", "", "", "", "", "", "", "", "", "", SATZ_EIN.Substring(2, 50), "", "", "")

    End Sub

    ''' <summary>
    ''' Reads only the level parts of the ordinal number, which start at column 2 and run back to
    ''' back using the widths from L_GAEB90_00. Level fields not read in the chosen branch, and
    ''' aus_st5, keep whatever earlier lines left in them.
    ''' </summary>
    Private Sub L_GAEB90_11()

        ' With oz_s2=2 and oz_s1=2, the oz_s2 branch reads columns 2 to 3 into aus_st2 and columns
        ' 4 to 5 into aus_st1.
        If oz_s4 > 0 Then
            aus_st4 = iBSStr(SATZ_EIN.Substring(2, oz_s4)).Trim
            aus_st3 = iBSStr(SATZ_EIN.Substring(oz_s4 + 2, oz_s3)).Trim
            aus_st2 = iBSStr(SATZ_EIN.Substring(oz_s4 + oz_s3 + 2, oz_s2)).Trim
            aus_st1 = iBSStr(SATZ_EIN.Substring(oz_s4 + oz_s3 + oz_s2 + 2, oz_s1)).Trim
        Else
            If oz_s3 > 0 Then
                aus_st3 = iBSStr(SATZ_EIN.Substring(2, oz_s3)).Trim
                aus_st2 = iBSStr(SATZ_EIN.Substring(oz_s3 + 2, oz_s2)).Trim
                aus_st1 = iBSStr(SATZ_EIN.Substring(oz_s3 + oz_s2 + 2, oz_s1)).Trim
            Else
                If oz_s2 > 0 Then
                    aus_st2 = iBSStr(SATZ_EIN.Substring(2, oz_s2)).Trim
                    aus_st1 = iBSStr(SATZ_EIN.Substring(oz_s2 + 2, oz_s1)).Trim
                Else
                    If oz_s1 > 0 Then
                        aus_st1 = iBSStr(SATZ_EIN.Substring(2, oz_s1)).Trim
                    End If
                End If
            End If
        End If
        ' This record has no position or index, so both are blanked before the row is added.
        aus_pos = ""
        aus_ind = ""
        GAEB_EIN.Rows.Add(SATZ_EIN.Substring(0, 2), aus_st5, aus_st4, aus_st3, aus_st2, aus_st1, aus_pos, aus_ind, "", "", "", "", "", "", "", "")
        ' Joined without separators, unlike the dotted form built in L_GAEB90_21.
        OZAktuell = aus_st5 & aus_st4 & aus_st3 & aus_st2 & aus_st1 & aus_pos & aus_ind


    End Sub
    ''' <summary>
    ''' Collects 72 characters from column 2 of each such line into GAEB90_20, separated by
    ''' newlines. A line shorter than 74 characters makes Substring throw. Nothing here clears the
    ''' text, so it keeps growing across calls.
    ''' </summary>
    Private Sub L_GAEB90_20()

        If GAEB90_20 = "" Then
            GAEB90_20 = SATZ_EIN.Substring(2, 72)
        Else
            GAEB90_20 = GAEB90_20 & vbNewLine & SATZ_EIN.Substring(2, 72)
        End If


    End Sub
    ''' <summary>
    ''' Splits the full ordinal number (levels, then position, then index) from column 2, using the
    ''' same back-to-back widths as L_GAEB90_11. With widths 2, 2, 4 and 1, the parts are columns
    ''' 2–3, 4–5, 6–9 and 10, and OZAktuell becomes level.level.position, a space, then the index.
    ''' </summary>
    Private Sub L_GAEB90_21()

        If oz_s4 > 0 Then
            aus_st4 = iBSStr(SATZ_EIN.Substring(2, oz_s4)).Trim
            aus_st3 = iBSStr(SATZ_EIN.Substring(oz_s4 + 2, oz_s3)).Trim
            aus_st2 = iBSStr(SATZ_EIN.Substring(oz_s4 + oz_s3 + 2, oz_s2)).Trim
            aus_st1 = iBSStr(SATZ_EIN.Substring(oz_s4 + oz_s3 + oz_s2 + 2, oz_s1)).Trim
            aus_pos = iBSStr(SATZ_EIN.Substring(oz_s4 + oz_s3 + oz_s2 + oz_s1 + 2, oz_po)).Trim
            aus_ind = iBSStr(SATZ_EIN.Substring(oz_s4 + oz_s3 + oz_s2 + oz_s1 + oz_po + 2, oz_ix)).Trim
            OZAktuell = aus_st4 & "." & aus_st3 & "." & aus_st2 & "." & aus_st1 & "." & aus_pos & " " & aus_ind
        Else
            If oz_s3 > 0 Then
                aus_st3 = iBSStr(SATZ_EIN.Substring(2, oz_s3)).Trim
                aus_st2 = iBSStr(SATZ_EIN.Substring(oz_s3 + 2, oz_s2)).Trim
                aus_st1 = iBSStr(SATZ_EIN.Substring(oz_s3 + oz_s2 + 2, oz_s1)).Trim
                aus_pos = iBSStr(SATZ_EIN.Substring(oz_s3 + oz_s2 + oz_s1 + 2, oz_po)).Trim
                aus_ind = iBSStr(SATZ_EIN.Substring(oz_s3 + oz_s2 + oz_s1 + oz_po + 2, oz_ix)).Trim
                OZAktuell = aus_st3 & "." & aus_st2 & "." & aus_st1 & "." & aus_pos & " " & aus_ind
            Else
                If oz_s2 > 0 Then
                    aus_st2 = iBSStr(SATZ_EIN.Substring(2, oz_s2)).Trim
                    aus_st1 = iBSStr(SATZ_EIN.Substring(oz_s2 + 2, oz_s1)).Trim
                    aus_pos = iBSStr(SATZ_EIN.Substring(oz_s2 + oz_s1 + 2, oz_po)).Trim
                    aus_ind = iBSStr(SATZ_EIN.Substring(oz_s2 + oz_s1 + oz_po + 2, oz_ix)).Trim
                    OZAktuell = aus_st2 & "." & aus_st1 & "." & aus_pos & " " & aus_ind
                Else
                    If oz_s1 > 0 Then
                        aus_st1 = iBSStr(SATZ_EIN.Substring(2, oz_s1)).Trim
                        aus_pos = iBSStr(SATZ_EIN.Substring(oz_s1 + 2, oz_po)).Trim
                        aus_ind = iBSStr(SATZ_EIN.Substring(oz_s1 + oz_po + 2, oz_ix)).Trim
                        OZAktuell = aus_st1 & "." & aus_pos & " " & aus_ind
                    Else
                        ' With no level widths, OZAktuell is not rebuilt and keeps its earlier
                        ' value. A failed index read is swallowed, leaving aus_ind as the previous
                        ' line left it.
                        aus_pos = iBSStr(SATZ_EIN.Substring(2, oz_po)).Trim
                        Try
                            aus_ind = iBSStr(SATZ_EIN.Substring(oz_po + 2, oz_ix)).Trim
                        Catch ex As Exception
                        Finally

                        End Try


                    End If
                End If
            End If
        End If
        ' Cleared for every line and set again only when this line is marked "R", so it reflects
        ' just the current line.
        If st62_merker Then
            st62_merker = False
        End If
        ' An "R" in column 61 means no GAEB_EIN row is added. Instead, a line naming the position
        ' from OZAktuell as dropped goes into dtHT, and nrHT counts it. A failure while adding
        ' that text is ignored.
        If SATZ_EIN.Substring(61, 1) = "R" Then
            nrHT = nrHT + 1
            Try
                drHT = dtHT.NewRow()
                drHT("TEXT") = "Die Position '" & OZAktuell & "' entfällt: "
                dtHT.Rows.Add(drHT)
            Catch oe As Exception
            Finally
            End Try
            st62_merker = True
        Else
            ' Blanked first, so with GAEB_84 set, or after a failed parse, the row gets empty
            ' quantity, unit and column-11 values.
            aus_lvm = ""
            aus_dim = ""
            aus_pa_ = ""
            If GAEB_84 Then GoTo EFR
            Try
                ' The quantity is eleven characters from column 23, read as thousandths. For
                ' example, "00000012500" becomes 12.5 and is written as "12.500". Text that cannot
                ' be converted leaves it empty.
                aus_lvm = SATZ_EIN.Substring(23, 11)
                aus_lvm = iBSDec(CDbl(aus_lvm) / 1000).ToString("#######0.000")
            Catch ex As Exception
                aus_lvm = ""
            Finally

            End Try


            ' The unit is four characters from column 34, and aus_pa_ is three characters from
            ' column 11.
            aus_dim = iBSStr(SATZ_EIN.Substring(34, 4)).Trim
            aus_pa_ = iBSStr(SATZ_EIN.Substring(11, 3)).Trim
EFR:
            ' Maps these variant spellings of the unit to "m²" and "m³".
            If aus_dim = "m˛" Then aus_dim = "m²"
            If aus_dim = "mł" Then aus_dim = "m³"
            If aus_dim = "mⁿ" Then aus_dim = "m³"
            ' Gives an empty position a value of "0" before the row is written.
            If aus_pos = "" Then aus_pos = "0"

            ' Columns 2 to 10 blank means the line carries no ordinal number. The message quotes
            ' columns 70 to 79. If the line is too short for that, Substring throws and the
            ' shorter message is shown instead. Either way the sub returns without adding a row.
            If SATZ_EIN.Substring(2, 9) = "         " Then
                Try
                    MessageBox.Show("Keine Positionsnummer vorhanden bei Zeile: '" & SATZ_EIN.Substring(70, 10), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    MessageBox.Show("Die Ordnungszahl fehlt", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
                Exit Sub
            Else
                ' The row carries the record type, the five level values, position, index,
                ' quantity, unit and aus_pa_, with the remaining columns empty.
                GAEB_EIN.Rows.Add(SATZ_EIN.Substring(0, 2), aus_st5, aus_st4, aus_st3, aus_st2, aus_st1, aus_pos, aus_ind, aus_lvm, aus_dim, aus_pa_, "", "", "", "", "")
            End If
        End If

    End Sub


End Class
