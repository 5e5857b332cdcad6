' Displays one cost type on the KASKA010 form. L_ANZ reads the KASKOA row for company KA_FIRMA and
' the number in H_NUMMER, copies its columns into the controls, derives the percentage labels and
' the MLB amount, then calls L_ANZ_SK for the matching KASKOE row with the BEBU values. Both
' methods share the form-level tables dtKASKOA and dtKASKOE and their adapters, and L_ANZ_SK must
' run after L_ANZ has loaded a KASKOA row because it still reads BEBU_SACH from dtKASKOA. A
' missing KASKOE row is created with zero defaults, while a missing KASKOA row ends in a message
' dialog before the record fields are filled. Database errors are reported through
' GL.Fehlermeldung rather than thrown to the caller.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid

Imports BAR.BAR_Subs
Imports BAR.BAR_Global
Imports GL.GLModule
Imports GL.UFModule

Partial Friend Class KASKA010
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Uses the current H_NUMMER value as the lookup key, so callers set it before calling.
    ''' </summary>
    Sub L_ANZ()

        Dim Command As New OdbcCommand()

        Try
            Command.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, not by name, so the parameters must be
            ' added in the same order as in the WHERE clause: FIRMA, then NUMMER.
            Command.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? AND NUMMER = ?"
            Command.Parameters.Add("FIRMA", Data.Odbc.OdbcType.Int).Value = KA_FIRMA
            Command.Parameters.Add("NUMMER", Data.Odbc.OdbcType.Char).Value = H_NUMMER.Value
            Command.CommandType = CommandType.Text
            daKASKOA.SelectCommand = Command
            ' A new table on each call keeps rows from the previously shown cost type out of
            ' dtKASKOA, which this method and L_ANZ_SK read through Rows(0).
            dtKASKOA = New DataTable
            daKASKOA.Fill(dtKASKOA)
            If dtKASKOA.Rows.Count = 0 Then
                ' Called with letzte_ka, the last number that loaded, when no row exists for
                ' H_NUMMER. If dtKASKOA is still empty afterwards, the Rows(0) access below throws
                ' and the message path runs.
                L_ANL_NEU(letzte_ka)
            End If
        Catch ex As Exception
            ' The error is only reported, and execution still continues into the display block
            ' below.
            Dim neuFehler1 As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Command IsNot Nothing Then Command.Dispose()
        End Try

        Try
            H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
            H_NUMMER.Appearance.BackColor = FARBE_WIF_H
            ' Reading Rows(0) doubles as the existence check, because an empty table throws here
            ' and control goes to the message branch.
            H_NUMMER.Value = iBSStr(dtKASKOA.Rows(0)("NUMMER")).Trim
        Catch ex As Exception
            ' ASKText is rebuilt from empty: T0 carries the message naming the number, the other
            ' text slots and B1 to B5 are cleared, and B0 is labelled OK.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Kostenart '" & H_NUMMER.Value & "' existiert (nicht) mehr!")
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
            PutItemID(ASKText, "BI", "!")

            ' The method exits after the dialog, so letzte_ka and all the fields below keep what
            ' they showed before.
            DollarStatus = 0
            ASK()
            Exit Sub
        End Try
        ' Reached only after a row was found, so letzte_ka holds the last cost type that actually
        ' loaded.
        letzte_ka = H_NUMMER.Value

        BEZ.Appearance.ForeColor = FARBE_ANZ_V
        BEZ.Appearance.BackColor = FARBE_ANZ_H
        BEZ.Value = iBSStr(dtKASKOA.Rows(0)("BEZ")).Trim

        KBEZ.Appearance.ForeColor = FARBE_ANZ_V
        KBEZ.Appearance.BackColor = FARBE_ANZ_H
        KBEZ.Value = iBSStr(dtKASKOA.Rows(0)("KBEZ")).Trim

        FELD_BEZ.Appearance.ForeColor = FARBE_ANZ_V
        FELD_BEZ.Appearance.BackColor = FARBE_ANZ_H
        FELD_BEZ.Value = iBSStr(dtKASKOA.Rows(0)("FELD_BEZ")).Trim

        FELD.Appearance.ForeColor = FARBE_ANZ_V
        FELD.Appearance.BackColor = FARBE_ANZ_H
        FELD.Value = iBSStr(dtKASKOA.Rows(0)("FELD")).Trim

        H_ME.Appearance.ForeColor = FARBE_ANZ_V
        H_ME.Appearance.BackColor = FARBE_ANZ_H
        H_ME.Value = iBSStr(dtKASKOA.Rows(0)("ME")).Trim

        KAART.Appearance.ForeColor = FARBE_ANZ_V
        KAART.Appearance.BackColor = FARBE_ANZ_H
        KAART.Value = iBSStr(dtKASKOA.Rows(0)("KAART")).Trim

        KA_SUM.Appearance.ForeColor = FARBE_ANZ_V
        KA_SUM.Appearance.BackColor = FARBE_ANZ_H
        KA_SUM.Value = iBSStr(dtKASKOA.Rows(0)("KA_SUM")).Trim

        'Wenn Kostenart BAR dann kein Währungseditor.
        If iBSStr(dtKASKOA.Rows(0)("ART")).Trim = "B" Then
            ' ART "B" checks CB_EUR and hides the ML/MLB group; any other value, blank included,
            ' checks CB_STD and shows it. The CB_STD state set here also decides the special-cost
            ' block further down.
            CB_EUR.Checked = True
            CB_STD.Checked = False
            LB_MLN.Visible = False
            MLB_Label.Visible = False
            ML.Visible = False
            MLB.Visible = False
        Else
            CB_EUR.Checked = False
            CB_STD.Checked = True
            LB_MLN.Visible = True
            MLB_Label.Visible = True
            ML.Visible = True
            MLB.Visible = True
        End If

        If iBSBool(dtKASKOA.Rows(0)("MIT_LEI")) Then
            CB_MIT_LEI.Checked = True
        Else
            CB_MIT_LEI.Checked = False
        End If

        If iBSBool(dtKASKOA.Rows(0)("MIT_FAK")) Then
            CB_MIT_FAK.Checked = True
        Else
            CB_MIT_FAK.Checked = False
        End If

        ' P03 is a text flag in which only "T" counts as set; any other value clears the box.
        ' BGK_AUS below is read the same way.
        If iBSStr(dtKASKOA.Rows(0)("P03")).Trim = "T" Then
            CB_P03.Checked = True
        Else
            CB_P03.Checked = False
        End If

        KFAK.Appearance.ForeColor = FARBE_ANZ_V
        KFAK.Appearance.BackColor = FARBE_ANZ_H
        KFAK.Value = iBSDec(dtKASKOA.Rows(0)("KFAK"))

        ZFAK.Appearance.ForeColor = FARBE_ANZ_V
        ZFAK.Appearance.BackColor = FARBE_ANZ_H
        ZFAK.Value = iBSDec(dtKASKOA.Rows(0)("ZFAK"))

        '*************SONDERKOSTEN*****************
        If CB_STD.Checked = True Then
            ' Because CB_STD follows ART, SK_PRO and LN_PRO show stored values only for cost types
            ' that are not "B". For ART "B" they are hidden and set to 0, whatever the row holds.
            LB_PRO.Visible = True
            SK_PRO.Visible = True
            LN_PRO.Visible = True

            SK_PRO.Appearance.ForeColor = FARBE_ANZ_V
            SK_PRO.Appearance.BackColor = FARBE_ANZ_H
            SK_PRO.Value = iBSDec(dtKASKOA.Rows(0)("SK_PRO"))

            LN_PRO.Appearance.ForeColor = FARBE_ANZ_V
            LN_PRO.Appearance.BackColor = FARBE_ANZ_H
            LN_PRO.Value = iBSDec(dtKASKOA.Rows(0)("LN_PRO"))
        Else
            LB_PRO.Visible = False
            SK_PRO.Visible = False
            LN_PRO.Visible = False
            LN_PRO.Value = 0
            SK_PRO.Value = 0
        End If

        BGK.Appearance.ForeColor = FARBE_ANZ_V
        BGK.Appearance.BackColor = FARBE_ANZ_H
        BGK.Value = iBSDec(dtKASKOA.Rows(0)("BGK"))

        AGK.Appearance.ForeColor = FARBE_ANZ_V
        AGK.Appearance.BackColor = FARBE_ANZ_H
        AGK.Value = iBSDec(dtKASKOA.Rows(0)("AGK"))

        WUG.Appearance.ForeColor = FARBE_ANZ_V
        WUG.Appearance.BackColor = FARBE_ANZ_H
        WUG.Value = iBSDec(dtKASKOA.Rows(0)("WUG"))

        '****************% Anzeige BGK,AGK,WUG****************************
        'Summe BGK
        If iBSDec(dtKASKOA.Rows(0)("BGK")) - 1 = 0 Then
            ' A factor of exactly 1 means no surcharge, so the percent label is hidden.
            LB_BGK_PRO.Visible = False
        Else
            LB_BGK_PRO.Visible = True
            ' The factor minus one, times 100, rounded away from zero to two places. For example,
            ' BGK 1.15 gives 15.00 %.
            LB_BGK_PRO.Text = (System.Math.Round((iBSDec(dtKASKOA.Rows(0)("BGK")) - 1) * 100, 2, MidpointRounding.AwayFromZero)).ToString("##0.00") & " %"
        End If
        'AGK%
        If iBSDec(dtKASKOA.Rows(0)("AGK")) - 1 = 0 Then
            LB_AGK_PRO.Visible = False
        Else
            LB_AGK_PRO.Visible = True
            ' Measured against the base cost rather than the BGK-loaded amount: (BGK·AGK −
            ' BGK)·100. For example, BGK 1.15 and AGK 1.10 give 1.265 − 1.15 = 0.115, shown as
            ' 11.50 %.
            LB_AGK_PRO.Text = (System.Math.Round((iBSDec(dtKASKOA.Rows(0)("BGK")) * iBSDec(dtKASKOA.Rows(0)("AGK")) - iBSDec(dtKASKOA.Rows(0)("BGK"))) * 100, 2, MidpointRounding.AwayFromZero)).ToString("##0.00") & " %"
        End If
        'Summe WUG
        If iBSDec(dtKASKOA.Rows(0)("WUG")) - 1 = 0 Then
            LB_WUG_PRO.Visible = False
        Else
            LB_WUG_PRO.Visible = True
            ' Compounds WUG on top of BGK and AGK, again relative to the base. For example, 1.15,
            ' 1.10 and 1.05 give 1.32825 − 1.265 = 0.06325, and 6.325 rounds away from zero to
            ' 6.33 %.
            LB_WUG_PRO.Text = (System.Math.Round(((iBSDec(dtKASKOA.Rows(0)("BGK")) * iBSDec(dtKASKOA.Rows(0)("AGK")) * iBSDec(dtKASKOA.Rows(0)("WUG"))) - (iBSDec(dtKASKOA.Rows(0)("BGK")) * iBSDec(dtKASKOA.Rows(0)("AGK")))) * 100, 2, MidpointRounding.AwayFromZero)).ToString("##0.00") & " %"
        End If

        ML.Appearance.ForeColor = FARBE_ANZ_V
        ML.Appearance.BackColor = FARBE_ANZ_H
        ML.Value = iBSDec(dtKASKOA.Rows(0)("ML"))

        ' BFAK and MLB use the FARBE_WIF colour pair, like H_NUMMER, instead of the FARBE_ANZ pair
        ' used by the other fields.
        BFAK.Appearance.ForeColor = FARBE_WIF_V
        BFAK.Appearance.BackColor = FARBE_WIF_H
        BFAK.Value = iBSDec(dtKASKOA.Rows(0)("BFAK"))

        ' MLB is not read from the row but computed from the BFAK and ML values just placed in the
        ' controls. For example, BFAK 1.5 and ML 12.345 give 18.5175, shown as 18.52.
        Dim _BFAK As Decimal = BFAK.Value
        Dim _ML As Decimal = ML.Value

        MLB.Appearance.ForeColor = FARBE_WIF_V
        MLB.Appearance.BackColor = FARBE_WIF_H
        MLB.Value = System.Math.Round(_BFAK * _ML, 2, MidpointRounding.AwayFromZero)

        KOM.Appearance.ForeColor = FARBE_ANZ_V
        KOM.Appearance.BackColor = FARBE_ANZ_H
        KOM.Value = iBSStr(dtKASKOA.Rows(0)("KOM")).Trim

        If iBSStr(dtKASKOA.Rows(0)("BGK_AUS")).Trim = "T" Then
            CB_BGK.Checked = True
        Else
            CB_BGK.Checked = False
        End If
        '********************************************************************
        '********************************************************************
        L_ANZ_SK()

        ' Activates and selects each grid row whose trimmed NUMMER equals the shown number and
        ' clears all others, so an earlier selection does not remain.
        Dim einzelkosten As UltraGridRow
        For Each einzelkosten In KAANZ.Rows
            If iBSStr(einzelkosten.Cells("NUMMER").Value).Trim = iBSStr(H_NUMMER.Value).Trim Then
                einzelkosten.Activated = True
                einzelkosten.Selected = True
            Else
                einzelkosten.Activated = False
                einzelkosten.Selected = False
            End If
        Next

        ' Focus goes to SUEIN, with the caret after its text, when SUEIN holds text and
        ' SUEIN_AKTIV is set; otherwise it goes to the number field.
        If SUEIN.Value <> "" And SUEIN_AKTIV Then
            SUEIN.Focus()
            SUEIN.SelectionStart = SUEIN.TextLength
        Else
            H_NUMMER.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Loads the KASKOE row for the same FIRMA and NUMMER. A missing row is first added with the
    ''' four BEBU columns set to "0" and written through daKASKOE.Update, so the reads below find
    ''' Rows(0).
    ''' </summary>
    Sub L_ANZ_SK()
        Dim Command As New OdbcCommand()

        Try
            Command.Connection = cnnPGMKAIBS
            Command.CommandText = "SELECT * FROM KASKOE WHERE FIRMA = ? AND NUMMER = ?"
            Command.Parameters.Add("FIRMA", Data.Odbc.OdbcType.Int).Value = KA_FIRMA
            Command.Parameters.Add("NUMMER", Data.Odbc.OdbcType.Char).Value = H_NUMMER.Value
            Command.CommandType = CommandType.Text
            daKASKOE.SelectCommand = Command
            dtKASKOE = New DataTable
            daKASKOE.Fill(dtKASKOE)
            If dtKASKOE.Rows.Count = 0 Then


                Dim drKASKOE As DataRow = dtKASKOE.NewRow
                drKASKOE("FIRMA") = KA_FIRMA
                drKASKOE("NUMMER") = H_NUMMER.Value
                drKASKOE("BEBU_ZUF") = "0"
                drKASKOE("BEBU_BGK") = "0"
                drKASKOE("BEBU_AGK") = "0"
                drKASKOE("BEBU_WUG") = "0"
                dtKASKOE.Rows.Add(drKASKOE)
                Try
                    ' If writing the default row fails, the method exits before the BEBU controls
                    ' are touched, and they keep their previous values.
                    daKASKOE.Update(dtKASKOE)
                Catch ex As Exception
                    Dim neuFehler1 As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

                    Exit Sub
                End Try
            End If
        Catch ex As Exception
            Dim neuFehler1 As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Finally also runs on the Exit Sub paths above, so the command is disposed in every
            ' case.
            If Command IsNot Nothing Then Command.Dispose()
        End Try
        BEBU_SACH.Appearance.ForeColor = FARBE_ANZ_V
        BEBU_SACH.Appearance.BackColor = FARBE_ANZ_H
        ' BEBU_SACH comes from dtKASKOA, not dtKASKOE, so this line depends on L_ANZ having
        ' already loaded the KASKOA row and throws if that table has no row.
        BEBU_SACH.Value = iBSInt(dtKASKOA.Rows(0)("BEBU_SACH"))

        BEBU_ZUF.Appearance.ForeColor = FARBE_ANZ_V
        BEBU_ZUF.Appearance.BackColor = FARBE_ANZ_H
        BEBU_ZUF.Value = iBSInt(dtKASKOE.Rows(0)("BEBU_ZUF"))

        BEBU_BGK.Appearance.ForeColor = FARBE_ANZ_V
        BEBU_BGK.Appearance.BackColor = FARBE_ANZ_H
        BEBU_BGK.Value = iBSInt(dtKASKOE.Rows(0)("BEBU_BGK"))

        BEBU_AGK.Appearance.ForeColor = FARBE_ANZ_V
        BEBU_AGK.Appearance.BackColor = FARBE_ANZ_H
        BEBU_AGK.Value = iBSInt(dtKASKOE.Rows(0)("BEBU_AGK"))

        BEBU_WUG.Appearance.ForeColor = FARBE_ANZ_V
        BEBU_WUG.Appearance.BackColor = FARBE_ANZ_H
        BEBU_WUG.Value = iBSInt(dtKASKOE.Rows(0)("BEBU_WUG"))
    End Sub

End Class
