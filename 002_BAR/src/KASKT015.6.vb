' Runs the event handling and startup of a catalog form. L_START checks access and opens the two
' ODBC connections. It then fills the catalog-type combo DD_TYP, prepares the KASKAT adapter with
' generated insert, update and delete commands, and calls L_HOLE_KT and L_ANZ. Key handlers move
' focus between UK_LO, UK_TL, KOM and the F8 button, while ProcessDialogKey maps function keys and
' Escape to clicks on the F-buttons. The search combo SUEIN feeds B_SUCH, which remembers new
' search terms and reloads the list; L_START sets the shared StartMerker flag, and while it is
' True the search and type-change handlers return early. User messages are assembled in
' BAR_Global.ASKText with PutItemID (T0–T5 text lines, B0–B5 buttons, BI a one-letter code) and
' shown by BAR_Subs.ASK.
Option Strict Off
Imports GL
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Runtime.InteropServices
Imports BAR.KASOUT
Imports System.Data.Odbc

Partial Class KASKT015
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Key value 38 returns focus to UK_LO, 40 and 13 (Enter) move on to KOM, and 127 clicks F7.
    ''' The other listed key values have empty cases, so nothing is done here and the control keeps
    ''' its default behaviour.
    ''' </summary>
    Private Sub UK_TL_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles UK_TL.KeyDown
        Select Case e.KeyValue
            Case 38 :
                UK_LO.Focus()
            Case 40 :
                KOM.Focus()
            Case 39 :
            Case 37 :
            Case 34 :
            Case 36 :
            Case 13 :
                KOM.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    ''' <summary>
    ''' Restores the display colours first, then checks that the typed catalog number exists in the
    ''' grid KTANZ.
    ''' </summary>
    Private Sub UK_TL_Leave(sender As System.Object, e As System.EventArgs) Handles UK_TL.Leave
        UK_TL.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        UK_TL.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()

        ' If reading the value throws, the field is cleared and the check is skipped. An empty
        ' value also skips the check, so leaving a blank field never shows a message.
        Try
            If UK_TL.Value = vbNullString Then
                Exit Sub
            End If
        Catch e1 As System.Exception
            UK_TL.Value = Nothing
            Exit Sub
        End Try
        '' Existenz Prüfung
        Dim dRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        ' The comparison is on the text of column KNR, so typing 012 does not match a row whose
        ' KNR is 12. The first match becomes the active row and validation ends without a message.
        For Each dRow In KTANZ.Rows
            If dRow.Cells("KNR").Value.ToString = UK_TL.Value.ToString Then
                dRow.Activated = True
                Exit Sub
            End If
        Next
        ' Reached only when no row matched. The message has a single OK button; afterwards the
        ' field is cleared and focus returns to it so another number can be entered.
        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Der eingegebene Katalog '" & UK_TL.Value & "' ist nicht vorhanden")
        PutItemID(BAR_Global.ASKText, "T1", "")
        PutItemID(BAR_Global.ASKText, "T2", "")
        PutItemID(BAR_Global.ASKText, "T3", "")
        PutItemID(BAR_Global.ASKText, "T4", "")
        PutItemID(BAR_Global.ASKText, "T5", "")

        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "")
        PutItemID(BAR_Global.ASKText, "B2", "")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")

        PutItemID(BAR_Global.ASKText, "BI", "F")

        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()
        UK_TL.Value = Nothing
        UK_TL.Focus()

    End Sub

    ''' <summary>
    ''' When ebene is 1, entering KOM switches it to 2 and calls L_SCHALTEN before KOM is recorded
    ''' in AKT_FELD as the active field and highlighted.
    ''' </summary>
    Private Sub KOM_Enter(sender As System.Object, e As System.EventArgs) Handles KOM.Enter
        If ebene = 1 Then
            ebene = 2 'Neutral ' ACHTUNG
            L_SCHALTEN()
        End If
        AKT_FELD = "KOM"
        KOM.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        KOM.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The same navigation scheme as UK_TL: 38 goes back to UK_TL, 40 and Enter move to the F8
    ''' button, and 127 clicks F7.
    ''' </summary>
    Private Sub KOM_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles KOM.KeyDown
        Select Case e.KeyValue
            Case 38 :
                UK_TL.Focus()
            Case 40 :
                F8.Focus()
            Case 39 :
            Case 37 :
            Case 34 :
            Case 36 :
            Case 13 :
                F8.Focus()
            Case 127
                F7.PerformClick()
            Case 35
        End Select
    End Sub

    Private Sub KOM_Leave(sender As System.Object, e As System.EventArgs) Handles KOM.Leave
        KOM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        KOM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Ignored while StartMerker is True. Otherwise the current SUEIN text is added to the
    ''' drop-down items only if no item already has the same text, so repeated searches add no
    ''' duplicates, and the list is then reloaded by L_HOLE_KT.
    ''' </summary>
    Private Sub B_SUCH_Click(sender As System.Object, e As System.EventArgs) Handles B_SUCH.Click
        If StartMerker = True Then Exit Sub
        Dim U_IN As String = SUEIN.Value
        Dim U_Merker As Boolean = False
        '' eintrag hinzufügen
        For I As Integer = 0 To SUEIN.Items.Count - 1
            If SUEIN.Items.All(I).ToString = U_IN Then
                U_Merker = True
                Exit For
            End If
        Next
        If U_Merker = False Then
            SUEIN.Items.Add(U_IN)
        End If
        StartMerker = False
        L_HOLE_KT()
    End Sub


    ''' <summary>
    ''' Search as you type. This runs only when BAR_Global.SUEIN_AKTIV is on and the text is at
    ''' least SUEIN_AB characters long. With SUEIN_AB = 3, typing "ab" exits because 3 &gt; 2, while
    ''' "abc" passes because 3 &gt; 3 is false, and the search runs.
    ''' </summary>
    Private Sub SUEIN_TextChanged(sender As System.Object, e As System.EventArgs) Handles SUEIN.TextChanged
        If BAR_Global.SUEIN_AKTIV = False Then Exit Sub
        Dim L_Dumm As Integer = SUEIN.TextLength
        If BAR_Global.SUEIN_AB > L_Dumm Then Exit Sub
        ' nur wenn nötige Anzahl erreicht
        B_SUCH.PerformClick()
        ' Focus and caret are put back at the end of the text so typing can continue after each
        ' search.
        SUEIN.Focus()
        SUEIN.SelectionStart = SUEIN.TextLength
    End Sub

    ''' <summary>
    ''' The background colour shows whether live search is on (Wheat) or off (WhiteSmoke); input is
    ''' lower-cased in both cases.
    ''' </summary>
    Private Sub SUEIN_Enter(sender As System.Object, e As System.EventArgs) Handles SUEIN.Enter
        If BAR_Global.SUEIN_AKTIV = True Then
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.Wheat
            SUEIN.CharacterCasing = CharacterCasing.Lower
        Else
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.WhiteSmoke
            SUEIN.CharacterCasing = CharacterCasing.Lower
        End If
    End Sub

    ''' <summary>
    ''' Enter (13) is the only key that starts a search; the other listed values fall into empty
    ''' cases.
    ''' </summary>
    Private Sub SUEIN_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown
        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            Case 38 :
            Case 40 :
            Case 39 :
            Case 37 :
            Case 34 :
            Case 33
            Case 36 :
            Case 13 '' Return
                B_SUCH.PerformClick()

            Case 35
            Case Else

        End Select
    End Sub

    Private Sub SUEIN_Leave(sender As System.Object, e As System.EventArgs) Handles SUEIN.Leave
        B_SUCH.Focus()
    End Sub

    ''' <summary>
    ''' ART "AUS" hides the progress bar UPB and shows F1 again. Any other ART resets UPB to 0,
    ''' hides F1, and sets Maximum to V_MAX with Step 1, so each step counts one item of V_MAX.
    ''' </summary>
    Private Sub L_PB_ANZ(ART As String, V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            F1.Visible = True
            Exit Sub
        End If
        UPB.Value = 0
        UPB.Show()
        UPB.Width = 200
        F1.Visible = False
        UPB.Maximum = V_MAX

        ' UPB_WiN keeps the themed fill; otherwise the configured fore and back colours are used.
        If BAR_Global.UPB_WiN = True Then
            UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
        Else
            UPB.FillAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel
            UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
            UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
        End If

        UPB.Step = 1
    End Sub


    Private Sub L_START()

        ' Access check. If "015" appears anywhere in VerboteneVarianten, a message is shown and
        ' the form closes before any connection is opened.
        If BAR_Global.VerboteneVarianten.IndexOf("015") > -1 Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")

            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")

            PutItemID(BAR_Global.ASKText, "BI", "!")

            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Me.Close()
            Exit Sub
        End If


        KASOUT.START_INI()

        L_SCHRIST()
        Dim DT_Dumm As Data.DataTable
        Dim PAL_Con As Control = Me
        ' Passes the form itself to PALAB after the fonts have been set by L_SCHRIST.
        BAR_Subs.PALAB(PAL_Con)

        ' StartMerker stays True from here on, so change and search events fired while the
        ' controls are filled are ignored by their handlers.
        StartMerker = True
        ' A failed open does not stop startup; it only sets DollarStatus to -999. The KASKAT read
        ' below then fails and runs its own error path, which closes the form.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch e_Sys As Exception
            BAR_Global.DollarStatus = -999
        End Try

        KTANZ.Hide()
        Me.Text = "[" & BAR_Global.KT_FIRMA & "] · " & Me_Text
        Me.AutoScroll = True
        Me.iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        ' Vergrößerung Formular anpassen
        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        '' Combo Befüllen
        DT_Dumm = New Data.DataTable
        ' KEY holds the stored value (H, M, G, L, T or A) and BEZ the text shown.
        ' DD_TYP_ValueChanged enables the UK_ fields only for H.
        DT_Dumm.Columns.Add("KEY", GetType(System.String))
        DT_Dumm.Columns.Add("BEZ", GetType(System.String))

        DT_Dumm.Rows.Add(New Object() {"H", "Hauptkatalog"})
        DT_Dumm.Rows.Add(New Object() {"M", "Materialkatalog"})
        DT_Dumm.Rows.Add(New Object() {"G", "Gerätekatalog"})
        DT_Dumm.Rows.Add(New Object() {"L", "Lohnkatalog"})
        DT_Dumm.Rows.Add(New Object() {"T", "Teilleistungskatalog"})
        DT_Dumm.Rows.Add(New Object() {"A", "Arbeitsvorbereitung"})

        DD_TYP.DataSource = DT_Dumm
        DD_TYP.ValueMember = "KEY"
        DD_TYP.DisplayMember = "BEZ"

        L_HOLE_VG()

        Dim KASKAT_Cmd As New Data.Odbc.OdbcCommand
        KASKAT_Cmd.Parameters.Clear()
        Try
            Try
                KASKAT_Cmd.Connection = cnnPGMKAIBS
                ' Any failure while filling dtKASKAT is reported to the user as a missing KASKAT
                ' table and logged via GL.Fehlermeldung, and the form closes.
                KASKAT_Cmd.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = -1"
                KASKAT_Cmd.CommandType = CommandType.Text
                daKASKAT.SelectCommand = KASKAT_Cmd
                dtKASKAT = New Data.DataTable
                daKASKAT.Fill(dtKASKAT)
            Catch e_Sys As Exception
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Die Tabelle 'KASKAT' ist nicht vorhanden!")
                PutItemID(BAR_Global.ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwareberater!")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")

                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")

                PutItemID(BAR_Global.ASKText, "BI", "I")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                Dim fMEld As New GL.Fehlermeldung(New StackTrace, e_Sys, False, "")

                Me.Close()
                Exit Sub
            End Try
        Finally
        End Try

        Try
            ' The command builder derives insert, update and delete statements from the select
            ' command; True names their parameters after the columns. If this fails, the error is
            ' logged and the rest of startup, including L_HOLE_KT and L_ANZ, is skipped.
            cbKASKAT = New Data.Odbc.OdbcCommandBuilder(daKASKAT)
            daKASKAT.InsertCommand = cbKASKAT.GetInsertCommand(True)
            daKASKAT.UpdateCommand = cbKASKAT.GetUpdateCommand(True)
            daKASKAT.DeleteCommand = cbKASKAT.GetDeleteCommand(True)
        Catch e_Sys As Exception
            Dim fMEld As New GL.Fehlermeldung(New StackTrace, e_Sys, False, "")
            Exit Sub
        Finally
        End Try
        L_HOLE_KT()

        H_NUMMER.Value = ma_1
        UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
        UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY
        ' Tooltips stay enabled only when the global switch is on and the tsm_TT menu item is
        ' checked. When the global switch is off, the menu item is also unchecked.
        If BAR_Global.TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If
        L_ANZ()

    End Sub

    ''' <summary>
    ''' Only direct children of the form are changed. The setting "Bold" wins over the tsm_SCHRIST
    ''' menu and makes H_NUMMER 9pt bold. A checked menu bolds the controls but leaves H_NUMMER
    ''' alone. "Regular" gives 8pt regular with H_NUMMER kept bold, and any other setting with the
    ''' menu unchecked leaves fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        Dim Control_zähler As Control

        If BAR_Global.SCHRIST = "Bold" Then
            For Each Control_zähler In Me.Controls
                Control_zähler.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            H_NUMMER.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each Control_zähler In Me.Controls
                Control_zähler.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf BAR_Global.SCHRIST = "Regular" Then
            For Each Control_zähler In Me.Controls
                Control_zähler.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
            H_NUMMER.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        End If

    End Sub

    ''' <summary>
    ''' Ignored during startup. Only the main catalog H enables the four sub-catalog fields UK_MA,
    ''' UK_GE, UK_LO and UK_TL; every other type disables them.
    ''' </summary>
    Private Sub DD_TYP_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DD_TYP.ValueChanged
        If StartMerker = True Then Exit Sub
        If DD_TYP.Value = "H" Then
            UK_MA.Enabled = True
            UK_GE.Enabled = True
            UK_LO.Enabled = True
            UK_TL.Enabled = True
        Else
            UK_MA.Enabled = False
            UK_GE.Enabled = False
            UK_LO.Enabled = False
            UK_TL.Enabled = False

        End If
    End Sub


    ''' <summary>
    ''' Hides the headers and every column except BEZ, which is shown 200 wide and moved to the
    ''' first position. A layout error is logged rather than raised.
    ''' </summary>
    Private Sub DD_TYP_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_TYP.InitializeLayout
        ' Den Amzeigebereich der Resultate des Comboboxes verschönern
        Try
            Dim bandCombo As Infragistics.Win.UltraWinGrid.UltraGridBand
            bandCombo = e.Layout.Bands(0)
            DD_TYP.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_TYP.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            bandCombo.ColHeadersVisible = False
            Dim ColZähl As Infragistics.Win.UltraWinGrid.UltraGridColumn
            Dim ColTitel As String
            For Each ColZähl In bandCombo.Columns
                ColZähl.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ColZähl.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                ColZähl.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ColTitel = ColZähl.Key.ToLower
                Select Case ColTitel
                    Case "bez"
                        ColZähl.Header.Caption = "Katalogart"
                        ColZähl.Width = 200
                        ColZähl.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ColZähl.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        ColZähl.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case Else
                        ColZähl.Hidden = True
                End Select
            Next
            ' Hier kann eine Spalte als Erste Platziert werden
            Dim intColPos As Integer = -1

            ' The counter starts at -1, so the first increment yields position 0.
            intColPos += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = intColPos

        Catch exSys As Exception
            Dim fMEld As New GL.Fehlermeldung(New StackTrace, exSys, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' The black-and-white notice appears only when the option becomes checked. The options menu is
    ''' reopened either way so further settings can be chosen.
    ''' </summary>
    Private Sub tsm_SW_Click(sender As System.Object, e As System.EventArgs) Handles tsm_SW.Click
        If tsm_SW.Checked = True Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")

            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")

            PutItemID(BAR_Global.ASKText, "BI", "I")

            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

        End If
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' F1, F5, F6, F7 or Escape, F8, F11 and F12 focus and click the button of the same name and
    ''' return True, which consumes the key. Ctrl+F and End match empty branches and, like all other
    ''' keys, go to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        If keyData = (Keys.Control Or Keys.F) Then
        ElseIf keyData = Keys.F1 Then
            F1.Focus()
            F1.PerformClick()
            Return True
        ElseIf keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = Keys.F6 Then
            F6.Focus()
            F6.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            Return True
        ElseIf keyData = Keys.F12 Then
            F12.Focus()
            F12.PerformClick()
            Return True

        ElseIf keyData = Keys.End Then

        End If
        '' Call the base class
        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Enter is turned into a Tab only when the message LParam equals 20080415. Every other Enter
    ''' press goes through normal base processing.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        '' This is the key that you are looking for
        If keyData = (Keys.Enter) Then
            If CInt(msg.LParam) = 20080415 Then
                '' Send the tab key
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        '' Not the key that we are looking for
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Function InitPGM() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' An empty field (DBNull also gives "") clears the combo to Nothing; otherwise the value is
    ''' converted with CInt.
    ''' </summary>
    Private Sub DB2UCBOInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)
        If Not ue_dr(ue_FeldName).ToString = "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Empty text gives 0. Because Nothing for Double is 0, the second test only excludes zero, and
    ''' that case also ends at 0, so the editor shows the stored number or 0.
    ''' </summary>
    Private Sub DB2UNEDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If (Not ((ue_dr(ue_FeldName)).ToString = "")) AndAlso (Not (CDbl(ue_dr(ue_FeldName)) = Nothing)) Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' A stored 0 counts as empty because Nothing for Integer is 0. For example, 5 shows as 5,
    ''' while 0 or an empty field leaves the editor at Nothing.
    ''' </summary>
    Private Sub DB2UNEInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If (Not ((ue_dr(ue_FeldName)).ToString = "")) AndAlso (Not (CInt(ue_dr(ue_FeldName)) = Nothing)) Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the Integer version: 0 and empty both leave the editor at Nothing.
    ''' </summary>
    Private Sub DB2UNELong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If (Not ((ue_dr(ue_FeldName)).ToString = "")) AndAlso (Not (CLng(ue_dr(ue_FeldName)) = Nothing)) Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A selected value is written as an Integer. With no selection, ue_DBNull True writes DBNull;
    ''' otherwise ue_Wert is stored, so the arguments (False, 0) store 0.
    ''' </summary>
    Private Sub UCBO2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ue_DBNull As Boolean, ue_Wert As Integer)
        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

End Class
