' Handles focus entry, focus exit and arrow-key movement for several header fields of the form,
' and switches which controls are usable according to the mode value held in ebene. Entering
' BABZUG, NACHLASS or KZ while ebene is 1 raises it to 2 and calls L_SCHALTEN, which locks the
' list, search and function keys and reloads the header through L_ANZ_RK. Each Enter handler then
' sets AKT_FELD and the active colours, and the matching Leave handler restores the display
' colours and clears the status text. KZ_Leave compares the flag with KZOriginal and puts it back
' for non-administrators after showing a message through ASK. At ebene 3 and 4 the Enter handlers
' return at once.
Option Explicit On
Imports Infragistics.Win.UltraWinDataSource
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports combit.ListLabel27
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Enter und Leave abhängig von aktuellen Ebene (Anzeige oder Eingabe) bei manuellen Feldern zur Veränderung des Eingabefeldes und Featuretext
    Private Sub GEZAHLT_AM_Leave(sender As Object, e As EventArgs) Handles GEZAHLT_AM.Leave
        ' From ebene 3 upward the colours are not touched here. GEZAHLT_AM and KZ are coloured
        ' through Appearance, while BABZUG and NACHLASS set ForeColor and BackColor directly.
        If ebene > 2 Then Exit Sub
        ' Puts the field back into its display colours.
        GEZAHLT_AM.Appearance.ForeColor = FARBE_ANZ_V
        GEZAHLT_AM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' Repaints at once, so the colour change and the cleared status text show before further
        ' input.
        Me.Refresh()
    End Sub

    Private Sub BABZUG_Enter(sender As Object, e As EventArgs) Handles BABZUG.Enter
        ' At ebene 3 and 4 this field is not edited, so it keeps its colours and status text.
        If ebene > 2 Then Exit Sub
        ' The first entry into a header field switches from list mode (1) to edit mode (2) and
        ' lets L_SCHALTEN lock the list and function keys.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' Set only after L_SCHALTEN, because L_SCHALTEN clears AKT_FELD.
        AKT_FELD = "BABZUG"
        BABZUG.ForeColor = FARBE_AKT_V
        BABZUG.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Bruttoabzug. Der hier eingegebene Bruttobetrag wird vom Bruttobetrag der Rechnung abgezogen.")
        Me.Refresh()
    End Sub

    Private Sub BABZUG_KeyDown(sender As Object, e As KeyEventArgs) Handles BABZUG.KeyDown
        ' Up, Down and Enter move focus along a fixed order (BRIEFBOGEN, BABZUG, NACHLASS). The
        ' other listed keys are caught but do nothing here.
        Select Case e.KeyValue
            Case Keys.Up
                BRIEFBOGEN.Focus()
            Case Keys.Down
                NACHLASS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NACHLASS.Focus()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Unlike BABZUG_Enter, this runs at every ebene, so the value is reformatted and the colours
    ''' are reset even at ebene 3 and 4.
    ''' </summary>
    Private Sub BABZUG_Leave(sender As Object, e As EventArgs) Handles BABZUG.Leave
        ' Normalises the entry to two decimals with group separators. Under a culture with a comma
        ' decimal separator and a dot group separator, 1234.5 becomes "1.234,50".
        BABZUG.Value = iBSDec(BABZUG.Value).ToString("###,###,##0.00")
        ' The comparison with "0,00" matches only when the decimal separator is a comma. A value
        ' that formats to zero, such as 0 or 0.004, is then cleared to an empty field, and any
        ' other value keeps its formatted text.
        If Not BABZUG.Value = "0,00" Then
        Else
            BABZUG.Value = ""

        End If

        BABZUG.ForeColor = FARBE_ANZ_V
        BABZUG.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Same pattern as BABZUG_Enter. The status text says that a positive value is a discount and a
    ''' negative value a surcharge in percent.
    ''' </summary>
    Private Sub NACHLASS_Enter(sender As Object, e As EventArgs) Handles NACHLASS.Enter
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "NACHLASS"
        NACHLASS.ForeColor = FARBE_AKT_V
        NACHLASS.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Nachlaß in % (Positive Eingabe) oder Zulage in % (Negative Eingabe) für diese Rechnung. Beim Aktivieren des Nachlassbutton kann der Prozentsatz sofort in die Datenzeilen verrechnet werden!")
        Me.Refresh()
    End Sub

    Private Sub NACHLASS_KeyDown(sender As Object, e As KeyEventArgs) Handles NACHLASS.KeyDown
        ' Up goes back to BABZUG, and Down or Enter continue to TEXT_03, so the order runs on from
        ' BABZUG into the text lines.
        Select Case e.KeyValue
            Case Keys.Up
                BABZUG.Focus()
            Case Keys.Down
                TEXT_03.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                TEXT_03.Focus()
            Case Keys.End
        End Select
    End Sub

    Private Sub NACHLASS_Leave(sender As Object, e As EventArgs) Handles NACHLASS.Leave
        ' The format has no group separator and allows at most three integer digits before more
        ' are added without grouping. For example, -3 becomes "-3,00" and 12.5 becomes "12,50"
        ' under a comma-decimal culture.
        NACHLASS.Value = iBSDec(NACHLASS.Value).ToString("##0.00")
        ' A value that formats to zero is shown as an empty field rather than "0,00". Negative
        ' values are kept as they are.
        If Not NACHLASS.Value = "0,00" Then
        Else
            NACHLASS.Value = ""

        End If

        NACHLASS.ForeColor = FARBE_ANZ_V
        NACHLASS.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub KZ_Enter(sender As Object, e As EventArgs) Handles KZ.Enter
        ' Same switch from ebene 1 to 2 as in the other Enter handlers. The status text lists the
        ' flag letters the user may type.
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "KZ"
        KZ.Appearance.ForeColor = FARBE_AKT_V
        KZ.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kennzeichen: 'N'-Neu, 'D'-Gedruckt, 'Z'.Bezahlt, 'B'-Gebucht, 'S'-Storno, 'A'-Abgeschlossen, M=Mailversand (Angebote)...")
        Me.Refresh()
    End Sub

    Private Sub KZ_KeyDown(sender As Object, e As KeyEventArgs) Handles KZ.KeyDown
        ' Up jumps back to BRIEFBOGEN and Down or Enter move to F8. F16 triggers the F7 button's
        ' click, the same as clicking it with the mouse.
        Select Case e.KeyValue
            Case Keys.Up
                BRIEFBOGEN.Focus()
            Case Keys.Down
                F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                F8.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub KZ_Leave(sender As Object, e As EventArgs) Handles KZ.Leave
        ' KZOriginal holds the flag as loaded. Any change is checked on leaving the field, at
        ' every ebene, because no ebene check comes first.
        If KZ.Value <> KZOriginal Then
            If ADMINISTRATOR = False Then
                ' Each text slot T0 to T5 and each button slot B0 to B5 is written, the empty ones
                ' included, rather than relying on earlier contents of ASKText. Only B0 carries a
                ' caption, so the message offers a single OK button.
                PutItemID(ASKText, "T0", "Sie dürfen das Kennzeichen nicht ändern!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Wenden Sie sich bitte an einen Administrator im Bereich der Bauauftragsrechnung!")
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
                ' DollarStatus is reset to 0 before ASK is called. The answer is not read
                ' afterwards, because the change is undone in every case.
                DollarStatus = 0
                ASK()

                ' Restores the loaded flag, so a non-administrator can type a new letter but it
                ' never stays in the field.
                KZ.Value = KZOriginal
            End If

        End If
        KZ.Appearance.ForeColor = FARBE_ANZ_V
        KZ.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    '********************************************************************************************************
    'Schalten der Ober- und Unterteile - Anzeigen - Ausblenden
    '********************************************************************************************************
    Private Sub L_SCHALTEN()

        ' Clears KeineEvents and SUEIN on every switch, whatever the target ebene.
        KeineEvents = False
        SUEIN.Value = ""
        ' The three monthly buttons and checkboxes (M03, M06, M12) are shown only when DD_TYP is
        ' "R" and hidden for any other type.
        If DD_TYP.Value = "R" Then
            tsb_M03.Visible = True
            tsb_M06.Visible = True
            tsb_M12.Visible = True
            CB_M03.Visible = True
            CB_M06.Visible = True
            CB_M12.Visible = True
        Else
            tsb_M03.Visible = False
            tsb_M06.Visible = False
            tsb_M12.Visible = False
            CB_M03.Visible = False
            CB_M06.Visible = False
            CB_M12.Visible = False
        End If
        ' Hides every lookup panel (FIANZ, FSANZ, MWANZ and the rest), so no popup list from the
        ' previous mode stays open.
        B_ERW_INFO.Visible = False
        tsm_NAV.Enabled = False
        tsm_TEXT.Enabled = False
        B_KD_MERKER = False
        RD_TEXT.Text = ""
        RD_TEXT.Enabled = True
        tscb_TX.Visible = False
        tscb_TXsep.Visible = False
        FIANZ.Visible = False
        FSANZ.Visible = False
        MWANZ.Visible = False
        ZBANZ.Visible = False
        PRANZ.Visible = False
        KTANZ.Visible = False
        MAANZ.Visible = False
        OZANZ.Visible = False
        KSANZ.Visible = False
        GWANZ.Visible = False
        MBANZ.Visible = False
        ZEANZ.Visible = False

        'Felder Formatieren

        AKT_FELD = ""
        ' First enables the full set of header fields and buttons, so each ebene branch below
        ' needs to disable only what that mode forbids. Fields not named in a branch therefore
        ' stay enabled.
        H_RNR.Enabled = True
        RKANZ.Enabled = True
        RDANZ.Enabled = True
        B_NEU.Enabled = True
        B_KD.Enabled = True
        B_AG.Enabled = True
        B_ERW.Enabled = True
        DD_TYP.Enabled = True
        DD_BKR.Enabled = True
        H_RNR.Enabled = True
        KD.Enabled = True
        KD.Enabled = True
        AG_ANREDE.Enabled = True
        AG_NAME1.Enabled = True
        AG_NAME2.Enabled = True
        AG_NAME3.Enabled = True
        AG_NAME4.Enabled = True
        AG_STR.Enabled = True
        AG_LKZ.Enabled = True
        AG_PLZ.Enabled = True
        AG_ORT.Enabled = True
        TEXT_01.Enabled = True
        TEXT_02.Enabled = True
        TEXT_03.Enabled = True
        TEXT_04.Enabled = True
        TEXT_05.Enabled = True
        TEXT_06.Enabled = True
        TEXT_07.Enabled = True
        TEXT_08.Enabled = True
        DD_ART.Enabled = True
        ART_TEXT.Enabled = True
        AZNR.Enabled = True
        USTNR.Enabled = True
        B_USTNR.Enabled = True
        ZB.Enabled = True
        B_ZB.Enabled = True
        ELKO.Enabled = True
        KOST.Enabled = True
        CB_P13.Enabled = True
        CB_P14.Enabled = True
        CB_MONAT.Enabled = True
        PROJEKT.Enabled = True
        B_PROJEKT.Enabled = True
        B_KABAZ111.Enabled = True
        KATALOG.Enabled = True
        B_KATALOG.Enabled = True
        SUEIN.Enabled = True
        B_SUCH.Enabled = True
        B_Excel.Enabled = True
        B_ALLES.Enabled = True
        B_OP.Enabled = True
        B_UM.Enabled = True
        B_STORNO.Enabled = True
        B_MOKZ.Enabled = True
        B_COPY.Enabled = True
        B_LOESCH.Enabled = True

        ' Ebene 1 is list mode. It re-enables navigation, search and the function keys, F7 ends
        ' the form, and KZANZ stays disabled.
        If ebene = 1 Then
            LetztesARNR = ""
            DD_TYP.Enabled = True
            DD_BKR.Enabled = True
            F7.Text = "F7: Ende"
            F2.Enabled = True
            F3.Enabled = True
            B_NEU.Enabled = True
            F4.Enabled = True
            F5.Enabled = True
            F6.Enabled = True
            F11.Enabled = True
            F12.Enabled = True
            RKANZ.Show()
            RKANZ.Enabled = True
            SUEIN.Enabled = True
            B_SUCH.Enabled = True
            B_Excel.Enabled = True
            KZANZ.Enabled = False
            ' Stretches RKANZ over the area right of the splitter. For example, a splitter width
            ' of 1200 and a distance of 400 give a width of 800.
            RKANZ.Width = SPLITTER_OVT.Width - SPLITTER_OVT.SplitterDistance
        Else

            ' Every mode above 1 blocks changing the document type and the bulk actions such as
            ' delete, copy, cancel and storno.
            DD_TYP.Enabled = False
            DD_BKR.Enabled = False
            B_ALLES.Enabled = False
            B_OP.Enabled = False
            B_UM.Enabled = False
            B_STORNO.Enabled = False
            B_MOKZ.Enabled = False
            B_COPY.Enabled = False
            B_LOESCH.Enabled = False
            ' Ebene 2 is header editing. It reloads the header for H_RNR and disables the lists,
            ' search and most function keys, while F7 becomes a cancel and F8 stays on.
            If ebene = 2 Then

                LetztesARNR = ""
                ' Runs before the controls are locked, with the current H_RNR as the key.
                L_ANZ_RK(H_RNR.Value)
                ebene = 2
                RKANZ.Enabled = False
                RDANZ.Enabled = False
                KZANZ.Enabled = False
                SUEIN.Enabled = False
                B_SUCH.Enabled = False
                B_Excel.Enabled = False
                F7.Text = "F7: Abbruch"
                H_RNR.Enabled = False
                F2.Enabled = False
                F3.Enabled = False
                B_NEU.Enabled = False
                F4.Enabled = False
                F5.Enabled = False
                F6.Enabled = False
                F7.Enabled = True
                F8.Enabled = True

                F11.Enabled = False
                F12.Enabled = False
                tscb_TX.Visible = True
                tscb_TXsep.Visible = True
                B_RTF.Enabled = True

            Else
                ' Ebene 3 first runs L_EIN_MA and L_EIN_OZ when a catalog or project is set, then
                ' locks all header fields and enables KZANZ instead of RKANZ.
                If ebene = 3 Then
                    If KATALOG.Value <> "" Then L_EIN_MA()
                    If PROJEKT.Value <> "" Then L_EIN_OZ()

                    LetztesARNR = ""
                    RKANZ.Enabled = False
                    KZANZ.Enabled = True
                    DD_TYP.Enabled = False
                    DD_BKR.Enabled = False
                    H_RNR.Enabled = False
                    B_NEU.Enabled = False
                    KD.Enabled = False
                    B_KD.Enabled = False
                    B_AG.Enabled = False
                    B_ERW.Enabled = False
                    AG_ANREDE.Enabled = False
                    AG_NAME1.Enabled = False
                    AG_NAME2.Enabled = False
                    AG_NAME3.Enabled = False
                    AG_NAME4.Enabled = False
                    AG_STR.Enabled = False
                    AG_LKZ.Enabled = False
                    AG_PLZ.Enabled = False
                    AG_ORT.Enabled = False
                    TEXT_01.Enabled = False
                    TEXT_02.Enabled = False
                    TEXT_03.Enabled = False
                    TEXT_04.Enabled = False
                    TEXT_05.Enabled = False
                    TEXT_06.Enabled = False
                    TEXT_07.Enabled = False
                    TEXT_08.Enabled = False
                    DD_ART.Enabled = False
                    ART_TEXT.Enabled = False
                    AZNR.Enabled = False
                    USTNR.Enabled = False
                    B_USTNR.Enabled = False
                    ZB.Enabled = False
                    B_ZB.Enabled = False
                    ELKO.Enabled = False
                    KOST.Enabled = False
                    CB_P13.Enabled = False
                    CB_P14.Enabled = False
                    CB_MONAT.Enabled = False
                    PROJEKT.Enabled = False
                    B_PROJEKT.Enabled = False
                    B_KABAZ111.Enabled = False
                    KATALOG.Enabled = False
                    B_KATALOG.Enabled = False
                    B_Excel.Enabled = False
                    F2.Enabled = False
                    F3.Enabled = False
                    B_NEU.Enabled = False
                    F4.Enabled = False
                    F5.Enabled = False
                    F6.Enabled = False
                    F7.Enabled = True
                    F7.Text = "F7: Abbruch"
                    F8.Enabled = True
                    F11.Enabled = False
                    F12.Enabled = False
                    tscb_TX.Visible = True
                    tscb_TXsep.Visible = True
                    B_RTF.Enabled = False
                End If

                ' Ebene 4 locks the header fields, search and RD_TEXT as well, and leaves only
                ' RKANZ, F7 and F8 enabled among the navigation controls. Any ebene value outside
                ' 1 to 4 keeps the all-enabled state from the start, apart from the bulk-action
                ' buttons disabled above.
                If ebene = 4 Then
                    RKANZ.Enabled = True
                    KZANZ.Enabled = False
                    DD_TYP.Enabled = False
                    DD_BKR.Enabled = False
                    H_RNR.Enabled = False
                    B_NEU.Enabled = False
                    KD.Enabled = False
                    B_KD.Enabled = False
                    B_AG.Enabled = False
                    B_ERW.Enabled = False
                    AG_ANREDE.Enabled = False
                    AG_NAME1.Enabled = False
                    AG_NAME2.Enabled = False
                    AG_NAME3.Enabled = False
                    AG_NAME4.Enabled = False
                    AG_STR.Enabled = False
                    AG_LKZ.Enabled = False
                    AG_PLZ.Enabled = False
                    AG_ORT.Enabled = False
                    TEXT_01.Enabled = False
                    TEXT_02.Enabled = False
                    TEXT_03.Enabled = False
                    TEXT_04.Enabled = False
                    TEXT_05.Enabled = False
                    TEXT_06.Enabled = False
                    TEXT_07.Enabled = False
                    TEXT_08.Enabled = False
                    DD_ART.Enabled = False
                    ART_TEXT.Enabled = False
                    AZNR.Enabled = False
                    USTNR.Enabled = False
                    B_USTNR.Enabled = False
                    ZB.Enabled = False
                    B_ZB.Enabled = False
                    ELKO.Enabled = False
                    KOST.Enabled = False
                    CB_P13.Enabled = False
                    CB_P14.Enabled = False
                    CB_MONAT.Enabled = False
                    PROJEKT.Enabled = False
                    B_PROJEKT.Enabled = False
                    B_KABAZ111.Enabled = False
                    KATALOG.Enabled = False
                    B_KATALOG.Enabled = False
                    SUEIN.Enabled = False
                    B_SUCH.Enabled = False
                    B_Excel.Enabled = False
                    RD_TEXT.Enabled = False
                    F2.Enabled = False
                    F3.Enabled = False
                    B_NEU.Enabled = False
                    F4.Enabled = False
                    F5.Enabled = False
                    F6.Enabled = False
                    F7.Enabled = True
                    F7.Text = "F7: Abbruch"
                    F8.Enabled = True
                    F11.Enabled = False
                    F12.Enabled = False
                End If

            End If

        End If

    End Sub

    Private Sub L_GRID_EA()

    End Sub

End Class
