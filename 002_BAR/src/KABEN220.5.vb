' Loads the KABPOS record for the current OZ of the selected company and project, and shows it on
' the form: short and long text, position type, quantity, unit, calculated and target prices, and
' totals. L_ANZ_OZ first splits OZAktuell into the shared G_ fields through KAS113_LSHIFT and then
' queries the row. If the row is flagged as a level, or the OZ has no position part, it at most
' locates that level in the OZANZ grid and returns. For a real position it activates the matching
' grid row, fills and colours the detail fields, and then passes on to L_EKINI, L_ANZ_TL and the
' F10 button. A missing row or any failure during the query and display step shows a message
' through ASK and leaves DollarStatus at -1.
Imports Infragistics.Win.UltraWinGrid
Imports GL
Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Callers can read DollarStatus afterwards: -1 means the position could not be shown, and 0
    ''' means the load ran through. The routines called on the way may also set it negative.
    ''' </summary>
    Public Sub L_ANZ_OZ()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Me.TLEKT.Enabled = True
        Me.EKEIN.Enabled = True
        Me.SPLITTER_TLEIN.Enabled = True
        ' Reset here so that a negative value seen later can only come from this call's own
        ' failure paths or from the routines it calls.
        DollarStatus = 0

        Dim PA As String = ""
        Dim PATEXT As String = ""

        ' The G_ fields passed here are read later in this method. G_IND decides the notice-text
        ' warning, G_POS and G_ST1 to G_ST5 drive the level handling, and G_DROZ is the OZ text
        ' used in messages.
        KAS113_LSHIFT(OZAktuell,
                    G_OZST5,
                    G_OZST4,
                    G_OZST3,
                    G_OZST2,
                    G_OZST1,
                    G_OZPOS,
                    G_OZIND,
                    G_ST5,
                    G_ST4,
                    G_ST3,
                    G_ST2,
                    G_ST1,
                    G_POS,
                    G_IND,
                    G_DROZ)

        ' The comparison ignores case, so "HT" and "Ht" also match. The warning is only
        ' informational: the load continues after ASK returns.
        If G_IND.ToLower = "ht" Then
            If Not tsm_UEBHT.Checked Then
                ' ASKText is cleared before each message, and every T and B key is written even
                ' when empty. This keeps earlier dialog contents from leaking into this one.
                ASKText = ""

                PutItemID(ASKText, "T0", "Diese Position ist eine Hinweistextposition!")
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
            End If
        End If

        ' ODBC binds "?" markers by position, not by parameter name. The three Add calls must
        ' therefore stay in the same order as FIRMA, PROJEKT and OZ in the SQL.
        Dim CMD As New System.Data.Odbc.OdbcCommand
        CMD.Parameters.Clear()
        Try
            CMD.Connection = Me.cnnPGMKAIBS
            CMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

            CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell

            CMD.CommandType = CommandType.Text

            Me.daKABPO1.SelectCommand = CMD
            ' A fresh DataTable is created on each load, so rows from the previously shown OZ
            ' never mix with the new result. Only Rows(0) is used below.
            Me.dtKABPO1 = New DataTable()
            Me.daKABPO1.Fill(dtKABPO1)

            If Me.dtKABPO1.Rows.Count = 0 Then
                ASKText = ""

                PutItemID(ASKText, "T0", "Die Position '" & G_DROZ & "' ist nicht vorhanden!")
                PutItemID(ASKText, "T1", "(Eventuell handelt es sich um eine Fehlstufe!)")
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

                PutItemID(ASKText, "BI", "F")

                DollarStatus = 0
                ASK()
                DollarStatus = -1
                ' Exit Sub inside the Try still runs the Finally block, so the command is disposed
                ' on this path too.
                Exit Sub
            End If

            '   UNPOSITIONIERUNG

            '=============================================================================================================

            If iBSBool(Me.dtKABPO1.Rows(0).Item("KZ_STUFE")) Or G_POS = "" Then
                ' VB's Or evaluates both operands, so KZ_STUFE is read even when G_POS is empty.
                ' For a level, nothing below the branch runs. Text, prices and the follow-on
                ' routines are skipped whether or not tsm_STUSU is checked.
                If Me.tsm_STUSU.Checked Then

                    '   STUFE: -> SUCHE DIE AKTUELLE STUFE IM GRID (STUSU)

                    Dim G_SUCHZST As String = ""
                    Dim G_SUCHZST2 As String = ""
                    Dim L_POS As String = ""

                    ' G_SUCHZST receives the current level as the lower search key. G_SUCHZST2 is
                    ' built after the change below as the upper key.
                    KAS113_RSHIFT(G_SUCHZST, L_POS, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND)

                    ' VB treats a Nothing string as equal to "", so empty parts count as unset.
                    ' The first filled level in order ST1 to ST5 decides which slot below it is
                    ' raised to all nines. For example, ST5="01", ST4="02" with ST3 to ST1 empty
                    ' gives G_ST3="999", so the upper key covers every entry under level 01.02.
                    ' These assignments change the shared G_ fields and persist after the method
                    ' returns.
                    If G_ST1 <> Nothing Then
                        G_POS = "99999999"
                    ElseIf G_ST2 <> Nothing Then
                        G_ST1 = "999"
                    ElseIf G_ST3 <> Nothing Then
                        G_ST2 = "999"
                    ElseIf G_ST4 <> Nothing Then
                        G_ST3 = "999"
                    ElseIf G_ST5 <> Nothing Then
                        G_ST4 = "999"
                    End If

                    ' L_POS is cleared because KAS113_RSHIFT receives it again, so the value from
                    ' the first call is not carried over.
                    L_POS = ""

                    KAS113_RSHIFT(G_SUCHZST2, L_POS, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND)

                    ' L_ANZ_ST receives the lower and upper keys built above as the level range.
                    L_ANZ_ST(G_SUCHZST, G_SUCHZST2)

                    '   SUCHE DEN ZU HOLENDEN EINTRAG DER STUFE
                    '   GRID-ROWACTIVE NULLSETZEN .......

                    StartMerker = True
                    ' Only the first active row is deactivated, since at most one grid row is
                    ' expected to be active.
                    For Each ROW_MERK_AKTIV As UltraGridRow In Me.OZANZ.Rows
                        If ROW_MERK_AKTIV.Activated = True Then
                            ROW_MERK_AKTIV.Activated = False
                            Exit For
                        End If
                    Next

                    '   GRID-ROWACTIVE VALIDIEREN .......
                    For Each ROW_AKTIV As UltraGridRow In Me.OZANZ.Rows
                        '   STUFEN + FINDEN + AKTIVIEREN .......
                        If L_HOLE_OZ(ROW_AKTIV) Then Exit For
                    Next

                    ' StartMerker is true only while grid rows are deactivated and L_HOLE_OZ
                    ' searches. The search stops at the first row for which L_HOLE_OZ returns
                    ' True.
                    StartMerker = False

                Else

                End If
                Exit Sub
            End If

            '   ========================================================================================================

            Me.KAANZ_Panel.Hide()

            Me.TLEKT.Show()
            Me.SPLITTER_TLEIN.Show()

            Me.EKSAM_Panel.Hide()

            Me.KURZ.Value = iBSStr(Me.dtKABPO1.Rows(0).Item("TEXT")).Trim
            Me.H_KURZ.Value = iBSStr(Me.dtKABPO1.Rows(0).Item("TEXT")).Trim
            ' H_KURZ ends up with line breaks replaced by spaces, so it shows on one line. KURZ
            ' keeps the original breaks.
            Me.H_KURZ.Value = iBSStr(Me.dtKABPO1.Rows(0).Item("TEXT")).Trim.Replace(vbCrLf, " ")

            ' A KZ_MAS_AUS value of "T" marks the short-text field orange-red. Any other value,
            ' including empty, uses the normal background.
            If iBSStr(Me.dtKABPO1.Rows(0).Item("KZ_MAS_AUS")).Trim = "T" Then
                Me.H_KURZ.Appearance.BackColor = Color.OrangeRed
            Else
                Me.H_KURZ.Appearance.BackColor = FARBE_ANZ_H
            End If

            '   AKTUELLE STUFE + PSOITION VOR ÄNDERUNG "IM NAVIGATIONSFELD EINBLENDEN

            Me.H_ST5.Value = BAR_Global.G_ST5
            Me.H_ST4.Value = BAR_Global.G_ST4
            Me.H_ST3.Value = BAR_Global.G_ST3
            Me.H_ST2.Value = BAR_Global.G_ST2
            Me.H_ST1.Value = BAR_Global.G_ST1
            Me.H_POS.Value = BAR_Global.G_POS
            Me.H_IND.Value = BAR_Global.G_IND

            '   TEXT EINBLENDEN

            If RTF_AKTIV = True Then

                Dim FONTGROESSE As String = "fs" & CStr(RTF_CPI * 2)

                ' In RTF mode, RTF_TEXT takes over LANG's size and LANG is hidden, so only one of
                ' the two long-text controls is visible.
                RTF_TEXT.Show()
                RTF_TEXT.Height = LANG.Height
                RTF_TEXT.Width = LANG.Width

                LANG.Hide()

                '   TEXT EINBLENDEN

                Try
                    ' If RTF_LANG is present, its formatted content is shown. If it is absent, or
                    ' if reading or assigning it throws (for example, content that RichTextBox
                    ' does not accept as RTF), the Catch shows the plain LANG text instead.
                    If Me.dtKABPO1.Rows(0).Item("RTF_LANG") = Nothing Then
                        If iBSStr(Me.dtKABPO1.Rows(0).Item("LANG")).Trim = "" Then
                            Me.RTF_TEXT.Text = ""
                        Else
                            Me.RTF_TEXT.Text = iBSStr(Me.dtKABPO1.Rows(0).Item("LANG")).Trim
                        End If
                    Else
                        Me.RTF_TEXT.Rtf = Me.dtKABPO1.Rows(0).Item("RTF_LANG")
                    End If
                Catch ex As Exception
                    If iBSStr(Me.dtKABPO1.Rows(0).Item("LANG")).Trim = "" Then
                        Me.RTF_TEXT.Text = ""
                    Else
                        Me.RTF_TEXT.Text = iBSStr(Me.dtKABPO1.Rows(0).Item("LANG")).Trim
                    End If
                End Try
            Else
                Me.LANG.Value = iBSStr(Me.dtKABPO1.Rows(0).Item("LANG")).Trim
            End If

            '   PREISERMITTLUNGS-BLATT ÖFFNEN


            If tsm_ANZ_LT.Checked Then
                ' Failures while showing the price sheet are ignored, so they never stop the
                ' position from loading.
                Try
                    X_KABAL220.KABAL220_ANZ()
                Catch ex2 As Exception

                End Try
            End If

            '   ========================================================================================================

            '   DEAKTIVIEREN DER ROW_ACTIVE DER VORHERIGEN OZ IM GRID

            StartMerker = True

            ' This is the same deactivate-then-search pattern as in the level branch, here applied
            ' to the full position OZ.
            For Each ROW_MERK_AKTIV As UltraGridRow In Me.OZANZ.Rows
                If ROW_MERK_AKTIV.Activated = True Then
                    ROW_MERK_AKTIV.Activated = False
                    Exit For
                End If
            Next

            '   SUCHE DEN ZU HOLENDEN EINTRAG IM OZANZ-GRID
            '   VALIDIEREN DER ROWACTIVE

            For Each ROW_AKTIV As UltraGridRow In Me.OZANZ.Rows
                If L_HOLE_OZ(ROW_AKTIV) Then Exit For
            Next

            StartMerker = False
            '=============================================================================================================

            L_ANZ_NO()

            '   ROT LESEN

            L_LESE_PA(iBSStr(Me.dtKABPO1.Rows(0).Item("POSART")).Trim, PA, PATEXT)

            '   ROT AFFICHEN

            Try
                ' If filling H_PA throws, it shows "????" so the load can continue.
                Me.H_PA.Value = PATEXT
            Catch ex As Exception
                Me.H_PA.Value = "????"
            End Try

            ' An empty PA shows the green button, or B_EFB in its place when KZ_WIEVOR is set. A
            ' non-empty PA shows the red button and red type text. H_NEP stays hidden in both
            ' cases; only its value and colour differ.
            If PA = "" Then
                Me.H_NEP.Visible = False
                Me.H_NEP.Appearance.BackColor = Color.GhostWhite
                Me.B_ROT.Visible = False
                Me.B_GRUEN.Visible = True
                Me.B_EFB.Visible = False

                If iBSBool(Me.dtKABPO1.Rows(0).Item("KZ_WIEVOR")) Then
                    Me.B_EFB.Visible = True
                    Me.B_GRUEN.Visible = False
                End If

                Me.H_NEP.Value = ""
                Me.H_PA.Appearance.ForeColor = Color.Blue

            Else
                Me.H_NEP.Visible = False
                Me.H_NEP.Value = "NEP"
                Me.H_NEP.Appearance.BackColor = Color.Red
                Me.B_ROT.Visible = True
                Me.B_GRUEN.Visible = False
                Me.B_EFB.Visible = False
                Me.H_PA.Appearance.ForeColor = Color.Red
            End If
            ' When DRUCK_OZ is set, it is appended after the type text with a " · " separator.
            If iBSStr(Me.dtKABPO1.Rows(0).Item("DRUCK_OZ")).Trim = "" Then
            Else
                Me.H_PA.Value = Me.H_PA.Value & " · " & iBSStr(Me.dtKABPO1.Rows(0).Item("DRUCK_OZ")).Trim
            End If

            ' Both settings make the calculated fields visible. Only the target fields differ:
            ' EP_ZIEL2 and GP_ZIEL2 are shown with tsm_OZ2, and EP_ZIEL and GP_ZIEL without it.
            ' Neither branch hides the other set.
            If Me.tsm_OZ2.Checked Then
                Me.LV_MENGE.Visible = True
                Me.EP_ZIEL2.Visible = True
                Me.GP_ZIEL2.Visible = True
                Me.EP_KALK.Visible = True
                Me.EH_KALK.Visible = True
                Me.GP_KALK.Visible = True
                Me.GH_KALK.Visible = True
            Else
                Me.LV_MENGE.Visible = True
                Me.EP_ZIEL.Visible = True
                Me.GP_ZIEL.Visible = True
                Me.EP_KALK.Visible = True
                Me.EH_KALK.Visible = True
                Me.GP_KALK.Visible = True
                Me.GH_KALK.Visible = True
            End If

            ' Quantities show three decimals with group separators. With a comma as the decimal
            ' separator, 1234.5 displays as "1.234,500".
            Me.LV_MENGE.Value = iBSDec(Me.dtKABPO1.Rows(0).Item("LV_MENGE")).ToString("###,###,##0.000")
            Me.H_ME.Value = iBSStr(Me.dtKABPO1.Rows(0).Item("DIM")).Trim
            ' VA_MENGE is only filled and shown when tsm_VAM is checked. Otherwise its visibility
            ' and value are left as they were.
            If Me.tsm_VAM.Checked Then
                Me.VA_MENGE.Visible = True
                Me.VA_MENGE.Value = iBSDec(Me.dtKABPO1.Rows(0).Item("VA_MENGE")).ToString("###,###,##0.000")
            End If

            ' Both branches write the same EP_KALK text. Only the hours differ: STD_VOR = 0 shows
            ' the literal "0,00 h", and any other value is shown with four decimals.
            If iBSDec(Me.dtKABPO1.Rows(0).Item("STD_VOR")) = 0 Then
                Me.EP_KALK.Value = iBSDec(Me.dtKABPO1.Rows(0).Item("EP_KAL")).ToString("###,###,##0.00") & " €"
                Me.EH_KALK.Value = "0,00 h"
            Else
                Me.EP_KALK.Value = iBSDec(Me.dtKABPO1.Rows(0).Item("EP_KAL")).ToString("###,###,##0.00") & " €"
                Me.EH_KALK.Value = iBSDec(Me.dtKABPO1.Rows(0).Item("STD_VOR")).ToString("###,###,##0.0000") & " h "
            End If

            Me.EP_ZIEL.Value = iBSDec(Me.dtKABPO1.Rows(0).Item("EP_ZIEL")).ToString("###,###,##0.00")
            ' A zero target price leaves EP_ZIEL blank. The literal "0,00" matches only when the
            ' current culture uses a comma as the decimal separator. EP_ZIEL2 below keeps "0,00
            ' €".
            If Me.EP_ZIEL.Value = "0,00" Then Me.EP_ZIEL.Value = ""

            Me.EP_ZIEL2.Value = iBSDec(Me.dtKABPO1.Rows(0).Item("EP_ZIEL")).ToString("###,###,##0.00") & " €"

            ' The calculated totals get the same colours either way. Only the target total of the
            ' active layout changes, getting the WIF colours when a target price exists.
            If iBSDec(Me.dtKABPO1.Rows(0).Item("EP_ZIEL")) = 0 Then

                Me.GP_KALK.Appearance.ForeColor = Color.Blue
                Me.GH_KALK.Appearance.ForeColor = Color.Green
                Me.GP_KALK.Appearance.BackColor = Color.LightGray
                Me.GH_KALK.Appearance.BackColor = Color.LightGray

                If Me.tsm_OZ2.Checked Then
                    Me.GP_ZIEL2.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
                    Me.GP_ZIEL2.Appearance.BackColor = Color.LightGray
                Else
                    Me.GP_ZIEL.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
                    Me.GP_ZIEL.Appearance.BackColor = Color.LightGray
                End If
            Else
                Me.GP_KALK.Appearance.ForeColor = Color.Blue
                Me.GH_KALK.Appearance.ForeColor = Color.Green
                Me.GP_KALK.Appearance.BackColor = Color.LightGray
                Me.GH_KALK.Appearance.BackColor = Color.LightGray


                If Me.tsm_OZ2.Checked Then
                    Me.GP_ZIEL2.Appearance.ForeColor = BAR_Global.FARBE_WIF_V
                    Me.GP_ZIEL2.Appearance.BackColor = BAR_Global.FARBE_WIF_H
                Else
                    Me.GP_ZIEL.Appearance.ForeColor = BAR_Global.FARBE_WIF_V
                    Me.GP_ZIEL.Appearance.BackColor = BAR_Global.FARBE_WIF_H
                End If
            End If

            ' A position with a non-empty PA gets zero totals and empty target totals, whatever
            ' its price and quantity.
            If PA <> "" Then
                Me.GP_ZIEL.Value = ""
                Me.GP_ZIEL2.Value = ""
                Me.GP_KALK.Value = "0,00 €"
                Me.GH_KALK.Value = "0,00 h"
                Me.H_KURZ.Appearance.ForeColor = Color.RosyBrown
            Else
                Me.H_KURZ.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
                If iBSDec(Me.dtKABPO1.Rows(0).Item("STD_VOR")) = 0 Then
                    ' The total is rounded to cents with midpoints away from zero. For example,
                    ' EP_KAL 12,345 × LV_MENGE 3 = 37,035, which becomes 37,04 €.
                    Me.GP_KALK.Value = iBSDec(Math.Round(iBSDec(Me.dtKABPO1.Rows(0).Item("EP_KAL")) * iBSDec(Me.dtKABPO1.Rows(0).Item("LV_MENGE")), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & " €"
                    Me.GH_KALK.Value = "0,00 h"
                Else
                    Me.GP_KALK.Value = iBSDec(Math.Round(iBSDec(Me.dtKABPO1.Rows(0).Item("EP_KAL")) * iBSDec(Me.dtKABPO1.Rows(0).Item("LV_MENGE")), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & " €"
                    ' Hours are totalled the same way. STD_VOR 0,25 × LV_MENGE 10 gives "2,50 h".
                    Me.GH_KALK.Value = iBSDec(Math.Round(iBSDec(Me.dtKABPO1.Rows(0).Item("STD_VOR")) * iBSDec(Me.dtKABPO1.Rows(0).Item("LV_MENGE")), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & " h"
                End If


                ' For percentage units ("%", "pro" or "proz", case-insensitive), the price applies
                ' per hundred units of quantity. EP_KAL 1.000,00 with LV_MENGE 3 gives 30,00 €.
                ' GH_KALK keeps the hours total here.
                If iBSStr(Me.dtKABPO1.Rows(0).Item("DIM")).Trim = "%" Or iBSStr(Me.dtKABPO1.Rows(0).Item("DIM")).Trim.ToLower = "pro" Or iBSStr(Me.dtKABPO1.Rows(0).Item("DIM")).Trim.ToLower = "proz" Then
                    Me.GP_KALK.Value = iBSDec(Math.Round((iBSDec(Me.dtKABPO1.Rows(0).Item("EP_KAL")) * iBSDec(Me.dtKABPO1.Rows(0).Item("LV_MENGE"))) / 100, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & " €"
                End If

                ' This is computed even when the target price is zero, which then shows "0,00 €".
                ' GP_ZIEL2 copies the formatted text rather than recomputing it.
                Me.GP_ZIEL.Value = iBSDec(Math.Round(iBSDec(Me.dtKABPO1.Rows(0).Item("EP_ZIEL")) * iBSDec(Me.dtKABPO1.Rows(0).Item("LV_MENGE")), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & " €"
                Me.GP_ZIEL2.Value = Me.GP_ZIEL.Value
                If Me.tsm_OZ2.Checked Then
                    ' EP_KALK is always filled at this point, so the test in effect depends on
                    ' EP_ZIEL not having been blanked for a zero target. For example, a target of
                    ' 50,00 against a calculated 42,50 shows "7,50 € < Ziel-EP".
                    If Me.EP_ZIEL.Value <> "" And Me.EP_KALK.Value <> "" Then
                        Me.LB_EP_ZIEL2.Text = (iBSDec(Me.dtKABPO1.Rows(0).Item("EP_ZIEL")) - iBSDec(Me.dtKABPO1.Rows(0).Item("EP_KAL"))).ToString("###,###,##0.00") & " € < Ziel-EP"
                    Else
                        Me.LB_EP_ZIEL2.Text = "< Ziel-EP >"
                    End If
                End If

                ' When a target price exists, purple overrides the normal short-text colour set
                ' just above.
                If iBSDec(Me.dtKABPO1.Rows(0).Item("EP_ZIEL")) <> 0 Then Me.H_KURZ.Appearance.ForeColor = Color.Purple

                ' A negative calculated unit price gives both the unit-price and total fields a
                ' red background.
                If iBSDec(Me.dtKABPO1.Rows(0).Item("EP_KAL")) < 0 Then
                    Me.EP_KALK.Appearance.BackColor = Color.Red
                    Me.GP_KALK.Appearance.BackColor = Color.Red
                    Me.EP_KALK.Appearance.ForeColor = Color.Black
                    Me.GP_KALK.Appearance.ForeColor = Color.Black
                Else
                    Me.EP_KALK.Appearance.ForeColor = Color.Blue
                    Me.EP_KALK.Appearance.BackColor = Color.LightGray
                    Me.GP_KALK.Appearance.ForeColor = Color.Blue
                    Me.GP_KALK.Appearance.BackColor = Color.LightGray
                End If

            End If

        Catch ex As Exception
            ' Any exception in the query or display step ends up here. It shows the same kind of
            ' message as the missing-row case, sets DollarStatus to -1, and returns, with Finally
            ' still disposing the command.
            ASKText = ""

            PutItemID(ASKText, "T0", "Position/Stufe " & G_DROZ & " nicht gefunden [Fehlstufe?]!")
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
            DollarStatus = -1
            Exit Sub
        Finally
            If Not CMD Is Nothing Then CMD.Dispose()
        End Try

        L_EKINI()

        ' This line runs outside any Try and assumes TLEIN already has a row 0. An exception here
        ' is not caught in this method.
        Me.TLEIN.Rows(0).Cells("NR_").Value = "0"
        L_ANZ_TL()

        ' DollarStatus is still 0 after a successful Try, so a negative value here was set by one
        ' of the routines called since the reset.
        If DollarStatus < 0 Then
            Me.H_POS.Focus()
            Exit Sub
        End If
        Try
            ' Errors while updating the KABEX215 form are ignored. The caption becomes the printed
            ' OZ plus the short text.
            X_KABEX215.Text = CStr(G_DROZ & " " & Me.KURZ.Value)
            My.Forms.KABEX215.X_KABEX215_OZ = OZAktuell
        Catch ex As Exception

        End Try

        Try
            ' KABLT113 receives whatever RTF_TEXT currently holds. This method refreshes that
            ' content only when RTF_AKTIV is set.
            My.Forms.KABLT113.X_KABLT113_RTF = RTF_TEXT.Rtf

        Catch ex As Exception

        End Try

        ' This runs for every loaded item without a PA value, and overwrites GP_KALK
        ' and GH_KALK set above. For example, EP 2.000,00 at quantity 5 % gives 2.000,00 / 100 × 5
        ' = 100,00 €.
        If PA = "" And (iBSStr(Me.dtKABPO1.Rows(0).Item("DIM")).Trim = "%" Or iBSStr(Me.dtKABPO1.Rows(0).Item("DIM")).Trim.ToLower = "pro" Or iBSStr(Me.dtKABPO1.Rows(0).Item("DIM")).Trim.ToLower = "proz") Then
            Me.GP_KALK.Value = iBSDec(Math.Round((iBSDec(Me.dtKABPO1.Rows(0).Item("EP_KAL")) / 100) * iBSDec(Me.dtKABPO1.Rows(0).Item("LV_MENGE")), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & " €"
            Me.GH_KALK.Value = "0,00 h"
        End If

        ' Only the first active TLEKT row is deactivated and deselected; the loop stops there.
        For i As Integer = 0 To Me.TLEKT.Rows.Count - 1
            If Me.TLEKT.Rows(i).Activated = True Then
                Me.TLEKT.Rows(i).Activated = False
                Me.TLEKT.Rows(i).Selected = False
                Exit For
            End If
        Next i

        ' PerformClick runs F10's Click handler synchronously, after all the fields above are
        ' filled.
        Me.F10.PerformClick()

        If Me.tsm_OZ2_MGW.Checked And G_POS <> "" Then
            ' NichtsMachen_GW is True only for the duration of this assignment of the item's
            ' GEWERK value to DD_GW, and is reset right after.
            NichtsMachen_GW = True
            Me.DD_GW.Value = iBSStr(Me.dtKABPO1.Rows(0).Item("GEWERK")).Trim
            NichtsMachen_GW = False
        End If

    End Sub
End Class
