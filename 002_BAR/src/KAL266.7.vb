' Runs a print dialog form. F5, F7 or Escape, and F8 trigger printing with the template designer,
' cancel or close, and printing without the designer. The chosen template comes from DD_DV: its
' value is split at "-->", and the first part names a .LST file under BAR_Global.DRUCKVORLAGEN,
' into which comments can be written. Every confirmation builds BAR_Global.ASKText with PutItemID,
' resets DollarStatus and calls ASK, and only a status of 1 counts as consent. The option controls
' share one pattern: Enter sets status text and highlight, Leave resets them, and arrow or Enter
' keys move focus along a fixed chain.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.OptionSets
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports combit.ListLabel27
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents.Report

Imports GL
Imports CYLARIA.ENTW.iBS

Partial Public Class KAL266
	Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    '---------------------------
    'Erläuterung:
    'In ProcessDialogKey bzw. ProcessCMDKey können Hotkeys, und ausschl. die ENTER-Bewegung im Raster
    'ausgeschaltet werden!
    'In allen weiteren Events werden weitere Hotkeys behandelt.
    '--------------------------

    Private Sub KAL266_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        ' When "266" is found in VerboteneVarianten nothing happens on close. The flash, the
        ' saving of variants and settings and the release of the connections run only when it is
        ' absent.
        If Not BAR_Global.VerboteneVarianten.IndexOf("266") < 0 Then

        Else

            ' Same 100 ms colour flash as F7_Click, so closing by any route shows the F7 press.
            F7.BackColor = BAR_Global.F7Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            F7.BackColor = BAR_Global.F7_FARBE_H

            L_SETZE_VG() 'ZULETZT EINGEGEBENE VARIANTEN ANZEIGEN
            L_SETZE_EF() 'ZULETZT EINGESTELLTE EINSTELLUNGEN ANZEIGEN

            ' Any exception from disposing, closing either ODBC connection or notifying the menu
            ' is swallowed, so closing the form never raises from here.
            Try

                ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
                If Not Me.Modal Then Me.Dispose()
                cnnPGMDBIBS.Close()
                cnnPGMKAIBS.Close()
                ' Only a non-modal instance reports its end to the menu through PGMEnde with the
                ' form name. A modal one leaves that to its caller.
                If Not Me.Modal Then
                    If Not AppVar.MENU Is Nothing Then
                        AppVar.MENU.PGMEnde(Me.Name)
                    Else

                    End If
                End If

            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' F5, F7 or Escape, and F8 each focus their button before PerformClick. Moving focus first
    ''' fires the Leave handler of the field being edited, so a pending comment prompt in
    ''' DRUVOR_KOM_Leave appears before the action runs. Returning True keeps the key from further
    ''' processing. Control and End fall through to the base handler unchanged.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        'Fehler aufgetreten wenn Focus in der Combobox war

        If keyData = Keys.Control Then
        ElseIf keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then
        End If

        'hier können neue HOTKEYS eingefügt werden!
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Enter becomes a Tab only for a message whose LParam is exactly 20080415. Every other Enter
    ''' press reaches the base handler untouched.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        'Weitere KEY_EVENTS
        If keyData = Keys.Enter Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            Else
            End If
        Else
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Prints with the designer. The flash restores F5's saved colour, not a fixed one.
    ''' LLDesignerAufrufen is set before L_DRUCKEN, which reads it, and a timestamp comment is
    ''' written into the template first.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        Dim a As System.Drawing.Color
        '---------------
        'CLICK anzeigen
        a = F5.BackColor
        F5.BackColor = BAR_Global.F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F5.BackColor = a
        'SCHON ANGEBEN DAS DESIGNER WERDEN SOLL [NICHT IM NEUEN FORMULAR]
        'VORSICHT: DRUCKVORLAGEN NICHT IN ALTEN FORMULAR AUFRUFEN FALLS VERSEHENTLICH COMMENT GESPEICHERT WERDEN SOLLTE!!
        LLDesignerAufrufen = True
        Try

            Dim DVorlagenName() As String
            ' Element 0 is the template file name without extension. A value without "-->" is used
            ' whole. A missing value throws, and the Catch below skips only the comment step.
            DVorlagenName = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

            Dim LLKOM As New GL.LLKommentar
            Dim kommentar As String = ""
            ' The date is turned into a string in the current culture format. Substring(0, 10) and
            ' Substring(11, 5) assume a 10-character date, a space and then hours and minutes. The
            ' stamp then reads "[user · date · HH:mm]". A shorter format throws, and the comment
            ' is skipped.
            Dim datum As String = DateTime.Now
            LLKOM.SchreibeKommentar(BAR_Global.DRUCKVORLAGEN & "\" & DVorlagenName(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, "[" & AppVar.BENUTZER & " · " & datum.Substring(0, 10) & " · " & datum.Substring(11, 5) & "]", kommentar)

        Catch ex As Exception

        End Try

        ' Printing runs even when writing the comment failed, because the Try block ends before
        ' it. Afterwards drucken_aktiv is cleared and the progress display is switched off with
        ' "AUS" and 0.
        L_DRUCKEN()
        drucken_aktiv = False
        L_PB_ANZ("AUS", 0)

        'und weiter gehts!!!


    End Sub

    ''' <summary>
    ''' While drucken_aktiv is True, a press of F7 or Escape only clears that flag and leaves the
    ''' form open. A press when it is False closes the form.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H

        If drucken_aktiv = True Then
            drucken_aktiv = False
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Prints without the designer. LLDesignerAufrufen must be False before L_DRUCKEN reads it.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = BAR_Global.F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F8.BackColor = BAR_Global.F8_FARBE_H
        'SCHON ANGEBEN DAS DESIGNER WERDEN SOLL [NICHT IM NEUEN FORMULAR]
        'VORSICHT: DRUCKVORLAGEN NICHT IN ALTEN FORMULAR AUFRUFEN FALLS VERSEHENTLICH COMMENT GESPEICHERT WERDEN SOLLTE!!
        LLDesignerAufrufen = False
        L_DRUCKEN()
    End Sub

    Private Sub F8_MouseDown(sender As Object, e As MouseEventArgs) Handles F8.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                ' A right click on F8 opens the designer path through F5. F5 is enabled only for
                ' administrators or with LL_MitDesigner, as in L_START, and PerformClick does
                ' nothing on a disabled button.
                F5.Enabled = AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner
                LLDesignerAufrufen = True
                F5.PerformClick()
                Exit Sub
            ' A left click routes through F8.PerformClick, which sets the flag to False again.
            ' Middle and other buttons do nothing.
            Case Windows.Forms.MouseButtons.Left
                LLDesignerAufrufen = False
                F8.PerformClick()
                Exit Sub
            Case Else
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Hides the template dropdown and widens the comment field over its space. The field starts at
    ''' DD_DV's X position, and its width grows by DD_DV's width. DRUVOR_KOM_Leave undoes this with
    ''' the fixed values 337 and 160, so those must match the designer layout.
    ''' </summary>
    Private Sub DRUVOR_KOM_Enter(sender As Object, e As EventArgs) Handles DRUVOR_KOM.Enter
        DD_DV.Hide()
        DRUVOR_KOM.Location = New System.Drawing.Point(DD_DV.Location.X, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = DD_DV.Width + DRUVOR_KOM.Width
        LB_Druckvorlagen.Text = "Kommentar zu der aktuellen Druckvorlage"
        DRUVOR_KOM.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        DRUVOR_KOM.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Zusatzkommentar für diese Druckvorlage eingeben, dann mit 'Enter' auslösen.")

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up, Down and Enter all leave the comment field toward F8, which triggers the Leave prompt.
    ''' The other listed keys are left to the control.
    ''' </summary>
    Private Sub DRUVOR_KOM_KeyDown(sender As Object, e As KeyEventArgs) Handles DRUVOR_KOM.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                'Up-Arrow!
                F8.Focus()
            Case Keys.Down
                'Down-Arrow!
                F8.Focus()
            Case Keys.Right
                'Right-Arrow!
            Case Keys.Left
                'Left-Arrow!
            Case Keys.Next
                'Page-Down!
            Case Keys.Home
                'Home!
            Case Keys.Enter
                F8.Focus()
            Case Keys.End
        End Select
    End Sub

    ''' <summary>
    ''' Restores the normal layout first, then asks whether to store the typed text in the template.
    ''' The template name is read from DD_DV while it is still hidden.
    ''' </summary>
    Private Sub DRUVOR_KOM_Leave(sender As Object, e As EventArgs) Handles DRUVOR_KOM.Leave
        DRUVOR_KOM.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        Dim DVorlagenName() As String
        DVorlagenName = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

        DRUVOR_KOM.Location = New System.Drawing.Point(337, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = 160
        DD_DV.Show()
        LB_Druckvorlagen.Text = "Druckvorlagen"

        'Nachfrage ob übernommen werden soll?!!!

        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Soll der eingegebene Kommentar")
        PutItemID(BAR_Global.ASKText, "T1", "'" & DRUVOR_KOM.Text & "'")
        PutItemID(BAR_Global.ASKText, "T2", "in der Druckvorlage")
        PutItemID(BAR_Global.ASKText, "T3", "'" & DVorlagenName(0) & "'")
        PutItemID(BAR_Global.ASKText, "T4", "übernommen werden?")
        PutItemID(BAR_Global.ASKText, "T5", "")
        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "Nein")
        PutItemID(BAR_Global.ASKText, "B2", "")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")
        PutItemID(BAR_Global.ASKText, "BI", "?")

        ' DollarStatus is reset before ASK so that a 1 left by an earlier prompt cannot count as
        ' consent here. Any answer other than 1 skips the write.
        BAR_Global.DollarStatus = 0
        ASK()
        If BAR_Global.DollarStatus = 1 Then
            'weiterlaufen
        Else
            Exit Sub
        End If


        Dim LLKOM As New GL.LLKommentar
        Dim kommentar As String = ""
        ' Writes the field text unchanged into the .LST file, with no user or time stamp, unlike
        ' F5_Click.
        LLKOM.SchreibeKommentar(BAR_Global.DRUCKVORLAGEN & "\" & DVorlagenName(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, kommentar)

    End Sub

    ''' <summary>
    ''' Asks the same question as DRUVOR_KOM_Leave. After a confirmed write it also empties the
    ''' comment field and reloads the template list with L_HOLE_DV.
    ''' </summary>
    Private Sub B_KOMMENTAR_Click(sender As Object, e As EventArgs)
        Dim DVorlagenName() As String
        DVorlagenName = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)


        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Soll der eingegebene Kommentar")
        PutItemID(BAR_Global.ASKText, "T1", "'" & DRUVOR_KOM.Text & "'")
        PutItemID(BAR_Global.ASKText, "T2", "in der Druckvorlage")
        PutItemID(BAR_Global.ASKText, "T3", "'" & DVorlagenName(0) & "'")
        PutItemID(BAR_Global.ASKText, "T4", "übernommen werden?")
        PutItemID(BAR_Global.ASKText, "T5", "")
        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "Nein")
        PutItemID(BAR_Global.ASKText, "B2", "")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")
        PutItemID(BAR_Global.ASKText, "BI", "?")

        BAR_Global.DollarStatus = 0
        ASK()
        If BAR_Global.DollarStatus = 1 Then
            'weiterlaufen
        Else
            Exit Sub
        End If


        Dim LLKOM As New GL.LLKommentar
        Dim kommentar As String = ""
        LLKOM.SchreibeKommentar(BAR_Global.DRUCKVORLAGEN & "\" & DVorlagenName(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, kommentar)

        DRUVOR_KOM.Text = ""
        L_HOLE_DV()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        BAR_Subs.RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        GL.GLModule.HardCopy(Me)
    End Sub

    ''' <summary>
    ''' The form is disabled while the modal dialog is open. Finally re-enables it even when
    ''' ShowDialog fails, and the error is reported through Fehlermeldung.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click
        Dim DD As New QUICKY

        DD.QUICKY_NAM = Me.Name
        DD.QUICKY_BEZ = "266" & vbNewLine & "E F B  Preis 2" 'NAME unter dem im Quicky angezeigt werden soll
        DD.ShowInTaskbar = False
        Try
            Me.Enabled = False
            DD.AutoScroll = True
            DD.ShowInTaskbar = False
            DD.ShowDialog()
            DD.Dispose()
        Catch ex As Exception
            Dim DDD As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' An empty FolgeProgramm keeps the user here with focus on F8. Otherwise F7 is clicked to
        ' close the form, but if drucken_aktiv is True that click only clears the flag.
        If BAR_Global.FolgeProgramm = "" Then
            'ins Projekt gehen!
            F8.Focus()
        Else
            'neues Programm aufrufen
            F7.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Reads the single KAVOR row for PROGRAMM "GLOBAL" and BENUTZER "ALLE". From its DRVOR item
    ''' list, the "INFO" entry gives a folder, and PROGRAMM_INFO becomes that folder plus "\" and
    ''' Me_Text. With no row, a notice is shown and the window is not opened. A database exception
    ''' is swallowed, and the window then opens with whatever PROGRAMM_INFO held before.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs)
        Dim oCmd As New OdbcCommand
        oCmd.Parameters.Clear()
        Try
            oCmd.Connection = cnnPGMKAIBS
            oCmd.CommandText =
                "SELECT * FROM KAVOR " &
                "WHERE PROGRAMM = ? " &
                "and BENUTZER = ?"

            ' ODBC binds "?" placeholders by position, not by parameter name, so these Add calls
            ' must stay in the same order as the placeholders.
            oCmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            oCmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

            oCmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = oCmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim KAVOR As String = ""
            If dtKAVOR.Rows.Count = 0 Then

                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
                ASK()
                Exit Sub
            Else
                KAVOR = dtKAVOR.Rows(0).Item("DRVOR")
                BAR_Global.PROGRAMM_INFO = GL.iBSStr(GL.GetItemID(KAVOR, "INFO")).Trim & "\" & Me_Text
            End If

        Catch ex As Exception
        Finally
            If Not oCmd Is Nothing Then oCmd.Dispose()
        End Try

        Dim DD As New ANZINFO
        ' As an owned form the info window stays above this form and is minimised and closed with
        ' it. Show is non-modal, so this handler returns at once.
        Me.AddOwnedForm(DD)
        DD.ShowInTaskbar = True
        DD.Text = Me.Text
        Try

            DD.Show()
            DD.Activate()
        Catch ex As Exception
            Dim DDD As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Output 2008 cannot be turned off. Clearing the box shows a notice and checks it again.
    ''' </summary>
    Private Sub CB_2008_Click(sender As Object, e As EventArgs) Handles CB_2008.Click
        If Not CB_2008.Checked Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Momentan ist nur die Ausgabe '2008' möglich!")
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
            ASK()
            CB_2008.Checked = True
        Else

        End If
    End Sub

    ''' <summary>
    ''' The output formats PDF, VOR, DRD, DRW and EXL behave like one choice. Clearing a checked box
    ''' forces it back on, and checking one clears the other four. So at least one stays selected.
    ''' </summary>
    Private Sub CB_PDF_Click(sender As Object, e As EventArgs) Handles CB_PDF.Click
        If Not CB_PDF.Checked Then
            'einschalten
            CB_PDF.Checked = True
        Else
            'ausschalten (blind, einfach so)
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            'wenn NICHT Projekt wird hier abgebrochen!
            If BAR_Global.BAUAKTE = "" Then
                Exit Sub
            End If
            If CB_PDF.Checked = True Then
                CB_BA.Enabled = True
            Else
                CB_BA.Enabled = False
            End If

        End If   'irgendein Checkbox ist an!
    End Sub

    Private Sub CB_VOR_Click(sender As Object, e As EventArgs) Handles CB_VOR.Click
        If Not CB_VOR.Checked Then
            'einschalten
            CB_VOR.Checked = True
        Else
            'ausschalten
            CB_PDF.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_EXL.Checked = False
            'wenn NICHT Projekt wird hier abgebrochen!
            If BAR_Global.BAUAKTE = "" Then
                Exit Sub
            End If
            CB_BA.Enabled = False
        End If   'irgendein Checkbox ist an!
    End Sub

    Private Sub CB_DRD_Click(sender As Object, e As EventArgs) Handles CB_DRD.Click
        If Not CB_DRD.Checked Then
            'einschalten
            CB_DRD.Checked = True
        Else
            'ausschalten
            CB_DRW.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            CB_BA.Enabled = False
        End If   'irgendein Checkbox ist an!
    End Sub

    Private Sub CB_DRW_Click(sender As Object, e As EventArgs) Handles CB_DRW.Click
        If Not CB_DRW.Checked Then
            'einschalten
            CB_DRW.Checked = True
        Else
            'ausschalten
            CB_DRD.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            CB_BA.Enabled = False
        End If   'irgendein Checkbox ist an!
    End Sub

    Private Sub CB_EXL_Click(sender As Object, e As EventArgs) Handles CB_EXL.Click
        If Not CB_EXL.Checked Then
            'einschalten
            CB_EXL.Checked = True
        Else
            'ausschalten

            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_BA.Enabled = False
        End If   'irgendein Checkbox ist an!
    End Sub

    ''' <summary>
    ''' Focus pattern shared by the option boxes: highlight colour and status text on Enter. On
    ''' Leave the status is cleared and the colour reset to the fixed ARGB (255, 240, 240, 240), not
    ''' to a saved colour.
    ''' </summary>
    Private Sub CB_2008_Enter(sender As Object, e As EventArgs) Handles CB_2008.Enter
        iBS_SetStatusText("Jahr der Ausgabe")
        Me.Refresh()
        CB_2008.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Down or Enter follows the chain CB_2008, CB_NUA, CB_NU4, CB_SCHUETTELN, H_VNR. Up steps back
    ''' one box, and on CB_2008 it refocuses the same box.
    ''' </summary>
    Private Sub CB_2008_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_2008.KeyDown
        Select Case e.KeyValue
            Case Keys.Up

                'Up-Arrow!
                CB_2008.Focus()
            Case Keys.Down
                'Down-Arrow!
                CB_NUA.Focus()
            Case Keys.Right
                'Right-Arrow!
            Case Keys.Left
                'Left-Arrow!
            Case Keys.Next
                'Page-Down!
            Case Keys.Home
                'Home!
            Case Keys.Enter
                CB_NUA.Focus()
            Case Keys.End

        End Select
    End Sub

    Private Sub CB_2008_Leave(sender As Object, e As EventArgs) Handles CB_2008.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_2008.BackColor = System.Drawing.Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_NUA_Enter(sender As Object, e As EventArgs) Handles CB_NUA.Enter
        ' This status text states that the NU split applies only to output 2008, which
        ' CB_2008_Click keeps forced on.
        iBS_SetStatusText("Aktiviert: NU Leistung wird aufgeteilt wie bei 'Ziel-EP's' [Nur Ausgabe 2008!].")
        Me.Refresh()
        CB_NUA.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub CB_NUA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_NUA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                'Up-Arrow!
                CB_2008.Focus()
            Case Keys.Down
                'Down-Arrow!
                CB_NU4.Focus()
            Case Keys.Right
                'Right-Arrow!
            Case Keys.Left
                'Left-Arrow!
            Case Keys.Next
                'Page-Down!
            Case Keys.Home
                'Home!
            Case Keys.Enter
                CB_NU4.Focus()
            Case Keys.End

        End Select
    End Sub

    Private Sub CB_NUA_Leave(sender As Object, e As EventArgs) Handles CB_NUA.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_NUA.BackColor = System.Drawing.Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_NU4_Enter(sender As Object, e As EventArgs) Handles CB_NU4.Enter
        iBS_SetStatusText("Aktiviert: Wenn der EP gleich den Sonstigen Kosten ist, die Sonstigen Kosten nicht drucken")
        Me.Refresh()
        CB_NU4.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up returns to CB_NUA. Down and Enter continue to CB_SCHUETTELN, so this box sits between
    ''' them in the chain.
    ''' </summary>
    Private Sub CB_NU4_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_NU4.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                'Up-Arrow!
                CB_NUA.Focus()
            Case Keys.Down
                'Down-Arrow!
                CB_SCHUETTELN.Focus()
            Case Keys.Right
                'Right-Arrow!
            Case Keys.Left
                'Left-Arrow!
            Case Keys.Next
                'Page-Down!
            Case Keys.Home
                'Home!
            Case Keys.Enter
                CB_SCHUETTELN.Focus()

            Case Keys.End

        End Select
    End Sub

    Private Sub CB_NU4_Leave(sender As Object, e As EventArgs) Handles CB_NU4.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_NU4.BackColor = System.Drawing.Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_SCHUETTELN_Enter(sender As Object, e As EventArgs) Handles CB_SCHUETTELN.Enter
        iBS_SetStatusText("Aktiviert: Die EP's der Positionen werden mit den ermittelten Faktoren bewertet.")
        Me.Refresh()
        CB_SCHUETTELN.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Last checkbox in the chain. Down and Enter hand focus to the H_VNR text field, and Up goes
    ''' back to CB_NU4.
    ''' </summary>
    Private Sub CB_SCHUETTELN_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_SCHUETTELN.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                'Up-Arrow!
                CB_NU4.Focus()
            Case Keys.Down
                'Down-Arrow!
                H_VNR.Focus()
            Case Keys.Right
                'Right-Arrow!
            Case Keys.Left
                'Left-Arrow!
            Case Keys.Next
                'Page-Down!
            Case Keys.Home
                'Home!
            Case Keys.Enter
                H_VNR.Focus()

            Case Keys.End

        End Select
    End Sub

    Private Sub CB_SCHUETTELN_Leave(sender As Object, e As EventArgs) Handles CB_SCHUETTELN.Leave
        iBS_SetStatusText("")
        Me.Refresh()
        CB_SCHUETTELN.BackColor = System.Drawing.Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' H_VNR is highlighted through its Appearance colours, like DRUVOR_KOM, instead of BackColor
    ''' as the checkboxes are.
    ''' </summary>
    Private Sub H_VNR_Enter(sender As Object, e As EventArgs) Handles H_VNR.Enter
        H_VNR.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        H_VNR.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Vergabenummer für dieses Projekt.")
        Me.Refresh()
    End Sub

End Class
