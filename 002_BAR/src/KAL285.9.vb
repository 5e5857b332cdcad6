' Handles the options form for printing a bid price comparison: the output target, how a missing
' bidder price is replaced, which own price is printed, and which surcharge factors apply. Each
' group of check boxes is made to act like radio buttons by Click handlers that keep the clicked
' box checked and clear the others in its group. Enter, Leave and KeyDown handlers highlight the
' focused control, set the status text and move focus along a fixed Up/Down/Enter chain. Dialogs
' are driven through the shared BAR_Global.ASKText and BAR_Global.DollarStatus: the text is built
' first, the status is reset, then BAR_Subs.ASK is called.
Imports CYLARIA.ENTW.iBS
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports System.Data
Imports System.Math
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KAL285
    Inherits iBSForm

    ''' <summary>
    ''' Writes the text in DRUVOR_KOM as a comment into the selected print template file, after a
    ''' yes/no confirmation.
    ''' </summary>
    Private Sub B_KOMMENTAR_Click(sender As Object, e As EventArgs)
        Dim Werte() As String
        ' Only the part before the first "-->" is used as the template name, taken as is without
        ' trimming, so "Angebot-->Kurzliste" gives "Angebot".
        Werte = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

        ' ASKText is shared state, so it is cleared before the T0–T5 text lines and B0–B5 button
        ' captions are placed into it with PutItemID.
        BAR_Global.ASKText = ""
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Soll der eingegebene Kommentar")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "'" & DRUVOR_KOM.Text & "'")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "in der Druckvorlage")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "'" & Werte(0) & "'")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "übernommen werden?")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")


        GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Nein")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")

        GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")

        ' DollarStatus is reset before ASK so that a value left over from an earlier dialog cannot
        ' be taken as an answer.
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()


        ' The comment is written only when ASK leaves DollarStatus at 1; any other value ends the
        ' handler without touching the file.
        If BAR_Global.DollarStatus = 1 Then

        Else
            Exit Sub

        End If

        Dim loLLKom As New GL.LLKommentar
        Dim loStr As String = ""
        ' The template path is DRUCKVORLAGEN plus "\" plus the name plus ".LST". The licensing
        ' info from the global DLL variables is passed through to LLKommentar.
        loLLKom.SchreibeKommentar(BAR_Global.DRUCKVORLAGEN & "\" & Werte(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, loStr)
        ' The input box is cleared before L_HOLE_DV runs.
        DRUVOR_KOM.Text = ""
        L_HOLE_DV()

    End Sub


    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click

        L_ENDE()

    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click

        BAR_Subs.RECHNER()

    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click

        GL.GLModule.HardCopy(Me)

    End Sub

    ''' <summary>
    ''' CheckBox toggles Checked before Click is raised. An unchecked box here means the user
    ''' clicked the box that was already selected, so it is checked again to keep exactly one
    ''' choice; otherwise the other three missing-price options are cleared.
    ''' </summary>
    Private Sub CB_NIE_Click(sender As Object, e As EventArgs) Handles CB_NIE.Click

        If Not CB_NIE.Checked Then
            CB_NIE.Checked = True
        Else
            CB_HOE.Checked = False
            CB_MIT.Checked = False
            CB_NER.Checked = False
        End If


    End Sub
    ''' <summary>
    ''' Same radio-button rule as CB_NIE, for the highest-price option.
    ''' </summary>
    Private Sub CB_HOE_Click(sender As Object, e As EventArgs) Handles CB_HOE.Click


        If Not CB_HOE.Checked Then
            CB_HOE.Checked = True
        Else

            CB_NIE.Checked = False
            CB_MIT.Checked = False
            CB_NER.Checked = False

        End If


    End Sub
    ''' <summary>
    ''' Same radio-button rule, for the middle-price option.
    ''' </summary>
    Private Sub CB_MIT_Click(sender As Object, e As EventArgs) Handles CB_MIT.Click


        If Not CB_MIT.Checked Then
            CB_MIT.Checked = True
        Else
            CB_NIE.Checked = False
            CB_HOE.Checked = False
            CB_NER.Checked = False
        End If


    End Sub
    ''' <summary>
    ''' Same radio-button rule, for the option that leaves a missing price empty.
    ''' </summary>
    Private Sub CB_NER_Click(sender As Object, e As EventArgs) Handles CB_NER.Click


        If Not CB_NER.Checked Then
            CB_NER.Checked = True
        Else
            CB_NIE.Checked = False
            CB_HOE.Checked = False
            CB_MIT.Checked = False
        End If


    End Sub

    ''' <summary>
    ''' Output-target group (PDF, preview, the two print variants, Excel): the clicked box stays
    ''' checked and the other four are cleared. Setting Checked in code raises no Click, so the
    ''' handlers do not call each other.
    ''' </summary>
    Private Sub CB_PDF_Click(sender As Object, e As EventArgs) Handles CB_PDF.Click

        If Not CB_PDF.Checked Then
            CB_PDF.Checked = True
        Else
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            ' CB_BA is only enabled or disabled when BAUAKTE is set; with an empty BAUAKTE its
            ' state is left unchanged.
            If BAR_Global.BAUAKTE = "" Then
                Exit Sub
            End If
            ' In this branch CB_PDF is already checked, so CB_BA ends up enabled.
            If CB_PDF.Checked Then
                CB_BA.Enabled = True
            Else
                CB_BA.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Preview output disables CB_BA, but only when BAUAKTE is not empty.
    ''' </summary>
    Private Sub CB_VOR_Click(sender As Object, e As EventArgs) Handles CB_VOR.Click

        If Not CB_VOR.Checked Then
            CB_VOR.Checked = True
        Else
            CB_PDF.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_EXL.Checked = False
            If BAR_Global.BAUAKTE = "" Then
                Exit Sub
            End If
            CB_BA.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The print and Excel targets disable CB_BA whether or not BAUAKTE is set.
    ''' </summary>
    Private Sub CB_DRD_Click(sender As Object, e As EventArgs) Handles CB_DRD.Click

        If Not CB_DRD.Checked Then
            CB_DRD.Checked = True
        Else
            CB_DRW.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            CB_BA.Enabled = False
        End If

    End Sub

    Private Sub CB_DRW_Click(sender As Object, e As EventArgs) Handles CB_DRW.Click
        If Not CB_DRW.Checked Then
            CB_DRW.Checked = True
        Else
            CB_DRD.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            CB_BA.Enabled = False
        End If
    End Sub

    Private Sub CB_EXL_Click(sender As Object, e As EventArgs) Handles CB_EXL.Click

        If Not CB_EXL.Checked Then
            CB_EXL.Checked = True
        Else
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_BA.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Builds BAR_Global.PROGRAMM_INFO from the global settings and then opens the ANZINFO window
    ''' for this form.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        Dim Cmd As New Odbc.OdbcCommand
        Cmd.Parameters.Clear()

        Try

            Cmd.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so the parameters must be added in the same order
            ' as the question marks: PROGRAMM first, then BENUTZER.
            Cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            Cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            Cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            Cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = Cmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim Vorlage As String = ""

            ' With no global settings row there is no info directory, so a warning dialog is shown
            ' and the info window is not opened.
            If dtKAVOR.Rows.Count = 0 Then
                BAR_Global.ASKText = ""

                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")

                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")

                BAR_Global.DollarStatus = 0

                BAR_Subs.ASK()
                Exit Sub
            End If

            ' DRVOR holds an item string, and its INFO item gives the directory of the info files.
            Vorlage = dtKAVOR.Rows(0).Item("DRVOR")

            Dim Pfad() As String
            ' Only the window title text before the first "[" names the info entry, so a title
            ' "KAL285 [Projekt]" yields "KAL285" after trimming.
            Pfad = Me.Text.Split("[")

            BAR_Global.PROGRAMM_INFO = GL.GLModule.iBSStr(GL.UFModule.GetItemID(Vorlage, "INFO")).Trim & "\" & GL.GLModule.iBSStr(Pfad(0)).Trim

        Catch ex As Exception
            ' Any failure while reading the settings is reported through Fehlermeldung, and the
            ' handler returns before the info window is created; Finally still disposes the
            ' command.
            Dim MyTrace = New StackTrace
            Dim Fehler As Object
            Fehler = New GL.Fehlermeldung(MyTrace, ex)
            Exit Sub
        Finally
            If Cmd IsNot Nothing Then
                Cmd.Dispose()
            End If
        End Try

        ' The info window is opened modeless and owned by this form, so it stays in front of it,
        ' and it takes this form's title.
        Dim infoDLG As New ANZINFO()

        AddOwnedForm(infoDLG)

        infoDLG.ShowInTaskbar = True
        infoDLG.Text = Me.Text

        Try
            infoDLG.Show()
            infoDLG.Activate()
        Catch ex As Exception
            Dim MyTrace = New StackTrace
            Dim Fehler As Object
            Fehler = New GL.Fehlermeldung(MyTrace, ex)
        Finally
        End Try

    End Sub

    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click

        tsm_QUICKY.PerformClick()

    End Sub

    ''' <summary>
    ''' Shows the QUICKY dialog for this form modally, then either moves on to F7 or puts the focus
    ''' on F8.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click


        Dim f285Q As New QUICKY
        f285Q.QUICKY_NAM = Me.Name
        f285Q.QUICKY_BEZ = "285" & vbCrLf & "D r u c k  P r e i s s p i e g e l"
        f285Q.ShowInTaskbar = False


        Try
            ' The form is disabled while the dialog is open. Finally enables it again, even when
            ' ShowDialog throws and the handler leaves early.
            Me.Enabled = False
            f285Q.AutoScroll = True
            f285Q.ShowInTaskbar = False
            f285Q.ShowDialog()
            f285Q.Dispose()
        Catch ex As Exception
            Dim MyTrace = New StackTrace
            Dim Fehler As Object
            Fehler = New GL.Fehlermeldung(MyTrace, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' A non-empty BAR_Global.FolgeProgramm after the dialog closes triggers F7 by code;
        ' otherwise only the focus moves to F8.
        If BAR_Global.FolgeProgramm = "" Then

            F8.Focus()

        Else
            F7.PerformClick()

        End If

    End Sub

    ''' <summary>
    ''' Own-price group (EP, labour, material, none): same radio-button rule. Picking any of them
    ''' also clears the cost type in DD_KA, since a cost type and these options exclude each other.
    ''' </summary>
    Private Sub CB_EP_EP_Click(sender As Object, e As EventArgs) Handles CB_EP_EP.Click

        If Not CB_EP_EP.Checked Then
            CB_EP_EP.Checked = True
        Else
            CB_EP_LO.Checked = False
            CB_EP_MA.Checked = False
            CB_EP_OH.Checked = False
            DD_KA.Value = Nothing

        End If


    End Sub
    Private Sub CB_EP_LO_Click(sender As Object, e As EventArgs) Handles CB_EP_LO.Click

        If Not CB_EP_LO.Checked Then
            CB_EP_LO.Checked = True
        Else
            CB_EP_EP.Checked = False
            CB_EP_MA.Checked = False
            CB_EP_OH.Checked = False
            DD_KA.Value = Nothing
        End If

    End Sub
    Private Sub CB_EP_MA_Click(sender As Object, e As EventArgs) Handles CB_EP_MA.Click

        If Not CB_EP_MA.Checked Then
            CB_EP_MA.Checked = True
        Else
            CB_EP_LO.Checked = False
            CB_EP_EP.Checked = False
            CB_EP_OH.Checked = False
            DD_KA.Value = Nothing
        End If

    End Sub
    Private Sub CB_EP_OH_Click(sender As Object, e As EventArgs) Handles CB_EP_OH.Click

        If Not CB_EP_OH.Checked Then
            CB_EP_OH.Checked = True
        Else
            CB_EP_LO.Checked = False
            CB_EP_EP.Checked = False
            CB_EP_MA.Checked = False
            DD_KA.Value = Nothing

        End If

    End Sub


    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click

        tsm_NORM.PerformClick()

    End Sub

    ''' <summary>
    ''' Puts the form back at the top-left corner of the desktop at its design size of 1010 x 562.
    ''' x_pos and y_pos are reset first because they are form fields that hold the position.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        x_pos = 0
        y_pos = 0

        Me.SetDesktopBounds(x_pos, y_pos, 1010, 562)
        Me.WindowState = FormWindowState.Normal

    End Sub

    ''' <summary>
    ''' While StartMerker is set, a change of the check state is ignored, so L_SCHRIST does not run
    ''' during start-up.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        If StartMerker Then

        Else
            L_SCHRIST()
            ' The options drop-down is opened again, so the menu is still shown after the change.
            tsm_OPTIONEN.ShowDropDown()
        End If


    End Sub

    ''' <summary>
    ''' Entry fields switch to the active colours FARBE_AKT_V and FARBE_AKT_H and get a status hint;
    ''' Leave restores the display colours.
    ''' </summary>
    Private Sub H_DATUM_Enter(sender As Object, e As EventArgs) Handles H_DATUM.Enter
        H_DATUM.ForeColor = FARBE_AKT_V
        H_DATUM.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Druckdatum.")

    End Sub

    ''' <summary>
    ''' Enter on the date moves to the first missing-price option. The other listed keys have empty
    ''' branches and do nothing.
    ''' </summary>
    Private Sub H_DATUM_KeyDown(sender As Object, e As KeyEventArgs) Handles H_DATUM.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_NIE.Focus()

            Case 127
                ' Delete-Taste 

        End Select

    End Sub

    Private Sub H_DATUM_Leave(sender As Object, e As EventArgs) Handles H_DATUM.Leave
        H_DATUM.ForeColor = FARBE_ANZ_V
        H_DATUM.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")

    End Sub

    ''' <summary>
    ''' Check boxes only change their background while focused; the hint text explains the option.
    ''' </summary>
    Private Sub CB_NIE_Enter(sender As Object, e As EventArgs) Handles CB_NIE.Enter

        Me.iBS_SetStatusText("Aktiviert: Der fehlende Bieterpreis wird durch den niedrigsten Bieterpreis ersetzt.")
        CB_NIE.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' Up and Down move to the previous and next control of the fixed chain, and Enter acts like
    ''' Down. The chain runs from H_DATUM through the missing-price and own-price boxes, DD_KA,
    ''' CB_ZFAK and CB_BGK to CB_AGK.
    ''' </summary>
    Private Sub CB_NIE_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_NIE.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                H_DATUM.Focus()
            Case Keys.Down
                CB_HOE.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_HOE.Focus()

            Case 127
                ' Delete-Taste 

        End Select

    End Sub

    Private Sub CB_NIE_Leave(sender As Object, e As EventArgs) Handles CB_NIE.Leave
        Me.iBS_SetStatusText("")
        ' Leave restores a fixed light grey (ARGB 255, 240, 240, 240), not FARBE_ANZ_H as the date
        ' field does.
        CB_NIE.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_HOE_Enter(sender As Object, e As EventArgs) Handles CB_HOE.Enter

        Me.iBS_SetStatusText("Aktiviert: Der fehlende Bieterpreis wird durch den höchsten Bieterpreis ersetzt.")
        CB_HOE.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_HOE_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_HOE.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_NIE.Focus()
            Case Keys.Down
                CB_MIT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_MIT.Focus()

            Case 127
                ' Delete-Taste 

        End Select

    End Sub

    Private Sub CB_HOE_Leave(sender As Object, e As EventArgs) Handles CB_HOE.Leave
        Me.iBS_SetStatusText("")
        CB_HOE.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_MIT_Enter(sender As Object, e As EventArgs) Handles CB_MIT.Enter

        Me.iBS_SetStatusText("Aktiviert: Der fehlende Bieterpreis wird durch den mittleren Bieterpreis ersetzt.")
        CB_MIT.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_MIT_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_MIT.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_HOE.Focus()
            Case Keys.Down
                CB_NER.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_NER.Focus()

            Case 127
                ' Delete-Taste 

        End Select

    End Sub

    Private Sub CB_MIT_Leave(sender As Object, e As EventArgs) Handles CB_MIT.Leave
        Me.iBS_SetStatusText("")
        CB_MIT.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_NER_Enter(sender As Object, e As EventArgs) Handles CB_NER.Enter

        Me.iBS_SetStatusText("Aktiviert: Der fehlende Bieterpreis wird nicht ersetzt.")
        CB_NER.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' The last missing-price option hands focus down to the first own-price option.
    ''' </summary>
    Private Sub CB_NER_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_NER.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_MIT.Focus()
            Case Keys.Down
                CB_EP_EP.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_EP_EP.Focus()

            Case 127
                ' Delete-Taste 

        End Select

    End Sub

    Private Sub CB_NER_Leave(sender As Object, e As EventArgs) Handles CB_NER.Leave
        Me.iBS_SetStatusText("")
        CB_NER.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_EP_EP_Enter(sender As Object, e As EventArgs) Handles CB_EP_EP.Enter

        Me.iBS_SetStatusText("Aktiviert: Der kalkulierte EP der Position wird ausgegeben.")
        CB_EP_EP.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_EP_EP_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EP_EP.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_NER.Focus()
            Case Keys.Down
                CB_EP_LO.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_EP_LO.Focus()

            Case 127
                ' Delete-Taste 

        End Select

    End Sub

    Private Sub CB_EP_EP_Leave(sender As Object, e As EventArgs) Handles CB_EP_EP.Leave
        Me.iBS_SetStatusText("")
        CB_EP_EP.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_EP_LO_Enter(sender As Object, e As EventArgs) Handles CB_EP_LO.Enter

        Me.iBS_SetStatusText("Aktiviert: Der kalkulierte Lohnanteil der Position wird ausgegeben.")
        CB_EP_LO.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_EP_LO_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EP_LO.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_EP_EP.Focus()
            Case Keys.Down
                CB_EP_MA.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_EP_MA.Focus()

            Case 127
                ' Delete-Taste 

        End Select

    End Sub

    Private Sub CB_EP_LO_Leave(sender As Object, e As EventArgs) Handles CB_EP_LO.Leave
        Me.iBS_SetStatusText("")
        CB_EP_LO.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_EP_MA_Enter(sender As Object, e As EventArgs) Handles CB_EP_MA.Enter

        Me.iBS_SetStatusText("Aktiviert: Der kalkulierte Stoffanteil der Position wird ausgegeben.")
        CB_EP_MA.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_EP_MA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EP_MA.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_EP_LO.Focus()
            Case Keys.Down
                CB_EP_OH.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_EP_OH.Focus()

            Case 127
                ' Delete-Taste 

        End Select

    End Sub

    Private Sub CB_EP_MA_Leave(sender As Object, e As EventArgs) Handles CB_EP_MA.Leave
        Me.iBS_SetStatusText("")
        CB_EP_MA.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_EP_OH_Enter(sender As Object, e As EventArgs) Handles CB_EP_OH.Enter

        Me.iBS_SetStatusText("Aktiviert: Es wird kein Eigener Preis ausgegeben.")
        CB_EP_OH.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' From the last own-price option, Down and Enter move focus to the cost-type drop-down.
    ''' </summary>
    Private Sub CB_EP_OH_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EP_OH.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_EP_MA.Focus()
            Case Keys.Down
                DD_KA.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                DD_KA.Focus()

            Case 127
                ' Delete-Taste 

        End Select

    End Sub

    Private Sub CB_EP_OH_Leave(sender As Object, e As EventArgs) Handles CB_EP_OH.Leave
        Me.iBS_SetStatusText("")
        CB_EP_OH.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub DD_KA_Enter(sender As Object, e As EventArgs) Handles DD_KA.Enter
        Me.iBS_SetStatusText("Der Ansatz (Betrag/Stunden) dieser Kostenart wird als 'eigener Preis' bzw. 'Ansatz' ausgegeben.")
    End Sub

    ''' <summary>
    ''' Up and Down do not move focus here, unlike the check boxes; only Enter leaves the drop-down,
    ''' to CB_ZFAK.
    ''' </summary>
    Private Sub DD_KA_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_KA.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_ZFAK.Focus()

            Case 127
                ' Delete-Taste 

        End Select
    End Sub

    ''' <summary>
    ''' An empty cost type falls back to CB_EP_OH (no own price). Choosing a cost type unchecks
    ''' EP_LO, EP_EP, EP_MA and EP_OH. Because Checked is set in code, none of the Click handlers run.
    ''' </summary>
    Private Sub DD_KA_Leave(sender As Object, e As EventArgs) Handles DD_KA.Leave

        Me.iBS_SetStatusText("")

        If DD_KA.Value = Nothing Then
            CB_EP_OH.Checked = True

        Else
            CB_EP_LO.Checked = False
            CB_EP_MA.Checked = False
            CB_EP_EP.Checked = False
            CB_EP_OH.Checked = False

        End If

    End Sub

    Private Sub CB_ZFAK_Enter(sender As Object, e As EventArgs) Handles CB_ZFAK.Enter

        Me.iBS_SetStatusText("Aktiviert: Bei den Eigenen Preisen wird der Zuschlagsfaktor berücksichtigt.")
        CB_ZFAK.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' The factor options are plain check boxes with no Click handler, so any of them can be on at
    ''' the same time.
    ''' </summary>
    Private Sub CB_ZFAK_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_ZFAK.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                DD_KA.Focus()
            Case Keys.Down
                CB_BGK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_BGK.Focus()

            Case 127
                ' Delete-Taste 

        End Select

    End Sub

    Private Sub CB_ZFAK_Leave(sender As Object, e As EventArgs) Handles CB_ZFAK.Leave

        Me.iBS_SetStatusText("")
        CB_ZFAK.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_BGK_Enter(sender As Object, e As EventArgs) Handles CB_BGK.Enter

        Me.iBS_SetStatusText("Aktiviert: Bei den Eigenen Preisen wird der BGK Faktor berücksichtigt.")
        CB_BGK.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' CB_BGK sits between CB_ZFAK and CB_AGK in the focus chain.
    ''' </summary>
    Private Sub CB_BGK_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BGK.KeyDown

        Select Case e.KeyValue

            Case Keys.Up
                CB_ZFAK.Focus()
            Case Keys.Down
                CB_AGK.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                CB_AGK.Focus()

            Case 127
                ' Delete-Taste 

        End Select

    End Sub

    Private Sub CB_BGK_Leave(sender As Object, e As EventArgs) Handles CB_BGK.Leave

        Me.iBS_SetStatusText("")
        CB_BGK.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    ''' <summary>
    ''' Last control in the chain that gets a status hint and highlight.
    ''' </summary>
    Private Sub CB_AGK_Enter(sender As Object, e As EventArgs) Handles CB_AGK.Enter

        Me.iBS_SetStatusText("Aktiviert: Bei den Eigenen Preisen wird der AGK Faktor berücksichtigt.")
        CB_AGK.BackColor = FARBE_AKT_H

    End Sub

End Class
