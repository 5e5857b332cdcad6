' Builds a message dialog from shared state. The texts, button labels and BI kind code come from
' ASKText through GetItemID and iBSStr. DollarStatus chooses the extra input fields, and the menu
' checks tsm_FETT and tsm_MAUTO, plus the tsmi_E_00, tsmi_I_00, tsmi_W_00 and tsmi_F_00 entries,
' decide bold text, pointer placement and sound. START runs in one fixed order: reset the invoice
' values, read the texts, count the buttons, choose title and sound, join the text, lay the
' buttons out evenly, and finally let mode 300 or 301 change that layout. The helpers L_HOLE_VG,
' L_SCHRIST, L_HOLE_ASK, L_FONT, L_HOLE_BK and L_HOLE_MW are called at fixed points in that
' sequence. START never assigns ASKText or DollarStatus, so the caller must set both before
' calling it.
Imports GL.GLModule
Imports GL.UFModule
Imports Infragistics.Win

Partial Public Class ASKMESS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the dialog for one call. It sets the weekday colour, then title, icon and sound from
    ''' the BI entry of ASKText, then the message lines T0 to T5 and the buttons B0 to B5. Last it
    ''' adds the fields for the mode in DollarStatus: 300 for invoice data, 301 for login, and
    ''' anything else for neither.
    ''' </summary>
    Sub START()
        Dim xU, y As Integer ' XBREITE = Breite des Buttons
        ' temp holds the raw BI entry and is only used by the kind selection further down.
        Dim temp As String
        ' XBREITE and X1 are Integers, so each Double quotient assigned to them is rounded once,
        ' using the half-to-even rule of VB's implicit Integer conversion. For example, 174.5
        ' becomes 174 and 523.5 becomes 524.
        Dim XBREITE As Integer
        Dim X1 As Integer          'X-Position des Buttons

        Try
            ' DayOfWeek.ToString() returns the English enum name regardless of the UI culture, so
            ' these comparisons also hold on a German system. Saturday and Sunday leave FFarbe at
            ' its previous value. Any exception is swallowed, so the colouring never stops the
            ' dialog from opening.
            If System.DateTime.Today.DayOfWeek.ToString() = "Monday" Then
                FFarbe = Color.DarkGreen
            ElseIf System.DateTime.Today.DayOfWeek.ToString() = "Tuesday" Then
                FFarbe = Color.DarkGoldenrod
            ElseIf System.DateTime.Today.DayOfWeek.ToString() = "Wednesday" Then
                FFarbe = Color.DarkRed
            ElseIf System.DateTime.Today.DayOfWeek.ToString() = "Thursday" Then
                FFarbe = Color.Chocolate
            ElseIf System.DateTime.Today.DayOfWeek.ToString() = "Friday" Then
                FFarbe = Color.DeepPink
            Else
            End If

        Catch ex As Exception

        End Try

        ' StartMerker stays True for the duration of this method and is set back to False only at
        ' its end.
        StartMerker = True
        ' FTAbi is read before any button is restyled below.
        FTAbi = F1.Appearance.ForeColor
        ' Both controls fill their container, so they grow and shrink with the dialog instead of
        ' keeping a fixed size.
        ASKMESS_TEXT.Dock = System.Windows.Forms.DockStyle.Fill
        ASKMESS_EIN.Dock = System.Windows.Forms.DockStyle.Fill
        ASKMESS_EIN.ForeColor = Color.Blue

        ' With sound switched off, the per-kind sound menus and their separators are hidden.
        If SoundOnOff = False Then
            tssb_E.Visible = False
            tssb_I.Visible = False
            tssb_W.Visible = False
            tssb_F.Visible = False
            ToolStripSeparator12.Visible = False
            ToolStripSeparator13.Visible = False
            ToolStripSeparator18.Visible = False
            ToolStripSeparator22.Visible = False
        End If

        ' L_HOLE_VG and L_SCHRIST run before any ASKText entry is read, and before the _300 values
        ' are reset for modes other than 300.
        L_HOLE_VG()
        L_SCHRIST()

        ' Outside invoice mode the _300 fields are cleared, so values left from an earlier
        ' mode-300 dialog do not carry over into this one.
        If DollarStatus <> 300 Then
            RNR_300 = ""
            BKR_300 = ""
            UST_300 = 0
            Gutschrift_300 = False
        End If

        xU = 10
        y = Me.Height - 100

        ' Each message line is looked up by its key T0 to T5 and passed through iBSStr. The tests
        ' further down only compare these entries with an empty string, so a line counts as
        ' present exactly when its entry is not empty.
        tx(0) = iBSStr(GetItemID(ASKText, "T0"))
        tx(1) = iBSStr(GetItemID(ASKText, "T1"))
        tx(2) = iBSStr(GetItemID(ASKText, "T2"))
        tx(3) = iBSStr(GetItemID(ASKText, "T3"))
        tx(4) = iBSStr(GetItemID(ASKText, "T4"))
        tx(5) = iBSStr(GetItemID(ASKText, "T5"))

        ' The six labels are read the same way, with bx(0) labelling F1 through to bx(5) labelling
        ' F6.
        bx(0) = iBSStr(GetItemID(ASKText, "B0"))
        bx(1) = iBSStr(GetItemID(ASKText, "B1"))
        bx(2) = iBSStr(GetItemID(ASKText, "B2"))
        bx(3) = iBSStr(GetItemID(ASKText, "B3"))
        bx(4) = iBSStr(GetItemID(ASKText, "B4"))
        bx(5) = iBSStr(GetItemID(ASKText, "B5"))

        ' The button count is the index of the last non-empty label plus one, so empty labels
        ' before it still get a button. For example, only B0 and B3 set gives four buttons, with
        ' F2 and F3 showing just "F2:" and "F3:". At least one button is always shown, even when
        ' B0 is empty.
        If Not bx(5) = "" Then
            anz_but = 6
        Else
            If Not bx(4) = "" Then
                anz_but = 5
            Else
                If Not bx(3) = "" Then
                    anz_but = 4
                Else
                    If Not bx(2) = "" Then
                        anz_but = 3
                    Else
                        If Not bx(1) = "" Then
                            anz_but = 2
                        Else
                            anz_but = 1
                        End If
                    End If

                End If
            End If
        End If


        ' L_HOLE_ASK is called only after anz_but is fixed, and before the BI entry is read and
        ' any title, icon or button text is set.
        L_HOLE_ASK()

        temp = iBSStr(GetItemID(ASKText, "BI"))


        ' BI decides title, icon and sound. "?" and "!" must match exactly, while the letters I,
        ' F, E and W match in either case. Any other value, including an empty one, gives "A c h t
        ' u n g" with the warning icon and the information sound.
        If temp = "?" Then
            Me.Text = "F r a g e"
            Me.Icon = My.Resources.Icon.R5_D4
            ' Every branch gives the text the same TFarbe on HFarbe colours, so only title, icon
            ' and sound depend on BI.
            ASKMESS_TEXT.ForeColor = TFarbe
            ASKMESS_TEXT.BackColor = HFarbe

            ' The question branch uses tsmi_F_00 and Ton_F, while a BI value of "F" selects the
            ' error branch with tsmi_E_00 and Ton_E. In every branch a checked "_00" entry means
            ' no sound is played.
            If tsmi_F_00.Checked Then
            Else
                Call KASOUT.SOUND(Ton_F, 0)
            End If

        ElseIf temp = "!" Or temp.ToUpper = "I" Then
            ' Both "!" and "I" end up here and share the same title, icon and Ton_I sound under
            ' the tsmi_I_00 switch.
            Me.Text = "I n f o r m a t i o n"
            Me.Icon = My.Resources.Icon.Master_Joda
            ASKMESS_TEXT.ForeColor = TFarbe
            ASKMESS_TEXT.BackColor = HFarbe

            If tsmi_I_00.Checked Then
            Else
                Call KASOUT.SOUND(Ton_I, 0)
            End If

        ElseIf temp.ToUpper = "F" Or temp.ToUpper = "E" Then
            Me.Text = "F e h l e r"
            Me.Icon = My.Resources.Icon.Darth_Vader
            ASKMESS_TEXT.ForeColor = TFarbe
            ASKMESS_TEXT.BackColor = HFarbe

            If tsmi_E_00.Checked Then
            Else
                Call KASOUT.SOUND(Ton_E, 0)
            End If

        ElseIf temp.ToUpper = "W" Then
            ' W gets its own sound Ton_W under tsmi_W_00. tsmi_W_00 plays no part in the fallback
            ' branch below, which is controlled by tsmi_I_00.
            Me.Text = "W a r n u n g"
            Me.Icon = My.Resources.Icon.Space_Bits_Cosmo
            ASKMESS_TEXT.ForeColor = TFarbe
            ASKMESS_TEXT.BackColor = HFarbe

            If tsmi_W_00.Checked Then
            Else
                Call KASOUT.SOUND(Ton_W, 0)
            End If

        Else
            Me.Text = "A c h t u n g"
            Me.Icon = My.Resources.Icon.Space_Bits_Cosmo
            ASKMESS_TEXT.ForeColor = TFarbe
            ASKMESS_TEXT.BackColor = HFarbe

            ' The fallback shares tsmi_I_00 with the Information branch, so checking that one
            ' entry silences both kinds of dialog.
            If tsmi_I_00.Checked Then
            Else
                Call KASOUT.SOUND(Ton_I, 0)
            End If

        End If


        ' Lines are joined with CRLF up to the last non-empty one, so empty lines before it remain
        ' as blank lines in the text.
        If Not tx(5) = "" Then
            ASKMESS_TEXT.Text = tx(0) & vbCrLf & tx(1) & vbCrLf & tx(2) & vbCrLf & tx(3) & vbCrLf & tx(4) & vbCrLf & tx(5)

        ElseIf Not tx(4) = "" Then
            ASKMESS_TEXT.Text = tx(0) & vbCrLf & tx(1) & vbCrLf & tx(2) & vbCrLf & tx(3) & vbCrLf & tx(4)

        ElseIf Not tx(3) = "" Then
            ' For example, T0 = "A", T1 and T2 empty and T3 = "B" reach this branch. The result is
            ' four lines: "A", two blank lines, then "B".
            ASKMESS_TEXT.Text = tx(0) & vbCrLf & tx(1) & vbCrLf & tx(2) & vbCrLf & tx(3)

        ElseIf Not tx(2) = "" Then
            ASKMESS_TEXT.Text = tx(0) & vbCrLf & tx(1) & vbCrLf & tx(2)

        ElseIf Not tx(1) = "" Then
            ASKMESS_TEXT.Text = tx(0) & vbCrLf & tx(1)
        Else
            ' tx(0) is used alone when T1 to T5 are all empty, so the text is empty if T0 is empty
            ' too.
            ASKMESS_TEXT.Text = tx(0)

        End If

        ' All six buttons start hidden, and each branch below shows only as many as anz_but.
        F1.Hide()
        F2.Hide()
        F3.Hide()
        F4.Hide()
        F5.Hide()
        F6.Hide()

        F1.Visible = False
        F2.Visible = False
        F3.Visible = False
        F4.Visible = False
        F5.Visible = False
        F6.Visible = False

        XBREITE = 0
        X1 = 2

        ' Each branch splits SPLITTER_HOR.Width - 2 evenly between the buttons. The divisions are
        ' floating point and only rounded when stored into an Integer, so positions do not pile up
        ' rounding. With a width of 700, each of three buttons is 233 wide (698 / 3 = 232.67) and
        ' F3 starts at 465 (465.33).
        If anz_but = 1 Then
            F1.Visible = True
            ' The label is always prefixed with its key name, so an empty label still shows "F1:".
            ' The image tests below read this prefixed text, but the prefix contains none of the
            ' searched words, so only the label decides.
            F1.Text = "F1:" + bx(0)
            F1.Appearance.TextHAlign = HAlign.Center

            ' A single button takes the whole width minus the 2-pixel left margin.
            XBREITE = SPLITTER_HOR.Width - 2
            X1 = 2
            F1.Width = XBREITE
            F1.Location = New Point(X1, 2)

            ' Images are picked by a case-insensitive substring test on the whole label, and the
            ' first match wins: "ok", then "abbruch" or "abbrechen", then "löschen". Any label
            ' containing the letters "ok" anywhere gets the OK image.
            If F1.Text.ToLower.IndexOf("ok") >= 0 Then
                ' Images are only ever assigned and never removed here. A button whose label
                ' matches none of the words keeps whatever image it already had.
                F1.Appearance.Image = My.Resources.opts_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F1.Text.ToLower.IndexOf("abbruch") >= 0 Or F1.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F1.Appearance.Image = My.Resources.del_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F1.Text.ToLower.IndexOf("löschen") >= 0 Then
                F1.Appearance.Image = My.Resources.trash_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If

        ElseIf anz_but = 2 Then
            F1.Visible = True
            F1.Text = "F1:" + bx(0)
            F1.Appearance.TextHAlign = HAlign.Center

            ' With a width of 700, both buttons are 349 wide, with F1 at x = 2 and F2 at x = 349.
            ' F2 takes its width directly from the expression, which rounds to the same value.
            XBREITE = (SPLITTER_HOR.Width - 2) / 2
            X1 = 2
            F1.Width = XBREITE
            F1.Location = New Point(X1, 2)

            F2.Visible = True
            F2.Text = "F2:" + bx(1)
            F2.Appearance.TextHAlign = HAlign.Center

            XBREITE = (SPLITTER_HOR.Width - 2) / 2
            X1 = (SPLITTER_HOR.Width - 2) / 2
            F2.Width = (SPLITTER_HOR.Width - 2) / 2
            F2.Location = New Point(X1, 2)

            If F1.Text.ToLower.IndexOf("ok") >= 0 Then
                F1.Appearance.Image = My.Resources.opts_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F1.Text.ToLower.IndexOf("abbruch") >= 0 Or F1.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F1.Appearance.Image = My.Resources.del_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F1.Text.ToLower.IndexOf("löschen") >= 0 Then
                F1.Appearance.Image = My.Resources.trash_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If

            If F2.Text.ToLower.IndexOf("ok") >= 0 Then
                F2.Appearance.Image = My.Resources.opts_32
                F2.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F2.Text.ToLower.IndexOf("abbruch") >= 0 Or F2.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F2.Appearance.Image = My.Resources.del_32
                F2.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F2.Text.ToLower.IndexOf("löschen") >= 0 Then
                F2.Appearance.Image = My.Resources.trash_32
                F2.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If

        ElseIf anz_but = 3 Then
            F1.Visible = True
            F1.Text = "F1:" + bx(0)
            F1.Appearance.TextHAlign = HAlign.Center

            XBREITE = (SPLITTER_HOR.Width - 2) / 3
            X1 = 2
            F1.Width = XBREITE
            F1.Location = New Point(X1, 2)

            F2.Visible = True
            F2.Text = "F2:" + bx(1)
            F2.Appearance.TextHAlign = HAlign.Center

            XBREITE = (SPLITTER_HOR.Width - 2) / 3
            X1 = (SPLITTER_HOR.Width - 2) / 3
            F2.Width = XBREITE
            F2.Location = New Point(X1, 2)

            F3.Visible = True
            F3.Text = "F3:" + bx(2)
            F3.Appearance.TextHAlign = HAlign.Center

            XBREITE = (SPLITTER_HOR.Width - 2) / 3
            X1 = ((SPLITTER_HOR.Width - 2) / 3) + ((SPLITTER_HOR.Width - 2) / 3)
            F3.Width = XBREITE
            F3.Location = New Point(X1, 2)

            If F1.Text.ToLower.IndexOf("ok") >= 0 Then
                F1.Appearance.Image = My.Resources.opts_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F1.Text.ToLower.IndexOf("abbruch") >= 0 Or F1.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F1.Appearance.Image = My.Resources.del_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F1.Text.ToLower.IndexOf("löschen") >= 0 Then
                F1.Appearance.Image = My.Resources.trash_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If

            If F2.Text.ToLower.IndexOf("ok") >= 0 Then
                F2.Appearance.Image = My.Resources.opts_32
                F2.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F2.Text.ToLower.IndexOf("abbruch") >= 0 Or F2.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F2.Appearance.Image = My.Resources.del_32
                F2.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F2.Text.ToLower.IndexOf("löschen") >= 0 Then
                F2.Appearance.Image = My.Resources.trash_32
                F2.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If

            If F3.Text.ToLower.IndexOf("ok") >= 0 Then
                F3.Appearance.Image = My.Resources.opts_32
                F3.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F3.Text.ToLower.IndexOf("abbruch") >= 0 Or F3.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F3.Appearance.Image = My.Resources.del_32
                F3.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F3.Text.ToLower.IndexOf("löschen") >= 0 Then
                F3.Appearance.Image = My.Resources.trash_32
                F3.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If

        ElseIf anz_but = 4 Then
            F1.Visible = True
            F1.Text = "F1:" + bx(0)
            F1.Appearance.TextHAlign = HAlign.Center

            ' With a width of 700 the quotient is 174.5, which half-to-even rounding turns into a
            ' width of 174. F2, F3 and F4 start at 174, 349 and 524, because 523.5 rounds to the
            ' even 524.
            XBREITE = (SPLITTER_HOR.Width - 2) / 4
            X1 = 2
            F1.Width = XBREITE
            F1.Location = New Point(X1, 2)

            F2.Visible = True
            F2.Text = "F2:" + bx(1)
            F2.Appearance.TextHAlign = HAlign.Center

            XBREITE = (SPLITTER_HOR.Width - 2) / 4
            X1 = (SPLITTER_HOR.Width - 2) / 4
            F2.Width = XBREITE
            F2.Location = New Point(X1, 2)

            F3.Visible = True
            F3.Text = "F3:" + bx(2)
            F3.Appearance.TextHAlign = HAlign.Center

            XBREITE = (SPLITTER_HOR.Width - 2) / 4
            X1 = ((SPLITTER_HOR.Width - 2) / 4) + ((SPLITTER_HOR.Width - 2) / 4)
            F3.Width = XBREITE
            F3.Location = New Point(X1, 2)

            F4.Visible = True
            F4.Text = "F4:" + bx(3)
            F4.Appearance.TextHAlign = HAlign.Center

            XBREITE = (SPLITTER_HOR.Width - 2) / 4
            X1 = ((SPLITTER_HOR.Width - 2) / 4) + ((SPLITTER_HOR.Width - 2) / 4) + ((SPLITTER_HOR.Width - 2) / 4)
            F4.Width = XBREITE
            F4.Location = New Point(X1, 2)

            If F1.Text.ToLower.IndexOf("ok") >= 0 Then
                F1.Appearance.Image = My.Resources.opts_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F1.Text.ToLower.IndexOf("abbruch") >= 0 Or F1.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F1.Appearance.Image = My.Resources.del_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F1.Text.ToLower.IndexOf("löschen") >= 0 Then
                F1.Appearance.Image = My.Resources.trash_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If

            If F2.Text.ToLower.IndexOf("ok") >= 0 Then
                F2.Appearance.Image = My.Resources.opts_32
                F2.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F2.Text.ToLower.IndexOf("abbruch") >= 0 Or F2.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F2.Appearance.Image = My.Resources.del_32
                F2.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F2.Text.ToLower.IndexOf("löschen") >= 0 Then
                F2.Appearance.Image = My.Resources.trash_32
                F2.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If

            If F3.Text.ToLower.IndexOf("ok") >= 0 Then
                F3.Appearance.Image = My.Resources.opts_32
                F3.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F3.Text.ToLower.IndexOf("abbruch") >= 0 Or F3.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F3.Appearance.Image = My.Resources.del_32
                F3.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F3.Text.ToLower.IndexOf("löschen") >= 0 Then
                F3.Appearance.Image = My.Resources.trash_32
                F3.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If

            If F4.Text.ToLower.IndexOf("ok") >= 0 Then
                F4.Appearance.Image = My.Resources.opts_32
                F4.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F4.Text.ToLower.IndexOf("abbruch") >= 0 Or F4.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F4.Appearance.Image = My.Resources.del_32
                F4.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F4.Text.ToLower.IndexOf("löschen") >= 0 Then
                F4.Appearance.Image = My.Resources.trash_32
                F4.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If

        ElseIf anz_but = 5 Then
            F1.Visible = True
            F1.Text = "F1:" + bx(0)
            F1.Appearance.TextHAlign = HAlign.Center

            ' With a width of 700, each of the five buttons is 140 wide (139.6). They start at 2,
            ' 140, 279, 419 and 558, from 139.6, 279.2, 418.8 and 558.4.
            XBREITE = (SPLITTER_HOR.Width - 2) / 5
            X1 = 2
            F1.Width = XBREITE
            F1.Location = New Point(X1, 2)

            F2.Visible = True
            F2.Text = "F2:" + bx(1)
            F2.Appearance.TextHAlign = HAlign.Center

            XBREITE = (SPLITTER_HOR.Width - 2) / 5
            X1 = (SPLITTER_HOR.Width - 2) / 5
            F2.Width = XBREITE
            F2.Location = New Point(X1, 2)

            F3.Visible = True
            F3.Text = "F3:" + bx(2)
            F3.Appearance.TextHAlign = HAlign.Center

            XBREITE = (SPLITTER_HOR.Width - 2) / 5
            X1 = ((SPLITTER_HOR.Width - 2) / 5) + ((SPLITTER_HOR.Width - 2) / 5)
            F3.Width = XBREITE
            F3.Location = New Point(X1, 2)

            F4.Visible = True
            F4.Text = "F4:" + bx(3)
            F4.Appearance.TextHAlign = HAlign.Center

            XBREITE = (SPLITTER_HOR.Width - 2) / 5
            X1 = ((SPLITTER_HOR.Width - 2) / 5) + ((SPLITTER_HOR.Width - 2) / 5) + ((SPLITTER_HOR.Width - 2) / 5)
            F4.Width = XBREITE
            F4.Location = New Point(X1, 2)

            F5.Visible = True
            F5.Text = "F5:" + bx(4)
            F5.Appearance.TextHAlign = HAlign.Center

            XBREITE = (SPLITTER_HOR.Width - 2) / 5
            X1 = ((SPLITTER_HOR.Width - 2) / 5) + ((SPLITTER_HOR.Width - 2) / 5) + ((SPLITTER_HOR.Width - 2) / 5) + ((SPLITTER_HOR.Width - 2) / 5)
            F5.Width = XBREITE
            F5.Location = New Point(X1, 2)

            If F1.Text.ToLower.IndexOf("ok") >= 0 Then
                F1.Appearance.Image = My.Resources.opts_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F1.Text.ToLower.IndexOf("abbruch") >= 0 Or F1.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F1.Appearance.Image = My.Resources.del_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F1.Text.ToLower.IndexOf("löschen") >= 0 Then
                F1.Appearance.Image = My.Resources.trash_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If
            If F2.Text.ToLower.IndexOf("ok") >= 0 Then
                F2.Appearance.Image = My.Resources.opts_32
                F2.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F2.Text.ToLower.IndexOf("abbruch") >= 0 Or F2.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F2.Appearance.Image = My.Resources.del_32
                F2.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F2.Text.ToLower.IndexOf("löschen") >= 0 Then
                F2.Appearance.Image = My.Resources.trash_32
                F2.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If
            If F3.Text.ToLower.IndexOf("ok") >= 0 Then
                F3.Appearance.Image = My.Resources.opts_32
                F3.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F3.Text.ToLower.IndexOf("abbruch") >= 0 Or F3.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F3.Appearance.Image = My.Resources.del_32
                F3.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F3.Text.ToLower.IndexOf("löschen") >= 0 Then
                F3.Appearance.Image = My.Resources.trash_32
                F3.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If
            If F4.Text.ToLower.IndexOf("ok") >= 0 Then
                F4.Appearance.Image = My.Resources.opts_32
                F4.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F4.Text.ToLower.IndexOf("abbruch") >= 0 Or F4.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F4.Appearance.Image = My.Resources.del_32
                F4.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F4.Text.ToLower.IndexOf("löschen") >= 0 Then
                F4.Appearance.Image = My.Resources.trash_32
                F4.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If
            If F5.Text.ToLower.IndexOf("ok") >= 0 Then
                F5.Appearance.Image = My.Resources.opts_32
                F5.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F5.Text.ToLower.IndexOf("abbruch") >= 0 Or F5.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F5.Appearance.Image = My.Resources.del_32
                F5.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F5.Text.ToLower.IndexOf("löschen") >= 0 Then
                F5.Appearance.Image = My.Resources.trash_32
                F5.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If


        ElseIf anz_but = 6 Then
            F1.Visible = True
            F1.Text = "F1:" + bx(0)
            F1.Appearance.TextHAlign = HAlign.Center

            ' With a width of 700, each of the six buttons is 116 wide (116.33). They start at 2,
            ' 116, 233, 349, 465 and 582.
            XBREITE = (SPLITTER_HOR.Width - 2) / 6
            X1 = 2
            F1.Width = XBREITE
            F1.Location = New Point(X1, 2)

            F2.Visible = True
            F2.Text = "F2:" + bx(1)
            F2.Appearance.TextHAlign = HAlign.Center

            XBREITE = (SPLITTER_HOR.Width - 2) / 6
            X1 = (SPLITTER_HOR.Width - 2) / 6
            F2.Width = XBREITE
            F2.Location = New Point(X1, 2)

            F3.Visible = True
            F3.Text = "F3:" + bx(2)
            F3.Appearance.TextHAlign = HAlign.Center

            XBREITE = (SPLITTER_HOR.Width - 2) / 6
            X1 = ((SPLITTER_HOR.Width - 2) / 6) + ((SPLITTER_HOR.Width - 2) / 6)
            F3.Width = XBREITE
            F3.Location = New Point(X1, 2)

            F4.Visible = True
            F4.Text = "F4:" + bx(3)
            F4.Appearance.TextHAlign = HAlign.Center

            XBREITE = (SPLITTER_HOR.Width - 2) / 6
            X1 = ((SPLITTER_HOR.Width - 2) / 6) + ((SPLITTER_HOR.Width - 2) / 6) + ((SPLITTER_HOR.Width - 2) / 6)
            F4.Width = XBREITE
            F4.Location = New Point(X1, 2)

            F5.Visible = True
            F5.Text = "F5:" + bx(4)
            F5.Appearance.TextHAlign = HAlign.Center

            XBREITE = (SPLITTER_HOR.Width - 2) / 6
            X1 = ((SPLITTER_HOR.Width - 2) / 6) + ((SPLITTER_HOR.Width - 2) / 6) + ((SPLITTER_HOR.Width - 2) / 6) + ((SPLITTER_HOR.Width - 2) / 6)
            F5.Width = XBREITE
            F5.Location = New Point(X1, 2)

            ' anz_but is 6 only when B5 is non-empty, so F6 appears only when it has a label of
            ' its own.
            F6.Visible = True
            F6.Text = "F6:" + bx(5)
            F6.Appearance.TextHAlign = HAlign.Center

            XBREITE = (SPLITTER_HOR.Width - 2) / 6
            X1 = ((SPLITTER_HOR.Width - 2) / 6) + ((SPLITTER_HOR.Width - 2) / 6) + ((SPLITTER_HOR.Width - 2) / 6) + ((SPLITTER_HOR.Width - 2) / 6) + ((SPLITTER_HOR.Width - 2) / 6)
            F6.Width = XBREITE
            F6.Location = New Point(X1, 2)

            If F1.Text.ToLower.IndexOf("ok") >= 0 Then
                F1.Appearance.Image = My.Resources.opts_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F1.Text.ToLower.IndexOf("abbruch") >= 0 Or F1.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F1.Appearance.Image = My.Resources.del_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F1.Text.ToLower.IndexOf("löschen") >= 0 Then
                F1.Appearance.Image = My.Resources.trash_32
                F1.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If
            If F2.Text.ToLower.IndexOf("ok") >= 0 Then
                F2.Appearance.Image = My.Resources.opts_32
                F2.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F2.Text.ToLower.IndexOf("abbruch") >= 0 Or F2.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F2.Appearance.Image = My.Resources.del_32
                F2.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F2.Text.ToLower.IndexOf("löschen") >= 0 Then
                F2.Appearance.Image = My.Resources.trash_32
                F2.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If
            If F3.Text.ToLower.IndexOf("ok") >= 0 Then
                F3.Appearance.Image = My.Resources.opts_32
                F3.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F3.Text.ToLower.IndexOf("abbruch") >= 0 Or F3.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F3.Appearance.Image = My.Resources.del_32
                F3.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F3.Text.ToLower.IndexOf("löschen") >= 0 Then
                F3.Appearance.Image = My.Resources.trash_32
                F3.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If
            If F4.Text.ToLower.IndexOf("ok") >= 0 Then
                F4.Appearance.Image = My.Resources.opts_32
                F4.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F4.Text.ToLower.IndexOf("abbruch") >= 0 Or F4.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F4.Appearance.Image = My.Resources.del_32
                F4.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F4.Text.ToLower.IndexOf("löschen") >= 0 Then
                F4.Appearance.Image = My.Resources.trash_32
                F4.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If
            If F5.Text.ToLower.IndexOf("ok") >= 0 Then
                F5.Appearance.Image = My.Resources.opts_32
                F5.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F5.Text.ToLower.IndexOf("abbruch") >= 0 Or F5.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F5.Appearance.Image = My.Resources.del_32
                F5.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F5.Text.ToLower.IndexOf("löschen") >= 0 Then
                F5.Appearance.Image = My.Resources.trash_32
                F5.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If
            If F6.Text.ToLower.IndexOf("ok") >= 0 Then
                F6.Appearance.Image = My.Resources.opts_32
                F6.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F6.Text.ToLower.IndexOf("abbruch") >= 0 Or F6.Text.ToLower.IndexOf("abbrechen") >= 0 Then
                F6.Appearance.Image = My.Resources.del_32
                F6.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            ElseIf F6.Text.ToLower.IndexOf("löschen") >= 0 Then
                F6.Appearance.Image = My.Resources.trash_32
                F6.Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
            End If
        End If


        ' L_FONT runs after every visible button has its text and size, and before the mode block,
        ' which can still switch bold on for F1 to F3.
        Call L_FONT()

        ' Invoice mode overrides the even layout above with fixed positions. Three buttons sit 100
        ' wide at x = 600, 700 and 800. Without a third label, F1 and F2 become 150 wide at x =
        ' 600 and 750. Both layouts therefore span x = 600 to 900.
        If DollarStatus = 300 Then
            ' L_HOLE_BK runs first in invoice mode, before DATUM gets focus and is emptied and
            ' before RNR is reset.
            L_HOLE_BK()
            DATUM.Focus()
            DATUM.Value = System.DBNull.Value

            ' RNR is reset to an empty string here, while the fallback mode further down sets it
            ' to DBNull.
            RNR.Value = ""

            ' VerbindungsOffizier is handed over once. Its trimmed value prefills RNR and RNR_300,
            ' and it is then emptied so a later dialog does not pick it up again.
            If Not VerbindungsOffizier = "" Then
                RNR.Text = iBSStr(VerbindungsOffizier).Trim
                RNR.Appearance.ForeColor = Color.Blue
                RNR_300 = iBSStr(VerbindungsOffizier).Trim
                VerbindungsOffizier = ""
            End If

            F1.Visible = True
            ' In this mode, fixed widths and positions replace the even layout computed above for
            ' F1 to F3. F4 to F6 are not touched, so when B3 to B5 hold labels those buttons keep
            ' their even-layout places.
            F1.Width = 100
            F1.Text = "F1:" + bx(0)
            F1.Appearance.TextHAlign = HAlign.Center
            ' The y coordinate of 2 is the same as in the even layout, so only the horizontal
            ' placement changes.
            F1.Location = New Point(600, 2)
            ' Bold is only ever switched on here and never switched back off.
            If tsm_FETT.Checked = True Then F1.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

            F2.Visible = True
            F2.Width = 100
            F2.Text = "F2:" + bx(1)
            F2.Appearance.TextHAlign = HAlign.Center
            If tsm_FETT.Checked = True Then F2.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            F2.Location = New Point(700, 2)

            ' F3 is placed only when B2 is set. Otherwise it keeps whatever state the even layout
            ' left it in.
            If Not bx(2) = "" Then
                F3.Visible = True
                F3.Width = 100
                F3.Text = "F3:" + bx(2)
                F3.Appearance.TextHAlign = HAlign.Center
                If tsm_FETT.Checked = True Then F3.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                F3.Location = New Point(800, 2)
            End If

            If bx(2) = "" Then
                F1.Width = 150
                F2.Width = 150
                F2.Location = New Point(750, 2)
            End If

            ' L_HOLE_MW is called after the buttons are placed and before the type dropdown is
            ' filled.
            L_HOLE_MW()

            ' Only the caption is made visible here; this branch does not show PASSWORT itself.
            LB_PASSWORT.Visible = True
            ' In invoice mode LB_PASSWORT serves as the caption of the type dropdown, not of a
            ' password field.
            LB_PASSWORT.Text = "Art (Rechnung, Abschlagsrechnung...)"
            ' The fixed width of 240 overrides the caption's previous width so the longer text
            ' fits.
            LB_PASSWORT.Width = 240

            ' DD_ART displays BEZ but yields the one-letter KEY, so choosing "Gutschrift" gives
            ' "G".
            Dim dx As New DataTable
            ' A new table is built and bound on every call in this mode, so its nine entries
            ' replace any earlier list rather than adding to it.
            dx.Columns.Add("KEY", GetType(String))
            dx.Columns.Add("BEZ", GetType(String))
            ' The row order here is the order shown in the dropdown, with Rechnung first.
            dx.Rows.Add(New Object() {"N", "Rechnung"})
            dx.Rows.Add(New Object() {"A", "Abschlagsrechnung"})
            dx.Rows.Add(New Object() {"T", "Teilschlußrechnung"})
            dx.Rows.Add(New Object() {"S", "Schlußrechnung"})
            dx.Rows.Add(New Object() {"G", "Gutschrift"})
            dx.Rows.Add(New Object() {"K", "Kostenzusammenstellung"})
            dx.Rows.Add(New Object() {"B", "Belastungsanzeige"})
            dx.Rows.Add(New Object() {"L", "Lieferschein"})
            dx.Rows.Add(New Object() {"X", "Stornorechnung"})
            ' DataSource is set before DisplayMember and ValueMember, and those two member names
            ' must match the column names KEY and BEZ above.
            DD_ART.DataSource = dx
            DD_ART.DisplayMember = "BEZ"
            DD_ART.ValueMember = "KEY"
            DD_ART.Appearance.ForeColor = FARBE_ANZ_V
            DD_ART.Appearance.BackColor = FARBE_ANZ_H
            ' DD_ART is shown only in invoice mode. The other two branches never change it.
            DD_ART.Visible = True


        ElseIf DollarStatus = 301 Then 'Login Meldung
            ' Login mode hides every invoice field and leaves only the password field and a single
            ' F1 button at x = 600.
            CB_GUT.Hide()
            ' Unlike the fallback mode, this branch only hides DATUM and RNR and does not clear
            ' their values.
            DATUM.Hide()
            LB_Datum.Hide()
            RNR.Hide()
            LB_RNR.Hide()
            DD_BKR.Hide()
            LB_BKR.Hide()
            LEI.Hide()
            DD_UST.Hide()
            LB_P1.Hide()
            LB_P2.Hide()
            LB_PASSWORT.Visible = True
            PASSWORT.Visible = True
            F1.Visible = True
            F1.Width = 100
            F1.Text = "F1:" + bx(0)
            F1.Appearance.TextHAlign = HAlign.Center
            F1.Location = New Point(600, 2)

            If tsm_FETT.Checked = True Then F1.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

            ' Focus goes to PASSWORT here. Focus is requested once more, for LB_PASSWORT, after
            ' the optional mouse move below.
            PASSWORT.Focus()
        Else
            ' Any other mode hides the invoice fields and clears DATUM and RNR to DBNull.
            DATUM.Hide()
            LB_Datum.Hide()
            DATUM.Value = System.DBNull.Value
            RNR.Hide()
            LB_RNR.Hide()
            RNR.Value = System.DBNull.Value
            DD_BKR.Hide()
            LB_BKR.Hide()
            LEI.Hide()
            DD_UST.Hide()
            LB_P1.Hide()
            LB_P2.Hide()
            CB_GUT.Hide()
        End If

        ' This runs after the mode block. In modes 300 and 301 it therefore uses F1 at x = 600
        ' with a width of 100, putting the pointer at Me.Location.X + 650.
        If tsm_MAUTO.Checked Then
            ' Places the mouse pointer over the horizontal centre of F1, SPLITTER_HOR.Height below
            ' the form's top edge. For example, a form at x = 100 with F1 at x = 2 and 224 wide
            ' gives a pointer x of 100 + 2 + 112 = 214.
            Cursor.Position = New Point(Me.Location.X + F1.Location.X + F1.Width / 2, Me.Location.Y + SPLITTER_HOR.Height)

        End If
        ' This second login step runs after the mouse move. It sets PASSWORT visible again and
        ' asks for focus on LB_PASSWORT.
        If DollarStatus = 301 Then
            PASSWORT.Visible = True
            LB_PASSWORT.Focus()

        End If


        ' Only the weekday block at the top is guarded. If a later statement throws, this line is
        ' never reached and StartMerker stays True.
        StartMerker = False

    End Sub

End Class
