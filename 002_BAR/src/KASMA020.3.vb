' Loads one catalogue entry from table KASMAT for the current firm, catalogue and number, and
' shows its fields in the form's controls. L_ANZ takes the number from H_NUMMER, or from the first
' row of grid MAANZ when that is empty, and reads the entry over ODBC into dtKASMAT. When no entry
' matches, it hands over to L_ANL_NEU or L_HOLE_MA. It then works out the net price from the
' discount and price unit, resets the search field and selects the matching grid row. The lookup,
' the fallback and the display share the form fields dtKASMAT, dtMAT, NummerAlt and KPREIS_ORG.
Imports System.Data.Odbc
Partial Friend Class KASMA020

    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vom Windows Form Designer generierter Code"

#End Region

    ''' <summary>
    ''' Returns without any change while the search field SUEIN is visible. Otherwise every display
    ''' field below is overwritten from the first row of dtKASMAT, so callers set H_NUMMER, or leave
    ''' it empty, before calling.
    ''' </summary>
    Public Sub L_ANZ()

        ' einen anderen Eintrag als Überschrift gewählt
        If SUEIN.Visible = True Then Exit Sub

        ' An empty number takes the MNR of the first grid row; if the grid has no rows the indexer
        ' throws and "0" is used instead.
        If H_NUMMER.Value = "" Then
            Try : H_NUMMER.Value = GL.iBSStr(MAANZ.Rows(0).Cells("MNR").Value).Trim
            Catch excExcept As Exception
                H_NUMMER.Value = "0"
            End Try
        End If

        Dim cmd As New OdbcCommand
        Try

            cmd.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so the parameters must be added in the order
            ' FIRMA, KATALOG, NUMMER whatever their names are.
            cmd.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.MA_FIRMA
            cmd.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value
            cmd.CommandType = CommandType.Text

            daKASMAT.SelectCommand = cmd
            ' A new table on each call keeps rows from a previous lookup out of this one.
            dtKASMAT = New DataTable
            daKASMAT.Fill(dtKASMAT)

            If dtKASMAT.Rows.Count = 0 Then
                ' When no row matches, L_ANL_NEU is called with "0"; a negative DollarStatus
                ' afterwards is reset to 0 and ends the display here.
                L_ANL_NEU("0")

                ' Stammdatenanlage abverlassen
                If BAR_Global.DollarStatus < 0 Then
                    BAR_Global.DollarStatus = 0
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            ' Query errors are reported through GL.Fehlermeldung and execution goes on, so
            ' dtKASMAT may be empty or Nothing; the next Try block catches the resulting failure.
            Dim fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        H_NUMMER.Appearance.ForeColor = BAR_Global.FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = BAR_Global.FARBE_WIF_H

        Try
            ' Without a row this throws, and the catch takes the first MNR from dtMAT after
            ' L_HOLE_MA. The KBEZ read below is guarded the same way and exits when dtKASMAT still
            ' has no row.
            H_NUMMER.Value = GL.iBSStr(dtKASMAT.Rows(0).Item("NUMMER")).Trim
        Catch ex As Exception
            ' Bei Fehler := keine Datenübereinstimmung: wenn ein Dollarzeichen verwendet werden soll, zuerst nach Suchbegriff suchen, ansonsten ganz normal starten 
            L_HOLE_MA()
            If dtMAT.Rows.Count > 0 Then
                H_NUMMER.Value = GL.iBSStr(dtMAT.Rows(0).Item("MNR")).Trim
            Else
                Exit Sub
            End If
        End Try

        ' NummerAlt records the number that is now shown.
        NummerAlt = H_NUMMER.Value

        ' Leistung
        LB_KATALOG.Visible = False

        KBEZ.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        KBEZ.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Try
            KBEZ.Value = GL.iBSStr(dtKASMAT.Rows(0).Item("KBEZ")).Trim
        Catch ex As Exception
            Exit Sub
        End Try

        KPREIS.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        KPREIS.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        KPREIS.Value = GL.iBSDec(dtKASMAT.Rows(0).Item("KPREIS"))

        KPREIS_ALT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        KPREIS_ALT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        KPREIS_ALT.Value = GL.iBSDec(dtKASMAT.Rows(0).Item("KPREIS_ALT"))

        RAB_PRO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        RAB_PRO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        RAB_PRO.Value = GL.iBSDec(dtKASMAT.Rows(0).Item("RAB_PRO"))

        RAB_DM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        RAB_DM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        RAB_DM.Value = GL.iBSDec(dtKASMAT.Rows(0).Item("RAB_DM"))

        KPREIS_NEU.Appearance.ForeColor = BAR_Global.FARBE_WIF_V
        KPREIS_NEU.Appearance.BackColor = BAR_Global.FARBE_WIF_H

        ' A fixed discount RAB_DM takes precedence over the percentage. Example: KPREIS 80, RAB_DM
        ' 0 and RAB_PRO 10 give 80 - 80*10/100 = 72.00.
        If RAB_DM.Value <> 0 Then
            KPREIS_NEU.Value = System.Math.Round(KPREIS.Value - RAB_DM.Value, 2, MidpointRounding.AwayFromZero)
        ElseIf RAB_PRO.Value <> 0 Then
            KPREIS_NEU.Value = System.Math.Round(KPREIS.Value - (KPREIS.Value * RAB_PRO.Value) / 100, 2, MidpointRounding.AwayFromZero)
        Else
            KPREIS_NEU.Value = KPREIS.Value
        End If

        ' KPREIS_ORG holds the discounted price before the unit division below, so every MEI
        ' branch divides this same value.
        KPREIS_ORG = KPREIS_NEU.Value

        ' All four buttons are cleared first, so exactly one ends up checked by the MEI branch
        ' below.
        RB_1.Checked = False
        RB_10.Checked = False
        RB_100.Checked = False
        RB_1000.Checked = False

        ' For MEI 1, 2 or 3 the discounted net price above is divided by
        ' 10, 100 or 1000. Example: 125.50 with MEI 2 gives 1.255,
        ' rounded away from zero to 1.26. Any other MEI keeps price unit 1.
        If GL.iBSInt(dtKASMAT.Rows(0).Item("MEI")) = 1 Then
            RB_10.Checked = True
            KPREIS_NEU.Value = System.Math.Round((KPREIS_ORG) / 10, 2, MidpointRounding.AwayFromZero)
        ElseIf GL.iBSInt(dtKASMAT.Rows(0).Item("MEI")) = 2 Then
            RB_100.Checked = True
            KPREIS_NEU.Value = System.Math.Round((KPREIS_ORG) / 100, 2, MidpointRounding.AwayFromZero)
        ElseIf GL.iBSInt(dtKASMAT.Rows(0).Item("MEI")) = 3 Then
            RB_1000.Checked = True
            KPREIS_NEU.Value = System.Math.Round((KPREIS_ORG) / 1000, 2, MidpointRounding.AwayFromZero)
        Else
            RB_1.Checked = True
        End If

        H_ME.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_ME.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        H_ME.Value = GL.iBSStr(dtKASMAT.Rows(0).Item("ME")).Trim

        KPREIS_VOM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        KPREIS_VOM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Try
            ' An empty date text sets KPREIS_VOM to DBNull. A failed conversion is swallowed, and
            ' the control then keeps whatever value it held before.
            If GL.iBSStr(dtKASMAT.Rows(0).Item("kpreis_vom")).Trim = "" Then
                KPREIS_VOM.Value = DBNull.Value
            Else
                KPREIS_VOM.Value = GL.iBSDate(dtKASMAT.Rows(0).Item("KPREIS_VOM"))
            End If
        Catch ex As Exception
        End Try

        SAKO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        SAKO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        SAKO.Value = GL.iBSInt(dtKASMAT.Rows(0).Item("SAKO"))

        ELKO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        ELKO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        ELKO.Value = GL.iBSInt(dtKASMAT.Rows(0).Item("ELKO"))

        KOST.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        KOST.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        KOST.Value = GL.iBSInt(dtKASMAT.Rows(0).Item("KOST"))

        SACH_KTO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        SACH_KTO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        SACH_KTO.Value = GL.iBSInt(dtKASMAT.Rows(0).Item("SACH_KTO"))

        KA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        KA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        KA.Value = GL.iBSStr(dtKASMAT.Rows(0).Item("KA")).Trim

        WG.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        WG.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        WG.Value = GL.iBSStr(dtKASMAT.Rows(0).Item("WG")).Trim

        UST.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        UST.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        UST.Value = GL.iBSInt(dtKASMAT.Rows(0).Item("UST"))

        KPREIS_FRM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        KPREIS_FRM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        KPREIS_FRM.Value = GL.iBSDec(dtKASMAT.Rows(0).Item("PREIS_RP"))

        ' Clearing and hiding SUEIN lets the guard at the top of this method pass on the next
        ' call.
        SUEIN.Value = ""
        SUEIN.Visible = False

        BAR_Subs.SUCHEN(dvKASMAT, "", False)

        KOM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        KOM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        KOM.Value = GL.iBSStr(dtKASMAT.Rows(0).Item("TEXT")).Trim

        ' Only rows whose trimmed MNR equals H_NUMMER are activated, selected and scrolled into
        ' view, and all others are deselected; with duplicate numbers each match is activated in
        ' turn, so the last one stays active.
        For Each zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In MAANZ.Rows
            If GL.iBSStr(zeile.Cells("MNR").Value).Trim = H_NUMMER.Value Then
                zeile.Activated = True
                zeile.Selected = True
                MAANZ.ActiveRowScrollRegion.ScrollRowIntoView(MAANZ.ActiveRow)
            Else
                zeile.Activated = False
                zeile.Selected = False
            End If
        Next

        ' Focus returns to the number field once the display is complete.
        H_NUMMER.Focus()

    End Sub

End Class
