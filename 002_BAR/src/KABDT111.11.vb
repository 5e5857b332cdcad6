' Code behind one part of the KABDT111 form, for reading the rows marked in the DTANZ grid into
' the project. F8_Click checks the input and asks the user to confirm through the shared
' ASKText/DollarStatus dialog. It then hands off to L_SPEICHERN_GOZ, L_SPEICHERN_84 or
' L_SPEICHERN, and on the last path it can first add a meta stage row to dtKABPOS. OKABPOS_WRITE
' splits the long text ("LT") of one grid row into numbered segment rows in dtOKABPOS and writes
' them through daOKABPOS.
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO

Imports System.Diagnostics
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Runtime.InteropServices
Imports System.Threading

Imports Infragistics.Win.UltraWinGrid

Imports GL
Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs the checks in a fixed order, each of which can end the import: empty project, nothing
    ''' marked, meta stage without a level, the user's confirmation, and for GOZ a missing trade or
    ''' bidder. Only then does it start a save routine, with F8 recoloured while the save runs.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        Dim i1 As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        ' The empty-project warning applies only when one of the three 84 checkboxes is set;
        ' otherwise an empty dtKABPOS is not checked here.
        If CB_84_EPF.Checked Or CB_84_EPZ.Checked Or CB_84_TL.Checked Then
            If dtKABPOS.Rows.Count = 0 Then
                '		 	                1         2         3         4         5         6         7         8         9         10        11        12        13        14
                '          	   1234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890
                ASKText = ""
                ' The ASK dialog is built by clearing ASKText and then setting every key: T0 to T5
                ' for text lines, B0 to B5 for button captions, and BI for the icon code. Unused
                ' keys are still set, to an empty string.
                PutItemID(ASKText, "T0", "Achtung: Das Projekt enthält keine Positionen!")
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
                ASK()
                Return
            End If
        End If

        ' i1 counts marked rows, i2 counts marked rows whose SA is "11" (stages), and i3 counts
        ' marked rows whose SA is "21" or "23" (positions). A marked row with any other SA counts
        ' only in i1.
        i3 = 0 ' Anzahl Positionen
        i2 = 0 ' ANZAHL Stufen
        i1 = 0 ' ANZAHL markierte Zeilen
        For Each ur As UltraGridRow In DTANZ.Rows
            ' Any exception while reading or comparing a row's cells is swallowed, so that row is
            ' simply left out of all three counts.
            Try
                If ur.Cells("MA").Value = True Then
                    i1 = i1 + 1
                    If ur.Cells("SA").Value = "11" Then
                        i2 = i2 + 1
                    End If
                    If ur.Cells("SA").Value = "21" Or ur.Cells("SA").Value = "23" Then
                        i3 = i3 + 1
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
        If i1 = 0 Then ' Keine markierte Position gefunden
            '              	   1234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine markierten Positionen gefunden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Jetzt Markieren")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            ' Throughout this method DollarStatus is read as the 1-based number of the pressed
            ' button. Here 1 (OK) ends the import, and 2 marks the rows through B_MARK and then
            ' counts them again.
            If DollarStatus = 1 Then
                Return
            Else
                B_MARK.PerformClick
                i1 = 0
                i2 = 0
                i3 = 0
                ' The counts are reset before this second pass, so they reflect only the marking
                ' that B_MARK produced.
                For Each ur As UltraGridRow In DTANZ.Rows
                    Try
                        If ur.Cells("MA").Value = True Then
                            i1 = i1 + 1
                            If ur.Cells("SA").Value = "11" Then
                                i2 = i2 + 1
                            End If
                            If ur.Cells("SA").Value = "21" Or ur.Cells("SA").Value = "23" Then
                                i3 = i3 + 1
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                Next

            End If
        End If


        ' A meta stage text in META_ST needs one of the five level checkboxes; without one, the
        ' import stops and focus moves to CB_META_2.
        If META_ST.Value = "" Then
        Else
            ' 1234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890
            If CB_META_1.Checked = False And CB_META_2.Checked = False And CB_META_3.Checked = False And CB_META_4.Checked = False And CB_META_5.Checked = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben eine Metastufe eingegeben, aber die Stufe [1,...5] fehlt!")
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
                CB_META_2.Focus()
                Return
            End If
        End If

        If GAEB_84 Then
            '	 	                1         2         3         4         5         6         7         8         9         10        11        12        13        14
            '          	   1234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890
            ASKText = ""
            ' On the GAEB 84 path only the position count i3 is shown; stages are not mentioned.
            PutItemID(ASKText, "T0", "Sollen die '" & i3 & "' Positionen jetzt eingelesen werden?")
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
            If DollarStatus = 2 Then Return
        Else
            ' DOZMerker is reset before each confirmation, so a "save original OZ" answer from an
            ' earlier run cannot carry over.
            DOZMerker = False
            If META_ST.Value = "" Then
                '	 	                        1         2         3         4         5         6         7         8         9         10        11        12        13        14
                '          	           1234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890
                ASKText = ""
                PutItemID(ASKText, "T0", "Sollen die")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", i2 & " Stufen und " & i3 & " Positionen")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "jetzt eingelesen werden?")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Abbruch")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                ASK()
                If DollarStatus = 2 Then Return
            Else
                ASKText = ""
                PutItemID(ASKText, "T0", "Sollen die " & i2 & " Stufen und " & i3 & " Positionen jetzt eingelesen werden?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Sie haben eine Metastufe definiert:")
                PutItemID(ASKText, "T3", "Soll die Originalordnungszahl im Feld 'Druck OZ' gespeichert werden?")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "Achtung: Nachdem Einlesen ggf. auch die OZ Maske manuell anpassen!")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "OK und Speichern der 'Originalordnungszahl'")
                PutItemID(ASKText, "B2", "Abbruch")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                ASK()
                ' This dialog has three buttons: 1 imports, 2 imports and sets DOZMerker to keep
                ' the original OZ, and 3 cancels.
                If DollarStatus = 2 Then
                    DOZMerker = True
                ElseIf DollarStatus = 3 Then
                    Return
                End If

            End If
        End If


        If GAEB_84 Then
            ' The GOZ variant needs a trade (DD_GEW) and a bidder (H_BIETER). It saves through
            ' L_SPEICHERN_GOZ and returns before the general save below.
            If CB_84_GOZ.Checked Then
                If DD_GEW.Text = "" Then
                    MessageBox.Show("Sie haben kein Gewerk definiert!", "",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                    DD_GEW.Focus()
                    Return
                End If
                If H_BIETER.Value = "" Then
                    MessageBox.Show("Sie haben keinen Bieter definiert!", "",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                    B_BIETER.Focus()
                    Return
                End If

                ' The button colour is changed, then Refresh and a 100 ms pause let the new colour
                ' be painted before the save blocks the UI thread. F8_FARBE_H restores it
                ' afterwards.
                F8.BackColor = F8Farbe
                Me.Refresh()
                System.Threading.Thread.Sleep(100)
                L_SPEICHERN_GOZ()
                F8.BackColor = F8_FARBE_H
                Return
            End If
        End If

        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        If GAEB_84 Then
            L_SPEICHERN_84()
        Else
            ' With a meta stage entered, one stage row is inserted into dtKABPOS before the normal
            ' save.
            If META_ST.Value = "" Then
            Else
                v_st5 = ""
                v_st4 = ""
                v_st3 = ""
                v_st2 = ""
                v_st1 = ""
                v_pos = ""
                v_ind = ""
                ' Because this is an ElseIf chain, only the lowest checked level is used. With
                ' boxes 2 and 4 both checked, META_ST goes into v_st2 and every other part stays
                ' empty.
                If CB_META_1.Checked Then
                    v_st1 = META_ST.Value
                ElseIf CB_META_2.Checked Then
                    v_st2 = META_ST.Value
                ElseIf CB_META_3.Checked Then
                    v_st3 = META_ST.Value
                ElseIf CB_META_4.Checked Then
                    v_st4 = META_ST.Value
                ElseIf CB_META_5.Checked Then
                    v_st5 = META_ST.Value
                End If
                ' The stage parts go to KAS113_RSHIFT with all other parts empty, and ozneu is
                ' then used as the OZ of the new stage row.
                Call KAS113_RSHIFT(ozneu, "", v_st5, v_st4, v_st3, v_st2, v_st1, v_pos, v_ind)

                Dim ur As DataRow = Nothing
                Try
                    ur = dtKABPOS.NewRow()
                    ' KAS113_INIPOS runs before the assignments below, so the values set here are
                    ' the last ones written to these fields.
                    Call KAS113_INIPOS(ur)

                    ur("FIRMA") = PR_FIRMA
                    ur("PROJEKT") = PROJEKT_AKT

                    ur("OZ") = ozneu
                    ur("TEXT") = META_KT.Value
                    ' The row is flagged as a stage through iBSDBBool(True), not as a position.
                    ur("KZ_STUFE") = iBSDBBool(True)

                    dtKABPOS.Rows.Add(ur)

                    ' The stage row is written at once, so that a duplicate shows up here as
                    ' SQLSTATE 23000 before L_SPEICHERN runs.
                    daKABPOS.Update(dtKABPOS)
                Catch ex As OdbcException When ex.Errors.Count > 0 AndAlso ex.Errors(0).SQLState = "23000"
                    ' The meta stage is there already from an earlier import, so the import goes on.
                    dtKABPOS.Rows.Remove(ur)
                Catch ex As Exception
                    ' For any other error, the still-added row is removed so that a later Update
                    ' of dtKABPOS does not send it again. The error is reported through
                    ' GL.Fehlermeldung, and the method returns without calling L_SPEICHERN.
                    If ur IsNot Nothing AndAlso ur.RowState = DataRowState.Added Then dtKABPOS.Rows.Remove(ur)
                    Dim st As StackTrace = New StackTrace()
                    Dim CreateMsg As Boolean = False
                    Dim mymsg As String = ""
                    Dim fm As New GL.Fehlermeldung(st, ex, CreateMsg, mymsg)
                    F8.BackColor = F8_FARBE_H
                    Return
                Finally
                End Try
            End If
            ' Reached on every non-84 path, whether the meta stage row was just inserted or
            ' already existed.
            Call L_SPEICHERN()

        End If
        F8.BackColor = F8_FARBE_H

    End Sub

    ''' <summary>
    ''' Returns True once all segments have been stored. On that success path _segment holds the
    ''' number of the last segment written; after a failure it may hold the next number instead. If
    ''' the trimmed text is empty, no row is added and _segment comes back empty.
    ''' </summary>
    Function OKABPOS_WRITE(ByRef _segment As String,
                                  ozneu As String,
                                  _ur As UltraGridRow) As Boolean

        Dim sToMsg As String = "OKABPOS - Aktuelle Ordnungszahl:"
        Dim nRet As MsgBoxResult
        ' In VB, OkCancel (1) Or AbortRetryIgnore (2) gives 3, which is YesNoCancel, so these
        ' dialogs show Yes, No and Cancel with No as the default button.
        Dim iToStyle As MsgBoxStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.DefaultButton2

        Dim ur As DataRow

        Dim laenge_lz As Integer
        Dim i_seg As Integer

        Dim lfdz As Integer
        Dim ilang As Integer
        Dim ieintr_max As Integer
        Dim i As Integer
        Dim segment As Integer

        ' Segment n starts at character ieintr_max + ilang·(n−1) of the trimmed long text, so
        ' segments here begin at character 7425 and characters 1 to 7424 are not copied into these
        ' rows.
        ieintr_max = 7425
        ilang = 8138 ' länge des Eintrages!

        laenge_lz = GL.iBSStr(_ur.Cells("LT").Value).Trim.Length ' Länge Langtext
        i_seg = GL.iBSStr(_ur.Cells("LT").Value).Trim.Length ' Länge Langtext

        lfdz = 0
        Dim s1 As String
        s1 = ""
        ' For an empty OZ: Yes breaks into the debugger via Stop, Cancel returns False, and No
        ' goes on writing with the empty OZ.
        If ozneu = Nothing Or ozneu = "" Then
            nRet = MsgBox("OZ_aktuell:" & ozneu & " J=Stop" & vbCrLf, iToStyle, sToMsg)
            If nRet = MsgBoxResult.Yes Then Stop
            If nRet = MsgBoxResult.Cancel Then
                OKABPOS_WRITE = False
                Exit Function
            End If
        End If

        lfdz = lfdz + 1
        segment = 0
        i = ieintr_max
        Do While i_seg > 0
            ur = dtOKABPOS.NewRow()
            ur("FIRMA") = PR_FIRMA
            ur("PROJEKT") = PROJEKT_NR
            ur("OZ") = ozneu

            segment = segment + 1
            ' Segment numbers are four-digit and zero-padded, for example 1 becomes "0001". After
            ' SEGM is set, _segment already holds the following number.
            _segment = String.Format("{0,4:d4}", segment)
            s1 = _segment
            ur("SEGM") = _segment
            _segment = String.Format("{0,4:d4}", segment + 1)
            ' Example with a text of 20000 characters: segment 1 has i = 7425, and since 7425+8138
            ' = 15563 is not more than 20000 it takes 8138 characters. Segment 2 has i = 15563,
            ' which now exceeds the limit, so it takes 20000−15563+1 = 4438 characters, up to the
            ' end.
            i = ieintr_max + ilang * (segment - 1)
            ' Last segment: it takes everything from i to the end, and setting i_seg to 0 ends the
            ' loop.
            If i + ilang > i_seg Then
                ur("DATA") = Mid(GL.iBSStr(_ur.Cells("LT").Value).Trim, i, i_seg - i + 1)
                i_seg = 0
            Else
                ' Every segment except the last ends with the next segment's number and a NUL
                ' character, which link it to the following row.
                ur("DATA") = Mid(GL.iBSStr(_ur.Cells("LT").Value).Trim, i, ilang) & _segment & vbNullChar
            End If
            Try
                dtOKABPOS.Rows.Add(ur)
            Catch ex As Exception
                ' If a row can't be added, the same Yes/No/Cancel choice applies, and No skips
                ' that segment and goes on with the next one.
                nRet = MsgBox("OZ_aktuell:" & ozneu & " Segment:" & _segment & " J=Stop" & vbCrLf & ex.Message, iToStyle, sToMsg)
                If nRet = MsgBoxResult.Yes Then Stop
                If nRet = MsgBoxResult.Cancel Then
                    OKABPOS_WRITE = False
                    Exit Function
                End If
            End Try
        Loop
        Try
            ' All segment rows are sent to the database in one Update after the loop. A failure is
            ' reported and makes the function return False.
            daOKABPOS.Update(dtOKABPOS)
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim e As Exception = ex
            Dim CreateMsg As Boolean = False
            Dim mymsg As String = ""
            Dim fm As New GL.Fehlermeldung(st, e, CreateMsg, mymsg)
            OKABPOS_WRITE = False
            Exit Function
        End Try
        ' _segment is set back from the look-ahead number to the last segment actually written,
        ' for example "0002" in the 20000-character case.
        _segment = s1
        OKABPOS_WRITE = True
    End Function

End Class
