' Event handlers for a form that edits an RTF text, prints it with project data filled in, opens
' the INFO and KASTX009 windows, and keeps several menu and checkbox groups mutually exclusive.
' Printing runs as a chain: L_DRUCKEN copies the editor content into RichTextBox and calls
' L_HOLE_PR. L_HOLE_PR loads the project row into dtKABPRO and, when a client address id is set,
' calls L_LESE_AD, which builds AdresseBauherr. L_DRUCKEN then replaces placeholders, saves a temp
' file and opens it in WordPad. All message boxes are built the same way: ASKText is filled item
' by item with PutItemID, DollarStatus is reset, then ASK is called.
Imports GL
Imports WIN = Infragistics.Win
Imports System.Text

Partial Friend Class KABAT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Only F7 and F8 do anything; the arrow, paging, Home and Enter cases are empty, and any other
    ''' key is also ignored here.
    ''' </summary>
    Private Sub RTF_TEXT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RTF_TEXT.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            ' Focusing first and then clicking makes the key press behave exactly like a mouse
            ' click on the button, including its hover-independent Click handler.
            Case Keys.F7
                F7.Focus()
                F7.PerformClick()
            Case Keys.F8
                F8.Focus()
                F8.PerformClick()
            Case Keys.Enter

        End Select

    End Sub
    ''' <summary>
    ''' UTOOLTIP's enabled state simply mirrors the menu item's check mark.
    ''' </summary>
    Private Sub tsm_TT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_TT.Click

        If tsm_TT.Checked Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If

        ' Reopens the options menu so it stays visible after the click instead of closing.
        tsm_OPTIONEN.ShowDropDown()

    End Sub
    Private Sub tsm_HINWEIS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_HINWEIS.Click

        tsm_OPTIONEN.ShowDropDown()

    End Sub
    ''' <summary>
    ''' CB_A250 and CB_E250 are kept opposite. Changing one here changes the other, which re-enters
    ''' the other handler, so L_ANZ can run more than once for a single user click.
    ''' </summary>
    Private Sub CB_A250_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_A250.CheckedChanged

        ' Example: the user checks CB_A250, so CB_E250 is cleared. Its handler then sets CB_A250
        ' to True again (no change) and calls L_ANZ, and afterwards this handler calls L_ANZ too.
        If CB_A250.Checked Then
            CB_E250.Checked = False
        Else
            CB_E250.Checked = True
        End If
        L_ANZ()

    End Sub
    ''' <summary>
    ''' Mirror of CB_A250_CheckedChanged with the roles swapped.
    ''' </summary>
    Private Sub CB_E250_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_E250.CheckedChanged

        If CB_E250.Checked Then
            CB_A250.Checked = False
        Else
            CB_A250.Checked = True
        End If
        L_ANZ()

    End Sub
    Private Sub F12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.Click

        L_LOESCHEN()

    End Sub
    Private Sub tsb_EDITOR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_EDITOR.Click

        BAR_Subs.EDITOR()

    End Sub
    ''' <summary>
    ''' Reads the global settings row (PROGRAMM "GLOBAL", BENUTZER "ALLE") from KAVOR to find the
    ''' INFO folder, then opens the ANZINFO window as an owned form.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_INFO.Click

        Dim cmdVOR As New Odbc.OdbcCommand

        If True Then
            cmdVOR.Parameters.Clear()

            Try
                cmdVOR.Connection = cnnPGMKAIBS
                cmdVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

                cmdVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value() = "GLOBAL"
                cmdVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value() = "ALLE"
                cmdVOR.CommandType = System.Data.CommandType.Text
                daKAVOR.SelectCommand = cmdVOR
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim PCI_Path As String = ""

                ' Without the global row there is no folder to derive, so the user is told and the
                ' window is not opened.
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
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                Else
                    ' DRVOR holds an item string; GetItemID pulls the "INFO" entry out of it. For
                    ' example, an INFO entry of "X:\INFO " becomes PROGRAMM_INFO
                    ' "X:\INFO\Angebotstexte" after Trim.
                    PCI_Path = dtKAVOR.Rows(0).Item("DRVOR")
                    PROGRAMM_INFO = iBSStr(GetItemID(PCI_Path, "INFO")).Trim + "\Angebotstexte"
                End If
            Catch ex As Exception
                ' A database error is reported through GL.Fehlermeldung and the window is not
                ' opened; Finally still disposes the command.
                Dim ST As New StackTrace
                Dim FM As New GL.Fehlermeldung(ST, ex, False)
                Exit Sub
            Finally
                If Not cmdVOR Is Nothing Then cmdVOR.Dispose()
            End Try

        End If

        ' Owned by this form, so it is minimised and closed together with it, yet it still gets
        ' its own taskbar button.
        Dim tb As New ANZINFO()
        AddOwnedForm(tb)
        tb.ShowInTaskbar = True
        tb.Text = "Angebotstexte"

        Try
            tb.Show()
            tb.Activate()
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FM As New GL.Fehlermeldung(ST, ex, False)
        End Try

    End Sub
    Private Sub tsm_FAVI_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_FAVI.Click

        KAS111.KAS111_FASTVIEWER_CLIENT()

    End Sub
    ''' <summary>
    ''' Opens KASTX009 modally with this form disabled, then reloads the text list via L_HOLE_TX.
    ''' </summary>
    Private Sub tsm_KASTX009_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KASTX009.Click

        Dim KASTX009 As New KASTX009
        KASTX009.ShowInTaskbar = False

        Try
            ' Disabling the form blocks input to it while the dialog runs; Finally re-enables it
            ' even when ShowDialog throws.
            Enabled = False
            KASTX009.ShowDialog()
            ' Dispose sits inside Try, so it is skipped when ShowDialog throws, and the Exit Sub
            ' in Catch then also skips the reload below.
            KASTX009.Dispose()

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New GL.Fehlermeldung(ST, ex, False)
            Exit Sub
        Finally
            Enabled = True
        End Try


        L_HOLE_TX()
        RTF_TEXT.Focus()

    End Sub
    ''' <summary>
    ''' The toolbar button and F11 share one path through F11's Click handler.
    ''' </summary>
    Private Sub tsb_DRUCKEN_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_DRUCKEN.Click

        F11.PerformClick()

    End Sub
    Private Sub F11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F11.Click

        L_DRUCKEN()

    End Sub
    ''' <summary>
    ''' Prints the editor text. It works only on RTF content, fills placeholders with project and
    ''' client data, and hands the result to WordPad via a per-user temp file.
    ''' </summary>
    Private Sub L_DRUCKEN()

        ' When RTF_AKTIV is False, only a message is shown and nothing is written or launched.
        If RTF_AKTIV = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es können nur RTF Texte übergeben werden!")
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
            Exit Sub
        End If

        ' One fixed file per user, e.g. BENUTZER "MEIER" gives TMPDIR\AT111_MEIER.RTF, so each
        ' print overwrites the previous one.
        Dim TMPFILE As String = TMPDIR + "\" + "AT111_" + AppVar.BENUTZER + ".RTF"

        ' The RTF has to be in RichTextBox before L_HOLE_PR runs, because L_HOLE_PR only loads
        ' data; the replacement below works on this copy, never on RTF_TEXT itself.
        RichTextBox.RTF = RTF_TEXT.Content
        ' Fills dtKABPRO and, if a client is linked, AdresseBauherr. If the project is missing,
        ' dtKABPRO stays empty and Rows(0) below throws.
        L_HOLE_PR()

        Try
            'Platzhalter auflösen
            Dim sb As New StringBuilder
            ' Replacement works on the raw RTF markup, so a placeholder only matches if its
            ' characters are contiguous in the markup, not broken up by formatting codes.
            sb.Append(RichTextBox.RTF)

            ' StringBuilder.Replace swaps every occurrence, not just the first.
            sb.Replace("$Projektnummer", PROJEKT_NR)
            sb.Replace("$Kurzbezeichnung_1", iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim)
            sb.Replace("$Kurzbezeichnung_2", iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim)
            sb.Replace("$Kurzbezeichnung_3", iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim)
            ' When the project has no BAUHERR1, AdresseBauherr keeps whatever value it held from
            ' an earlier call.
            sb.Replace("$Bauherr", AdresseBauherr)
            ' Uses group separators and two decimals from the current culture, e.g. 1234567.5
            ' becomes "1.234.567,50 €" under German settings and 0 becomes "0,00 €".
            sb.Replace("$Summe_Netto", iBSDec(dtKABPRO.Rows(0).Item("KALKULIERT")).ToString("###,###,##0.00") + " €")


            ' Any exception above leaves RichTextBox with the unreplaced RTF, which is still saved
            ' and opened below.
            RichTextBox.RTF = sb.ToString
        Catch ex As Exception

        End Try

        RichTextBox.SaveFile(TMPFILE)
        ' The path is wrapped in quotes so a TMPDIR containing spaces reaches WordPad as a single
        ' argument.
        System.Diagnostics.Process.Start("WordPad", """" + TMPFILE + """")

    End Sub
    ''' <summary>
    ''' Loads the project PR_FIRMA/PROJEKT_NR into dtKABPRO, puts its number and first short name
    ''' into the window title, and reads the client address if one is linked.
    ''' </summary>
    Private Sub L_HOLE_PR()

        Dim cmdKABPRO As New Odbc.OdbcCommand

        If True Then
            cmdKABPRO.Parameters.Clear()

            Try
                cmdKABPRO.Connection = cnnPGMKAIBS
                cmdKABPRO.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

                cmdKABPRO.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value() = PR_FIRMA
                cmdKABPRO.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value() = PROJEKT_NR
                cmdKABPRO.CommandType = System.Data.CommandType.Text
                daKABPRO.SelectCommand = cmdKABPRO
                ' dtKABPRO is cleared and refilled, so callers always see only the current
                ' project's row.
                dtKABPRO.Clear()
                daKABPRO.Fill(dtKABPRO)

                If dtKABPRO.Rows.Count = 0 Then
                    ASKText = ""
                    ' The message text takes the project number from dtKAUSER's PROJEKT column,
                    ' not from PROJEKT_NR.
                    PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden !")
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

                ' Example: Me_Text "Angebot", NUMMER "4711 ", KUBEZ1 "Halle" gives "Angebot · 4711
                ' · Halle".
                Me.Text = Me_Text + " · " + iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim + " · " + iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim

            Catch ex As Exception
                Dim ST As New StackTrace
                Dim FM As New GL.Fehlermeldung(ST, ex, False)
                Exit Sub
            Finally
                If Not cmdKABPRO Is Nothing Then cmdKABPRO.Dispose()
            End Try
        End If

        ' This line is reached only when a row exists, because both the empty case and the Catch
        ' exit earlier. A BAUHERR1 of zero or less means no client address to read.
        If iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")) > 0 Then
            L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")))
        End If

    End Sub
    ''' <summary>
    ''' Reads one GLADRES row by IDENT and joins its fields into AdresseBauherr, using "-" between
    ''' parts. DollarStatus is -1 when no row is found, and 0 otherwise.
    ''' </summary>
    Private Sub L_LESE_AD(ByVal _ident As Integer)

        DollarStatus = 0
        Dim cmdGLADRES As New Odbc.OdbcCommand

        Try
            cmdGLADRES.Parameters.Clear()

            cmdGLADRES.Connection = cnnPGMDBIBS
            cmdGLADRES.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
            cmdGLADRES.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value() = _ident
            cmdGLADRES.CommandType = System.Data.CommandType.Text
            daGLADRES.SelectCommand = cmdGLADRES
            ' A fresh table is created each call rather than being cleared.
            dtGLADRES = New System.Data.DataTable
            daGLADRES.Fill(dtGLADRES)

            ' With no row, AdresseBauherr is left unchanged, as it is when the query throws.
            If dtGLADRES.Rows.Count = 0 Then
                DollarStatus = -1
                Exit Sub
            End If

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New GL.Fehlermeldung(ST, ex, False)
            Exit Sub
        Finally
            If Not cmdGLADRES Is Nothing Then cmdGLADRES.Dispose()
        End Try
        ' Every field is trimmed, so blank columns count as empty in the tests below.
        Dim ANREDE As String = iBSStr(dtGLADRES.Rows(0).Item("ANREDE")).Trim
        Dim VNAME As String = iBSStr(dtGLADRES.Rows(0).Item("VNAME")).Trim
        Dim NAME1 As String = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
        Dim NAME2 As String = iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim
        Dim STR As String = iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim
        Dim LKZ As String = iBSStr(dtGLADRES.Rows(0).Item("LKZ")).Trim
        Dim PLZ_STR As String = iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim
        Dim BUERO As String = iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
        Dim PLZ_PF As String = iBSStr(dtGLADRES.Rows(0).Item("PLZ_PF")).Trim
        Dim BOX As String = iBSStr(dtGLADRES.Rows(0).Item("ORT_PF")).Trim
        Dim PF As String = iBSStr(dtGLADRES.Rows(0).Item("PF")).Trim
        Dim NAME3 As String = iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim
        Dim NAME4 As String = iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim
        Dim ADRESSE As String = ""

        ' Example with no NAME2-4, PF or LKZ: "Herr", "Anna", "Beispiel", "Weg 1", "12345", "Ort"
        ' gives "Herr-Anna Beispiel-Weg 1-12345 Ort-".
        If ANREDE <> "" Then
            ADRESSE = ANREDE + "-"
        End If

        If VNAME = "" Then
            ADRESSE = ADRESSE + NAME1 + "-"
        Else
            ADRESSE = ADRESSE + VNAME + " " + NAME1 + "-"
        End If

        If NAME2 = "" Then
        Else
            ADRESSE = ADRESSE + NAME2 + "-"
        End If

        If NAME3 = "" Then
        Else
            ' NAME3 and NAME4 end with a line break instead of "-".
            ADRESSE = ADRESSE + NAME3 + vbCrLf
        End If

        If NAME4 = "" Then
        Else
            ADRESSE = ADRESSE + NAME4 + vbCrLf
        End If

        ' A PO box (PF) replaces the street address entirely and uses PLZ_PF and ORT_PF; LKZ, when
        ' present, goes in front of the postcode.
        If PF = "" Then
            If LKZ = "" Then
                ADRESSE = ADRESSE + STR + "-" + PLZ_STR + " " + BUERO + "-"
            Else
                ADRESSE = ADRESSE + STR + "-" + LKZ + " " + PLZ_STR + " " + BUERO + "-"
            End If
        Else
            If LKZ = "" Then
                ADRESSE = ADRESSE + "Postfach " + PF + "-" + PLZ_PF + " " + BOX + "-"
            Else
                ADRESSE = ADRESSE + "Postfach " + PF + "-" + LKZ + " " + PLZ_PF + " " + BOX + "-"
            End If
        End If
        AdresseBauherr = ADRESSE

    End Sub
    ''' <summary>
    ''' Does nothing while StartMerker is True; otherwise it applies L_SCHRIST and reopens the
    ''' options menu.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged

        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()

    End Sub
    ''' <summary>
    ''' Hovering shows the button in FTAbs with a bold 8-point FTAfx font and gives it focus;
    ''' MouseLeave restores FTAbi and FTAf0. The same pattern repeats for F7, F8, F11 and F12.
    ''' </summary>
    Private Sub B_FONT_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_FONT.MouseEnter
        B_FONT.ForeColor = FTAbs
        B_FONT.Font = New Font(FTAfx, 8, FontStyle.Bold)
        B_FONT.Focus()
    End Sub
    Private Sub B_FONT_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_FONT.MouseLeave
        B_FONT.ForeColor = FTAbi
        B_FONT.Font = FTAf0
    End Sub
    Private Sub F7_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub
    Private Sub F11_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F11.Focus()
    End Sub
    Private Sub F11_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub
    Private Sub F12_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F12.Focus()
    End Sub
    Private Sub F12_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub
    ''' <summary>
    ''' Nine items form one exclusive group: tsm_RTF_XX, the four Arial sizes and the four Courier
    ''' sizes. Each handler clears the other eight when its item is checked.
    ''' </summary>
    Private Sub tsm_RTF_XX_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_RTF_XX.Click

        ' If the click left the item unchecked, it is checked again, so clicking the selected item
        ' never leaves it cleared.
        If tsm_RTF_XX.Checked = True Then
            tsm_RTF_ARIAL_09.Checked = False
            tsm_RTF_ARIAL_10.Checked = False
            tsm_RTF_ARIAL_11.Checked = False
            tsm_RTF_ARIAL_12.Checked = False
            tsm_RTF_COURIER_09.Checked = False
            tsm_RTF_COURIER_10.Checked = False
            tsm_RTF_COURIER_11.Checked = False
            tsm_RTF_COURIER_12.Checked = False
        Else
            tsm_RTF_XX.Checked = True
        End If

        ' Reopening the menu chain keeps the submenu visible after the click.
        tsm_OPTIONEN.ShowDropDown()
        tsm_RTF.ShowDropDown()

    End Sub
    ''' <summary>
    ''' Same exclusive-group logic as tsm_RTF_XX_Click; the Courier handlers below differ only in
    ''' which item they keep and in reopening tsm_RTF_COURIER.
    ''' </summary>
    Private Sub tsm_RTF_ARIAL_09_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_RTF_ARIAL_09.Click

        If tsm_RTF_ARIAL_09.Checked = True Then
            tsm_RTF_XX.Checked = False
            tsm_RTF_ARIAL_10.Checked = False
            tsm_RTF_ARIAL_11.Checked = False
            tsm_RTF_ARIAL_12.Checked = False
            tsm_RTF_COURIER_09.Checked = False
            tsm_RTF_COURIER_10.Checked = False
            tsm_RTF_COURIER_11.Checked = False
            tsm_RTF_COURIER_12.Checked = False
        Else
            tsm_RTF_ARIAL_09.Checked = True
        End If

        tsm_OPTIONEN.ShowDropDown()
        tsm_RTF.ShowDropDown()
        ' Reopens the Arial submenu as the last link of the chain.
        tsm_RTF_ARIAL.ShowDropDown()

    End Sub
    Private Sub tsm_RTF_ARIAL_10_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_RTF_ARIAL_10.Click

        If tsm_RTF_ARIAL_10.Checked = True Then
            tsm_RTF_XX.Checked = False
            tsm_RTF_ARIAL_09.Checked = False
            tsm_RTF_ARIAL_11.Checked = False
            tsm_RTF_ARIAL_12.Checked = False
            tsm_RTF_COURIER_09.Checked = False
            tsm_RTF_COURIER_10.Checked = False
            tsm_RTF_COURIER_11.Checked = False
            tsm_RTF_COURIER_12.Checked = False
        Else
            tsm_RTF_ARIAL_10.Checked = True
        End If

        tsm_OPTIONEN.ShowDropDown()
        tsm_RTF.ShowDropDown()
        tsm_RTF_ARIAL.ShowDropDown()

    End Sub
    Private Sub tsm_RTF_ARIAL_11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_RTF_ARIAL_11.Click

        If tsm_RTF_ARIAL_11.Checked = True Then
            tsm_RTF_XX.Checked = False
            tsm_RTF_ARIAL_09.Checked = False
            tsm_RTF_ARIAL_10.Checked = False
            tsm_RTF_ARIAL_12.Checked = False
            tsm_RTF_COURIER_09.Checked = False
            tsm_RTF_COURIER_10.Checked = False
            tsm_RTF_COURIER_11.Checked = False
            tsm_RTF_COURIER_12.Checked = False
        Else
            tsm_RTF_ARIAL_11.Checked = True
        End If

        tsm_OPTIONEN.ShowDropDown()
        tsm_RTF.ShowDropDown()
        tsm_RTF_ARIAL.ShowDropDown()

    End Sub
    Private Sub tsm_RTF_ARIAL_12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_RTF_ARIAL_12.Click

        If tsm_RTF_ARIAL_12.Checked = True Then
            tsm_RTF_XX.Checked = False
            tsm_RTF_ARIAL_09.Checked = False
            tsm_RTF_ARIAL_10.Checked = False
            tsm_RTF_ARIAL_11.Checked = False
            tsm_RTF_COURIER_09.Checked = False
            tsm_RTF_COURIER_10.Checked = False
            tsm_RTF_COURIER_11.Checked = False
            tsm_RTF_COURIER_12.Checked = False
        Else
            tsm_RTF_ARIAL_12.Checked = True
        End If

        tsm_OPTIONEN.ShowDropDown()
        tsm_RTF.ShowDropDown()
        tsm_RTF_ARIAL.ShowDropDown()

    End Sub
    Private Sub tsm_RTF_COURIER_09_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_RTF_COURIER_09.Click

        If tsm_RTF_COURIER_09.Checked = True Then
            tsm_RTF_XX.Checked = False
            tsm_RTF_ARIAL_09.Checked = False
            tsm_RTF_ARIAL_10.Checked = False
            tsm_RTF_ARIAL_11.Checked = False
            tsm_RTF_ARIAL_12.Checked = False
            tsm_RTF_COURIER_10.Checked = False
            tsm_RTF_COURIER_11.Checked = False
            tsm_RTF_COURIER_12.Checked = False
        Else
            tsm_RTF_COURIER_09.Checked = True
        End If

        tsm_OPTIONEN.ShowDropDown()
        tsm_RTF.ShowDropDown()
        tsm_RTF_COURIER.ShowDropDown()

    End Sub
    Private Sub tsm_RTF_COURIER_10_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_RTF_COURIER_10.Click

        If tsm_RTF_COURIER_10.Checked = True Then
            tsm_RTF_XX.Checked = False
            tsm_RTF_ARIAL_09.Checked = False
            tsm_RTF_ARIAL_10.Checked = False
            tsm_RTF_ARIAL_11.Checked = False
            tsm_RTF_ARIAL_12.Checked = False
            tsm_RTF_COURIER_09.Checked = False
            tsm_RTF_COURIER_11.Checked = False
            tsm_RTF_COURIER_12.Checked = False
        Else
            tsm_RTF_COURIER_10.Checked = True
        End If

        tsm_OPTIONEN.ShowDropDown()
        tsm_RTF.ShowDropDown()
        tsm_RTF_COURIER.ShowDropDown()

    End Sub
    Private Sub tsm_RTF_COURIER_11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_RTF_COURIER_11.Click

        If tsm_RTF_COURIER_11.Checked = True Then
            tsm_RTF_XX.Checked = False
            tsm_RTF_ARIAL_09.Checked = False
            tsm_RTF_ARIAL_10.Checked = False
            tsm_RTF_ARIAL_11.Checked = False
            tsm_RTF_ARIAL_12.Checked = False
            tsm_RTF_COURIER_09.Checked = False
            tsm_RTF_COURIER_10.Checked = False
            tsm_RTF_COURIER_12.Checked = False
        Else
            tsm_RTF_COURIER_11.Checked = True
        End If

        tsm_OPTIONEN.ShowDropDown()
        tsm_RTF.ShowDropDown()
        tsm_RTF_COURIER.ShowDropDown()

    End Sub
    Private Sub tsm_RTF_COURIER_12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_RTF_COURIER_12.Click

        If tsm_RTF_COURIER_12.Checked = True Then
            tsm_RTF_XX.Checked = False
            tsm_RTF_ARIAL_09.Checked = False
            tsm_RTF_ARIAL_10.Checked = False
            tsm_RTF_ARIAL_11.Checked = False
            tsm_RTF_ARIAL_12.Checked = False
            tsm_RTF_COURIER_09.Checked = False
            tsm_RTF_COURIER_10.Checked = False
            tsm_RTF_COURIER_11.Checked = False
        Else
            tsm_RTF_COURIER_12.Checked = True
        End If

        tsm_OPTIONEN.ShowDropDown()
        tsm_RTF.ShowDropDown()
        tsm_RTF_COURIER.ShowDropDown()

    End Sub
End Class
