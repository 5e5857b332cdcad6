' Loads one KABKOA record for the current firm, project and group into the form's controls, and
' tells the user when none exists. L_ANZ first queries by exact number. If that finds nothing, it
' loads group "A" rows from the first grid row's number onward. The first row left in dtKABKOA
' then feeds every field, checkbox and percentage label. For hour-based records with the P03 flag,
' it also reads the project's KABPRZ row, creating a zeroed one if there is none, and shows its
' two percentages before handing over to L_ANZ_SK.
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports GL.GLModule
Imports GL.UFModule

Partial Class KABKA111
    Inherits iBSForm


    ''' <summary>
    ''' Firm and project come from PR_FIRMA and PROJEKT_AKT, and the group from ZUGRU. DollarStatus
    ''' reports the outcome to the caller: it is reset to 0 here and left at -1 only after the
    ''' missing-record message.
    ''' </summary>
    Sub L_ANZ(ByVal _knr As String)

        DollarStatus = 0
        Using cmdKABKOA As New OdbcCommand

            Try
                'INDEX: Firma, Projekt, Gruppe, Nummer

                cmdKABKOA.Connection = cnnPGMKAIBS
                cmdKABKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"
                cmdKABKOA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABKOA.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
                cmdKABKOA.Parameters.Add("GRUPPE", OdbcType.Char).Value = ZUGRU.Value
                cmdKABKOA.Parameters.Add("NUMMER", OdbcType.Char).Value = _knr
                cmdKABKOA.CommandType = CommandType.Text


                ' daKABKOA and dtKABKOA are shared form state. A new DataTable is assigned before
                ' each Fill so rows from an earlier call cannot remain and be shown.
                daKABKOA.SelectCommand = cmdKABKOA
                dtKABKOA = New DataTable
                daKABKOA.Fill(dtKABKOA)

                ' An empty table here means no exact match. The fallback below then runs with its
                ' own command.
                If dtKABKOA.Rows.Count = 0 Then

                    Using cmdKABKOA2 As New OdbcCommand

                    Try
                        'INDEX: Firma, Projekt, Gruppe, Nummer

                        cmdKABKOA2.Connection = cnnPGMKAIBS
                        ' When there is no exact match, rows of group "A" are loaded from the
                        ' number in the first grid row onward. If the grid is empty, Rows(0)
                        ' throws and the cost type counts as missing.
                        cmdKABKOA2.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER >= ?"
                        cmdKABKOA2.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        cmdKABKOA2.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
                        cmdKABKOA2.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
                        cmdKABKOA2.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(KAANZ.Rows(0).Cells("NUMMER").Value).Trim
                        cmdKABKOA2.CommandType = CommandType.Text


                        daKABKOA.SelectCommand = cmdKABKOA2
                        dtKABKOA = New DataTable
                        daKABKOA.Fill(dtKABKOA)

                    Catch ex As Exception
                        ' No row is loaded, so the "cost type missing" message below follows.
                    End Try
                    End Using

                End If


            Catch nsxcp As Exception
                ' The error is only reported and the method goes on. If the query failed after the
                ' new table was assigned, dtKABKOA is empty and the missing-record path below is
                ' taken.
                Dim st As New System.Diagnostics.StackTrace()
                Dim mm As New GL.Fehlermeldung(st, nsxcp)
            End Try
        End Using

        'FELDER FÜLLEN: Gruppe, Nummer, Bez, KBez, Bez_F, Feld, Me, Kaard, KA_Sum


        ZUGRU.Appearance.ForeColor = FARBE_WIF_V
        ZUGRU.Appearance.BackColor = FARBE_WIF_H
        ' Reading Rows(0) doubles as the existence check: on an empty table it throws and the
        ' Catch shows the message. After the fallback, NUMMER shows the first returned number,
        ' which can differ from _knr.
        Try
            NUMMER.Appearance.ForeColor = FARBE_WIF_V
            NUMMER.Appearance.BackColor = FARBE_WIF_H
            NUMMER.Value = iBSStr(dtKABKOA.Rows(0)("NUMMER")).Trim
        Catch nsxcp As Exception

            ASKText = ""
            ' NUMMER.Value still holds its earlier content here, because the assignment above
            ' threw before changing it.
            PutItemID(ASKText, "T0", "Die Kostenart '" & NUMMER.Value & "'" & "existiert nicht!")
            PutItemID(ASKText, "T1", "Neuanlage: Neue Nummer eingeben, dann mit 'Enter' auslösen!")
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
            ' DollarStatus is 0 while the dialog runs and becomes -1 afterwards, so the caller can
            ' tell that nothing was loaded.
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            Exit Sub

        End Try

        BEZ.Appearance.ForeColor = FARBE_ANZ_V
        BEZ.Appearance.BackColor = FARBE_ANZ_H
        BEZ.Value = iBSStr(dtKABKOA.Rows(0)("BEZ")).Trim

        KBEZ.Appearance.ForeColor = FARBE_ANZ_V
        KBEZ.Appearance.BackColor = FARBE_ANZ_H
        KBEZ.Value = iBSStr(dtKABKOA.Rows(0)("KBEZ")).Trim


        FELD_BEZ.Appearance.ForeColor = FARBE_ANZ_V
        FELD_BEZ.Appearance.BackColor = FARBE_ANZ_H
        FELD_BEZ.Value = iBSStr(dtKABKOA.Rows(0)("FELD_BEZ")).Trim

        FELD.Appearance.ForeColor = FARBE_ANZ_V
        FELD.Appearance.BackColor = FARBE_ANZ_H
        FELD.Value = iBSStr(dtKABKOA.Rows(0)("FELD")).Trim

        H_ME.Appearance.ForeColor = FARBE_ANZ_V
        H_ME.Appearance.BackColor = FARBE_ANZ_H
        H_ME.Value = iBSStr(dtKABKOA.Rows(0)("ME")).Trim

        KAART.Appearance.ForeColor = FARBE_ANZ_V
        KAART.Appearance.BackColor = FARBE_ANZ_H
        KAART.Value = iBSStr(dtKABKOA.Rows(0)("KAART")).Trim

        KA_SUM.Appearance.ForeColor = FARBE_ANZ_V
        KA_SUM.Appearance.BackColor = FARBE_ANZ_H
        KA_SUM.Value = iBSStr(dtKABKOA.Rows(0)("KA_SUM")).Trim


        ' Only ART "B" counts as euro-based, which hides the wage inputs ML and MLB and their
        ' labels. Any other value, including empty, is treated as hours.
        If iBSStr(dtKABKOA.Rows(0)("ART")).Trim = "B" Then
            CB_EUR.Checked = True
            CB_STD.Checked = False
            MLN_Label.Visible = False 'LN_PRO-Label dann aus
            MLB_Label.Visible = False 'Lohn-Label dann aus
            ML.Visible = False 'Lohn-Eingabefeld dann aus
            MLB.Visible = False


        Else
            CB_EUR.Checked = False
            CB_STD.Checked = True
            MLN_Label.Visible = True
            MLB_Label.Visible = True
            ML.Visible = True
            MLB.Visible = True
        End If

        If iBSBool(dtKABKOA.Rows(0)("MIT_LEI")) Then 'P00_MIT_LEISTUNG
            CB_MIT_LEI.Checked = True
        Else : CB_MIT_LEI.Checked = False
        End If

        If iBSBool(dtKABKOA.Rows(0)("MIT_FAK")) Then
            CB_MIT_FAK.Checked = True
        Else : CB_MIT_FAK.Checked = False
        End If

        If iBSBool(dtKABKOA.Rows(0)("P03")) Then '3. PROFI-JAHR-PRÜFUNG (SOLL-STUNDEN-VERGLEICH)
            CB_P03.Checked = True
        Else : CB_P03.Checked = False
        End If

        KFAK.Appearance.ForeColor = FARBE_ANZ_V
        KFAK.Appearance.BackColor = FARBE_ANZ_H
        KFAK.Value = iBSDec(dtKABKOA.Rows(0)("KFAK"))

        ZFAK.Appearance.ForeColor = FARBE_ANZ_V
        ZFAK.Appearance.BackColor = FARBE_ANZ_H
        ZFAK.Value = iBSDec(dtKABKOA.Rows(0)("ZFAK"))

        BGK.Appearance.ForeColor = FARBE_ANZ_V
        BGK.Appearance.BackColor = FARBE_ANZ_H
        BGK.Value = iBSDec(dtKABKOA.Rows(0)("BGK"))

        AGK.Appearance.ForeColor = FARBE_ANZ_V
        AGK.Appearance.BackColor = FARBE_ANZ_H
        AGK.Value = iBSDec(dtKABKOA.Rows(0)("AGK"))

        WUG.Appearance.ForeColor = FARBE_ANZ_V
        WUG.Appearance.BackColor = FARBE_ANZ_H
        WUG.Value = iBSDec(dtKABKOA.Rows(0)("WUG"))

        ' BGK is stored as a factor and the label shows the surcharge in percent. For example,
        ' 1.10 gives (1.10 - 1) * 100 = "10.00 %", and exactly 1 hides the label.
        If (iBSDec(dtKABKOA.Rows(0)("BGK")) - 1) = 0 Then
            LB_BGK_PRO.Visible = False         'Label rauswerfen
        Else
            LB_BGK_PRO.Visible = True
            LB_BGK_PRO.Text = (Math.Round((iBSDec(dtKABKOA.Rows(0)("BGK")) - 1) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00") & " %")
        End If


        If (iBSDec(dtKABKOA.Rows(0)("AGK")) - 1) = 0 Then
            LB_AGK_PRO.Visible = False         'Label rauswerfen
        Else
            LB_AGK_PRO.Visible = True
            ' The AGK percentage is taken relative to the base before it, not to 1. For example,
            ' BGK 1.10 and AGK 1.05 give (1.155 - 1.10) * 100 = "5.50 %".
            LB_AGK_PRO.Text = (Math.Round(((iBSDec((dtKABKOA.Rows(0)("BGK"))) * iBSDec((dtKABKOA.Rows(0)("AGK")))) - iBSDec((dtKABKOA.Rows(0)("BGK")))) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00") & " %")
        End If


        If (iBSDec(dtKABKOA.Rows(0)("WUG")) - 1) = 0 Then
            LB_WUG_PRO.Visible = False         'Label rauswerfen
        Else
            LB_WUG_PRO.Visible = True
            ' The WUG percentage is measured on top of BGK and AGK combined. Continuing the
            ' example, WUG 1.02 gives (1.1781 - 1.155) * 100 = "2.31 %".
            LB_WUG_PRO.Text = (Math.Round(((iBSDec(dtKABKOA.Rows(0)("BGK")) * iBSDec(dtKABKOA.Rows(0)("AGK")) * iBSDec(dtKABKOA.Rows(0)("WUG"))) - (iBSDec(dtKABKOA.Rows(0)("BGK")) * iBSDec(dtKABKOA.Rows(0)("AGK")))) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00") & " %")
        End If


        ML.Appearance.ForeColor = FARBE_ANZ_V
        ML.Appearance.BackColor = FARBE_ANZ_H
        ML.Value = iBSDec(dtKABKOA.Rows(0)("ML"))

        BFAK.Appearance.ForeColor = FARBE_WIF_V
        BFAK.Appearance.BackColor = FARBE_WIF_H
        BFAK.Value = iBSDec(dtKABKOA.Rows(0)("BFAK"))

        ' MLB is computed from the values just written, not stored. For example, BFAK 0.5 and ML
        ' 20.01 give 10.005, which AwayFromZero rounds to 10.01.
        Dim dBFAK = CDec(BFAK.Value)
        Dim dML = CDec(ML.Value)

        MLB.Appearance.ForeColor = FARBE_WIF_V
        MLB.Appearance.BackColor = FARBE_WIF_H
        MLB.Value = (Math.Round((dBFAK * dML), 2, MidpointRounding.AwayFromZero))

        KOM.Appearance.ForeColor = FARBE_ANZ_V
        KOM.Appearance.BackColor = FARBE_ANZ_H
        KOM.Value = iBSStr(dtKABKOA.Rows(0)("KOM")).Trim

        ' Only the exact value "T" checks CB_BGK. Anything else, including empty, leaves it
        ' unchecked.
        If iBSStr(dtKABKOA.Rows(0)("BGK_AUS")).Trim = "T" Then
            CB_BGK.Checked = True
        Else : CB_BGK.Checked = False
        End If

        'ab hier haben wir keine Index mehr abzuarbeiten

        If CB_STD.Checked And CB_P03.Checked Then

            ' This block runs only when the record just loaded set both CB_STD and CB_P03.
            Dim cmdKABPRZ As New Odbc.OdbcCommand
            cmdKABPRZ.Parameters.Clear()
            Dim Zeile As String


            Using cmdKABPRZ
                Try
                    cmdKABPRZ.Connection = cnnPGMKAIBS
                    cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                    cmdKABPRZ.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    cmdKABPRZ.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
                    cmdKABPRZ.CommandType = CommandType.Text

                    daKABPRZ.SelectCommand = cmdKABPRZ
                    dtKABPRZ = New DataTable

                    daKABPRZ.Fill(dtKABPRZ)
                    ' When the project has no KABPRZ row, a row with PRO_SK and PRO_LN both "0" is
                    ' built and handed to daKABPRZ.Update for writing. The display below then
                    ' reads that row.
                    If daKABPRZ.Fill(dtKABPRZ) = 0 Then

                        Dim Row As DataRow = dtKABPRZ.NewRow
                        Dim DATEN As String = ""

                        PutItemID(DATEN, "PRO_SK", "0")
                        PutItemID(DATEN, "PRO_LN", "0")

                        Row("DATEN") = DATEN
                        Row("FIRMA") = PR_FIRMA
                        Row("PROJEKT") = PROJEKT_AKT
                        dtKABPRZ.Rows.Add(Row)

                        daKABPRZ.Update(dtKABPRZ)


                    End If

                Catch ex As Exception
                    ' The error is reported and the display continues with whatever dtKABPRZ
                    ' holds.
                    Dim st As New System.Diagnostics.StackTrace()
                    Dim mm As New GL.Fehlermeldung(st, ex)
                End Try
            End Using

            LB_PRO.Visible = True
            SK_PRO.Visible = True
            LN_PRO.Visible = True
            SK_PRO.Appearance.ForeColor = FARBE_ANZ_V
            SK_PRO.Appearance.BackColor = FARBE_ANZ_H
            LN_PRO.Appearance.ForeColor = FARBE_ANZ_V
            LN_PRO.Appearance.BackColor = FARBE_ANZ_H
            ' Only the first KABPRZ row is used. With no row, Zeile is empty.
            If dtKABPRZ.Rows.Count > 0 Then Zeile = dtKABPRZ.Rows(0).Item("DATEN") Else Zeile = ""

            ' If a value is not numeric, CDbl throws. The outer Catch then skips the rest of the
            ' block, leaving LN_PRO, SK_PRO and Pro_SK_R as they were.
            Try
                Dim pljz As String = GetItemID(Zeile, "PRO_LN")
                ' Values are stored in hundredths. For example, "250" is shown as 2.50.
                LN_PRO.Value = iBSDec(CDbl(pljz) / 100).ToString("##0.00")

                Dim prsk As String = ""
                Try
                    ' PRO_SK is scanned by hand: a case-insensitive search for the key, then
                    ' skipping its six letters plus one following character, then collecting
                    ' consecutive digits. A sign or decimal point ends the scan, so "-5" yields an
                    ' empty prsk.
                    If Zeile.ToLower.IndexOf("pro_sk") >= 0 Then
                        Dim I As Integer = Zeile.ToLower.IndexOf("pro_sk") + 7
                        Do While 1
                            If Zeile.Substring(I, 1) >= "0" And Zeile.Substring(I, 1) <= "9" Then
                                If prsk = "" Then
                                    prsk = Zeile.Substring(I, 1)
                                Else
                                    prsk = prsk & Zeile.Substring(I, 1)
                                End If
                                I = I + 1
                            Else
                                Exit Do
                            End If
                        Loop
                    End If

                    ' An empty prsk makes CDbl throw. The inner Catch then leaves SK_PRO
                    ' unchanged, and Pro_SK_R is still computed from it.
                    SK_PRO.Value = iBSDec(CDbl(prsk) / 100).ToString("##0.00")
                Catch ex As Exception

                End Try
                ' Pro_SK_R keeps the PRO_SK value back in hundredths. For example, 2.50 becomes
                ' 250.
                Pro_SK_R = SK_PRO.Value * 100
            Catch ex As Exception
            End Try
        Else
            ' When the percentages do not apply, they are hidden and zeroed so stale values from
            ' an earlier record are not shown.
            LB_PRO.Visible = False
            SK_PRO.Visible = False
            LN_PRO.Visible = False
            LN_PRO.Value = 0
            SK_PRO.Value = 0
        End If

        ' L_ANZ_SK is reached only after a record was loaded, because the missing-record path
        ' exits earlier.
        L_ANZ_SK()

        NUMMER.Focus()

    End Sub


End Class
