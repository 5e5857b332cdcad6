' Loads one project of the current company into the form and handles a project number that does
' not exist yet. L_ANZ_PRO stores the trimmed number in H_NUMMER and reads the matching KABPRO row
' into dtKABPRO. If there is no row, it asks whether to create the project, with or without one of
' up to three templates, and hands off to L_ANL_NEU. If there is a row, it fills every field,
' resolves the three address numbers through L_LESE_ADI and dtGLADRES, and selects the project in
' the PRANZ or STANZ grid. Finally it rebuilds the window title and makes sure KABPOA and KABKOA
' rows exist for the project. The ASK dialog and the address lookup both report back through the
' shared DollarStatus field, so each result is read right after the call that sets it.
Imports GL
Imports Infragistics.Win

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads and displays the project whose number is passed in. The argument is only read, so
    ''' ByRef has no effect here. On return DollarStatus is 5 when the user cancelled the create
    ''' dialog; after a successful load it holds whatever the last L_LESE_ADI call left in it.
    ''' </summary>
    Private Sub L_ANZ_PRO(ByRef _nummer As String)
        ' Keeps the number that was shown before, so the cancel and forbidden-create paths can put
        ' it back into H_NUMMER.
        Dim dt_altP As String

        ' Both panels are hidden first, even on the early exit for an empty number.
        ADANZ.Hide()
        BAANZ.Hide()

        dt_altP = H_NUMMER.Value
        ' H_NUMMER is overwritten before the lookup. Both queries and the messages use this new
        ' value, while the title and colouring further down read it back from the control.
        H_NUMMER.Value = iBSStr(_nummer).Trim

        ' A number that is blank after trimming ends the method here, with nothing loaded and
        ' H_NUMMER left empty.
        If H_NUMMER.Value = "" Then Exit Sub

        Dim IsVor1Txt As String = ""
        Dim IsVor2Txt As String = ""
        Dim IsVor3Txt As String = ""


        ' Each template slot tst_VOR1..3 becomes either the marker text "Noch frei" or a button
        ' caption naming the template. The branch at the "not found" path compares against this
        ' exact marker text, so both places must use the same wording.
        If tst_VOR1.Text = "" Then
            IsVor1Txt = "Noch frei"
        Else
            IsVor1Txt = "Ja, Vorlage = '" & tst_VOR1.Text & "'"
        End If
        If tst_VOR2.Text = "" Then
            IsVor2Txt = "Noch frei"
        Else
            IsVor2Txt = "Ja, Vorlage = '" & tst_VOR2.Text & "'"
        End If
        If tst_VOR3.Text = "" Then
            IsVor3Txt = "Noch frei"
        Else
            IsVor3Txt = "Ja, Vorlage = '" & tst_VOR3.Text & "'"
        End If

        Using cmd As New Odbc.OdbcCommand
            cmd.Parameters.Clear()

            Try
                cmd.Connection = cnnPGMKAIBS
                ' The ODBC placeholders are positional, so the parameters must be added in the
                ' same order as the question marks: company first, then number.
                cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
                cmd.CommandType = CommandType.Text

                daKABPRO.SelectCommand = cmd
                ' Fill appends rows to an existing table, so a new DataTable is created on every
                ' call. Without it, the rows of earlier projects would pile up and Rows(0) would
                ' no longer be the project just read.
                dtKABPRO = New DataTable
                daKABPRO.Fill(dtKABPRO)
                ' No row means the project does not exist in company PR_FIRMA. Every path inside
                ' this block ends with Exit Sub, so the field filling below only runs for an
                ' existing project.
                If dtKABPRO.Rows.Count = 0 Then

                    ' If VerboteneVarianten contains the code 111A, the user may not create
                    ' projects. An OK-only message is shown, the previous number is restored and
                    ' focus returns to the number field.
                    If VerboteneVarianten.IndexOf("111A") >= 0 Then
                        ASKText = ""
                        ' Each dialog is built by clearing ASKText and then setting every key
                        ' through PutItemID. T0–T5 are text lines, B0–B5 are buttons and BI is the
                        ' icon marker. Unused slots are set to empty text explicitly.
                        PutItemID(ASKText, "T0", "Sie dürfen kein Projekt anlegen!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "!")
                        ' DollarStatus is zeroed before each ASK call because the dialog's answer
                        ' is read back from it. The code treats 1 as button B0, 2 as B1, and so
                        ' on.
                        DollarStatus = 0
                        ASK()
                        H_NUMMER.Value = dt_altP
                        H_NUMMER.Focus()
                        Exit Sub
                    End If

                    Dim I_Text As String = ""
                    ' The message echoes the number exactly as the caller passed it, untrimmed,
                    ' together with the company FIRMA.
                    I_Text = "Das Projekt '" & _nummer & "' (in der Firma '" & FIRMA & "') ist nicht vorhanden!"

                    ' The dialog shape depends on which later template slots are free. All three
                    ' free gives only Yes and Cancel. With slots 2 and 3 free, slot 1 is offered
                    ' as well. With only slot 3 free, slots 1 and 2 are offered. Otherwise all
                    ' three are offered. Slot 1 is only checked in the first test, so if slot 1 is
                    ' empty but slot 2 is set, the third branch shows "Noch frei" as the B1
                    ' caption.
                    If IsVor1Txt = "Noch frei" And IsVor2Txt = "Noch frei" And IsVor3Txt = "Noch frei" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", I_Text) : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "Möchten Sie dieses Projekt neu anlegen?") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Ja (Vorlageprojekt = '" & "0" & "')") : PutItemID(ASKText, "B1", "Abbruch") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()
                        ' Here only B0 (answer 1) creates the project. B1 is Cancel and restores
                        ' the old number.
                        If DollarStatus = 1 Then
                            ' L_ANL_NEU takes no argument, so the chosen button stays in
                            ' DollarStatus when it runs.
                            L_ANL_NEU()
                            Exit Sub
                        Else
                            H_NUMMER.Value = dt_altP
                            ' The previous number is restored and DollarStatus is set to 5, which
                            ' is the value left behind by every cancel in this dialog.
                            DollarStatus = 5
                            Exit Sub
                        End If
                    ElseIf IsVor2Txt = "Noch frei" And IsVor3Txt = "Noch frei" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", I_Text) : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "Möchten Sie dieses Projekt neu anlegen?") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Ja (Vorlageprojekt = '" & "0" & "')") : PutItemID(ASKText, "B1", IsVor1Txt) : PutItemID(ASKText, "B2", "Abbruch") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()
                        ' Example: VOR1 holds P1 and VOR2 and VOR3 are empty. The buttons are B0
                        ' Yes, B1 "Ja, Vorlage = 'P1'" and B2 Cancel. Answers 1 and 2 create the
                        ' project; answer 3 cancels.
                        If DollarStatus <= 2 Then
                            L_ANL_NEU()
                            Exit Sub
                        Else
                            H_NUMMER.Value = dt_altP
                            DollarStatus = 5
                            Exit Sub
                        End If
                    ElseIf IsVor3Txt = "Noch frei" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", I_Text) : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "Möchten Sie dieses Projekt neu anlegen?") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Ja (Vorlageprojekt = '" & "0" & "')") : PutItemID(ASKText, "B1", IsVor1Txt) : PutItemID(ASKText, "B2", IsVor2Txt) : PutItemID(ASKText, "B3", "Abbruch") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()
                        ' Cancel is B3 here, so any answer up to 3 (Yes, template 1, template 2)
                        ' leads to creation.
                        If DollarStatus <= 3 Then
                            L_ANL_NEU()
                            Exit Sub
                        Else
                            H_NUMMER.Value = dt_altP
                            DollarStatus = 5
                            Exit Sub
                        End If
                    Else
                        ASKText = ""
                        PutItemID(ASKText, "T0", I_Text) : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "Möchten Sie dieses Projekt neu anlegen?") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Ja (Vorlageprojekt = '" & "0" & "')") : PutItemID(ASKText, "B1", IsVor1Txt) : PutItemID(ASKText, "B2", IsVor2Txt) : PutItemID(ASKText, "B3", IsVor3Txt) : PutItemID(ASKText, "B4", "Abbruch") : PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()
                        ' With all three templates offered, Cancel moves to B4, which is answer 5.
                        ' Answers 1 to 4 create the project.
                        If DollarStatus <= 4 Then
                            L_ANL_NEU()
                            Exit Sub
                        Else
                            H_NUMMER.Value = dt_altP
                            DollarStatus = 5
                            Exit Sub
                        End If
                    End If

                End If

            Catch ex As Exception
                ' Any exception raised in the try block ends up here, including one thrown inside
                ' ASK or L_ANL_NEU. It is reported as "project not found" with the error icon, and
                ' the method ends without touching the fields.
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt '" & _nummer & "' nicht gefunden!") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Exit Sub
            End Try
        End Using

        ' From here on, dtKABPRO holds exactly the row that was found, and every field reads
        ' Rows(0).
        A_PROJEKT.Value = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim '1101

        ' The F4 caption and B_AKT show PROJEKT_NR next to the displayed number. Later, B_AKT is
        ' compared with H_NUMMER to colour the number field.
        F4.Text = "F4: " & H_NUMMER.Value & "-->Aktuelles Projekt [" & PROJEKT_NR & "]"
        B_AKT.Text = PROJEKT_NR

        ' Each field follows the same pattern. First it gets the display colours FARBE_ANZ_V and
        ' FARBE_ANZ_H. If its tsm_WIF_ menu entry is checked, the back colour is replaced by
        ' WIFFarbe. If its tsm_AUS_ entry is checked, the field and its label are hidden.
        KUBEZ1.Appearance.ForeColor = FARBE_ANZ_V
        KUBEZ1.Appearance.BackColor = FARBE_ANZ_H
        KUBEZ1.Value = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim

        KUBEZ2.Appearance.ForeColor = FARBE_ANZ_V
        KUBEZ2.Appearance.BackColor = FARBE_ANZ_H
        KUBEZ2.Value = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim

        KUBEZ3.Appearance.ForeColor = FARBE_ANZ_V
        KUBEZ3.Appearance.BackColor = FARBE_ANZ_H
        KUBEZ3.Value = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

        DD_STATUS.Appearance.ForeColor = FARBE_ANZ_V
        DD_STATUS.Appearance.BackColor = FARBE_ANZ_H
        ' Text columns go through iBSStr and are trimmed, so padded CHAR values are shown without
        ' trailing blanks.
        DD_STATUS.Value = iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim
        If tsm_WIF_STA.Checked = True Then
            DD_STATUS.Appearance.BackColor = WIFFarbe
        End If

        KUERZEL.Appearance.ForeColor = FARBE_ANZ_V
        KUERZEL.Appearance.BackColor = FARBE_ANZ_H
        KUERZEL.Value = iBSStr(dtKABPRO.Rows(0).Item("KUERZEL")).Trim
        If tsm_WIF_KUE.Checked = True Then
            KUERZEL.Appearance.BackColor = WIFFarbe
        End If
        If tsm_AUS_KUE.Checked = True Then
            KUERZEL.Visible = False
            LB_KUERZEL.Visible = False
        Else
            KUERZEL.Visible = True
            LB_KUERZEL.Visible = True
        End If

        UPROVON.Appearance.ForeColor = FARBE_ANZ_V
        UPROVON.Appearance.BackColor = FARBE_ANZ_H
        UPROVON.Value = iBSStr(dtKABPRO.Rows(0).Item("UPROVON")).Trim
        If tsm_WIF_UPR.Checked = True Then
            UPROVON.Appearance.BackColor = WIFFarbe
        End If
        If tsm_AUS_UPR.Checked = True Then
            UPROVON.Visible = False
            LB_UPROVON.Visible = False
        Else
            UPROVON.Visible = True
            LB_UPROVON.Visible = True
        End If

        BAUHERR1.Appearance.ForeColor = FARBE_ANZ_V
        BAUHERR1.Appearance.BackColor = FARBE_ANZ_H
        ' The three address numbers are converted with iBSInt, and a zero is shown as an empty
        ' field rather than 0.
        BAUHERR1.Value = iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1"))
        If iBSInt(BAUHERR1.Value) = 0 Then
            BAUHERR1.Value = ""
        End If

        ' This sets the back colour of the BAUHERR text field, not BAUHERR1. The colour is set
        ' again after its reset in the address block below.
        If tsm_WIF_BAU.Checked Then BAUHERR.Appearance.BackColor = WIFFarbe

        '-----1------
        BAUHERR2.Appearance.ForeColor = FARBE_ANZ_V
        BAUHERR2.Appearance.BackColor = FARBE_ANZ_H
        BAUHERR2.Value = iBSInt(dtKABPRO.Rows(0).Item("BAUHERR2"))
        If iBSInt(BAUHERR2.Value) = 0 Then
            BAUHERR2.Value = ""
        End If
        ' PLANUNG is the text field that belongs to BAUHERR2. Its colours are reset again in the
        ' second address block, which repeats this check.
        If tsm_WIF_PLA.Checked = True Then
            PLANUNG.Appearance.BackColor = WIFFarbe
        End If

        BIETER.Appearance.ForeColor = FARBE_ANZ_V
        BIETER.Appearance.BackColor = FARBE_ANZ_H
        BIETER.Value = iBSInt(dtKABPRO.Rows(0).Item("BIETER"))
        If iBSInt(BIETER.Value) = 0 Then
            BIETER.Value = ""
        End If
        If tsm_WIF_BIE.Checked = True Then
            H_BIETER.Appearance.BackColor = WIFFarbe
        End If

        BAUHERR.Appearance.ForeColor = FARBE_ANZ_V
        BAUHERR.Appearance.BackColor = FARBE_ANZ_H
        If tsm_WIF_BAU.Checked Then BAUHERR.Appearance.BackColor = WIFFarbe
        ' The address text is cleared before the lookup. If L_LESE_ADI reports neither 0 nor -1,
        ' the field stays empty.
        BAUHERR.Value = ""

        ' L_LESE_ADI reports through DollarStatus. With 0, the address is read from row 0 of
        ' dtGLADRES. With -1, a "not found" text is shown. The number is read back from BAUHERR1
        ' after a zero may have been turned into empty text.
        L_LESE_ADI(iBSInt(BAUHERR1.Value))

        If DollarStatus = 0 Then
            ' The line is built from NAME1 plus the name lines up to the highest non-empty one
            ' among NAME2–NAME4, then street, postal code and town. Example: NAME2 = Bau, NAME3
            ' and NAME4 empty gives "NAME1 · Bau · STR · PLZ_STR ORT". An empty NAME2 under a
            ' filled NAME3 still appears as an empty segment.
            If iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim <> "" Then
                BAUHERR.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
            ElseIf iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim <> "" Then
                BAUHERR.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
            ElseIf iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim <> "" Then
                BAUHERR.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
            Else
                BAUHERR.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
            End If
        ElseIf DollarStatus = -1 Then
            BAUHERR.Value = "***Anschrift nicht vorhanden"
        End If
        '-----1------

        '-----2------

        PLANUNG.Appearance.ForeColor = FARBE_ANZ_V
        PLANUNG.Appearance.BackColor = FARBE_ANZ_H
        If tsm_WIF_PLA.Checked = True Then
            PLANUNG.Appearance.BackColor = WIFFarbe
        End If

        PLANUNG.Value = ""

        ' The lookup for BAUHERR2 overwrites dtGLADRES and DollarStatus, so the first address must
        ' be taken out before this call.
        L_LESE_ADI(iBSInt(BAUHERR2.Value))

        If DollarStatus = 0 Then
            If iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim <> "" Then
                PLANUNG.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
            ElseIf iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim <> "" Then
                PLANUNG.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
            ElseIf iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim <> "" Then
                PLANUNG.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
            Else
                PLANUNG.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
            End If
        ElseIf DollarStatus = -1 Then
            PLANUNG.Value = "***Anschrift nicht vorhanden"
        End If
        '-----2------

        '-----3------
        H_BIETER.Appearance.ForeColor = FARBE_ANZ_V
        H_BIETER.Appearance.BackColor = FARBE_ANZ_H
        If tsm_WIF_BIE.Checked = True Then
            H_BIETER.Appearance.BackColor = WIFFarbe
        End If
        H_BIETER.Value = ""

        ' This is the third reuse of dtGLADRES and DollarStatus. After this block, DollarStatus
        ' holds the bidder lookup's result and not the dialog's.
        L_LESE_ADI(iBSInt(BIETER.Value))

        If DollarStatus = 0 Then
            If iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim <> "" Then
                H_BIETER.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
            ElseIf iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim <> "" Then
                H_BIETER.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
            ElseIf iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim <> "" Then
                H_BIETER.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
            Else
                H_BIETER.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
            End If
        ElseIf DollarStatus = -1 Then
            H_BIETER.Value = "***Anschrift nicht vorhanden"
        End If
        '-----3------

        '28.8.2006
        CB_KZ_LI.Checked = False
        ' All three side boxes are cleared first, so exactly one ends up checked. An "L" checks
        ' left, an "R" checks right, and any other value, including empty, checks CB_KZ_IN.
        CB_KZ_RE.Checked = False
        CB_KZ_IN.Checked = False

        If iBSStr(dtKABPRO.Rows(0).Item("KZ_RE_LI")).Trim = "L" Then
            CB_KZ_LI.Checked = True
        ElseIf iBSStr(dtKABPRO.Rows(0).Item("KZ_RE_LI")).Trim = "R" Then
            CB_KZ_RE.Checked = True
        Else
            CB_KZ_IN.Checked = True
        End If

        ' The delete lock is only checked for the exact value "T" after trimming. Any other
        ' content clears it.
        If iBSStr(dtKABPRO.Rows(0).Item("LOESCHSPERRE")).Trim = "T" Then
            CB_LOESCHSPERRE.Checked = True
        Else
            CB_LOESCHSPERRE.Checked = False
        End If

        KALKULATOR.Appearance.ForeColor = FARBE_ANZ_V
        KALKULATOR.Appearance.BackColor = FARBE_ANZ_H
        KALKULATOR.Value = iBSStr(dtKABPRO.Rows(0).Item("KALKULATOR")).Trim
        If tsm_WIF_KAL.Checked = True Then
            KALKULATOR.Appearance.BackColor = WIFFarbe
        End If

        If tsm_AUS_KAL.Checked = True Then
            KALKULATOR.Visible = False
            LB_KALKULATOR.Visible = False
        Else
            KALKULATOR.Visible = True
            LB_KALKULATOR.Visible = True
        End If

        '31.1.2012
        BAULEITER.Appearance.ForeColor = FARBE_ANZ_V
        BAULEITER.Appearance.BackColor = FARBE_ANZ_H
        BAULEITER.Value = iBSStr(dtKABPRO.Rows(0).Item("BAUFUEHRER")).Trim
        If tsm_WIF_BLE.Checked = True Then
            BAULEITER.Appearance.BackColor = WIFFarbe
        End If

        If tsm_AUS_BLE.Checked = True Then
            BAULEITER.Visible = False
            LB_BAULEITER.Visible = False
        Else
            BAULEITER.Visible = True
            LB_BAULEITER.Visible = True
        End If
        '1121 Ende

        SUBMISSION.Appearance.ForeColor = FARBE_ANZ_V
        SUBMISSION.Appearance.BackColor = FARBE_ANZ_H
        ' iBSDate may throw on a value it cannot convert. In that case the date control is emptied
        ' instead of ending the load.
        Try
            SUBMISSION.DateTime = iBSDate(dtKABPRO.Rows(0).Item("SUBMISSION"))
        Catch ex As Exception
            SUBMISSION.Value = Nothing
        End Try

        If tsm_WIF_SUB.Checked = True Then
            SUBMISSION.Appearance.BackColor = WIFFarbe
        End If

        If tsm_AUS_SUB.Checked = True Then
            SUBMISSION.Visible = False
            LB_SUBMISSION.Visible = False
        Else
            SUBMISSION.Visible = True
            LB_SUBMISSION.Visible = True
        End If

        ' Date values whose text equals either of these two fixed default dates are also emptied,
        ' so an unset date shows as blank.
        If SUBMISSION.Value = "01.01.0001" Then
            SUBMISSION.Value = Nothing
        ElseIf SUBMISSION.Value = "01.01.1900" Then
            SUBMISSION.Value = Nothing
        End If

        UHRZEIT.ForeColor = FARBE_ANZ_V
        UHRZEIT.BackColor = FARBE_ANZ_H
        Try
            ' The time column is read with the same guarded conversion. UHRZEIT takes its
            ' highlight colour from the submission menu entry, tsm_WIF_SUB, and has no label to
            ' hide.
            UHRZEIT.Value = iBSDate(dtKABPRO.Rows(0).Item("UHRZEIT"))
        Catch ex As Exception
            UHRZEIT.Value = Nothing
        End Try
        If tsm_WIF_SUB.Checked = True Then
            UHRZEIT.BackColor = WIFFarbe
        End If
        If tsm_AUS_UHR.Checked = True Then
            UHRZEIT.Visible = False
        Else
            UHRZEIT.Visible = True
        End If

        REFERENZ.Appearance.ForeColor = FARBE_ANZ_V
        REFERENZ.Appearance.BackColor = FARBE_ANZ_H
        REFERENZ.Value = iBSStr(dtKABPRO.Rows(0).Item("REFERENZ")).Trim
        If tsm_WIF_REF.Checked = True Then
            REFERENZ.Appearance.BackColor = WIFFarbe
        End If
        If tsm_AUS_REF.Checked = True Then
            REFERENZ.Visible = False
            LB_REFERENZ.Visible = False
        Else
            REFERENZ.Visible = True
            LB_REFERENZ.Visible = True
        End If

        OZ_MASKE.Appearance.ForeColor = FARBE_ANZ_V
        OZ_MASKE.Appearance.BackColor = FARBE_ANZ_H
        OZ_MASKE.Value = iBSStr(dtKABPRO.Rows(0).Item("OZ_MASKE")).Trim
        ' The OZ mask is shown but is disabled after every load, so it cannot be edited on this
        ' screen.
        OZ_MASKE.Enabled = False
        If tsm_AUS_OZM.Checked = True Then
            OZ_MASKE.Visible = False
            LB_OZ_MASKE.Visible = False
        Else
            OZ_MASKE.Visible = True
            LB_OZ_MASKE.Visible = True
        End If

        '5.5.2006
        AD_TEXT1.Appearance.ForeColor = FARBE_ANZ_V
        AD_TEXT1.Appearance.BackColor = FARBE_ANZ_H
        AD_TEXT1.Value = iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT1")).Trim
        If tsm_WIF_TE1.Checked = True Then
            AD_TEXT1.Appearance.BackColor = WIFFarbe
        End If
        If tsm_AUS_TE1.Checked = True Then
            AD_TEXT1.Visible = False
            LB_Zusatztext_1.Visible = False
        Else
            AD_TEXT1.Visible = True
            LB_Zusatztext_1.Visible = True
        End If

        AD_TEXT2.Appearance.ForeColor = FARBE_ANZ_V
        AD_TEXT2.Appearance.BackColor = FARBE_ANZ_H
        AD_TEXT2.Value = iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT2")).Trim
        If tsm_WIF_TE2.Checked = True Then
            AD_TEXT2.Appearance.BackColor = WIFFarbe
        End If
        If tsm_AUS_TE2.Checked = True Then
            AD_TEXT2.Visible = False
            LB_Zusatztext_2.Visible = False
        Else
            AD_TEXT2.Visible = True
            LB_Zusatztext_2.Visible = True
        End If

        AD_TEXT3.Appearance.ForeColor = FARBE_ANZ_V
        AD_TEXT3.Appearance.BackColor = FARBE_ANZ_H
        AD_TEXT3.Value = iBSStr(dtKABPRO.Rows(0).Item("AD_TEXT3")).Trim
        If tsm_WIF_TE3.Checked = True Then
            AD_TEXT3.Appearance.BackColor = WIFFarbe
        End If
        If tsm_AUS_TE3.Checked = True Then
            AD_TEXT3.Visible = False
            LB_Zusatztext_3.Visible = False
        Else
            AD_TEXT3.Visible = True
            LB_Zusatztext_3.Visible = True
        End If

        H_TEXT.Appearance.ForeColor = FARBE_ANZ_V
        H_TEXT.Appearance.BackColor = FARBE_ANZ_H
        ' The TEXT column is assigned as it comes from the row, without iBSStr or Trim, unlike the
        ' other text fields.
        H_TEXT.Value = dtKABPRO.Rows(0).Item("TEXT")

        ' Some project columns feed menu items rather than fields: ADRESSEN goes into a toolbar
        ' text, and the ME_RUND and AUTOBLATT flags become menu check marks through iBSBool.
        tst_ADRESSEN.Text = iBSStr(dtKABPRO.Rows(0).Item("ADRESSEN")).Trim
        If iBSBool(dtKABPRO.Rows(0).Item("ME_RUND")) Then
            tsm_ME_RUND.Checked = True
        Else
            tsm_ME_RUND.Checked = False
        End If

        BRIEFBOGEN.Appearance.ForeColor = FARBE_ANZ_V
        BRIEFBOGEN.Appearance.BackColor = FARBE_ANZ_H
        BRIEFBOGEN.Value = iBSStr(dtKABPRO.Rows(0).Item("BRIEFBOGEN")).Trim
        If tsm_WIF_BBO.Checked = True Then
            BRIEFBOGEN.Appearance.BackColor = WIFFarbe
        End If
        If tsm_AUS_BBO.Checked = True Then
            BRIEFBOGEN.Visible = False
            LB_BRIEFBOGEN.Visible = False
            ' Hiding the letterhead also hides its button B_BRIEFBOGEN. The group field below does
            ' the same with B_GRUPPE.
            B_BRIEFBOGEN.Visible = False
        Else
            BRIEFBOGEN.Visible = True
            LB_BRIEFBOGEN.Visible = True
            B_BRIEFBOGEN.Visible = True
        End If

        If iBSBool(dtKABPRO.Rows(0).Item("AUTOBLATT")) Then
            tsm_AUTOBLATT.Checked = True
        Else
            tsm_AUTOBLATT.Checked = False
        End If

        'tsm_AUS_GRU
        GRUPPE.Appearance.ForeColor = FARBE_ANZ_V
        GRUPPE.Appearance.BackColor = FARBE_ANZ_H
        GRUPPE.Value = iBSStr(dtKABPRO.Rows(0).Item("gruppe")).Trim
        If tsm_WIF_GRU.Checked = True Then
            GRUPPE.Appearance.BackColor = WIFFarbe
        End If
        If tsm_AUS_GRU.Checked = True Then
            GRUPPE.Visible = False
            LB_GRUPPE.Visible = False
            B_GRUPPE.Visible = False
        Else
            GRUPPE.Visible = True
            LB_GRUPPE.Visible = True
            B_GRUPPE.Visible = True
        End If

        'tsm_AUS_ART
        DD_ART.Appearance.ForeColor = FARBE_ANZ_V
        DD_ART.Appearance.BackColor = FARBE_ANZ_H
        DD_ART.Value = iBSStr(dtKABPRO.Rows(0).Item("ANGEBOTSART")).Trim
        If tsm_WIF_ART.Checked = True Then
            DD_ART.Appearance.BackColor = WIFFarbe
        End If
        If tsm_AUS_ART.Checked = True Then
            DD_ART.Visible = False
            LB_ART.Visible = False
        Else
            DD_ART.Visible = True
            LB_ART.Visible = True
        End If
        'tsm_AUS_UST

        DD_UST.Appearance.ForeColor = FARBE_ANZ_V
        DD_UST.Appearance.BackColor = FARBE_ANZ_H
        DD_UST.Value = iBSStr(dtKABPRO.Rows(0).Item("USTNR")).Trim
        If tsm_WIF_UST.Checked = True Then
            DD_UST.Appearance.BackColor = WIFFarbe
        End If
        If tsm_AUS_UST.Checked = True Then
            DD_UST.Visible = False
            LB_UST.Visible = False
        Else
            DD_UST.Visible = True
            LB_UST.Visible = True
        End If

        ' Runs after all project fields are filled, so it can use the values just displayed.
        L_ANZ_PRZ()

        ' In list or group view, every row of PRANZ is visited. The row whose NUMMER equals the
        ' trimmed project number is activated, selected and scrolled into view. All other rows are
        ' deactivated, so at most the matching rows stay selected.
        If tsm_ANZ_LI.Checked Or tsm_ANZ_GR.Checked Then
            Dim I As UltraWinGrid.RowEnumerator
            I = PRANZ.Rows.GetEnumerator
            While I.MoveNext
                Dim DR_X As UltraWinGrid.UltraGridRow
                DR_X = I.Current

                If iBSStr(DR_X.Cells("NUMMER").Value) = iBSStr(H_NUMMER.Value).Trim Then
                    Try
                        DR_X.Activated = True
                        DR_X.Selected = True
                        PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(PRANZ.ActiveRow)
                    Catch ex As Exception

                    End Try

                    Try
                        If tsm_KALKULIERT.Checked Then
                            ' When tsm_KALKULIERT is checked, the active row's ASUMME cell shows
                            ' the stored KALKULIERT amount with two decimals and thousands
                            ' grouping. For example, 1234.5 gives 1,234.50, with separators taken
                            ' from the current culture. Errors in setting the cell are ignored.
                            PRANZ.ActiveRow.Cells("ASUMME").Value = iBSDec(dtKABPRO.Rows(0).Item("KALKULIERT")).ToString("###,###,##0.00")
                        End If
                    Catch ex As Exception

                    End Try
                Else
                    DR_X.Activated = False
                    DR_X.Selected = False
                End If
            End While
        ElseIf tsm_ANZ_ST.Checked Or tsm_ANZ_AG.Checked Then
            Dim I As UltraWinGrid.RowEnumerator
            I = STANZ.Rows.GetEnumerator
            While I.MoveNext
                Dim DR_X As UltraWinGrid.UltraGridRow
                DR_X = I.Current

                If L_ZEIGE_PR(DR_X) Then Exit While
            End While
        End If
        L_ANZ_AT()


        Dim argv() As String

        ' The first command-line element is the program path. It is compared in lower case.
        argv = System.Environment.GetCommandLineArgs

        ' Only a path containing ka\dotnet changes anything: it clears AlteStruktur, the prefix of
        ' the window title. A path containing dotnet\ibsbar is caught by the first test and leaves
        ' the prefix as it is.
        If argv(0).ToLower.IndexOf("dotnet\ibsbar") >= 0 Then
        ElseIf argv(0).ToLower.IndexOf("ka\dotnet") >= 0 Then
            AlteStruktur = ""
        End If

        ' Me_Text is replaced by Me__111 unless StandardMenue is "111", in which case the current
        ' Me_Text is kept.
        If StandardMenue = "111" Then
        Else
            Me_Text = Me__111
        End If

        ' The title joins the prefix, company, screen text, user, company name, project number and
        ' description, and the current date and time. Substring(0, 5) keeps the first five
        ' characters of the long time, which gives hours and minutes for a two-digit time such as
        ' 14:07:33.
        Me.Text = AlteStruktur & "[" & PR_FIRMA & "]" & " · " & Me_Text & " · " & BENUTZER & " · " & FIRMA & " - " & BEZ_FIRMA & " · " & H_NUMMER.Value & " - " & A_PROJEKT.Value & " [" & DateTime.Now.ToLongDateString & " / " & DateTime.Now.ToLongTimeString.Substring(0, 5) & "]"

        If tsm_MELI.Checked Then
            ' With tsm_MELI checked, spaces are appended until the title length times 8 reaches
            ' the form width. Example: width 800 and a 90-character title give 10 spaces, because
            ' 100 × 8 is no longer less than 800.
            While Me.Width > Me.Text.Length * 8
                Me.Text = Me.Text & " "
            End While
        End If

        ' B_AKT was set to PROJEKT_NR above. The number and description turn pink when the
        ' displayed project is not that project.
        If B_AKT.Text <> H_NUMMER.Value Then
            H_NUMMER.Appearance.BackColor = Color.Pink
            A_PROJEKT.Appearance.BackColor = Color.Pink
        Else
            H_NUMMER.Appearance.BackColor = FARBE_WIF_H
            A_PROJEKT.Appearance.BackColor = FARBE_WIF_H
        End If


        Using cmd As New Odbc.OdbcCommand
            cmd.Parameters.Clear()
            Try
                cmd.Connection = cnnPGMKAIBS
                ' KABPOA rows of the project are read in NUMMER order into a fresh table. An empty
                ' result means the project has none yet.
                cmd.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER ASC"
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = H_NUMMER.Value
                cmd.CommandType = CommandType.Text

                daKABPOA.SelectCommand = cmd
                dtKABPOA = New DataTable
                daKABPOA.Fill(dtKABPOA)

                If dtKABPOA.Rows.Count = 0 Then
                    ' Built while the select is open, by a builder of its own (another screen may
                    ' have taken the adapter's).
                    daKABPOA.InsertCommand = New Odbc.OdbcCommandBuilder(daKABPOA).GetInsertCommand(True)
                    ' The missing rows are created through L_ANL_PANEU, which runs after the
                    ' insert command has been set on daKABPOA.
                    L_ANL_PANEU()
                End If

            Catch ex As Exception
                ' Errors are passed to Fehlermeldung and then swallowed, so a failure in this step
                ' does not stop the KABKOA check below.
                Dim myErr = New Fehlermeldung(New StackTrace, ex, False, "")
            End Try
        End Using

        Using cmd As New Odbc.OdbcCommand
            cmd.Parameters.Clear()
            Try
                cmd.Connection = cnnPGMKAIBS
                ' Only group "A" of KABKOA is checked. If the project has no rows in that group,
                ' the same pattern as for KABPOA creates them: an insert command is built on
                ' daKABKOA, then L_ANL_KANEU is called.
                cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = H_NUMMER.Value
                cmd.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
                cmd.CommandType = CommandType.Text

                daKABKOA.SelectCommand = cmd
                dtKABKOA = New DataTable
                daKABKOA.Fill(dtKABKOA)

                If dtKABKOA.Rows.Count = 0 Then
                    daKABKOA.InsertCommand = New Odbc.OdbcCommandBuilder(daKABKOA).GetInsertCommand(True)
                    L_ANL_KANEU()
                End If

            Catch ex As Exception
                ' As with KABPOA, an error is reported and the method still ends normally, with
                ' the form already filled.
                Dim myErr = New Fehlermeldung(New StackTrace, ex, False, "")
            End Try
        End Using

    End Sub

End Class
