' Validates the KABEU111 form when F8 is pressed and then starts the position import through
' L_IMPORT. While GB_NEU is visible, F8 confirms that group through NEU_OK instead. Otherwise HITS
' must be nonzero and at least one of eight scheme checkboxes must be checked, or a message is
' shown through ASK and the handler stops. A non-empty META_ST is confirmed by the user, stored as
' one of the levels v_st1 to v_st5 and passed on to L_META_NEU before the import.
Imports CYLARIA.ENTW.iBS
Imports iBS.DAO.FWZ
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports iBS.DAO.MDB
Imports GL
Partial Friend Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Globale Deklarationen"
#End Region

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        ' While the GB_NEU group is shown, F8 acts as its OK button and none of the import checks
        ' run.
        If GB_NEU.Visible Then
            NEU_OK.PerformClick()
            Exit Sub
        End If

        ' HITS of zero means there is nothing to import. The dialog is built as keyed items: T0 to
        ' T5 are text lines, B0 to B5 are buttons, and BI takes I, W or ?. ASK then shows it.
        If HITS = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind keine Positionen zum Einlesen vorhanden.")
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
            PutItemID(ASKText, "BI", "I")
            ' DollarStatus is cleared before each ASK, so any value read afterwards comes from
            ' this dialog.
            DollarStatus = 0
            ASK()
            B_EXCEL.Focus()
            Exit Sub
        End If

        ' The warning is reached only when all eight scheme checkboxes are unchecked; a single
        ' checked box skips the whole block.
        If CB_015.Checked = False Then
            If CB_014.Checked = False Then
                If CB_013.Checked = False Then
                    If CB_012.Checked = False Then
                        If CB_011.Checked = False Then
                            If CB_01P.Checked = False Then
                                If CB_01I.Checked = False Then
                                    If CB_01N.Checked = False Then
                                        ASKText = ""
                                        PutItemID(ASKText, "T0", "Sie haben kein Schema zum Einlesen der Positionen eingegeben.")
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
                                        CB_015.Focus()
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' The colour change, Refresh and 100 ms pause let the repaint show before the following
        ' work runs. Every exit after this point resets the colour to F8_FARBE_H.
        F8.BackColor = F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)

        ' With no meta level box checked, level 1 becomes the default, so the assignment below
        ' always has a target.
        If CB_META_1.Checked = False And CB_META_2.Checked = False And CB_META_3.Checked = False And CB_META_4.Checked = False And CB_META_5.Checked = False Then
            CB_META_1.Checked = True
        End If

        If META_ST.Value <> "" Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen die Positionen unter der Metastufe: '" & META_ST.Value & "' importiert werden?")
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

            ' A result of 2 is taken as cancel: it restores F8's colour and skips both the meta
            ' step and the import.
            If DollarStatus = 2 Then
                F8.BackColor = F8_FARBE_H
                Exit Sub
            End If
            ' This single-line chain fills only the first checked level, tested from 1 to 5. For
            ' example, with boxes 2 and 4 checked, only v_st2 is set.
            If CB_META_1.Checked Then v_st1 = CStr(META_ST.Value) Else If CB_META_2.Checked Then v_st2 = CStr(META_ST.Value) Else If CB_META_3.Checked Then v_st3 = CStr(META_ST.Value) Else If CB_META_4.Checked Then v_st4 = CStr(META_ST.Value) Else If CB_META_5.Checked Then v_st5 = CStr(META_ST.Value)

            Dim ANR_aj, ANR_aq As String
            ANR_aj = "" : ANR_aq = ""
            ' The levels are passed highest first. ANR_aj as it stands after the call is what
            ' L_META_NEU receives.
            KAS113.KAS113_RSHIFT(ANR_aj, ANR_aq, v_st5, v_st4, v_st3, v_st2, v_st1, "", "")
            L_META_NEU(ANR_aj)

        End If

        ' The import runs whether or not a meta level was entered.
        L_IMPORT()
        F8.BackColor = F8_FARBE_H
    End Sub

End Class
