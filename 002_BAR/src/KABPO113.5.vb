' Loads one position from KABPOS by PR_FIRMA, PROJEKT_NR and _oz and fills the form's position
' fields and colours from it; when no row exists, nicht_da_oz is set and L_ANZ_NEU takes over. The
' long text is built from KABPOS.LANG plus continuation rows in OKABPOS, and it is also loaded
' into RTF_TEXT when RTF_AKTIV is on. After the fields every row shares, the OZANZ and ROANZ lists
' are synced and input is switched on. Rows flagged KZ_STUFE then switch input off and stop; any
' other row goes on to load quantities, prices and its position type, which is fixed in the table
' if it is unknown. The method ends by saving the WieVor_ values and moving focus as AufsetzenMit
' asks. State is shared through dtKABPOS, dtOKABPOS, the G_ fields filled by KAS113_LSHIFT and the
' connection cnnPGMKAIBS.
Imports System.Data.Odbc
Imports GL.GLModule
Imports GL.UFModule

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' _oz is the key for both SELECTs and the POSART UPDATE. It is also handed to KAS113_LSHIFT,
    ''' copied into LEPO and passed to OZ_UEB.
    ''' </summary>
    Public Sub L_ANZ_OZ(ByRef _oz As Object)
        ' ___________________________________________________
        ' ECHTSTART
        ' ____________________________________________
        GB_PO.Show()
        ' Both group boxes are shown before any query, so they stay visible even when the load
        ' fails or the position is new.
        GB_OZ.Show()

        ' cmdKABPOS is disposed in the outer Finally, which also runs on every Exit Sub inside the
        ' Try, including the early exits for a new position and for a KZ_STUFE row.
        Dim cmdKABPOS As New OdbcCommand
        cmdKABPOS.Parameters.Clear()
        Try
            ' *****************
            ' * HOLE POSITION *
            ' *****************
            cmdKABPOS.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, not by name, so the Add calls below must
            ' stay in the order FIRMA, PROJEKT, OZ.
            cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            cmdKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdKABPOS
            ' A fresh DataTable on each call keeps rows of the previous position from staying
            ' behind; every later read uses Rows(0) of this table.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' ist neue position
            If dtKABPOS.Rows.Count = 0 Then
                ' The flag is set before L_ANZ_NEU runs; afterwards focus goes to the quantity
                ' field and the rest of the loading is skipped.
                nicht_da_oz = True
                L_ANZ_NEU()
                LV_MENGE.Focus()

                Exit Sub
            End If
            ' bestehende position
            nicht_da_oz = False

            ' ********************************************
            ' ZUSÄTZLICHE POSITION FÜR ALTE KOMPATIBILITÄT
            ' ********************************************
            KAS113_LSHIFT(_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                     G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            ' KAS113_LSHIFT has just split _oz into the G_ fields; each level, the position and
            ' the index are copied to their H_ field and shown in bold.
            H_ST5.Value = G_ST5
            H_ST5.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            H_ST4.Value = G_ST4
            H_ST4.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            H_ST3.Value = G_ST3
            H_ST3.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            H_ST2.Value = G_ST2
            H_ST2.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            H_ST1.Value = G_ST1
            H_ST1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            H_POS.Value = G_POS
            H_POS.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            H_IND.Value = G_IND
            H_IND.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            ' ************************************************************

            LV_MENGE.Appearance.ForeColor = FARBE_WIF_V
            LV_MENGE.Appearance.BackColor = FARBE_WIF_H

            H_ME.Appearance.ForeColor = FARBE_ANZ_V
            H_ME.Appearance.BackColor = FARBE_ANZ_H

            DD_PA.Appearance.ForeColor = FARBE_ANZ_V
            DD_PA.Appearance.BackColor = FARBE_ANZ_H

            H_TEXT.Appearance.ForeColor = FARBE_ANZ_V
            H_TEXT.Appearance.BackColor = FARBE_ANZ_H
            H_TEXT.Value = iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim


            ' RTF_TEXT is cleared even when RTF_AKTIV is off, so no content from the previous
            ' position remains.
            RichTextBox.Clear()
            RTF_TEXT.Content = Nothing
            If RTF_AKTIV Then
                RTF_TEXT.Content = Nothing
                Try
                    ' RTF_LANG wins when present; otherwise the trimmed plain LANG is loaded, and
                    ' an empty LANG leaves the editor at Nothing. If anything here throws,
                    ' L_RTF_NORM is skipped and the Catch falls back to LANG.
                    If dtKABPOS.Rows(0).Item("RTF_LANG") = Nothing Then
                        If iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim = "" Then
                        Else
                            RTF_TEXT.Content = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
                        End If
                    Else
                        RTF_TEXT.Content = dtKABPOS.Rows(0).Item("RTF_LANG")
                    End If
                    L_RTF_NORM()
                Catch ex As Exception
                    If iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim = "" Then
                    Else
                        RTF_TEXT.Content = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
                    End If
                End Try
            End If

            ' ****************************
            ' * 3000 ZEICHEN PROBLEMATIK *
            ' ****************************
            Dim cmdTAB As New OdbcCommand
            ' OKABPOS holds extra DATA rows for the same firm, project and _oz that extend the
            ' LANG text.
            Try
                cmdTAB.Parameters.Clear()
                cmdTAB.Connection = cnnPGMKAIBS
                cmdTAB.CommandText = "SELECT * FROM OKABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdTAB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdTAB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdTAB.Parameters.Add("OZ", OdbcType.Char).Value = _oz
                cmdTAB.CommandType = CommandType.Text
                daOKABPOS.SelectCommand = cmdTAB
                dtOKABPOS = New DataTable
                daOKABPOS.Fill(dtOKABPOS)

                ' Without continuation rows the trimmed LANG is shown as is; Exit Try still runs
                ' the Finally that disposes cmdTAB.
                If dtOKABPOS.Rows.Count = 0 Then
                    H_LANG.Value = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
                    Exit Try
                End If
                ' With continuation rows, the last four characters of the trimmed LANG are dropped
                ' and each DATA value is appended in table row order. For example, LANG "abcdefgh"
                ' with rows "ij" and "kl" gives "abcd" & "ij" & "kl" = "abcdijkl".
                H_LANG.Value = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim.Substring(0, iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim.Length - 4)

                For di = 0 To dtOKABPOS.Rows.Count - 1
                    H_LANG.Value = H_LANG.Value & iBSStr(dtOKABPOS.Rows(di).Item("DATA")).Trim
                Next

            Catch ex As Exception
                ' Reached when the OKABPOS read or the assembly throws, for example when LANG is
                ' shorter than four characters; the full LANG is then shown instead.
                H_LANG.Value = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
            Finally
                If Not cmdTAB Is Nothing Then
                    cmdTAB.Dispose()
                    cmdTAB = Nothing
                End If
            End Try

            H_LANG.Appearance.ForeColor = FARBE_ANZ_V
            H_LANG.Appearance.BackColor = FARBE_ANZ_H


            EP_ZIEL.Appearance.ForeColor = FARBE_WIF_V
            EP_ZIEL.Appearance.BackColor = FARBE_WIF_H

            ' For an order (IstAuftrag), EP_FAK keeps the same background but gets red text.
            If IstAuftrag Then
                EP_FAK.Appearance.ForeColor = Color.Red
                EP_FAK.Appearance.BackColor = FARBE_WIF_H
            Else
                EP_FAK.Appearance.ForeColor = FARBE_WIF_V
                EP_FAK.Appearance.BackColor = FARBE_WIF_H
            End If

            SF_MENGE.Appearance.ForeColor = FARBE_WIF_V
            SF_MENGE.Appearance.BackColor = FARBE_WIF_H

            PROZENT.Appearance.ForeColor = FARBE_ANZ_V
            PROZENT.Appearance.BackColor = FARBE_ANZ_H

            VA_MENGE.Appearance.ForeColor = FARBE_ANZ_V
            VA_MENGE.Appearance.BackColor = FARBE_ANZ_H

            DRUCK_OZ.Appearance.ForeColor = FARBE_ANZ_V
            DRUCK_OZ.Appearance.BackColor = FARBE_ANZ_H

            DD_GR.Appearance.ForeColor = FARBE_ANZ_V
            DD_GR.Appearance.BackColor = FARBE_ANZ_H

            DD_GW.Appearance.ForeColor = FARBE_ANZ_V
            DD_GW.Appearance.BackColor = FARBE_ANZ_H

            NACH_NR.Appearance.ForeColor = FARBE_ANZ_V
            NACH_NR.Appearance.BackColor = FARBE_ANZ_H

            NOTIZ.Appearance.ForeColor = FARBE_NOTIZ_V
            NOTIZ.Appearance.BackColor = FARBE_NOTIZ_H
            ' EP_KAL is disabled for every existing position, header or not.
            EP_KAL.Enabled = False

            If iBSBool(dtKABPOS.Rows(0).Item("MW_AUS")) Then
                MW_AUS.Checked = True
            Else
                MW_AUS.Checked = False
            End If
            If iBSBool(dtKABPOS.Rows(0).Item("NEUE_SEITE")) Then
                NEUE_SEITE.Checked = True
            Else
                NEUE_SEITE.Checked = False
            End If

            DRUCK_OZ.Value = iBSStr(dtKABPOS.Rows(0).Item("DRUCK_OZ")).Trim
            DD_GR.Value = iBSStr(dtKABPOS.Rows(0).Item("GRUPPE")).Trim
            DD_GW.Value = iBSStr(dtKABPOS.Rows(0).Item("GEWERK")).Trim

            PROZENT.Value = iBSDec(dtKABPOS.Rows(0).Item("PROZENT"))

            ' KZ_MAS_AUS and KZLT must equal exactly "T" (no Trim), while the other flags go
            ' through iBSBool.
            If iBSStr(dtKABPOS.Rows(0).Item("KZ_MAS_AUS")) = "T" Then
                CB_MAS_AUS.Checked = True
            Else
                CB_MAS_AUS.Checked = False
            End If
            If iBSStr(dtKABPOS.Rows(0).Item("KZLT")) = "T" Then
                CB_KZLT.Checked = True
            Else
                CB_KZLT.Checked = False
            End If

            ' 10. 07. 2020
            Try
                ' Each of these two flags has its own Try: if the read throws, for instance
                ' because the table has no such column, that checkbox keeps its previous state and
                ' loading goes on.
                If iBSStr(dtKABPOS.Rows(0).Item("KZ_ZWISU")) = "T" Then
                    CB_ZWISU.Checked = True
                Else
                    CB_ZWISU.Checked = False
                End If
            Catch ex As Exception
            End Try

            Try
                If iBSStr(dtKABPOS.Rows(0).Item("KZ_ZFREI")) = "T" Then
                    CB_ZFREI.Checked = True
                Else
                    CB_ZFREI.Checked = False
                End If
            Catch ex As Exception
            End Try

            GRAFIK.Appearance.ForeColor = FARBE_ANZ_V
            GRAFIK.Appearance.BackColor = FARBE_ANZ_H
            GRAFIK.Value = iBSStr(dtKABPOS.Rows(0).Item("GRAFIK")).Trim


            GRAFIK_GRAD.Appearance.ForeColor = FARBE_ANZ_V
            GRAFIK_GRAD.Appearance.BackColor = FARBE_ANZ_H
            GRAFIK_GRAD.Value = iBSInt(dtKABPOS.Rows(0).Item("GRAFIK_GRAD"))

            ' ***********************************
            ' * KEIN "GRUPPEN" POSITIONSENTRY   *
            ' ***********************************

            LEPO = _oz
            ' LEPO holds _oz for the searches below and for L_ANZ_NO. OZANZ is searched only while
            ' F2 reads "F2: Navigieren Ein", and the loop stops at the first row for which
            ' L_HOLE_OZ returns True.
            If F2.Text = "F2: Navigieren Ein" Then
                For Each EINTRAG_ROW In OZANZ.Rows
                    If L_HOLE_OZ(EINTRAG_ROW) Then
                        Exit For
                    End If
                Next
            End If
            ' ROANZ is searched only when the current project is the reference project, stopping
            ' at the first row L_HOLE_RO returns True for.
            If PROJEKT_NR = PROJEKT_REF Then
                For Each EINTRAG_ROW In ROANZ.Rows
                    If L_HOLE_RO(EINTRAG_ROW) Then
                        Exit For
                    End If
                Next
            End If

            ' Every existing position first gets input switched on, and a KZ_STUFE row switches it
            ' off again just below. The OZ tree is built only when OZANZ has no rows yet.
            L_SCHALTEN_EA("EIN")
            L_ANZ_NO(LEPO)
            If OZANZ.Rows.Count = 0 Then
                L_OZ_TREE()
            End If


            ' * WENN OZ UEBERSCHRIFT IST

            If iBSBool(dtKABPOS.Rows(0).Item("KZ_STUFE")) Then ' <- UEBERSCHRIFT & NUR NOCH FIXE EA
                ' A KZ_STUFE row stops here. Quantities, prices and position type are not loaded,
                ' and the WieVor_ snapshot and K215/K220 calls after the outer Try are skipped
                ' too. AufsetzenMit is used and cleared only when tsm_POLI is checked, and only
                ' "KURZ" moves the focus.
                L_SCHALTEN_EA("AUS")
                If tsm_POLI.Checked And AufsetzenMit <> "" Then
                    If AufsetzenMit = "KURZ" Then
                        H_TEXT.Focus()
                    End If
                    AufsetzenMit = ""
                End If


                Exit Sub
            End If ' <- UEBERSCHRIFT & NUR NOCH FIXE EA

            ' * DIM IST VOM ORIGINALDOKUMENT, OHNE BERÜCKSICHTUNG DER OZ U.Ä.

            ' *****************************************
            ' *              NORMALPOSITION           *
            ' * EINAFBEN, ANLEGEN, ÄNDERN, LÖSCHEN    *
            ' *****************************************
            '*********************************************************************************
            ' 2016/06/15 BIS HIER GETESTET UND OK

            LV_MENGE.Value = iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE"))
            SF_MENGE.Value = iBSDec(dtKABPOS.Rows(0).Item("SF_MENGE"))
            H_ME.Value = iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim

            EP_ZIEL.Value = iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL"))
            EP_FAK.Value = iBSDec(dtKABPOS.Rows(0).Item("EP_FAK"))
            ' REP_FAK keeps the EP_FAK value as loaded, as a Decimal.
            REP_FAK = CDec(EP_FAK.Value)
            EP_KAL.Value = iBSDec(dtKABPOS.Rows(0).Item("EP_KAL"))


            VA_MENGE.Value = iBSDec(dtKABPOS.Rows(0).Item("VA_MENGE"))
            NACH_NR.Value = iBSDec(dtKABPOS.Rows(0).Item("NACH_NR"))

            ' The column-to-checkbox pairs do not share names: KZ_KAL drives CB_BIE and KZ_WIEVOR
            ' drives CB_EFB.
            If iBSBool(dtKABPOS.Rows(0).Item("KZ_KAL")) Then
                CB_BIE.Checked = True
            Else
                CB_BIE.Checked = False
            End If
            If iBSBool(dtKABPOS.Rows(0).Item("KZ_WIEVOR")) Then
                CB_EFB.Checked = True
            Else
                CB_EFB.Checked = False
            End If

            If iBSBool(dtKABPOS.Rows(0).Item("KZ_ZUSCHLAG")) Then
                KZ_ZUSCHLAG.Checked = True
            Else
                KZ_ZUSCHLAG.Checked = False
            End If

            DD_PAneu.ForeColor = FARBE_ANZ_V
            DD_PAneu.BackColor = FARBE_ANZ_H
            ' __gefunden records whether an entry of DD_PAneu matched the stored POSART. Entries
            ' are tried by selecting each in turn, so a match stays selected.
            Dim __gefunden As Boolean = False
            Try

                ' A POSART above zero is compared with the number in front of the first "·" of
                ' each entry's text; for example, POSART 12 matches an entry "12·…". Any other
                ' POSART matches the first entry whose text contains it in brackets, such as "(X)"
                ' for POSART "X". Any exception ends the search with __gefunden as it stands.
                If iBSInt(dtKABPOS.Rows(0).Item("POSART")) > 0 Then
                    Try

                        For qx = 0 To DD_PAneu.Items.Count + 1
                            DD_PAneu.SelectedIndex = qx
                            Dim uPA As String() = DD_PAneu.Text.Split("·")
                            If iBSInt(uPA(0)) = iBSInt(dtKABPOS.Rows(0).Item("POSART")) Then
                                __gefunden = True
                                Exit For
                            End If
                        Next

                    Catch ex As Exception
                    End Try
                Else
                    Try

                        For qx = 0 To DD_PAneu.Items.Count + 1
                            DD_PAneu.SelectedIndex = qx
                            If DD_PAneu.Text.IndexOf("(" & iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim & ")") >= 0 Then
                                __gefunden = True
                                Exit For
                            End If
                        Next

                    Catch ex As Exception
                    End Try

                End If

                ' If no entry matched, the user is told through ASK, selection goes back to the
                ' first entry and POSART is overwritten with "1" in KABPOS. dtKABPOS is not
                ' reloaded, so DD_PA below still receives the old POSART.
                If __gefunden = False Then
                    DD_PAneu.Text = "????"
                    ' ASKText is rebuilt from empty by PutItemID: text lines T0–T5, buttons B0–B5
                    ' and BI, with every unused slot set to "" explicitly before ASK shows it.
                    ASKText = ""
                    Call PutItemID(ASKText, "T0", "Die Positionsart '" & iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim & "' ist nicht vorhanden!")
                    Call PutItemID(ASKText, "T1", "Die Positionsart dieser Position wird auf 'Normalposition' gesetzt.")
                    Call PutItemID(ASKText, "T2", "")
                    Call PutItemID(ASKText, "T3", "")
                    Call PutItemID(ASKText, "T4", "")
                    Call PutItemID(ASKText, "T5", "")
                    Call PutItemID(ASKText, "B0", "OK")
                    Call PutItemID(ASKText, "B1", "")
                    Call PutItemID(ASKText, "B2", "")
                    Call PutItemID(ASKText, "B3", "")
                    Call PutItemID(ASKText, "B4", "")
                    Call PutItemID(ASKText, "B5", "")
                    Call PutItemID(ASKText, "BI", "I")

                    DollarStatus = 0 ' wegen ç und ä

                    ASK()
                    DD_PAneu.SelectedIndex = 0

                    Dim cmdUpdate As New OdbcCommand
                    Try

                        cmdUpdate.Connection = cnnPGMKAIBS
                        cmdUpdate.Parameters.Clear()
                        cmdUpdate.CommandText = "UPDATE KABPOS SET POSART = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        cmdUpdate.Parameters.Add("POSART", OdbcType.Char).Value = "1"
                        cmdUpdate.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        cmdUpdate.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        cmdUpdate.Parameters.Add("OZ", OdbcType.Char).Value = _oz
                        cmdUpdate.CommandType = CommandType.Text
                        ' Failures of this UPDATE are swallowed, so the form still shows the reset
                        ' selection even when the table kept the old value.
                        cmdUpdate.ExecuteNonQuery()

                    Catch ex As Exception
                    Finally
                        If Not cmdUpdate Is Nothing Then
                            cmdUpdate.Dispose()
                            cmdUpdate = Nothing
                        End If
                    End Try
                End If

                ' The text colour follows markers in the selected entry: "***NEP" is red, "***Tex"
                ' dark red, and any other entry keeps FARBE_ANZ_V from above.
                If DD_PAneu.Text.IndexOf("***NEP") >= 0 Then
                    DD_PAneu.ForeColor = Color.Red
                ElseIf DD_PAneu.Text.IndexOf("***Tex") >= 0 Then
                    DD_PAneu.ForeColor = Color.DarkRed
                End If
            Catch ex As Exception
                ' An exception anywhere in the position-type block shows a different message with
                ' BI "F". No UPDATE runs on this path.
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Positionsart der Position '" & iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim & "' nicht gefunden!")
                Call PutItemID(ASKText, "T1", "")
                Call PutItemID(ASKText, "T2", "")
                Call PutItemID(ASKText, "T3", "")
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "F")

                DollarStatus = 0 ' wegen ç und ä

                ASK()
            Finally
            End Try

            Try

                ' DD_PA is set from POSART, and its active row's NURTEXT and NEP cells pick the
                ' colour pair, with NURTEXT checked first. If this throws, for instance when there
                ' is no active row, the colours stay as set earlier.
                DD_PA.Value = iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim

                If iBSBool(DD_PA.ActiveRow.Cells("NURTEXT").Value) Then
                    DD_PA.Appearance.ForeColor = FARBE_HIR_V
                    DD_PA.Appearance.BackColor = FARBE_HIR_H
                ElseIf iBSBool(DD_PA.ActiveRow.Cells("NEP").Value) Then
                    DD_PA.Appearance.ForeColor = FARBE_HIS_V
                    DD_PA.Appearance.BackColor = FARBE_HIS_H
                Else
                    DD_PA.Appearance.ForeColor = FARBE_ANZ_V
                    DD_PA.Appearance.BackColor = FARBE_ANZ_H
                End If
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
            ' Any other failure leaves quietly; the Finally still resets the cursor and disposes
            ' cmdKABPOS.
            Exit Sub
        Finally
            ' Cursor.Current is set back to the arrow on every exit from the Try, early exits
            ' included.
            Cursor.Current = Cursors.Arrow
            If Not cmdKABPOS Is Nothing Then
                cmdKABPOS.Dispose()
                cmdKABPOS = Nothing
            End If
        End Try

        ' This part runs only for a non-header position that loaded without an outer exception.
        ' When F2 reads "F2: Navigieren Aus", focus returns to OZANZ and the snapshot is skipped.
        If F2.Text = "F2: Navigieren Aus" Then
            OZANZ.Focus()
            Exit Sub
        End If

        ' The WieVor_ values are taken from what the form now shows, so the long text includes any
        ' OKABPOS continuation. It comes from the RTF content when RTF_AKTIV is on and from H_LANG
        ' otherwise.
        WieVor_TEXT = H_TEXT.Value
        WieVor_ME = H_ME.Value
        If RTF_AKTIV Then
            WieVor_LANG = RTF_TEXT.Content
        Else
            WieVor_LANG = H_LANG.Value
        End If

        ' BARPOSITION 
        ' (TEXTGEHALTS TEXTSTUFEN NOT VON GESAMTTEXT BESSER MIT KTXPOS ABGEGLICHEN)

        If H_POS.Value = "" Then
            ' *************************************
            ' * ###### LEERE POSITIONNUMMER ###### *
            ' *************************************

            H_POS.Focus()
        End If

        ' Each OZ_UEB call has its own Try, so when either of the two is set, a failure of one
        ' call does not stop the other.
        If (Not K215 Is Nothing) Or (Not K220 Is Nothing) Then
            Try
                K215.OZ_UEB(_oz)
            Catch ex As Exception
            End Try
            Try
                K220.OZ_UEB(_oz)
            Catch ex As Exception
            End Try
        End If


        ' AufsetzenMit picks the field to focus: "LVM_" quantity, "DIM_" unit, "PART" position
        ' type, "EP__" target price, "KURZ" short text. Any other code moves no focus, but it is
        ' still cleared, so a code acts only once.
        If tsm_POLI.Checked And AufsetzenMit <> "" Then
            If AufsetzenMit = "LVM_" Then
                LV_MENGE.Focus()
            ElseIf AufsetzenMit = "DIM_" Then
                H_ME.Focus()
            ElseIf AufsetzenMit = "PART" Then
                DD_PAneu.Focus()
            ElseIf AufsetzenMit = "EP__" Then
                EP_ZIEL.Focus()
            ElseIf AufsetzenMit = "KURZ" Then
                H_TEXT.Focus()
            End If
            AufsetzenMit = ""
        End If

        Try
        Catch ex As Exception
        End Try

    End Sub



End Class
