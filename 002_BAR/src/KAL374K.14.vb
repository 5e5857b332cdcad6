' A form for choosing a range of positions by ordinal levels 5 down to 1 plus a position field,
' and for starting an Excel-based export when F8 is pressed. Each level field is skipped if its
' global digit count G_OZSTn is zero. On leaving a field, its value is left-padded with zeros and
' copied into the matching _BIS field if that is empty. F8 checks that the macro file named in
' DNAME exists, deletes the per-project, per-user temp output file, and then calls L_NR,
' L_SETZE_VG and L_EXPORT in that order. F7 or Escape end the form through L_ENDE, which runs
' L_SETZE_VG before closing; FormClosed then releases the connections and tells the menu the
' program has ended.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports System.Math
Imports GL

Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Allgemeine Deklarationen"
    ''' <summary>
    ''' Besides being the form's label text, this string is appended after a backslash to the INFO
    ''' directory in tsm_INFO_Click to form PROGRAMM_INFO.
    ''' </summary>
    Dim Me_Text As String = "374K Auswertung Cyrovex [19.02.2021]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Connection for the KAVOR settings query in tsm_INFO_Click; both connections are closed in
    ''' FormClosed only when "374" is not in VerboteneVarianten.
    ''' </summary>
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection
    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0
    Dim daGLFIRMA As New System.Data.Odbc.OdbcDataAdapter
    Dim dtGLFIRMA As New System.Data.DataTable
    Dim daGLRTFTEXT As New System.Data.Odbc.OdbcDataAdapter
    Dim dtGLRTFTEXT As New System.Data.DataTable
    Dim daGLME As New System.Data.Odbc.OdbcDataAdapter
    Dim dtGLME As New System.Data.DataTable
    Dim daKAVOR As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKAVOR As New System.Data.DataTable
    Dim daKABPRO As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABPRO As New System.Data.DataTable
    Dim cbKABPRO As New System.Data.Odbc.OdbcCommandBuilder
    Dim daKABPRZ As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABPRZ As New System.Data.DataTable
    Dim daKABPRA As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABPRA As New System.Data.DataTable
    Dim cbKABPRA As New System.Data.Odbc.OdbcCommandBuilder
    Dim daKABPRN As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABPRN As New System.Data.DataTable

    Dim daKABTL As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABTL As New System.Data.DataTable

    Dim daKABEKT As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABEKT As New System.Data.DataTable

    Dim daKABMEK As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABMEK As New System.Data.DataTable
    Dim cbKABMEK As New System.Data.Odbc.OdbcCommandBuilder
    Dim daKABMED As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABMED As New System.Data.DataTable

    Dim daKABPOS As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABPOS As New System.Data.DataTable
    Dim cbKABPOS As New System.Data.Odbc.OdbcCommandBuilder
    Dim dtEX As New System.Data.DataTable

    Dim dtPA As New System.Data.DataTable
    Dim drPA As DataRow = dtPA.NewRow
    Dim P_TRE As Boolean = True

    ''' <summary>
    ''' True until the first Paint. Until then, tsm_SCHRIST_CheckedChanged ignores changes, so
    ''' setting the checkbox during start-up does not run L_SCHRIST.
    ''' </summary>
    Dim StartMerker As Boolean = True

    Dim st5_akt As String = ""
    Dim st4_akt As String = ""
    Dim st3_akt As String = ""
    Dim st2_akt As String = ""
    Dim st1_akt As String = ""
    Dim pos_akt As String = ""
    Dim ind_akt As String = ""
    Dim mwst_satz As Decimal = 19
    Dim nachlass As Decimal = 0
    Dim poanz_merker As Integer = 0
    Dim anzpo As Integer = 0
    Dim anzfe As Integer = 0
    Dim LetzteOZ As String = ""
    ''' <summary>
    ''' Set in F8_Click before L_EXPORT is called, so the methods run afterwards see the path of the
    ''' freshly cleared output file through this field.
    ''' </summary>
    Dim Pfadname As String = ""
    Dim D2 As String = ""

    ''' <summary>
    ''' While True, one F7 or Escape press only resets this flag and returns; the form closes on the
    ''' next press.
    ''' </summary>
    Dim DruckenAktiv As Boolean = False
    Dim AnzKA As Integer = 0

    Dim Summe1 As Decimal = 0
    Dim DSumme As Decimal = 0

#End Region

    Public Sub New()

        InitializeComponent()

    End Sub


#Region "Form Allgemeine Ereignisse"
    ''' <summary>
    ''' L_SETZE_VG is called before Close because FormClosed disposes the form, so it must run while
    ''' the controls still exist.
    ''' </summary>
    Private Sub L_ENDE()

        L_SETZE_VG()
        Me.Close()

    End Sub
    Private Sub KAL374K_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        ' Disposal and closing the connections are skipped entirely when the variant "374" is
        ' listed in VerboteneVarianten.
        If VerboteneVarianten.IndexOf("374") < 0 Then

            ' Any exception from Dispose is swallowed so the connections below are still closed.
            Try
                Me.Dispose()
            Catch ex As Exception

            End Try

            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()

        End If

        ' Only a modeless instance reports its end to the menu, and only when a menu object is
        ' set; a form shown modally returns straight to its caller.
        If Me.Modal = False Then
            If AppVar.MENU IsNot Nothing Then
                AppVar.MENU.PGMEnde(Me.Name)
            End If
        End If

    End Sub
    Private Sub KAL374K_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint

        ' Runs once, on the first paint: focus goes to POS_VON and the start-up flag is cleared.
        If StartMerker = True Then
            StartMerker = False
            POS_VON.Focus()
        End If

    End Sub

    Private Sub KAL374K_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Button flash: set the pressed colour, repaint at once, block the UI for 100 ms, then
        ' restore the normal colour. F7_Click and F8_Click use the same pattern.
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        L_START()

        ' Translation runs after L_START so that any control text set there is translated too.
        GL.iBSTranslate.iBSTranslateControl(Me)

    End Sub
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' Escape and F7 both act as the F7 button. Returning True marks the key as handled, so it
        ' is not passed on to the focused control.
        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            Call F7.PerformClick()
            Return True
        End If

        If keyData = Keys.F8 Then
            F8.Focus()
            Call F8.PerformClick()
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Enter becomes a Tab only when the message's LParam carries this exact value; any
            ' other Enter takes the default path.
            If msg.LParam.ToInt32() = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region


#Region "Steuerbuttons A B C D E F"
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' Checked after the flash so the button still gives visual feedback when the press only
        ' clears DruckenAktiv.
        If DruckenAktiv = True Then
            DruckenAktiv = False
            Exit Sub
        End If
        L_ENDE()

    End Sub
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        ' The first guard catches an empty macro name, the second a name with no file behind it.
        ' Both show a single-line ASK dialog with one OK button and leave without touching the
        ' output file.
        If DNAME.Value = "" Then
            ASKText = ""
            ' ASKText is rebuilt on every use: T0–T5 are text lines, B0–B5 button captions and BI
            ' the icon code, and DollarStatus is reset to 0 before ASK is called.
            PutItemID(ASKText, "T0", "Ein Excelmakro muss vorhanden sein!")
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
        End If

        If System.IO.File.Exists(DNAME.Value) = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Excelmakro '" & DNAME.Value & "' ist nicht vorhanden!")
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
        End If

        '***********************************************************************************************************
        'Erst Ausgabedatei bereinigen
        '***********************************************************************************************************
        Pfadname = TMPDIR & "\Cyrovexliste_Projekt_" & PROJEKT_NR & "_" & AppVar.BENUTZER

        ' The output path has no extension and is built from TMPDIR, PROJEKT_NR and the user name;
        ' for project 4711 and user ABC it ends in "_Projekt_4711_ABC". An existing file is
        ' deleted first, so the export never starts on top of an old result.
        Try
            If System.IO.File.Exists(Pfadname) = True Then
                System.IO.File.Delete(Pfadname)
            End If
        Catch sx As Exception

            ' If deletion fails, for example because another program holds the file, the user is
            ' told the path and the export is not started.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Zugriff auf die temporäre Ausgabedatei:")
            PutItemID(ASKText, "T1", Pfadname)
            PutItemID(ASKText, "T2", "Die Ausgabedatei wird eventuell von einem anderen Programm benutzt!")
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

        End Try

        ' L_NR runs before the F8 flash and before L_SETZE_VG and L_EXPORT; this order is kept so
        ' the export runs last.
        L_NR()

        F8.BackColor = F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H

        L_SETZE_VG()
        L_EXPORT()

    End Sub
#End Region


#Region "Form Toolstrip MenuStrip"
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click

        L_ENDE()
    End Sub
    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click

        RECHNER()

    End Sub
    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click

        EDITOR()

    End Sub
    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click

        Call GLModule.HardCopy(Me)

    End Sub
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        Dim sCommand As New System.Data.Odbc.OdbcCommand

        sCommand.Parameters.Clear()

        Try

            sCommand.Connection = cnnPGMKAIBS

            ' ODBC uses positional "?" markers, so the two parameters must be added in this order:
            ' PROGRAMM first, then BENUTZER.
            sCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            sCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            sCommand.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

            sCommand.CommandType = CommandType.Text

            daKAVOR.SelectCommand = sCommand

            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            Dim xINFO As String = ""

            ' Without a global settings row there is no INFO directory, so a dialog with icon code
            ' "F" is shown and no info window opens.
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
                Call ASK()
                Exit Sub

            End If

            ' Only the first matching row is used. DRVOR holds tagged items, from which the INFO
            ' entry is read by GetItemID, then passed through iBSStr and trimmed.
            xINFO = dtKAVOR.Rows(0).Item("DRVOR")
            PROGRAMM_INFO = GLModule.iBSStr(UFModule.GetItemID(xINFO, "INFO")).Trim & "\" & Me_Text

        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(True))
            Dim f As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally

            If Not sCommand Is Nothing Then
                sCommand.Dispose()
            End If

        End Try

        ' The info window is modeless and owned by this form, so it is minimized and closed along
        ' with it but does not block input here.
        Dim anzinfoform As New ANZINFO
        Me.AddOwnedForm(anzinfoform)
        anzinfoform.ShowInTaskbar = True
        anzinfoform.Text = Me.Text
        Try
            anzinfoform.Show()
            anzinfoform.Activate()
        Catch ex As Exception
            Dim st As New StackTrace(New StackFrame(True))
            Dim f As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

    End Sub
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click

        tsm_NORM.PerformClick()

    End Sub
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        ' Resets the form to 1010 x 700 at the top-left corner of the desktop. WindowState is set
        ' to Normal before SetDesktopBounds so the bounds apply to a non-maximized window.
        x_pos = 0
        y_pos = 0
        Me.Width = 1010
        Me.Height = 700
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)

    End Sub
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        ' Ignored until the first Paint has cleared StartMerker.
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        ' Opens the options drop-down again after the toggle, so several options can be changed in
        ' a row.
        tsm_OPTIONEN.ShowDropDown()

    End Sub
#End Region


#Region "WELDELOR Auswahl des Saatzes"

    Private Sub L_SCHALTEN()


    End Sub

#End Region


#Region "Ordnungszahl Stufe 5"
    Private Sub ST5_VON_Enter(sender As Object, e As EventArgs) Handles ST5_VON.Enter

        L_SCHALTEN()

        ' A level with digit count 0 is not used; focus moves on at once. If every level is 0,
        ' focus cascades from ST5 through each level down to POS_VON.
        If G_OZST5 = 0 Then
            ST4_VON.Focus()
            Exit Sub
        End If

        iBS_SetStatusText("Positionsnummer")
        ST5_VON.Appearance.ForeColor = FARBE_AKT_V
        ST5_VON.Appearance.BackColor = FARBE_AKT_H
        ' MaxLength limits input to the level's digit count, so the padding loop on Leave only
        ' ever adds zeros and never shortens the value.
        ST5_VON.MaxLength = G_OZST5

    End Sub
    Private Sub ST5_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST5_VON.KeyDown
        Select Case e.KeyValue
            ' Up on the top level keeps focus where it is; Down and Enter both move to the next
            ' lower level.
            Case Keys.Up
                ST5_VON.Focus()
            Case Keys.Down
                ST4_VON.Focus()
            Case Keys.Right
            ' These keys have no action here, so they keep their default behaviour in the editor.
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ST4_VON.Focus()
            ' F16 acts as the F7 button, so the exit path is also reachable from this field.
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub
    Private Sub ST5_VON_Leave(sender As Object, e As EventArgs) Handles ST5_VON.Leave

        iBS_SetStatusText("")
        ST5_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST5_VON.Appearance.BackColor = FARBE_ANZ_H

        ' An empty field stays empty. Otherwise zeros are prefixed until the length reaches
        ' G_OZST5; with G_OZST5 = 3, an input of "7" becomes "007".
        If Not (ST5_VON.Value = "") Then
            Do While ST5_VON.TextLength < G_OZST5
                ST5_VON.Value = (0) & ST5_VON.Value
            Loop
        End If
        ' Runs after padding, so an empty upper bound receives the padded value, and a single
        ' entry becomes a range of one, such as "007" to "007".
        If ST5_BIS.Value = "" Then ST5_BIS.Value = ST5_VON.Value

    End Sub
#End Region


#Region "Ordnungszahl Stufe 4"
    Private Sub ST4_VON_Enter(sender As Object, e As EventArgs) Handles ST4_VON.Enter

        L_SCHALTEN()

        ' Same rules as level 5: a zero digit count skips on to level 3, and MaxLength is set from
        ' G_OZST4.
        If G_OZST4 = 0 Then
            ST3_VON.Focus()
            Exit Sub
        End If

        iBS_SetStatusText("Positionsnummer")
        ST4_VON.Appearance.ForeColor = FARBE_AKT_V
        ST4_VON.Appearance.BackColor = FARBE_AKT_H
        ST4_VON.MaxLength = G_OZST4

    End Sub
    Private Sub ST4_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST4_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST5_VON.Focus()
            Case Keys.Down
                ST3_VON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ST3_VON.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub
    Private Sub ST4_VON_Leave(sender As Object, e As EventArgs) Handles ST4_VON.Leave

        iBS_SetStatusText("")
        ST4_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST4_VON.Appearance.BackColor = FARBE_ANZ_H

        ' Left-pads with zeros to G_OZST4 digits; with G_OZST4 = 2, an input of "5" becomes "05".
        ' An empty ST4_BIS then takes the padded value.
        If Not (ST4_VON.Value = "") Then
            Do While ST4_VON.TextLength < G_OZST4
                ST4_VON.Value = (0) & ST4_VON.Value
            Loop
        End If
        If ST4_BIS.Value = "" Then ST4_BIS.Value = ST4_VON.Value

    End Sub
#End Region


#Region "Ordnungszahl Stufe 3"
    Private Sub ST3_VON_Enter(sender As Object, e As EventArgs) Handles ST3_VON.Enter

        L_SCHALTEN()

        ' A zero digit count skips on to level 2.
        If G_OZST3 = 0 Then
            ST2_VON.Focus()
            Exit Sub
        End If

        iBS_SetStatusText("Positionsnummer")
        ST3_VON.Appearance.ForeColor = FARBE_AKT_V
        ST3_VON.Appearance.BackColor = FARBE_AKT_H
        ST3_VON.MaxLength = G_OZST3

    End Sub
    Private Sub ST3_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST3_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST4_VON.Focus()
            Case Keys.Down
                ST2_VON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ST2_VON.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub
    Private Sub ST3_VON_Leave(sender As Object, e As EventArgs) Handles ST3_VON.Leave

        iBS_SetStatusText("")
        ST3_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST3_VON.Appearance.BackColor = FARBE_ANZ_H

        ' Left-pads to G_OZST3 digits, then copies the value into ST3_BIS if that field is empty.
        If Not (ST3_VON.Value = "") Then
            Do While ST3_VON.TextLength < G_OZST3
                ST3_VON.Value = (0) & ST3_VON.Value
            Loop
        End If
        If ST3_BIS.Value = "" Then ST3_BIS.Value = ST3_VON.Value

    End Sub
#End Region


#Region "Ordnungszahl Stufe 2"
    Private Sub ST2_VON_Enter(sender As Object, e As EventArgs) Handles ST2_VON.Enter

        L_SCHALTEN()

        ' A zero digit count skips on to level 1.
        If G_OZST2 = 0 Then
            ST1_VON.Focus()
            Exit Sub
        End If

        iBS_SetStatusText("Positionsnummer")
        ST2_VON.Appearance.ForeColor = FARBE_AKT_V
        ST2_VON.Appearance.BackColor = FARBE_AKT_H
        ST2_VON.MaxLength = G_OZST2
        ' Repaints at once so the active colours show straight away.
        Me.Refresh()

    End Sub
    Private Sub ST2_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST2_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST3_VON.Focus()
            Case Keys.Down
                ST1_VON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                ST1_VON.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub
    Private Sub ST2_VON_Leave(sender As Object, e As EventArgs) Handles ST2_VON.Leave
        iBS_SetStatusText("")
        ST2_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST2_VON.Appearance.BackColor = FARBE_ANZ_H
        ' Left-pads to G_OZST2 digits, then fills an empty ST2_BIS with the padded value.
        If Not (ST2_VON.Value = "") Then
            Do While ST2_VON.TextLength < G_OZST2
                ST2_VON.Value = (0) & ST2_VON.Value
            Loop
        End If
        If ST2_BIS.Value = "" Then ST2_BIS.Value = ST2_VON.Value
    End Sub
#End Region


#Region "Ordnungszahl Stufe 1"
    Private Sub ST1_VON_Enter(sender As Object, e As EventArgs) Handles ST1_VON.Enter

        L_SCHALTEN()

        ' A zero digit count sends focus straight to POS_VON, the field after the lowest level.
        If G_OZST1 = 0 Then
            POS_VON.Focus()
            Exit Sub
        End If

        iBS_SetStatusText("Positionsnummer")
        ST1_VON.Appearance.ForeColor = FARBE_AKT_V
        ST1_VON.Appearance.BackColor = FARBE_AKT_H
        ST1_VON.MaxLength = G_OZST1

    End Sub
    ''' <summary>
    ''' Down and Enter leave the level fields for POS_VON, Up returns to level 2, and F16 acts as
    ''' F7.
    ''' </summary>
    Private Sub ST1_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles ST1_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ST2_VON.Focus()
            Case Keys.Down
                POS_VON.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                POS_VON.Focus()
            Case Keys.F16
                F7.PerformClick()
        End Select
    End Sub

#End Region


End Class
