' Event handlers for a form's menus, search box, info buttons and checkboxes. They mostly set
' shared form state and then hand off to other routines such as L_OZ_TREE, L_ANZ_OZ, SUCHEN and
' L_SCHALTEN. tsm_POLI sets P_TREE, and P_TREE decides whether the sort entries reload the list
' themselves or forward the click to tsm_POSUCH. The two info buttons share the flag tsbOZMerker:
' the first click fills NOTIZ with extra content and the second click restores the current
' position. L_HOLE_TX fills the text module list TXANZ from one of two tables, depending on
' RTF_AKTIV.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.Odbc
Imports Infragistics.Documents.Report.Section
Imports combit.Shared
Imports GL


Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "TOOLSTRIPMEN/ANZEIGEMODUS"


    ''' <summary>
    ''' Radio-style choice within the RTF font menu: if the click left this item checked, the eight
    ''' sibling items are cleared, and if the click unchecked it, it is checked again, so clicking
    ''' can never leave it off. The cascade is then reopened parent first (OPTIONEN, RTF, ARIAL),
    ''' because a submenu can only drop down while its parent menu is showing; this keeps the user
    ''' inside the menu.
    ''' </summary>
    Private Sub tsm_RTF_ARIAL_11_Click(sender As Object, e As EventArgs) Handles tsm_RTF_ARIAL_11.Click
        If tsm_RTF_ARIAL_11.Checked = True Then
            Me.tsm_RTF_XX.Checked = False
            Me.tsm_RTF_ARIAL_09.Checked = False
            Me.tsm_RTF_ARIAL_10.Checked = False
            Me.tsm_RTF_ARIAL_12.Checked = False
            Me.tsm_RTF_COURIER_09.Checked = False
            Me.tsm_RTF_COURIER_10.Checked = False
            Me.tsm_RTF_COURIER_11.Checked = False
            Me.tsm_RTF_COURIER_12.Checked = False
        Else
            tsm_RTF_ARIAL_11.Checked = True
        End If
        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_RTF.ShowDropDown()
        Me.tsm_RTF_ARIAL.ShowDropDown()

    End Sub
    ''' <summary>
    ''' Same exclusive-check and reopen pattern as the Arial 11 item.
    ''' </summary>
    Private Sub tsm_RTF_ARIAL_12_Click(sender As Object, e As EventArgs) Handles tsm_RTF_ARIAL_12.Click
        If tsm_RTF_ARIAL_12.Checked = True Then
            Me.tsm_RTF_XX.Checked = False
            Me.tsm_RTF_ARIAL_09.Checked = False
            Me.tsm_RTF_ARIAL_10.Checked = False
            Me.tsm_RTF_ARIAL_11.Checked = False
            Me.tsm_RTF_COURIER_09.Checked = False
            Me.tsm_RTF_COURIER_10.Checked = False
            Me.tsm_RTF_COURIER_11.Checked = False
            Me.tsm_RTF_COURIER_12.Checked = False
        Else
            tsm_RTF_ARIAL_12.Checked = True
        End If
        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_RTF.ShowDropDown()
        Me.tsm_RTF_ARIAL.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Courier variant of the same pattern; it reopens the COURIER submenu at the end instead of
    ''' ARIAL.
    ''' </summary>
    Private Sub tsm_RTF_COURIER_09_Click(sender As Object, e As EventArgs) Handles tsm_RTF_COURIER_09.Click
        If tsm_RTF_COURIER_09.Checked = True Then
            Me.tsm_RTF_XX.Checked = False
            Me.tsm_RTF_ARIAL_09.Checked = False
            Me.tsm_RTF_ARIAL_10.Checked = False
            Me.tsm_RTF_ARIAL_11.Checked = False
            Me.tsm_RTF_ARIAL_12.Checked = False
            Me.tsm_RTF_COURIER_10.Checked = False
            Me.tsm_RTF_COURIER_11.Checked = False
            Me.tsm_RTF_COURIER_12.Checked = False
        Else
            tsm_RTF_COURIER_09.Checked = True
        End If
        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_RTF.ShowDropDown()
        Me.tsm_RTF_COURIER.ShowDropDown()

    End Sub

    Private Sub tsm_RTF_COURIER_10_Click(sender As Object, e As EventArgs) Handles tsm_RTF_COURIER_10.Click
        If tsm_RTF_COURIER_10.Checked = True Then
            Me.tsm_RTF_XX.Checked = False
            Me.tsm_RTF_ARIAL_09.Checked = False
            Me.tsm_RTF_ARIAL_10.Checked = False
            Me.tsm_RTF_ARIAL_11.Checked = False
            Me.tsm_RTF_ARIAL_12.Checked = False
            Me.tsm_RTF_COURIER_09.Checked = False
            Me.tsm_RTF_COURIER_11.Checked = False
            Me.tsm_RTF_COURIER_12.Checked = False
        Else
            tsm_RTF_COURIER_10.Checked = True
        End If
        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_RTF.ShowDropDown()
        Me.tsm_RTF_COURIER.ShowDropDown()
    End Sub

    Private Sub tsm_RTF_COURIER_11_Click(sender As Object, e As EventArgs) Handles tsm_RTF_COURIER_11.Click
        If tsm_RTF_COURIER_11.Checked = True Then
            Me.tsm_RTF_XX.Checked = False
            Me.tsm_RTF_ARIAL_09.Checked = False
            Me.tsm_RTF_ARIAL_10.Checked = False
            Me.tsm_RTF_ARIAL_11.Checked = False
            Me.tsm_RTF_ARIAL_12.Checked = False
            Me.tsm_RTF_COURIER_09.Checked = False
            Me.tsm_RTF_COURIER_10.Checked = False
            Me.tsm_RTF_COURIER_12.Checked = False
        Else
            tsm_RTF_COURIER_11.Checked = True
        End If
        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_RTF.ShowDropDown()
        Me.tsm_RTF_COURIER.ShowDropDown()
    End Sub

    Private Sub tsm_RTF_COURIER_12_Click(sender As Object, e As EventArgs) Handles tsm_RTF_COURIER_12.Click
        If tsm_RTF_COURIER_12.Checked = True Then
            Me.tsm_RTF_XX.Checked = False
            Me.tsm_RTF_ARIAL_09.Checked = False
            Me.tsm_RTF_ARIAL_10.Checked = False
            Me.tsm_RTF_ARIAL_11.Checked = False
            Me.tsm_RTF_ARIAL_12.Checked = False
            Me.tsm_RTF_COURIER_09.Checked = False
            Me.tsm_RTF_COURIER_10.Checked = False
            Me.tsm_RTF_COURIER_11.Checked = False
        Else
            tsm_RTF_COURIER_12.Checked = True
        End If
        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_RTF.ShowDropDown()
        Me.tsm_RTF_COURIER.ShowDropDown()
    End Sub


    ''' <summary>
    ''' Switches between list mode (checked, P_TREE False) and tree mode. In list mode LFNR appears
    ''' at H_ME's old spot, H_ME and DD_PA move right by 40 and DD_PA narrows by 40, so its right
    ''' edge stays fixed: X=100, width 300 becomes X=140, width 260, and the edge stays at 400. The
    ''' moves are relative, so the layout stays correct only while each run flips the check state.
    ''' </summary>
    Private Sub tsm_POLI_Click(sender As Object, e As EventArgs) Handles tsm_POLI.Click
        If tsm_POLI.Checked = True Then
            P_TREE = False
            Me.DD_PA.Width = Me.DD_PA.Width - 40
            Me.LFNR.Visible = True
            Me.LFNR.Appearance.ForeColor = FARBE_ANZ_V
            Me.LFNR.Appearance.BackColor = FARBE_ANZ_H
            Me.LFNR.Location = New Point(H_ME.Location.X, H_ME.Location.Y)
            Me.H_ME.Location = New Point(Me.H_ME.Location.X + 40, Me.H_ME.Location.Y)
            Me.DD_PA.Location = New Point(Me.DD_PA.Location.X + 40, Me.DD_PA.Location.Y)
        Else
            P_TREE = True
            Me.DD_PA.Width = Me.DD_PA.Width + 40
            Me.LFNR.Visible = False
            Me.H_ME.Location = New Point(Me.H_ME.Location.X - 40, Me.H_ME.Location.Y)
            Me.DD_PA.Location = New Point(Me.DD_PA.Location.X - 40, Me.DD_PA.Location.Y)
        End If
        ' OZANZ is unbound before L_OZ_TREE runs under the new P_TREE value.
        Me.OZANZ.DataSource = Nothing
        L_OZ_TREE()
    End Sub
    ''' <summary>
    ''' Only reopens the options menu so it stays visible after the click.
    ''' </summary>
    Private Sub tsm_KABLT113_Click(sender As Object, e As EventArgs) Handles tsm_KABLT113.Click
        Me.tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' A sort column only applies in list mode: P_SORT gets the column name and L_OZ_TREE runs. In
    ''' tree mode P_SORT is left unchanged and the click is forwarded to tsm_POSUCH.
    ''' </summary>
    Private Sub tsmUmsatz_Click(sender As Object, e As EventArgs) Handles tsmUMSATZ.Click
        If P_TREE = False Then
            P_SORT = "GP_KAL"
            L_OZ_TREE()
        Else
            tsm_POSUCH.PerformClick()
        End If

    End Sub
    ''' <summary>
    ''' Same rule as the turnover sort, using column LV_MEN.
    ''' </summary>
    Private Sub tsmLVMenge_Click(sender As Object, e As EventArgs) Handles tsmLVMenge.Click
        If P_TREE = False Then
            P_SORT = "LV_MEN"
            L_OZ_TREE()
        Else
            tsm_POSUCH.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Same rule again, using column EP_KAL.
    ''' </summary>
    Private Sub tsmEP_Click(sender As Object, e As EventArgs) Handles tsmEP.Click
        If P_TREE = False Then
            P_SORT = "EP_KAL"
            L_OZ_TREE()
        Else
            tsm_POSUCH.PerformClick()
        End If

    End Sub

#End Region


#Region "INFOTEXT"

    ''' <summary>
    ''' tsbOZMerker = 1 means NOTIZ is showing info content instead of a position. tsb_OZ uses the
    ''' same flag, so a click on either button while the flag is 1 ends whichever display is active.
    ''' When ending, OZAktuell falls back to LEPO, and if both are empty NOTIZ is blanked rather
    ''' than calling L_ANZ_OZ.
    ''' </summary>
    Private Sub tsb_RTF_Click(sender As Object, e As EventArgs) Handles tsb_RTF.Click
        If tsbOZMerker = 1 Then   'STORNIEREN VORGANG
            tsbOZMerker = 0
            MyBase.iBS_SetStatusText("")
            If OZAktuell = "" Then
                OZAktuell = LEPO
            End If
            If OZAktuell = "" Then
                Me.NOTIZ.Value = ""
            Else
                L_ANZ_OZ(OZAktuell)
            End If
        Else
            tsbOZMerker = 1
            MyBase.iBS_SetStatusText("Zum Deaktivieren der Anzeige nochmals auf den Infobutton klicken!")
            ' The content goes through RichTextBox.Rtf, so NOTIZ gets the control's re-serialized
            ' RTF; content that is not valid RTF makes the setter throw.
            Me.RichTextBox.Rtf = Me.RTF_TEXT.Content
            Me.NOTIZ.Value = Me.RichTextBox.Rtf

        End If

    End Sub

    ''' <summary>
    ''' When sound is switched off, a dialog text is built from scratch in ASKText. Every T and B
    ''' key is written, but only T0, B0 and BI carry values. DollarStatus is reset before ASK shows
    ''' the dialog.
    ''' </summary>
    Private Sub tsm_TON_Click(sender As Object, e As EventArgs) Handles tsm_TON.Click
        If SoundOnOff = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben die Tonausgabe im Login deaktiviert!")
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
            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()
        End If
        ' This call sits outside the If, so it runs whether or not the notice was shown.
        KASOUT.SOUND(TonProgrammEnde, 1000)
        Me.tsm_OPTIONEN.ShowDropDown()
    End Sub
#End Region


#Region "SUCHTEXTEINGABE"

    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter
        ' Hint for the search syntax that SUEIN_TextChanged parses.
        MyBase.iBS_SetStatusText("Suchbegriff 'Buchstabenweise' eingeben. Die Eingabe '#' und Suchbegriff sucht nach dem Schema: Beginnt mit...")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Every keystroke refilters dvREANZ. A trimmed empty text, or a lone "#", does nothing. A
    ''' leading "#" is stripped and passed as vorne=True ("#Beton" gives SUCHEN(dvREANZ, "Beton",
    ''' True)); any other text gives vorne=False. The starting value True is overwritten on every
    ''' path that reaches SUCHEN.
    ''' </summary>
    Private Sub SUEIN_TextChanged(sender As Object, e As EventArgs) Handles SUEIN.TextChanged
        Dim s As String
        Dim vorne As Boolean
        s = iBSStr(Me.SUEIN.Value).Trim
        vorne = True
        If s = "" Then
            Exit Sub
        Else
            If s.Substring(0, 1) = "#" Then
                If s.Length = 1 Then
                    Exit Sub
                Else
                    vorne = True
                    s = s.Substring(1, s.Length - 1)
                End If
            Else
                vorne = False
            End If
        End If

        SUCHEN(dvREANZ, s, vorne)
    End Sub
    Private Sub SUEIN_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown
        ' While StartMerker is True, key handling is skipped.
        If StartMerker = True Then
            Exit Sub
        End If
        Select Case e.KeyValue
            Case Keys.Enter
                ' Moving focus to REANZ also fires SUEIN_Leave, which hides the box.
                Me.REANZ.Focus()
            Case Keys.Tab
                Me.REANZ.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The box is shown again only by tsm_REFPR or tsm_REFSU.
    ''' </summary>
    Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave
        Me.SUEIN.Visible = False
        Me.REANZ.Focus()
    End Sub

#End Region


#Region "OZ BZW. POS REFERENZ"

    ''' <summary>
    ''' The first click loads all KABPOS rows for PR_FIRMA and PROJEKT_NR, ordered by OZ, and writes
    ''' one line per row into NOTIZ: the OZ, then (T) or (F) from KZ_STUFE. For example, OZ 10 with
    ''' the stage flag set becomes "10(T)". The second click takes the ending branch, the same as in
    ''' tsb_RTF_Click.
    ''' </summary>
    Private Sub tsb_OZ_Click(sender As Object, e As EventArgs) Handles tsb_OZ.Click
        If tsbOZMerker = 1 Then   'STORNIEREN VORGANG
            tsbOZMerker = 0
            MyBase.iBS_SetStatusText("")
            If OZAktuell = "" Then
                OZAktuell = LEPO
            End If
            If OZAktuell = "" Then
                Me.NOTIZ.Value = ""
            Else
                L_ANZ_OZ(OZAktuell)
            End If
        Else
            tsbOZMerker = 1
            Dim cmd As New OdbcCommand
            cmd.Parameters.Clear()
            Try
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"
                ' ODBC binds "?" placeholders by position, so FIRMA must be added before PROJEKT.
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmd.CommandType = CommandType.Text
                daKABPOS.SelectCommand = cmd
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                ' The flag is already 1 here, so an empty project leaves NOTIZ untouched, yet the
                ' next click still takes the ending branch.
                If dtKABPOS.Rows.Count = 0 Then
                    Exit Sub
                End If
                Me.NOTIZ.Value = ""
                Dim Si As String = ""
                For i = 0 To dtKABPOS.Rows.Count - 1
                    If iBSBool(dtKABPOS.Rows(i).Item("KZ_STUFE")) = True Then
                        Si = "T"
                    Else
                        Si = "F"
                    End If
                    Me.NOTIZ.Value = Me.NOTIZ.Value & dtKABPOS.Rows(i).Item("OZ") & "(" & Si & ")" & vbCrLf
                Next
                MyBase.iBS_SetStatusText("Zum Deaktivieren der Anzeige nochmals auf den Infobutton klicken!")

            Catch ex As Exception
                ' Errors are passed to Fehlermeldung, and tsbOZMerker remains 1.
                Dim stack As New StackTrace(True)
                Dim MyFehler As New Fehlermeldung(stack, ex, False)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Any exception from L_ZEIGE_RL is reported through Fehlermeldung.
    ''' </summary>
    Private Sub tsm_REFOZ_Click(sender As Object, e As EventArgs) Handles tsm_REFOZ.Click
        ' Focus moves to ROANZ before L_ZEIGE_RL runs.
        Me.ROANZ.Focus()
        Try
            L_ZEIGE_RL()
        Catch ex As Exception
            Dim stack As New StackTrace(True)
            Dim MyFehler As New Fehlermeldung(stack, ex, False)
        End Try
    End Sub

    Private Sub tsm_REFPR_Click(sender As Object, e As EventArgs) Handles tsm_REFPR.Click
        ' Shows the search box but leaves focus in REANZ. tsm_REFSU instead sizes the box to OZANZ
        ' and focuses it, which triggers the Enter hint.
        Me.REANZ.Focus()
        Me.SUEIN.Visible = True
    End Sub

    Private Sub tsm_REFSU_Click(sender As Object, e As EventArgs) Handles tsm_REFSU.Click
        Me.SUEIN.Visible = True
        Me.SUEIN.Width = Me.OZANZ.Width
        Me.SUEIN.Focus()
    End Sub


#End Region

#Region "MAS_AUS"

    ''' <summary>
    ''' Entering any of the three checkboxes while ebene is 1 raises it to 2 and calls L_SCHALTEN
    ''' once; later entries at ebene 2 skip that call. The field is then highlighted with
    ''' FARBE_AKT_H.
    ''' </summary>
    Private Sub CB_MAS_AUS_Enter(sender As Object, e As EventArgs) Handles CB_MAS_AUS.Enter

        MyBase.iBS_SetStatusText("Aktiviert: Diese Position ist von der Mengenermittlung und dem Druck der Kalkulation ausgeschlossen!")
        Me.Refresh()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        Me.CB_MAS_AUS.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' KeyValue codes: 38 Up, 40 Down, 13 Enter, 9 Tab. The codes 39, 37, 34, 36 and 35 (Right,
    ''' Left, PageDown, Home, End) are caught and do nothing. Up goes back to KZ_ZUSCHLAG; Down,
    ''' Enter and Tab go to CB_ZWISU.
    ''' </summary>
    Private Sub CB_MAS_AUS_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_MAS_AUS.KeyDown
        Select Case e.KeyValue
            Case 38
                Me.KZ_ZUSCHLAG.Focus()
            Case 40
                Me.CB_ZWISU.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.CB_ZWISU.Focus()
            Case 9
                Me.CB_ZWISU.Focus()
            Case 35
        End Select
    End Sub
    Private Sub CB_MAS_AUS_Leave(sender As Object, e As EventArgs) Handles CB_MAS_AUS.Leave
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
        ' Restores an opaque light gray background, ARGB 255, 240, 240, 240.
        Me.CB_MAS_AUS.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
#End Region

#Region "ZWISU"

    Private Sub CB_ZWISU_Enter(sender As Object, e As EventArgs) Handles CB_ZWISU.Enter

        MyBase.iBS_SetStatusText("Aktiviert: Beim Drucken der Angebotsschreibung wird nach dieser Position eine Zwischensumme ausgegeben [Druckgruppe '260' Felder: GP|KURZTEXT].")
        Me.Refresh()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        Me.CB_ZWISU.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Middle of the focus chain: Up goes to CB_MAS_AUS; Down, Enter and Tab go to CB_KZLT.
    ''' </summary>
    Private Sub CB_ZWISU_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_ZWISU.KeyDown
        Select Case e.KeyValue
            Case 38
                Me.CB_MAS_AUS.Focus()
            Case 40
                Me.CB_KZLT.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.CB_KZLT.Focus()
            Case 9
                Me.CB_KZLT.Focus()
            Case 35
        End Select
    End Sub
    Private Sub CB_ZWISU_Leave(sender As Object, e As EventArgs) Handles CB_ZWISU.Leave
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
        Me.CB_ZWISU.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
#End Region

#Region "KZLT"

    Private Sub CB_KZLT_Enter(sender As Object, e As EventArgs) Handles CB_KZLT.Enter

        MyBase.iBS_SetStatusText("Aktiviert: Der Langtext dieser Position wird bei der Angebotsschreibung auch dann gedruckt, wenn ansonsten keine Langtexte gedruckt werden sollen!")
        Me.Refresh()
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        Me.CB_KZLT.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' End of the focus chain: Down goes to H_LANG, while Enter and Tab trigger F1 instead of
    ''' moving focus.
    ''' </summary>
    Private Sub CB_KZLT_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_KZLT.KeyDown
        Select Case e.KeyValue
            Case 38
                Me.CB_ZWISU.Focus()
            Case 40
                Me.H_LANG.Focus()
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.F1.PerformClick()
            Case 9
                Me.F1.PerformClick()
            Case 35
        End Select
    End Sub
    Private Sub CB_KZLT_Leave(sender As Object, e As EventArgs) Handles CB_KZLT.Leave
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
        Me.CB_KZLT.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
#End Region

    Private Sub B_FONT_Enter(sender As Object, e As EventArgs) Handles B_FONT.Enter
        ' Entering B_FONT at once acts like pressing F1.
        Me.F1.PerformClick()
    End Sub
    Private Sub tsb_TX_Click(sender As Object, e As EventArgs) Handles tsb_TX.Click
        Me.tsm_TXANZ.PerformClick()
    End Sub

    Private Sub tsm_TXANZ_Click(sender As Object, e As EventArgs) Handles tsm_TXANZ.Click
        ' TXANZ is placed over H_TEXT with the same position and size, covering it until TXANZ is
        ' hidden.
        Me.TXANZ.Location = New Point(H_TEXT.Location.X, H_TEXT.Location.Y)
        Me.TXANZ.Width = Me.H_TEXT.Width
        Me.TXANZ.Height = Me.H_TEXT.Height
        Me.TXANZ.Show()
        Me.TXANZ.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds dtTEX (TNR, STI) and binds it to TXANZ. When RTF_AKTIV is set, rows come from
    ''' GLRTFTEXT whose PROGRAMM sorts after "BAR-" and up to "BAR-zzzzzzzzzz" in string order.
    ''' Otherwise they come from KASTEX rows with FIRMA 0 and NUMMER greater than "0", using NUMMER
    ''' and STICH.
    ''' </summary>
    Private Sub L_HOLE_TX()
        MyBase.iBS_SetStatusText("Einlesen Textbausteine aktiv...")
        Me.Refresh()

        dtTEX = New DataTable
        dtTEX.Columns.Add("TNR", GetType(String))
        dtTEX.Columns.Add("STI", GetType(String))
        If RTF_AKTIV = True Then
            Dim cmd As New OdbcCommand
            cmd.Parameters.Clear()
            Try
                cmd.Connection = cnnPGMDBIBS
                cmd.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM > ? AND PROGRAMM <= ? ORDER BY PROGRAMM"
                ' Both parameters share the name PROGRAMM, but ODBC binds by position, so the
                ' first one fills the lower bound and the second the upper.
                cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-"
                cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-zzzzzzzzzz"
                cmd.CommandType = CommandType.Text
                daGLRTFTEXT.SelectCommand = cmd
                dtGLRTFTEXT = New DataTable
                dtGLRTFTEXT.Clear()
                daGLRTFTEXT.Fill(dtGLRTFTEXT)
                ' On an empty result the method returns before the status reset at its end, so the
                ' "Einlesen" text stays in the status bar; the KASTEX branch does the same without
                ' hiding TXANZ.
                If dtGLRTFTEXT.Rows.Count = 0 Then
                    Me.TXANZ.Hide()
                    Exit Sub
                End If
                For ZA As Integer = 0 To dtGLRTFTEXT.Rows.Count - 1
                    Dim bez As String
                    Dim NUMMER As String

                    ' The 4-character prefix is cut off the trimmed PROGRAMM, so "BAR-17" gives
                    ' length 6 - 4 = 2 and Substring(4, 2) = "17".
                    Dim ZL As Integer = iBSStr(dtGLRTFTEXT.Rows(ZA).Item("PROGRAMM")).Trim.Length - 4
                    NUMMER = iBSStr(dtGLRTFTEXT.Rows(ZA).Item("PROGRAMM")).Trim.Substring(4, ZL)
                    bez = iBSStr(dtGLRTFTEXT.Rows(ZA).Item("BEZ")).Trim
                    dtTEX.Rows.Add(NUMMER, bez)
                Next
                Me.TXANZ.DataSource = dtTEX
            Catch ex As Exception
                Dim stack As New StackTrace(True)
                Dim MyFehler As New Fehlermeldung(stack, ex, False)
                ' Return inside Catch still runs Finally, so cmd is disposed, but the status text
                ' is not cleared.
                Return
            Finally
                If cmd IsNot Nothing Then
                    cmd.Dispose()
                End If
            End Try
        Else
            Dim cmd As New OdbcCommand
            cmd.Parameters.Clear()
            Try
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER > ? ORDER BY NUMMER"
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
                cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                cmd.CommandType = CommandType.Text

                daKASTEX.SelectCommand = cmd
                dtKASTEX = New DataTable
                dtKASTEX.Clear()
                daKASTEX.Fill(dtKASTEX)
                If dtKASTEX.Rows.Count = 0 Then
                    Exit Sub
                End If
                For ZA As Integer = 0 To dtKASTEX.Rows.Count - 1
                    Dim bez As String
                    Dim NUMMER As String

                    NUMMER = iBSStr(dtKASTEX.Rows(ZA).Item("NUMMER")).Trim
                    bez = iBSStr(dtKASTEX.Rows(ZA).Item("STICH")).Trim
                    dtTEX.Rows.Add(NUMMER, bez)
                Next
                Me.TXANZ.DataSource = dtTEX
            Catch ex As Exception
                Dim stack As New StackTrace(True)
                Dim MyFehler As New Fehlermeldung(stack, ex, False)
                Return
            Finally
                If cmd IsNot Nothing Then
                    cmd.Dispose()
                End If
            End Try
        End If
        MyBase.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub TXANZ_MouseLeave(sender As Object, e As EventArgs) Handles TXANZ.MouseLeave
        ' A 200 ms pause on the UI thread before the list hides.
        System.Threading.Thread.Sleep(200)
        Me.TXANZ.Hide()
    End Sub
End Class
