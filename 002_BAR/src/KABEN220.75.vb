' Event handlers for a form where a position is entered as a multi-part code, split across the
' fields H_ST5 to H_ST1, H_POS and H_IND, alongside two price fields, a note field and a
' short-text field. On entry, each field records itself in AKT_FELD, switches to the active
' colours and sets a status-bar hint; on leave it reverts to the display colours and clears the
' hint. Confirming H_IND joins the code parts and passes them to KAS113_RSHIFT, which leads into
' L_ANZ_OZ and L_AUFMIT_TL. The menu handlers keep groups of checkable items mutually exclusive,
' store the chosen code in AufsetzenMit_TL or AufsetzenMit_EKT, and reopen the dropdowns so the
' menu stays visible.
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABEN220
    Inherits iBSForm

    ''' <summary>
    ''' Pads the position part on the left with zeros up to G_OZPOS characters. For example, with
    ''' G_OZPOS = 4 the entry "7" becomes "0007". Input already that long or longer is left as it
    ''' is, because nothing truncates it.
    ''' </summary>
    Private Sub H_POS_Leave(sender As Object, e As EventArgs) Handles H_POS.Leave
        H_POS.Appearance.ForeColor = FARBE_ANZ_V
        H_POS.Appearance.BackColor = FARBE_ANZ_H

        ' An empty position is not padded, so clearing the field still leaves it blank rather than
        ' turning it into a row of zeros.
        If H_POS.Value = "" Then Exit Sub

        Dim l1 As Integer = H_POS.Text.Length

        If l1 < G_OZPOS Then
            Do While l1 < G_OZPOS
                H_POS.Text = "0" + H_POS.Text
                l1 += 1
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Entering the index field first runs L_DEAKT_TLEIN and L_DEAKT_EKEIN. If F7 currently shows
    ''' the exact caption "F7: Abbruch", its action is triggered; any other caption leaves F7
    ''' untouched.
    ''' </summary>
    Private Sub H_IND_Enter(sender As Object, e As EventArgs) Handles H_IND.Enter
        AKT_FELD = "H_IND"
        Call L_DEAKT_TLEIN()
        Call L_DEAKT_EKEIN()

        If F7.Text = "F7: Abbruch" Then
            F7.PerformClick()
        End If

        H_IND.Appearance.ForeColor = FARBE_AKT_V
        H_IND.Appearance.BackColor = FARBE_AKT_H

        Call iBS_SetStatusText("Index der Position: Stellenanzahl=" & G_OZIND & " Stelle(n)")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up moves back to H_POS. Down, Enter and Tab confirm the entered position. Right, Left,
    ''' PageDown, Home and End are listed only so that they do nothing.
    ''' </summary>
    Private Sub H_IND_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles H_IND.KeyDown
        ' Only a plain Shift modifier matches here. With Ctrl+Shift+Tab, Modifiers also holds
        ' Control, so the key falls through to the Tab case below and confirms the input.
        If e.KeyCode = Keys.Tab AndAlso e.Modifiers = Keys.Shift Then
            KeineEvents = True
            Exit Sub
        End If

        Dim sKeyX As String = ""

        Select Case e.KeyValue
            Case Keys.Up
                H_POS.Focus()
            Case Keys.Down
                sKeyX = "N"
            Case Keys.Enter
                sKeyX = "N"
            Case Keys.Tab
                sKeyX = "N"
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
        End Select

        If sKeyX = "N" Then
            ' Joins all seven parts from the highest level down to the index. The result is empty
            ' only when every part is empty, so a partly filled code still goes on to the lookup.
            Dim SString As String = H_ST5.Value & H_ST4.Value & H_ST3.Value & H_ST2.Value & H_ST1.Value & H_POS.Value & H_IND.Value

            ' The ASK dialog is described by ID/value pairs written into ASKText: T0 to T5 are
            ' text lines, B0 to B5 are button captions, and BI is passed as "W". Unused slots are
            ' set to empty so that nothing from an earlier call remains in the dialog.
            If SString = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben nichts eingegeben!")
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

                ' DollarStatus is reset before ASK, because ASK and the other routines in this
                ' form use it to report their result.
                DollarStatus = 0

                Call ASK()

                H_POS.Focus()
            Else
                ' KAS113_RSHIFT receives the current OZAktuell and every part as a string.
                ' OZAktuell is then compared with OZAlt: only when they differ is L_ANZ_OZ run,
                ' and if that reports a negative DollarStatus, focus goes back to H_POS and
                ' L_AUFMIT_TL is skipped.
                Call L_SCHALTEN("ANZ")

                KAS113.KAS113_RSHIFT(OZAktuell, "", CStr(H_ST5.Value), CStr(H_ST4.Value), CStr(H_ST3.Value), CStr(H_ST2.Value), CStr(H_ST1.Value), CStr(H_POS.Value), CStr(H_IND.Value))

                If OZAktuell <> OZAlt Then
                    Call L_ANZ_OZ()

                    If DollarStatus < 0 Then
                        H_POS.Focus()

                        Exit Sub
                    End If
                End If

                Call L_AUFMIT_TL()
            End If
        End If
    End Sub

    Private Sub H_IND_Leave(sender As Object, e As EventArgs) Handles H_IND.Leave
        H_IND.Appearance.ForeColor = FARBE_ANZ_V
        H_IND.Appearance.BackColor = FARBE_ANZ_H

        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub EP_ZIEL_Enter(sender As Object, e As EventArgs) Handles EP_ZIEL.Enter
        AKT_FELD = "EP_ZIEL"

        EP_ZIEL.Appearance.ForeColor = FARBE_AKT_V
        EP_ZIEL.Appearance.BackColor = FARBE_AKT_H

        Call iBS_SetStatusText("Ziel EP bzw. Festpreis eingeben, dann mit 'Enter' auslösen.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Down, Tab and Enter all click F8, so leaving this field by keyboard triggers the F8 action.
    ''' Up returns focus to H_POS.
    ''' </summary>
    Private Sub EP_ZIEL_KeyDown(sender As Object, e As KeyEventArgs) Handles EP_ZIEL.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_POS.Focus()
            Case Keys.Down
                F8.PerformClick()
            Case Keys.Tab
                F8.PerformClick()
            Case Keys.Enter
                F8.PerformClick()
        End Select
    End Sub

    Private Sub EP_ZIEL_Leave(sender As Object, e As EventArgs) Handles EP_ZIEL.Leave
        ' The number is reformatted in the current culture using "###,###,##0.00". Under a culture
        ' that uses a comma as the decimal mark, 1234.5 becomes "1.234,50" and zero becomes
        ' "0,00", which the next test clears. Under a dot-decimal culture, zero becomes "0.00" and
        ' is kept.
        EP_ZIEL.Value = iBSDec(EP_ZIEL.Value).ToString("###,###,##0.00")

        If EP_ZIEL.Value = "0,00" Then
            EP_ZIEL.Value = ""
        End If

        EP_ZIEL.Appearance.ForeColor = FARBE_ANZ_V
        EP_ZIEL.Appearance.BackColor = FARBE_ANZ_H

        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub EP_ZIEL2_Enter(sender As Object, e As EventArgs) Handles EP_ZIEL2.Enter
        AKT_FELD = "EP_ZIEL2"

        EP_ZIEL2.Appearance.ForeColor = FARBE_AKT_V
        EP_ZIEL2.Appearance.BackColor = FARBE_AKT_H

        Call iBS_SetStatusText("Ziel EP bzw. Festpreis eingeben, dann mit 'Enter' auslösen.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Works like EP_ZIEL_KeyDown: Down, Tab and Enter click F8, and Up returns to H_POS.
    ''' </summary>
    Private Sub EP_ZIEL2_KeyDown(sender As Object, e As KeyEventArgs) Handles EP_ZIEL2.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_POS.Focus()
            Case Keys.Down
                F8.PerformClick()
            Case Keys.Tab
                F8.PerformClick()
            Case Keys.Enter
                F8.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Formats the value like EP_ZIEL, but a non-zero value also gets " €" appended.
    ''' </summary>
    Private Sub EP_ZIEL2_Leave(sender As Object, e As EventArgs) Handles EP_ZIEL2.Leave
        EP_ZIEL2.Value = iBSDec(EP_ZIEL2.Value).ToString("###,###,##0.00")

        If EP_ZIEL2.Value = "0,00" Then
            EP_ZIEL2.Value = ""
        Else
            EP_ZIEL2.Value &= " €"
        End If

        ' Unlike the other fields, this one does not return to FARBE_ANZ_V and FARBE_ANZ_H but to
        ' fixed red text on light grey.
        EP_ZIEL2.Appearance.ForeColor = Color.Red
        EP_ZIEL2.Appearance.BackColor = Color.LightGray

        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The current splitter distance is saved in rsplit_hl4 and restored by NOTIZ_Leave. KURZ_Enter
    ''' and KURZ_Leave use the same variable, which works only because each field's Leave runs
    ''' before the next field's Enter.
    ''' </summary>
    Private Sub NOTIZ_Enter(sender As Object, e As EventArgs) Handles NOTIZ.Enter
        AKT_FELD = "NOTIZ"
        rsplit_hl4 = SPLITTER_HL4.SplitterDistance
        SPLITTER_HL4.SplitterDistance = 10

        ' LVMNotiz is checked before VAMNotiz, so if both are set the status bar shows the LV
        ' hint.
        If LVMNotiz Then
            Call iBS_SetStatusText("Berechnung der LV Menge: #Rechenansatz")
            Me.Refresh()
        ElseIf VAMNotiz Then
            Call iBS_SetStatusText("Berechnung der VA Menge: #Rechenansatz")
            Me.Refresh()
        Else
            Call iBS_SetStatusText("Notiz der Position")
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Only Tab has an effect here: it clicks F8. The other listed keys are caught so that they do
    ''' nothing.
    ''' </summary>
    Private Sub NOTIZ_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles NOTIZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Tab
                F8.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub NOTIZ_Leave(sender As Object, e As EventArgs) Handles NOTIZ.Leave
        SPLITTER_HL4.SplitterDistance = rsplit_hl4
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub KURZ_Enter(sender As Object, e As EventArgs) Handles KURZ.Enter
        AKT_FELD = "KURZ"
        rsplit_hl4 = SPLITTER_HL4.SplitterDistance
        ' The splitter is moved to 1000 while the short text is edited, the opposite of
        ' NOTIZ_Enter, which moves it to 10. KURZ_Leave restores the saved distance.
        SPLITTER_HL4.SplitterDistance = 1000

        Call iBS_SetStatusText("Kurztext der Position. Ggf. Text ändern und mit F8 speichern!")
        Me.Refresh()
    End Sub

    Private Sub KURZ_Leave(sender As Object, e As EventArgs) Handles KURZ.Leave
        SPLITTER_HL4.SplitterDistance = rsplit_hl4
        Call iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' L_FARBE receives copies of the stored colour parts and may change them. They are written
    ''' back to EN220_HR, EN220_HG and EN220_HB and applied only when DollarStatus is not negative,
    ''' so a cancelled choice leaves both the stored colour and the form colour as they were.
    ''' </summary>
    Private Sub tsm_FARBE_EN220_Click(sender As Object, e As EventArgs) Handles tsm_FARBE_EN220.Click
        Dim iRot As Integer = EN220_HR
        Dim iGruen As Integer = EN220_HG
        Dim iBlau As Integer = EN220_HB

        Call L_FARBE(iRot, iGruen, iBlau)

        If DollarStatus < 0 Then
            Exit Sub
        End If

        EN220_HR = iRot
        EN220_HG = iGruen
        EN220_HB = iBlau

        ' An alpha of 255 makes the background fully opaque. Color.FromArgb throws if any part
        ' lies outside 0 to 255.
        Me.BackColor = Color.FromArgb(255, iRot, iGruen, iBlau)
    End Sub

    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Call L_INFO()
    End Sub

    ''' <summary>
    ''' Builds PROGRAMM_INFO from the INFO entry of the global settings row and the form title, then
    ''' opens an ANZINFO window owned by this form. Any exception while reading is reported through
    ''' Fehlermeldung, and no window is opened.
    ''' </summary>
    Private Sub L_INFO()
        Dim cmd As OdbcCommand
        cmd = New OdbcCommand

        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS

            'READ KAVOR
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim DRKAVOR As String = ""
            ' Without a GLOBAL/ALLE row, the user sees the warning and the method returns before
            ' PROGRAMM_INFO is set or a window is opened.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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

                Call ASK()

                Exit Sub
            Else
                ' Only the first row is used. A DBNull value in DRVOR makes CStr throw, which the
                ' Catch below handles.
                DRKAVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            End If

            ' The title text up to the first "[" names the info file. For example, an INFO entry
            ' "Info" and the title "Kalkulation [Projekt]" give "Info\Kalkulation". A title
            ' without "[" is used whole.
            Dim arFORMTEXT() As String = Me.Text.Split("["c)

            PROGRAMM_INFO = iBSStr(GetItemID(DRKAVOR, "INFO")).Trim & "\" & iBSStr(arFORMTEXT(0)).Trim
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim MyF As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            ' The command is disposed on every path, including the early Exit Sub after the
            ' warning.
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        Dim ANZINFO = New ANZINFO
        ' Making ANZINFO an owned form keeps it in front of this form and closes it together with
        ' this form.
        Me.AddOwnedForm(ANZINFO)
        ANZINFO.ShowInTaskbar = True
        ANZINFO.Text = Me.Text

        Try
            ANZINFO.Show()
            ANZINFO.Activate()
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim MyF As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub tsm_STUSU_Click(sender As Object, e As EventArgs) Handles tsm_STUSU.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Runs L_ANZ_TL after the option is toggled, then reopens the options menu so that further
    ''' options can be changed without navigating again.
    ''' </summary>
    Private Sub tsm_ZulageInEuro_Click(sender As Object, e As EventArgs) Handles tsm_ZulageInEuro.Click
        Call L_ANZ_TL()

        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_SA_Click(sender As Object, e As EventArgs)
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_POLI_Click(sender As Object, e As EventArgs) Handles tsm_POLI.Click
        ' P_TREE is always the opposite of the menu item's checked state. L_OZ_TREE is called
        ' after it is set, so it sees the new value.
        If tsm_POLI.Checked Then
            P_TREE = False
        Else
            P_TREE = True
        End If

        Call L_OZ_TREE()

        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tscb_POLI_TextChanged(sender As Object, e As EventArgs) Handles tscb_POLI.TextChanged
        ' StartMerker suppresses this handler, including the restart notice, while it is set.
        If StartMerker Then Exit Sub

        ' The colour names must match exactly, including case and umlauts; any other text shows
        ' light grey.
        If tscb_POLI.Text = "Gelb" Then
            tscb_POLI.BackColor = Color.Yellow
        ElseIf tscb_POLI.Text = "Grün" Then
            tscb_POLI.BackColor = Color.LightGreen
        ElseIf tscb_POLI.Text = "Rot" Then
            tscb_POLI.BackColor = Color.Red
        ElseIf tscb_POLI.Text = "Blau" Then
            tscb_POLI.BackColor = Color.LightBlue
        ElseIf tscb_POLI.Text = "Dunkelrot" Then
            tscb_POLI.BackColor = Color.Firebrick
        ElseIf tscb_POLI.Text = "Beige" Then
            tscb_POLI.BackColor = Color.PeachPuff
        Else
            tscb_POLI.BackColor = Color.LightGray
        End If

        ' The notice says the new colour takes effect only after a restart, or after switching the
        ' 'LV Anzeige'. This handler only changes the combo box's own background.
        ASKText = ""
        PutItemID(ASKText, "T0", "Diese Änderung wird erst beim erneuten Starten dieses Programmes aktiv!")
        PutItemID(ASKText, "T1", "Alternativ kann die Änderung auch durch Umschalten der 'LV Anzeige' erreicht werden.")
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

        DollarStatus = 0

        Call ASK()
    End Sub

    ''' <summary>
    ''' Toggles between expanding and collapsing every row of OZANZ and keeps the button's check
    ''' state in step. Each Sleep is followed by Refresh, so the back_16 image is drawn briefly
    ''' before the final arrow. Together the sleeps block the UI thread for about 200 ms.
    ''' </summary>
    Private Sub tsb_EXPAND_Click(sender As Object, e As EventArgs) Handles tsb_EXPAND.Click
        If tsb_EXPAND.CheckState = CheckState.Unchecked Then
            OZANZ.Rows.ExpandAll(True)

            tsb_EXPAND.CheckState = CheckState.Checked
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.up_16
            Me.Refresh()
        Else
            OZANZ.Rows.CollapseAll(True)

            tsb_EXPAND.CheckState = CheckState.Unchecked
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.down_16
            Me.Refresh()
        End If
    End Sub

    Private Sub tsm_AUFMIT_TNR_Click(sender As Object, e As EventArgs) Handles tsm_AUFMIT_TNR.Click
        ' If the item arrives unchecked, it is checked again and nothing else changes, so this
        ' group always keeps one selection.
        If tsm_AUFMIT_TNR.Checked = False Then
            tsm_AUFMIT_TNR.Checked = True
            Exit Sub
        End If

        ' Clearing the other four items leaves only this one checked, so the chain below always
        ' stores "TNR". The chain is the same in every handler of this group.
        tsm_AUFMIT_SNR.Checked = False
        tsm_AUFMIT_BEZ.Checked = False
        tsm_AUFMIT_RAF.Checked = False
        tsm_AUFMIT_RAL.Checked = False

        If tsm_AUFMIT_TNR.Checked Then
            AufsetzenMit_TL = "TNR"
        ElseIf tsm_AUFMIT_SNR.Checked Then
            AufsetzenMit_TL = "SNR"
        ElseIf tsm_AUFMIT_RAF.Checked Then
            AufsetzenMit_TL = "RAF"
        ElseIf tsm_AUFMIT_RAL.Checked Then
            AufsetzenMit_TL = "RAL"
        Else
            AufsetzenMit_TL = "BEZ"
        End If

        ' Opening the parent menu and then the submenu keeps the menu visible after the click.
        tsm_AUF.ShowDropDown()
        tsm_AUFMIT_TL.ShowDropDown()
    End Sub

    Private Sub tsm_AUFMIT_SNR_Click(sender As System.Object, e As System.EventArgs) Handles tsm_AUFMIT_SNR.Click
        ' Same pattern as TNR: an unchecked arrival is reverted, the others are cleared, and the
        ' chain below resolves to "SNR".
        If tsm_AUFMIT_SNR.Checked = False Then
            tsm_AUFMIT_SNR.Checked = True
            Exit Sub
        End If

        tsm_AUFMIT_TNR.Checked = False
        tsm_AUFMIT_BEZ.Checked = False
        tsm_AUFMIT_RAF.Checked = False
        tsm_AUFMIT_RAL.Checked = False

        If tsm_AUFMIT_TNR.Checked Then
            AufsetzenMit_TL = "TNR"
        ElseIf tsm_AUFMIT_SNR.Checked Then
            AufsetzenMit_TL = "SNR"
        ElseIf tsm_AUFMIT_RAF.Checked Then
            AufsetzenMit_TL = "RAF"
        ElseIf tsm_AUFMIT_RAL.Checked Then
            AufsetzenMit_TL = "RAL"
        Else
            AufsetzenMit_TL = "BEZ"
        End If

        tsm_AUF.ShowDropDown()
        tsm_AUFMIT_TL.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Only reopens the menu path down to the SNR submenu; no selection or setting changes here.
    ''' </summary>
    Private Sub tsm_AUFMIT_SNR_FAK_Click(sender As Object, e As EventArgs) Handles tsm_AUFMIT_SNR_FAK.Click
        tsm_AUF.ShowDropDown()
        tsm_AUFMIT_TL.ShowDropDown()
        tsm_AUFMIT_SNR.ShowDropDown()
    End Sub

    Private Sub tsm_AUFMIT_BEZ_Click(sender As System.Object, e As System.EventArgs) Handles tsm_AUFMIT_BEZ.Click
        ' Same pattern: the item cannot be turned off by clicking it, and "BEZ" is also the value
        ' the chain falls back to when none of the other four items is checked.
        If tsm_AUFMIT_BEZ.Checked = False Then
            tsm_AUFMIT_BEZ.Checked = True
            Exit Sub
        End If

        tsm_AUFMIT_TNR.Checked = False
        tsm_AUFMIT_SNR.Checked = False
        tsm_AUFMIT_RAF.Checked = False
        tsm_AUFMIT_RAL.Checked = False

        If tsm_AUFMIT_TNR.Checked Then
            AufsetzenMit_TL = "TNR"
        ElseIf tsm_AUFMIT_SNR.Checked Then
            AufsetzenMit_TL = "SNR"
        ElseIf tsm_AUFMIT_RAF.Checked Then
            AufsetzenMit_TL = "RAF"
        ElseIf tsm_AUFMIT_RAL.Checked Then
            AufsetzenMit_TL = "RAL"
        Else
            AufsetzenMit_TL = "BEZ"
        End If

        tsm_AUF.ShowDropDown()
        tsm_AUFMIT_TL.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern, resolving to "RAF".
    ''' </summary>
    Private Sub tsm_AUFMIT_RAF_Click(sender As Object, e As EventArgs) Handles tsm_AUFMIT_RAF.Click
        If tsm_AUFMIT_RAF.Checked = False Then
            tsm_AUFMIT_RAF.Checked = True
            Exit Sub
        End If

        tsm_AUFMIT_TNR.Checked = False
        tsm_AUFMIT_SNR.Checked = False
        tsm_AUFMIT_BEZ.Checked = False
        tsm_AUFMIT_RAL.Checked = False

        If tsm_AUFMIT_TNR.Checked Then
            AufsetzenMit_TL = "TNR"
        ElseIf tsm_AUFMIT_SNR.Checked Then
            AufsetzenMit_TL = "SNR"
        ElseIf tsm_AUFMIT_RAF.Checked Then
            AufsetzenMit_TL = "RAF"
        ElseIf tsm_AUFMIT_RAL.Checked Then
            AufsetzenMit_TL = "RAL"
        Else
            AufsetzenMit_TL = "BEZ"
        End If

        tsm_AUF.ShowDropDown()
        tsm_AUFMIT_TL.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern, resolving to "RAL".
    ''' </summary>
    Private Sub tsm_AUFMIT_RAL_Click(sender As Object, e As EventArgs) Handles tsm_AUFMIT_RAL.Click
        If tsm_AUFMIT_RAL.Checked = False Then
            tsm_AUFMIT_RAL.Checked = True
            Exit Sub
        End If

        tsm_AUFMIT_TNR.Checked = False
        tsm_AUFMIT_SNR.Checked = False
        tsm_AUFMIT_BEZ.Checked = False
        tsm_AUFMIT_RAF.Checked = False

        If tsm_AUFMIT_TNR.Checked Then
            AufsetzenMit_TL = "TNR"
        ElseIf tsm_AUFMIT_SNR.Checked Then
            AufsetzenMit_TL = "SNR"
        ElseIf tsm_AUFMIT_RAF.Checked Then
            AufsetzenMit_TL = "RAF"
        ElseIf tsm_AUFMIT_RAL.Checked Then
            AufsetzenMit_TL = "RAL"
        Else
            AufsetzenMit_TL = "BEZ"
        End If

        tsm_AUF.ShowDropDown()
        tsm_AUFMIT_TL.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The EKT group has three items. Unlike the TL group, the value is assigned directly instead
    ''' of being read back from the checked states.
    ''' </summary>
    Private Sub tsm_AUFMIT_EKT_ART_Click(sender As Object, e As EventArgs) Handles tsm_AUFMIT_EKT_ART.Click
        If tsm_AUFMIT_EKT_ART.Checked = False Then
            tsm_AUFMIT_EKT_ART.Checked = True
            Exit Sub
        End If

        tsm_AUFMIT_EKT_BEZ.Checked = False
        tsm_AUFMIT_EKT_KA.Checked = False

        AufsetzenMit_EKT = "ART"

        tsm_AUF.ShowDropDown()
        tsm_AUFMIT_EKT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern for BEZ: re-checks itself if it arrives unchecked, clears ART and KA, and
    ''' stores "BEZ".
    ''' </summary>
    Private Sub tsm_AUFMIT_EKT_BEZ_Click(sender As Object, e As EventArgs) Handles tsm_AUFMIT_EKT_BEZ.Click
        If tsm_AUFMIT_EKT_BEZ.Checked = False Then
            tsm_AUFMIT_EKT_BEZ.Checked = True
            Exit Sub
        End If

        tsm_AUFMIT_EKT_ART.Checked = False
        tsm_AUFMIT_EKT_KA.Checked = False

        AufsetzenMit_EKT = "BEZ"

        tsm_AUF.ShowDropDown()
        tsm_AUFMIT_EKT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern for KA, storing "KA" and reopening the EKT submenu.
    ''' </summary>
    Private Sub tsm_AUFMIT_EKT_KA_Click(sender As Object, e As EventArgs) Handles tsm_AUFMIT_EKT_KA.Click
        If tsm_AUFMIT_EKT_KA.Checked = False Then
            tsm_AUFMIT_EKT_KA.Checked = True
            Exit Sub
        End If

        tsm_AUFMIT_EKT_ART.Checked = False
        tsm_AUFMIT_EKT_BEZ.Checked = False

        AufsetzenMit_EKT = "KA"

        tsm_AUF.ShowDropDown()
        tsm_AUFMIT_EKT.ShowDropDown()
    End Sub
End Class
