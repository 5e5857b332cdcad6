' Lets the user print a price list from the calculation data and stores the form's settings per
' user. Load runs L_START. It checks access, opens the two ODBC connections, then calls the
' L_HOLE_ routines and lists the installed printers. F8 prints through L_DRUCKEN after a
' confirmation when VA quantities are selected. F5 and a right click on F8 do the same with
' LLDesignerAufrufen set to True, after stamping the chosen .LST template with a comment. F7 or
' Escape ends through L_ENDE, which saves the settings into the user's KAVOR row before the
' connections close. The handlers share StartMerker, drucken_aktiv and LLDesignerAufrufen.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports GL.ADO_DB
Imports GL.UFModule
Imports GL.iBSVariable
Imports GL

Partial Public Class KAL285
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Gives every data adapter, table and work field an empty or zero value before
    ''' InitializeComponent, so L_START and the handlers never meet a Nothing reference.
    ''' </summary>
    Public Sub New()
        Me_Text = "285 Druck Preisspiegel [03.03.2024]"
        AppVar = New AppVariable
        AppFarbe = New AppFarben
        cnnPGMDBIBS = New System.Data.Odbc.OdbcConnection
        cnnPGMKAIBS = New System.Data.Odbc.OdbcConnection
        x_pos = 0
        y_pos = 0
        daGLFIRMA = New System.Data.Odbc.OdbcDataAdapter
        dtGLFIRMA = New DataTable
        daKAVOR = New System.Data.Odbc.OdbcDataAdapter
        dtKAVOR = New DataTable
        daKABPRO = New System.Data.Odbc.OdbcDataAdapter
        dtKABPRO = New DataTable
        daKABPRZ = New System.Data.Odbc.OdbcDataAdapter
        dtKABPRZ = New DataTable
        daKABGOZ = New System.Data.Odbc.OdbcDataAdapter
        dtKABGOZ = New DataTable
        daKABGO1 = New System.Data.Odbc.OdbcDataAdapter
        dtKABGO1 = New DataTable
        daKABPOS = New System.Data.Odbc.OdbcDataAdapter
        dtKABPOS = New DataTable
        daKABPOS_1 = New System.Data.Odbc.OdbcDataAdapter
        dtKABPOS_1 = New DataTable
        daKABTL = New System.Data.Odbc.OdbcDataAdapter
        dtKABTL = New DataTable
        daKABEKT = New System.Data.Odbc.OdbcDataAdapter
        dtKABEKT = New DataTable
        ' NewRow builds each row from its table's columns at that moment but does not add it to
        ' the table; drBI, drST and drEX stay detached.
        dtBI = New DataTable
        drBI = dtBI.NewRow()
        dtST = New DataTable
        drST = dtST.NewRow()
        dtEX = New DataTable
        drEX = dtEX.NewRow()
        roEX = ""
        dtKOPF = New DataTable
        dtPOSITION = New DataTable
        BAUAKTE_PROJEKT = ""
        P_TRE = True
        ' StartMerker stays True while the form starts up; both the end of L_START and the Shown
        ' handler set it back to False.
        StartMerker = True
        ggw = 0
        gib = 0
        gps = 0
        gpn = 0
        gpb = 0
        gpm = 0
        bi_name1 = ""
        bh_name1 = ""
        pl_name1 = ""
        xx_name1 = ""
        LLDRUCK = New DataSet
        LLDesignerAufrufen = False
        AktDatumZeit = Date.MinValue
        Verbindung = 0
        drucken_aktiv = False
        st_sta = ""
        st_bez = ""
        st_akt = ""
        InitializeComponent()
    End Sub

#Region "Initialisierungen"
    ''' <summary>
    ''' The order matters. The access check comes first, then fonts and colours. The connections
    ''' must be open before the L_HOLE_ routines run, and the DollarStatus check comes after all of
    ''' them.
    ''' </summary>
    Public Sub L_START()

        'Prüfen, ob ein Zugriff auf das Programm erlaubt ist
        If BAR_Global.VerboteneVarianten.IndexOf("285") >= 0 Then
            ' The message for BAR_Subs.ASK is built as one ID-tagged string: T0 to T5 are text
            ' lines, B0 to B5 button captions, BI the sign. Unused slots are set to empty
            ' explicitly.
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
            ' ASK reports the chosen button through DollarStatus, so it is cleared first;
            ' elsewhere in this form a value of 1 is taken as the first button, OK.
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            ' Exit Sub straight after Close keeps the connections from being opened for a user
            ' without access.
            Me.Close()
            Exit Sub
        End If

        iBS_SetStatusText("")
        Me.Refresh()

        ' *** Initialisiere Ausgabepfad ***
        KASOUT.START_INI()

        'Setze Schriftstil
        Dim ctl As System.Windows.Forms.Control
        ' Runs before L_HOLE_VG, so tsm_SCHRIST is read in the state it has at this point of the
        ' start.
        L_SCHRIST()

        ' Färbt das aktuelle Controlelement
        ctl = Me
        ' Setze Farben und Schriftart für Controls
        Call PALAB(ctl)

        StartMerker = True


        ' The bar is hidden at start; its width is fixed here once.
        UPB.Width = 250
        UPB.Hide()

        ' Geht auf kundenspez. Tooltip-Einstellungen + -farbe
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' ADO-Datenbankanbindung
        Try
            ' A failing Open raises no message; the exception is caught and only DollarStatus is
            ' set to -999.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch bug As System.Exception
            DollarStatus = -999
        End Try

        ' Aufbau Fenster
        Me.Text = Me_Text


        ' Toolstripstatuszeile immer ganz nutzen. Ansonsten können alte Daten bestehen bleiben
        Me.iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' Bei kleiner Bildschrimauflösungen
        If SCREEN_VER < 555 Then
            Panel1.Anchor = AnchorStyles.Left + AnchorStyles.Right + AnchorStyles.Top
            Me.Height = SCREEN_VER - 50
        End If

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H

        ' Initialisierung Drucken-Btn
        F8.Text = "F8: OK"

        ' Hole Vorlagen
        L_HOLE_DV()

        ' Hole Vorgabewerte
        L_HOLE_VG()

        ' Hole KAB-Werte
        L_HOLE_KA()

        ' Hole Preise
        L_HOLE_PR()

        ' Hole die Ausgabesprache
        L_HOLE_BA()

        ' Hole die Systemdaten der Kalkulation
        L_HOLE_PG()

        ' Prüfen, ob Fehler aufgetreten sind
        If BAR_Global.DollarStatus < 0 Then
            Me.Close()
            Exit Sub
        End If

        ' The PrintDocument is only used to read the name of the default printer.
        Dim printDoc As New PrintDocument

        ' Locale Variablen
        Dim i As String
        ' If no default printer name is set, the loop takes the first installed printer. For
        ' example, with printers A and B and no default, s_PrinterName becomes A.
        Dim s_PrinterName As String = printDoc.PrinterSettings.PrinterName

        ' Trage verfügbare SW-Drucker in Combobox ein
        For Each i In PrinterSettings.InstalledPrinters()
            DD_DRU.Items.Add(i)
            If s_PrinterName = "" Then s_PrinterName = i
        Next

        DD_DRU.ForeColor = FARBE_ANZ_V
        DD_DRU.BackColor = FARBE_ANZ_H

        ' Wird kein Drucker in der Combobox angezeigt, dann hole den Standarddrucker, sonst den erste SW-Drucker der Druckerliste
        If DD_DRU.Text = "" Then
            DD_DRU.Text = s_PrinterName
        End If

        ' CB_BA can only be used when BAUAKTE_PROJEKT is filled and PDF output is selected; in
        ' every other case it is unchecked and disabled.
        If BAUAKTE_PROJEKT = "" Then
            CB_BA.Checked = False
            CB_BA.Enabled = False
        Else
            If CB_PDF.Checked Then
                CB_BA.Checked = True
                CB_BA.Enabled = True
            Else
                CB_BA.Checked = False
                CB_BA.Enabled = False
            End If
        End If

        'Eigenes Datum übernehmen
        H_DATUM.ForeColor = FARBE_ANZ_V
        H_DATUM.BackColor = FARBE_ANZ_H

        ' The date always starts as today, whatever was saved before.
        H_DATUM.Value = System.DateTime.Today

        ' The Then branch is empty on purpose of the condition: F5 is disabled unless the user is
        ' an administrator or has LL_MitDesigner.
        If AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner Then
        Else
            F5.Enabled = False
        End If

        StartMerker = False
    End Sub

#End Region

#Region "Prozeduren"

    ''' <summary>
    ''' Reads the KAVOR row of this form and user, writes each control's state into the ID-tagged
    ''' DRVOR string and saves the row. It needs an existing row: without one, Rows(0) throws, the
    ''' error goes to GL.Fehlermeldung and nothing is stored.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmd As New System.Data.Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", System.Data.Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", System.Data.Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            ' The command builder derives its INSERT, UPDATE and DELETE from this SelectCommand,
            ' so it must be set before the builder is created.
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cb As New System.Data.Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim vorgaben As String = ""
            vorgaben = CStr(dtKAVOR.Rows(0)("DRVOR"))
            Dim row As DataRow = dtKAVOR.Rows(0)

            PutItemID(vorgaben, "X_POS", CStr(Me.Location.X))
            PutItemID(vorgaben, "Y_POS", CStr(Me.Location.Y))
            PutItemID(vorgaben, "Vorlage", CStr(DD_DV.Value))
            PutItemID(vorgaben, "DD_DRU", DD_DRU.Text)

            If tsm_CENTER.Checked Then
                PutItemID(vorgaben, "ZENTRIERT", "T")
            Else
                PutItemID(vorgaben, "ZENTRIERT", "F")
            End If

            If tsm_SCHRIST.Checked Then
                PutItemID(vorgaben, "tsm_SCHRIST", "T")
            Else
                PutItemID(vorgaben, "tsm_SCHRIST", "F")
            End If

            If CB_ZUS.Checked Then
                PutItemID(vorgaben, "CB_ZUS", "T")
            Else
                PutItemID(vorgaben, "CB_ZUS", "F")
            End If

            If CB_EP0.Checked Then
                PutItemID(vorgaben, "CB_EP0", "T")
            Else
                PutItemID(vorgaben, "CB_EP0", "F")
            End If

            ' The first checked box wins in ElseIf order: E, L, M or O. When none is checked, the
            ' value of DD_KA is stored instead.
            If CB_EP_EP.Checked Then
                PutItemID(vorgaben, "EIGENE_PREISE", "E")
            ElseIf CB_EP_LO.Checked Then
                PutItemID(vorgaben, "EIGENE_PREISE", "L")
            ElseIf CB_EP_MA.Checked Then
                PutItemID(vorgaben, "EIGENE_PREISE", "M")
            ElseIf CB_EP_OH.Checked Then
                PutItemID(vorgaben, "EIGENE_PREISE", "O")
            Else
                PutItemID(vorgaben, "EIGENE_PREISE", CStr(DD_KA.Value))
            End If

            ' K is written when none of the three boxes is checked.
            If CB_NIE.Checked Then
                PutItemID(vorgaben, "ERSETZEN", "N")
            ElseIf CB_HOE.Checked Then
                PutItemID(vorgaben, "ERSETZEN", "H")
            ElseIf CB_MIT.Checked Then
                PutItemID(vorgaben, "ERSETZEN", "M")
            Else
                PutItemID(vorgaben, "ERSETZEN", "K")
            End If

            ' If none of the five output boxes is checked, AUSGABE is not written at all.
            If CB_PDF.Checked Then
                PutItemID(vorgaben, "AUSGABE", "P")
            ElseIf CB_VOR.Checked Then
                PutItemID(vorgaben, "AUSGABE", "V")
            ElseIf CB_DRD.Checked Then
                PutItemID(vorgaben, "AUSGABE", "D")
            ElseIf CB_DRW.Checked Then
                PutItemID(vorgaben, "AUSGABE", "W")
            ElseIf CB_EXL.Checked Then
                PutItemID(vorgaben, "AUSGABE", "E")
            End If

            If CB_KAX285.Checked Then
                PutItemID(vorgaben, "CB_KAX285", "T")
            Else
                PutItemID(vorgaben, "CB_KAX285", "F")
            End If

            ' L stands for tsm_MH_LV; any other state is saved as V.
            If tsm_MH_LV.Checked Then
                PutItemID(vorgaben, "Mengenherkunft", "L")
            Else
                PutItemID(vorgaben, "Mengenherkunft", "V")
            End If

            If CB_ZFAK.Checked Then
                PutItemID(vorgaben, "CB_ZFAK", "T")
            Else
                PutItemID(vorgaben, "CB_ZFAK", "F")
            End If

            If CB_BGK.Checked Then
                PutItemID(vorgaben, "CB_BGK", "T")
            Else
                PutItemID(vorgaben, "CB_BGK", "F")
            End If

            If CB_AGK.Checked Then
                PutItemID(vorgaben, "CB_AGK", "T")
            Else
                PutItemID(vorgaben, "CB_AGK", "F")
            End If

            If CB_WUG.Checked Then
                PutItemID(vorgaben, "CB_WUG", "T")
            Else
                PutItemID(vorgaben, "CB_WUG", "F")
            End If

            row("DRVOR") = vorgaben
            row("PROGRAMM") = Me.Name
            row("BENUTZER") = AppVar.BENUTZER
            ' The adapter writes the changed row back with the UPDATE built from KAVOR's columns.
            daKAVOR.Update(dtKAVOR)
        Catch ex As System.Exception
            ' Errors are handed to GL.Fehlermeldung with the stack trace, and the method returns
            ' without saving.
            Dim fehler As GL.Fehlermeldung
            fehler = New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A global SCHRIST of "Bold" always wins. Otherwise tsm_SCHRIST forces bold, and "Regular"
    ''' sets normal text. Any other value leaves the fonts as they are. Only the form's direct child
    ''' controls are changed, not controls nested inside them.
    ''' </summary>
    Private Sub L_SCHRIST()
        Select Case BAR_Global.SCHRIST
            Case "Bold"
                For Each ctl As System.Windows.Forms.Control In Me.Controls
                    ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next
            Case Else
                If tsm_SCHRIST.Checked Then
                    For Each ctl As System.Windows.Forms.Control In Me.Controls
                        ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                    Next
                ElseIf BAR_Global.SCHRIST = "Regular" Then
                    For Each ctl As System.Windows.Forms.Control In Me.Controls
                        ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    Next
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The settings are saved first, while cnnPGMKAIBS is still open, because L_SETZE_VG reads and
    ''' updates KAVOR through it.
    ''' </summary>
    Private Sub L_ENDE()
        L_SETZE_VG()

        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()

    End Sub
#End Region

#Region "diverse Ereignisse"
    ''' <summary>
    ''' Expects GWANZ to have at least one row; Rows(0) fails on an empty grid.
    ''' </summary>
    Private Sub KAL285_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Start mit der Eingabe!
        StartMerker = False
        GWANZ.Focus()
        GWANZ.Rows(0).Activated = True
        GWANZ.Rows(0).Selected = True
    End Sub

    Private Sub KAL285_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

    End Sub

    ''' <summary>
    ''' Translation runs after L_START, so captions set there, such as F8's text, are translated
    ''' too.
    ''' </summary>
    Private Sub KAL285_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        L_START()
        iBSTranslate.iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' Flashes F7 for 100 ms in the pressed colour, then restores its normal colour.
    ''' </summary>
    Private Sub KAL285_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H

    End Sub

#End Region

#Region "Toolbar und Funktionstasten"
    ''' <summary>
    ''' keyData includes modifiers, so Shift+F8 does not match Keys.F8 and goes to the base class.
    ''' Returning True marks the key as handled.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Hier die Funktionstasten vergeben
        Select Case keyData
            ' Control and End are listed without action and fall through to the base handling.
            Case Is = Keys.Control
            Case Is = Keys.F5
                F5.Focus()
                F5.PerformClick()
                Return True
            Case Is = Keys.F7, Keys.Escape
                F7.Focus()
                F7.PerformClick()
                Return True
            Case Is = Keys.F8
                F8.Focus()
                F8.PerformClick()
                Return True
            Case Is = Keys.End
        End Select

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Enter is turned into Tab only when the message's LParam carries this exact value; every
    ''' other Enter passes through unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Return Then
            If CType(msg.LParam, Integer) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub F5_MouseDown(sender As Object, e As MouseEventArgs) Handles F5.MouseDown
        F5.PerformClick()
    End Sub

    ''' <summary>
    ''' Sets the designer flag and stamps the template with the user and the current time. It then
    ''' prints and resets drucken_aktiv and the progress display.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        LLDesignerAufrufen = True ' Damit sofort der Designer aufgerufen wird. 

        Dim aktButtonColor As Color          ' aktuelle Farbe merken

        'Button als "gedrückt" darstellen
        aktButtonColor = F5.BackColor
        F5.BackColor = BAR_Global.F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F5.BackColor = aktButtonColor

        ' The template file name is the text before the first "-->" in DD_DV. For example,
        ' "Preis-->Standard" gives Preis.LST in DRUCKVORLAGEN; without "-->" the whole value is
        ' used.
        Dim koerb() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        Dim kommts As GL.LLKommentar = New GL.LLKommentar
        kommts.SchreibeKommentar(DRUCKVORLAGEN & "\" & koerb(0) & ".LST", GLDLLVar.LL_LicensingInfo, AppVar.BENUTZER & ": " & CStr(DateTime.Now), "")

        L_DRUCKEN()
        drucken_aktiv = False
        L_PB_ANZ("AUS", 0)

    End Sub

    Private Sub F7_MouseDown(sender As Object, e As MouseEventArgs) Handles F7.MouseDown
        F7.PerformClick()
    End Sub

    ''' <summary>
    ''' Escape also ends up here through ProcessDialogKey.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        ' Button drücken

        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H

        ' While printing is active, a press only clears drucken_aktiv and keeps the form open;
        ' otherwise L_ENDE saves and closes.
        If drucken_aktiv Then
            drucken_aktiv = False
        Else
            L_ENDE()
        End If

    End Sub

    ''' <summary>
    ''' Printing with VA quantities needs the OK answer; any other answer returns without calling
    ''' L_DRUCKEN.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        LLDesignerAufrufen = False ' Kein Aufruf des LL-Designers!!!

        ' Button F8 drücken    
        F8.BackColor = BAR_Global.F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(200)
        F8.BackColor = BAR_Global.F8_FARBE_H
        Me.Refresh()

        If tsm_MH_VA.Checked Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Die Ausgabe erfolgt mit den eingegebenen VA Mengen!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "!")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            If BAR_Global.DollarStatus <> 1 Then
                Exit Sub
            End If
        End If

        L_DRUCKEN()

    End Sub

    ''' <summary>
    ''' A right click goes to F5, a left click to F8, and any other button is ignored.
    ''' </summary>
    Private Sub F8_MouseDown(sender As Object, e As MouseEventArgs) Handles F8.MouseDown
        Select Case e.Button
            Case MouseButtons.Right
                ' A right click opens the designer through F5, which stays enabled only for
                ' administrators or users with LL_MitDesigner, as in L_START.
                F5.Enabled = AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner ' Erlaubt den Zugriff auf den LL-Designer
                LLDesignerAufrufen = True
                F5.PerformClick()
                Exit Sub
            Case MouseButtons.Left
            Case Else
                Exit Sub
        End Select
        LLDesignerAufrufen = False ' Kein Aufruf des LL-Designers!!!
        F8.PerformClick()
    End Sub


    ''' <summary>
    ''' While the comment is being typed, the box covers the space of the hidden template list: it
    ''' moves to DD_DV's X and adds its width. For example, 300 plus 140 gives 440.
    ''' </summary>
    Private Sub DRUVOR_KOM_Enter(sender As Object, e As EventArgs) Handles DRUVOR_KOM.Enter
        ' Hole Kommentar aus Druckvorlage
        DD_DV.Hide()
        DRUVOR_KOM.Location = New Point(DD_DV.Location.X, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = DD_DV.Width + DRUVOR_KOM.Width
        LB_Druckvorlagen.Text = "Kommentar zu der aktuellen Druckvorlage"

        DRUVOR_KOM.Appearance.ForeColor = FARBE_AKT_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Zusatzkommentar für diese Druckvorlage eingeben, dann mit 'Enter' auslösen.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up, Down and Enter move focus to F8, which raises Leave and with it the question whether the
    ''' comment should be saved.
    ''' </summary>
    Private Sub DRUVOR_KOM_KeyDown(sender As Object, e As KeyEventArgs) Handles DRUVOR_KOM.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                F8.Focus()
            Case Keys.Down
                F8.Focus()
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Enter
                F8.Focus()
            Case Keys.End

        End Select
    End Sub

    ''' <summary>
    ''' Restores the fixed position and width of the box before asking. The question comes on every
    ''' leave, even for an empty comment. The text is written into the .LST file only on answer 1.
    ''' </summary>
    Private Sub DRUVOR_KOM_Leave(sender As Object, e As EventArgs) Handles DRUVOR_KOM.Leave
        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        Dim koerb() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

        DRUVOR_KOM.Location = New Point(337, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = 140

        DD_DV.Show()
        LB_Druckvorlagen.Text = "Druckvorlagen"

        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Soll der eingegebene Kommentar")
        PutItemID(BAR_Global.ASKText, "T1", "'" & DRUVOR_KOM.Text & "'")
        PutItemID(BAR_Global.ASKText, "T2", "in der Druckvorlage")
        PutItemID(BAR_Global.ASKText, "T3", "'" & koerb(0) & "'")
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
        BAR_Subs.ASK()
        If BAR_Global.DollarStatus <> 1 Then
            Exit Sub
        End If

        Dim kommts As GL.LLKommentar = New GL.LLKommentar
        kommts.SchreibeKommentar(DRUCKVORLAGEN & "\" & koerb(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
    End Sub
#End Region

End Class
