' Event handlers for the KABPR111 form. They clean up the folder name typed into H_BAUAKTE when
' the field loses focus, open that folder under the base path BAUAKTE in Explorer (offering to
' create it first), cycle the font size of three text controls, animate a splitter open or closed,
' and reopen menu drop-downs after option clicks so several options can be set in one pass.
' ButtonBackcolor is shared state: B_AUFAB and B_BAUAKTE both save a button colour into it and
' restore it later. When focus moves from the field to B_BAUAKTE, the Leave handler has already
' rewritten the value before the Click handler builds the path.
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Resets the field's colours and status text, then rebuilds the value from its own text one
    ''' character at a time, keeping only the characters the branches below accept.
    ''' </summary>
    Private Sub H_BAUAKTE_Leave(sender As Object, e As EventArgs) Handles H_BAUAKTE.Leave

        H_BAUAKTE.Appearance.ForeColor = FARBE_ANZ_V
        H_BAUAKTE.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        ' The WIF menu option overrides the background colour that was just set above.
        If tsm_WIF_BAK.Checked = True Then

            H_BAUAKTE.Appearance.BackColor = WIFFarbe

        End If

        ' An empty value skips the rewrite, so an empty field stays empty.
        If H_BAUAKTE.Value = "" Then

            Exit Sub
        End If

        'BÖSE ZEICHEN ENTFERNEN, ÄÖÜ---> AE OE UE

        Dim anz As Integer = H_BAUAKTE.Text.Length
        ' Any character that no branch matches is dropped. Example: "Haus-Müller 3!" gives "Haus"
        ' unchanged, "-" as "_", "Müller" as "Mueller", the space as "_", "3" kept and "!"
        ' dropped, so the result is "Haus_Mueller_3".
        Dim neu As String = ""

        For x As Integer = 0 To anz - 1

            ' The range tests run before the umlaut branches, so an umlaut is transliterated only
            ' if none of the three range tests has already kept it.
            If H_BAUAKTE.Text(x) >= "0" And H_BAUAKTE.Text(x) <= "9" Then

                neu = neu & H_BAUAKTE.Text(x)

            ElseIf H_BAUAKTE.Text(x) >= "A" And H_BAUAKTE.Text(x) <= "Z" Then

                neu = neu & H_BAUAKTE.Text(x)

            ElseIf H_BAUAKTE.Text(x) >= "a" And H_BAUAKTE.Text(x) <= "z" Then

                neu = neu & H_BAUAKTE.Text(x)

            ElseIf H_BAUAKTE.Text(x) = "Ä" Then

                neu = neu & "Ae"

            ElseIf H_BAUAKTE.Text(x) = "ä" Then

                neu = neu & "ae"

            ElseIf H_BAUAKTE.Text(x) = "Ö" Then

                neu = neu & "Oe"

            ElseIf H_BAUAKTE.Text(x) = "ö" Then

                neu = neu & "oe"

            ElseIf H_BAUAKTE.Text(x) = "Ü" Then

                neu = neu & "Ue"

            ElseIf H_BAUAKTE.Text(x) = "ü" Then

                neu = neu & "ue"

            ElseIf H_BAUAKTE.Text(x) = "ß" Then

                neu = neu & "ss"

            ElseIf H_BAUAKTE.Text(x) = "-" Then

                ' Each separator becomes its own underscore and runs are not merged: "a - b"
                ' becomes "a___b".
                neu = neu & "_"

            ElseIf H_BAUAKTE.Text(x) = " " Or H_BAUAKTE.Text(x) = "_" Then

                neu = neu & "_"

            End If

        Next

        ' The cleaned value replaces the field contents, and the Click handler then combines it
        ' with BAUAKTE.
        H_BAUAKTE.Value = neu

    End Sub

    ''' <summary>
    ''' The caption names the size the next click will apply, cycling 10, 12, 8. Example: with the
    ''' caption "Font 10", the three controls get size 10 and the caption becomes "Font 12". Any
    ''' caption other than these two falls into the last branch and applies size 8.
    ''' </summary>
    Private Sub B_FONT_PRO_Click(sender As Object, e As EventArgs) Handles B_FONT_PRO.Click

        Call SOUND("tick", 0)

        If B_FONT_PRO.Text = "Font 10" Then

            H_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            A250.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            E250.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            B_FONT_PRO.Text = "Font 12"

        ElseIf B_FONT_PRO.Text = "Font 12" Then

            H_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            A250.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            E250.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            B_FONT_PRO.Text = "Font 8"

        Else

            H_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            A250.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            E250.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            B_FONT_PRO.Text = "Font 10"

        End If

    End Sub

    Private Sub B_AUFAB_Click(sender As Object, e As EventArgs) Handles B_AUFAB.Click

        Call SOUND("togl", 0)

        Threading.Thread.Sleep(100)
        ' A distance above 700 counts as open, and the click collapses it to SPLITTER_HLI's
        ' distance. Any smaller distance counts as closed, and the click expands it to 750.
        If SPLITTER_HRE.SplitterDistance > 700 Then

            ' This overwrites the colour that B_BAUAKTE_Enter may also have saved in
            ' ButtonBackcolor.
            ButtonBackcolor = B_AUFAB.BackColor
            B_AUFAB.BackColor = HeaderFarbe

            ' Moving in steps of 20 with a Refresh after each step animates the move. The last
            ' step can pass the target, so the next statement snaps to it exactly. Example: from
            ' 750 to 300, the steps stop at 290 and the distance is then set to 300.
            Do While SPLITTER_HRE.SplitterDistance > SPLITTER_HLI.SplitterDistance

                SPLITTER_HRE.SplitterDistance = SPLITTER_HRE.SplitterDistance - 20
                Me.Refresh()

            Loop

            SPLITTER_HRE.SplitterDistance = SPLITTER_HLI.SplitterDistance
            ' The icon shows briefly and then switches, so after the move the button shows a
            ' different image for each state.
            B_AUFAB.Image = My.Resources.up_16
            Me.Refresh()

            Threading.Thread.Sleep(100)

            B_AUFAB.Image = My.Resources.down_16
            Me.Refresh()
            B_AUFAB.BackColor = ButtonBackcolor
            H_NUMMER.Focus()

        Else

            ButtonBackcolor = B_AUFAB.BackColor
            B_AUFAB.BackColor = HeaderFarbe

            ' The counter stops the loop after 21 steps even if the distance stops growing.
            ' Example: from 300, 21 steps reach 720 and the loop exits, so the next snap jumps the
            ' remaining 30.
            Dim x As Integer = 0

            Do While SPLITTER_HRE.SplitterDistance < 750

                SPLITTER_HRE.SplitterDistance = SPLITTER_HRE.SplitterDistance + 20
                Me.Refresh()

                x = x + 1
                If x > 20 Then

                    Exit Do

                End If

            Loop

            SPLITTER_HRE.SplitterDistance = 750
            B_AUFAB.Image = My.Resources.down_16
            Me.Refresh()

            Threading.Thread.Sleep(100)

            B_AUFAB.Image = My.Resources.up_16
            Me.Refresh()
            B_AUFAB.BackColor = ButtonBackcolor
            ' Focus returns to H_NUMMER after either direction.
            H_NUMMER.Focus()

        End If

    End Sub

    Private Sub B_BAUAKTE_Enter(sender As Object, e As EventArgs) Handles B_BAUAKTE.Enter

        ' Saves the button's colour before the focus highlight, so Leave can restore it.
        ButtonBackcolor = B_BAUAKTE.BackColor
        B_BAUAKTE.BackColor = HeaderFarbe

    End Sub

    Private Sub B_BAUAKTE_Leave(sender As Object, e As EventArgs) Handles B_BAUAKTE.Leave

        ' Restores whatever colour ButtonBackcolor holds at that moment, including a value written
        ' by B_AUFAB_Click in the meantime.
        B_BAUAKTE.BackColor = ButtonBackcolor

    End Sub
    Private Sub B_BAUAKTE_Click(sender As Object, e As EventArgs) Handles B_BAUAKTE.Click

        ' Switches ebene from 1 to 2 through L_SCHALTEN before anything else. This runs even when
        ' the handler stops at the next check.
        If ebene = 1 Then

            ebene = 2
            Call L_SCHALTEN()

        End If

        ' Only a message is shown here, then the handler ends without building a path.
        If BAUAKTE = "" Then

            ' The dialog is built as keyed items in ASKText: T0–T5 hold text lines and B0–B5 hold
            ' button captions, with unused keys set to empty strings. DollarStatus is reset before
            ' ASK runs and holds the result afterwards.
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Bauakte vorhanden!")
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
            PutItemID(ASKText, "BI", "F")

            DollarStatus = 0
            ASK()
            Exit Sub

        End If

        Dim xverz As Boolean = True
        ' When the field is empty, cverz is BAUAKTE followed by a trailing backslash, so the check
        ' tests the base folder itself.
        Dim cverz As String = BAUAKTE & "\" & H_BAUAKTE.Value

        ' The empty Then branch means only a missing folder needs handling.
        If System.IO.Directory.Exists(cverz) = True Then

        Else

            ASKText = ""
            PutItemID(ASKText, "T0", "Das Verzeichnis '" & cverz & "' ist noch nicht vorhanden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Bauakte jetzt anlegen")
            PutItemID(ASKText, "B1", "Nichts machen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")

            DollarStatus = 0
            ASK()

            ' Only DollarStatus 1 creates the folder. Any other answer sets xverz to False, so
            ' Explorer opens the base folder instead.
            If DollarStatus = 1 Then

                ' CreateDirectory also creates any missing parent folders in the path.
                System.IO.Directory.CreateDirectory(cverz)

            Else

                xverz = False

            End If

        End If

        Dim p As New Process()

        Try

            p.StartInfo.FileName = "explorer"

            ' The subfolder is opened only if the field holds a name and the folder exists or was
            ' just created.
            If H_BAUAKTE.Value = "" Or xverz = False Then

                ' For Explorer, /n opens a new window and /e shows the folder-tree view.
                p.StartInfo.Arguments = "/n,/e," & BAUAKTE

            Else

                p.StartInfo.Arguments = "/n,/e," & BAUAKTE & "\" & H_BAUAKTE.Value

            End If

            p.Start()

        Catch ex As Exception

            ' Failures while starting Explorer are passed to GL.Fehlermeldung with the current
            ' stack trace. The handler then ends without rethrowing.
            Dim trace As New StackTrace()
            Dim fehler As New GL.Fehlermeldung(trace, ex, False, "")

        End Try

    End Sub

    Private Sub tsm_ANZ_BA_Click(sender As Object, e As EventArgs) Handles tsm_ANZ_BA.Click

        ' Refreshes the display for the current H_NUMMER value, then reopens the menu so it stays
        ' visible.
        Call L_ANZ_PRO(H_NUMMER.Value)
        tsm_ANZ.ShowDropDown()

    End Sub

    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click

        ' Makes tsm_08 to tsm_12 act as a single choice. If the item reads unchecked when this
        ' runs, it is checked again and the others stay as they are, so clicking the current
        ' choice cannot clear it. Otherwise the other four are unchecked.
        If tsm_08.Checked = True Then

        Else

            tsm_08.Checked = True
            ' The parent menu is opened before the submenu, so the submenu has a visible parent.
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub

        End If

        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click

        ' Same single-choice rule as tsm_08_Click, applied to tsm_09.
        If tsm_09.Checked = True Then

        Else

            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub

        End If

        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click

        ' Same single-choice rule, applied to tsm_10.
        If tsm_10.Checked = True Then

        Else

            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub

        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click

        ' Same single-choice rule, applied to tsm_11.
        If tsm_11.Checked = True Then

        Else

            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub

        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click

        ' Same single-choice rule, applied to tsm_12.
        If tsm_12.Checked = True Then

        Else

            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub

        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter

        ' Sets the export caption from the two export-type options when the menu is entered. If
        ' neither is checked, the caption keeps its previous text.
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then

            tsm_EXCEL.Text = "Export --> Excel+PDF"

        ElseIf tsm_EXART_PDF.Checked = True Then

            tsm_EXCEL.Text = "Export --> PDF"

        ElseIf tsm_EXART_EXCEL.Checked = True Then

            tsm_EXCEL.Text = "Export --> Excel"

        End If

    End Sub
    Private Sub tsm_EX_PRO_STATUS_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_STATUS.Click

        ' Each export option reopens the menu chain through tsm_AKT, so several options can be
        ' toggled without the menu closing.
        Call tsm_AKT()

    End Sub
    Private Sub tsm_EX_PRO_KUBEZ1_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_KUBEZ1.Click

        Call tsm_AKT()

    End Sub

    Private Sub tsm_EX_PRO_KUBEZ2_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_KUBEZ2.Click

        Call tsm_AKT()

    End Sub

    Private Sub tsm_EX_PRO_KUBEZ3_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_KUBEZ3.Click

        Call tsm_AKT()

    End Sub

    Private Sub tsm_EX_PRO_BAUHER_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_BAUHER.Click

        Call tsm_AKT()

    End Sub

    Private Sub tsm_EX_PRO_BAULEITER_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_BAULEITER.Click

        Call tsm_AKT()

    End Sub

    Private Sub tsm_EX_PRO_KALKULATOR_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_KALKULATOR.Click

        Call tsm_AKT()

    End Sub

    Private Sub tsm_EX_PRO_BAUEND_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_BAUEND.Click

        Call tsm_AKT()

    End Sub

    Private Sub tsm_EX_PRO_SUBMIS_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_SUBMIS.Click

        Call tsm_AKT()

    End Sub

    Private Sub tsm_EX_PRO_SUBMIS_ASC_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_SUBMIS_ASC.Click

        Call tsm_AKT()
        ' The submenu is reopened after tsm_AKT, so the sort options stay visible.
        tsm_EX_PRO_SUBMIS.ShowDropDown()

        ' Checking ascending clears descending. Unchecking it changes nothing, so both can end up
        ' unchecked.
        If tsm_EX_PRO_SUBMIS_ASC.Checked = True Then

            tsm_EX_PRO_SUBMIS_DESC.Checked = False

        End If

    End Sub

    Private Sub tsm_EX_PRO_SUBMIS_DESC_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_SUBMIS_DESC.Click

        Call tsm_AKT()
        tsm_EX_PRO_SUBMIS.ShowDropDown()

        ' Mirror of the ascending handler: checking descending clears ascending.
        If tsm_EX_PRO_SUBMIS_DESC.Checked = True Then

            tsm_EX_PRO_SUBMIS_ASC.Checked = False

        End If

    End Sub

    Private Sub tsm_EX_PRO_UHRZEI_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_UHRZEI.Click

        Call tsm_AKT()

    End Sub

    Private Sub tsm_EX_PRO_KALKUL_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_KALKUL.Click

        Call tsm_AKT()

    End Sub

    Private Sub tsm_EX_PRO_ANLAGE_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_ANLAGE.Click

        Call tsm_AKT()

    End Sub

    Private Sub tsm_EX_PRO_AUFTRAG_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_AUFTRAG.Click

        Call tsm_AKT()

    End Sub

    Private Sub tsm_EX_PRO_AUFTRAG_ASC_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_AUFTRAG_ASC.Click
        Call tsm_AKT()
        ' Same ascending/descending rule as the SUBMIS pair, applied to the AUFTRAG submenu.
        tsm_EX_PRO_AUFTRAG.ShowDropDown()

        If tsm_EX_PRO_AUFTRAG_ASC.Checked = True Then

            tsm_EX_PRO_AUFTRAG_DESC.Checked = False

        End If
    End Sub

    Private Sub tsm_EX_PRO_AUFTRAG_DESC_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_AUFTRAG_DESC.Click

        Call tsm_AKT()
        tsm_EX_PRO_AUFTRAG.ShowDropDown()

        If tsm_EX_PRO_AUFTRAG_DESC.Checked = True Then

            ' Checking descending clears ascending, and unchecking leaves both unchecked.
            tsm_EX_PRO_AUFTRAG_ASC.Checked = False

        End If

    End Sub

    Private Sub tsm_EX_PRO_ADTEXT1_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_ADTEXT1.Click
        ' The additional-text options only keep the menu open. Their checked state is read
        ' elsewhere.
        Call tsm_AKT()
    End Sub

    Private Sub tsm_EX_PRO_ADTEXT2_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_ADTEXT2.Click
        Call tsm_AKT()
    End Sub

    Private Sub tsm_EX_PRO_ADTEXT3_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_ADTEXT3.Click
        Call tsm_AKT()
    End Sub

    Private Sub tsm_EX_PRO_ADTEXT4_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_ADTEXT4.Click
        Call tsm_AKT()
    End Sub

    Private Sub tsm_EX_PRO_ADTEXT5_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_ADTEXT5.Click
        Call tsm_AKT()
    End Sub

    Private Sub tsm_EX_PRO_TEXT_Click(sender As Object, e As EventArgs) Handles tsm_EX_PRO_TEXT.Click
        Call tsm_AKT()
    End Sub

    Private Sub tsm_AKT()

        ' Opens the three menu levels from the top down, because each drop-down needs its parent
        ' open to stay visible.
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_EXCEL.ShowDropDown()
        tsm_EX_PRO.ShowDropDown()

    End Sub

End Class
