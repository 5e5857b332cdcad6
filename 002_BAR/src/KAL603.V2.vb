' Runs the KAL603 form's startup, per-user saved settings, keyboard mapping and its print and exit
' buttons. L_START runs from the Load handler. It opens both ODBC connections, reads the settings
' row from KAVOR through L_HOLE_VG, fills the printer list, prepares an empty KABPOS table and
' then checks whether the installation may use the program. Settings are kept as one keyed string
' in the DRVOR column. L_HOLE_VG creates that row when it is missing, and L_SETZE_VG, called from
' L_ENDE and F8, rewrites it from the controls, so it depends on the row already existing. F5, F7
' or Escape, and F8 are routed to the matching buttons, which print or leave the form.
Imports System.Data.Odbc
Imports System.Type
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Runtime.CompilerServices
Imports System.Object
Imports System.Security.Cryptography
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Math

Imports System.Net.WebRequestMethods
Imports Infragistics.Win.CalcEngine
Imports System.Windows.Forms
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinEditors
Imports System.Drawing.Text
Imports System.Text.RegularExpressions.Regex
Imports GL
Imports GL.iBSVariable
Imports GL.iBSTranslate
Partial Public Class KAL603
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vorgaben"

    ''' <summary>
    ''' Loads this user's saved settings for this form from KAVOR and applies them to position,
    ''' printer, font, message, output and selection controls. It needs cnnPGMKAIBS to be open
    ''' already, which L_START does before calling it.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' The row is keyed by form name plus user, so each user has one settings record per
            ' program.
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' Passing True makes the builder name its parameters after the columns. The generated
            ' commands are what lets daKAVOR.Update write the new or changed row back.
            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim Vorgaben As String = ""
            Dim Bildschirme() As Screen
            Dim Sichtbar As Boolean
            Dim Hoehe As Integer, Breite As Integer
            Dim Geraete As String
            Dim Zeile As DataRow

            ' On first use a row is inserted at once, with X_POS and Y_POS set to 0. This centres
            ' the form and guarantees that L_SETZE_VG later finds Rows(0).
            If dtKAVOR.Rows.Count = 0 Then
                Zeile = dtKAVOR.NewRow
                PutItemID(Vorgaben, "X_POS", "0")
                PutItemID(Vorgaben, "Y_POS", "0")
                Zeile("DRVOR") = Vorgaben
                Zeile("PROGRAMM") = Me.Name
                Zeile("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(Zeile)
                daKAVOR.Update(dtKAVOR)
            Else
                Vorgaben = CStr(dtKAVOR.Rows(0)("DRVOR"))
            End If

            ' Position der Maske
            x_pos = iBSInt(GetItemID(Vorgaben, "X_POS"))
            y_pos = iBSInt(GetItemID(Vorgaben, "Y_POS"))
            ' Stored coordinates above 500 are discarded. For example, X_POS 620 becomes 0, and
            ' since either coordinate being 0 selects centring, the form opens in the middle of
            ' the screen instead of at 620.
            If x_pos > 500 Then x_pos = 0
            If y_pos > 500 Then y_pos = 0
            If x_pos = 0 Or y_pos = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

            ' Prüfen, ob die Maske auf dem Bildschirm liegt
            Bildschirme = Screen.AllScreens
            ' Each screen's width and height is compared with the stored position. The first
            ' screen that is narrower than x_pos or shorter than y_pos marks the form as not
            ' visible and ends the loop.
            Sichtbar = True
            Geraete = ""
            For Each Bildschirm As Screen In Bildschirme
                Geraete &= Bildschirm.DeviceName
                Breite = Bildschirm.Bounds.Width
                Hoehe = Bildschirm.Bounds.Height
                If x_pos > Breite Then
                    Sichtbar = False
                    Exit For
                End If
                If y_pos > Hoehe Then
                    Sichtbar = False
                    Exit For
                End If
            Next

            If Not Sichtbar Then
                ' StartMerker is cleared only while the tsm_NORM click handler runs, then set
                ' again.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' This sets the printer text before L_START fills the printer list. L_START
            ' substitutes the default printer only when this leaves the text empty.
            DD_DRU.Text = iBSStr(GetItemID(Vorgaben, "DD_DRU"))

            ' An empty or unknown value leaves bold font off; only "T" switches it on and applies
            ' L_SCHRIST immediately.
            If iBSStr(GetItemID(Vorgaben, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            ElseIf iBSStr(GetItemID(Vorgaben, "tsm_SCHRIST")) = "T" Then
                tsm_SCHRIST.Checked = True
                L_SCHRIST()
            Else
                tsm_SCHRIST.Checked = False
            End If
            ' Only "T" or "F" changes the message option; any other stored value keeps the
            ' checkbox as designed.
            If iBSStr(GetItemID(Vorgaben, "tsm_Meldung")) = "T" Then
                tsm_Meldung.Checked = True
            ElseIf iBSStr(GetItemID(Vorgaben, "tsm_Meldung")) = "F" Then
                tsm_Meldung.Checked = False
            End If

            ' Ausgabeart
            If iBSStr(GetItemID(Vorgaben, "AUSGABE")).Trim = "" Then
                ' An empty AUSGABE, as on a freshly created row, or P selects PDF. V, D and W
                ' select their boxes, and any other value, including the E that L_SETZE_VG writes,
                ' falls through to Excel.
                CB_PDF.Checked = True
            ElseIf iBSStr(GetItemID(Vorgaben, "AUSGABE")).Trim = "P" Then
                CB_PDF.Checked = True
            ElseIf iBSStr(GetItemID(Vorgaben, "AUSGABE")).Trim = "V" Then
                CB_VOR.Checked = True
            ElseIf iBSStr(GetItemID(Vorgaben, "AUSGABE")).Trim = "D" Then
                CB_DRD.Checked = True
            ElseIf iBSStr(GetItemID(Vorgaben, "AUSGABE")).Trim = "W" Then
                CB_DRW.Checked = True
            Else
                CB_EXL.Checked = True
            End If

            H_LEISTUNG.Value = iBSInt(GetItemID(Vorgaben, "Leistung"))
            H_KATALOG.Value = iBSStr(GetItemID(Vorgaben, "Katalog")).Trim
            ' Without a stored catalogue value the selection defaults to "G"; without a stored
            ' template, DD_DV defaults to KAL603.
            If H_KATALOG.Value = "" Then H_KATALOG.Value = "G"

            If iBSStr(GetItemID(Vorgaben, "Vorlage")).Trim = "" Then
                DD_DV.Value = "KAL603"
            Else
                DD_DV.Value = iBSStr(GetItemID(Vorgaben, "Vorlage")).Trim
            End If

        Catch ex As Exception
            ' Any failure is reported through Fehlermeldung and loading stops. Controls keep
            ' whatever had been applied before the error.
            Dim Meldung As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Writes the current form position and control states back into this user's KAVOR row. It
    ''' reloads the row first, so changes made elsewhere to unrelated keys in DRVOR are kept.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim Vorgaben As String = ""
            ' Rows(0) assumes L_HOLE_VG created the row. If the table is empty, this throws, the
            ' Catch reports it and nothing is saved.
            Vorgaben = CStr(dtKAVOR.Rows(0)("DRVOR"))
            Dim Zeile As DataRow = dtKAVOR.Rows(0)

            ' The saved location is reread by L_HOLE_VG, which ignores coordinates over 500, so a
            ' form closed far right or low reopens centred.
            PutItemID(Vorgaben, "X_POS", CStr(Me.Location.X))
            PutItemID(Vorgaben, "Y_POS", CStr(Me.Location.Y))
            PutItemID(Vorgaben, "Vorlage", CStr(DD_DV.Value))
            PutItemID(Vorgaben, "DD_DRU", DD_DRU.Text)

            If tsm_SCHRIST.Checked Then
                PutItemID(Vorgaben, "tsm_SCHRIST", "T")
            Else
                PutItemID(Vorgaben, "tsm_SCHRIST", "F")
            End If

            ' Ausgabeart
            If CB_PDF.Checked Then
                ' If no output box is checked, AUSGABE keeps the value it had in the stored
                ' string.
                PutItemID(Vorgaben, "AUSGABE", "P")
            ElseIf CB_VOR.Checked Then
                PutItemID(Vorgaben, "AUSGABE", "V")
            ElseIf CB_DRD.Checked Then
                PutItemID(Vorgaben, "AUSGABE", "D")
            ElseIf CB_DRW.Checked Then
                PutItemID(Vorgaben, "AUSGABE", "W")
            ElseIf CB_EXL.Checked Then
                PutItemID(Vorgaben, "AUSGABE", "E")
            End If

            PutItemID(Vorgaben, "Leistung", CStr(H_LEISTUNG.Value))
            PutItemID(Vorgaben, "Katalog", CStr(H_KATALOG.Value))

            If tsm_Meldung.Checked Then
                PutItemID(Vorgaben, "tsm_Meldung", "T")
            Else
                PutItemID(Vorgaben, "tsm_Meldung", "F")
            End If

            Zeile("DRVOR") = Vorgaben
            Zeile("PROGRAMM") = Me.Name
            Zeile("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            Dim Meldung As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub

#End Region

#Region "Deklarationen"

    ''' <summary>
    ''' Prepares the form: font, colours, status bar, database connections, saved settings, lookup
    ''' data, printer list and the program permission check. The order matters because L_HOLE_VG and
    ''' the later queries use cnnPGMKAIBS opened here.
    ''' </summary>
    Public Sub L_START()

        ' Vor- und Abspann
        L_SCHRIST()

        ' Steuervariablen festlegen
        PALAB(Me)
        L_PB_ANZ("AUS")
        iBS_SetStatusText("")
        Me.Refresh()
        StartMerker = True
        ' StartMerker stays True while the start-up steps run and is cleared near the end of this
        ' method.
        UPB.Width = 495

        ' Tooltip aktivieren / deaktivieren
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' Verbindungen zur Datenbank aufbauen
        Try
            ' A failed connection does not stop start-up; it only sets DollarStatus to -999, and
            ' the later queries then fail inside their own handlers.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        Me.Text = Me_Text
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' On short screens the form is cut to 50 pixels less than the screen height. For example,
        ' SCREEN_VER 540 gives a form height of 490.
        If SCREEN_VER < 555 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        ' Holen der Grundwerte
        L_HOLE_VG()
        ' These load further lookup data after the settings, so controls filled there can use
        ' values that L_HOLE_VG has just set.
        L_HOLE_PR()
        L_HOLE_DV()
        L_HOLE_BA()
        L_HOLE_SA()

        ' ***************************************************************
        ' Anzeigefelder
        ' ***************************************************************
        H_LEISTUNG.Appearance.ForeColor = FARBE_ANZ_V
        H_LEISTUNG.Appearance.BackColor = FARBE_ANZ_H

        H_KATALOG.Appearance.ForeColor = FARBE_ANZ_V
        H_KATALOG.Appearance.BackColor = FARBE_ANZ_H

        ' Drucker
        Dim Drucker As New PrintDocument
        Dim Str As String
        ' The default printer's name is taken from a new PrintDocument. If it is empty, the first
        ' installed printer found in the loop below takes its place.
        Dim DefaultDrucker As String = Drucker.PrinterSettings.PrinterName

        ' Desktopdrucker eintragen
        For Each Str In PrinterSettings.InstalledPrinters
            DD_DRU.Items.Add(Str)
            If DefaultDrucker = "" Then DefaultDrucker = Str
        Next Str

        DD_DRU.ForeColor = FARBE_ANZ_V
        DD_DRU.BackColor = FARBE_ANZ_H

        If DD_DRU.Text = "" Then DD_DRU.Text = DefaultDrucker

        ' Positionstabelle vorbereiten
        Dim cmd As New OdbcCommand
        ' Filtering on FIRMA = -1 fills dtKABPOS with the table's column layout. Rows are added
        ' only if some exist with that FIRMA value, so the position table starts with its
        ' structure ready.
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            cmd.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmd
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
        Catch ex As Exception
            Dim Meldung As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False, "")
            ' On failure the method returns here, before the document-file option, the
            ' print-button check and the permission check below.
            Exit Sub
        Finally
        End Try

        ' The document-file option is offered only when BAUAKTE_PROJEKT is set and PDF output is
        ' the restored choice; otherwise it is unchecked and locked.
        If BAUAKTE_PROJEKT = "" Then
            CB_BA.Checked = False
            CB_BA.Enabled = False
        Else
            If CB_PDF.Checked = True Then
                CB_BA.Checked = True
                CB_BA.Enabled = True
            Else
                CB_BA.Checked = False
                CB_BA.Enabled = False
            End If
        End If

        ' GGf. Design aktivieren ...
        If AppVar.ADMINISTRATOR = True Or AppVar.LL_MitDesigner = True Then
        Else
            ' The print button F5 stays usable only for administrators or when LL_MitDesigner is
            ' set.
            F5.Enabled = False
        End If

        StartMerker = False

        ' Verfallsdatum festlegen ...
        Dim ablaufdatum As String
        ' The date is rebuilt as yyyymmdd by cutting a dd.MM.yyyy text. It is compared as a string
        ' against a fixed cut-off, which works because that layout sorts in date order.
        ablaufdatum = Today.ToString.Substring(6, 4) & Today.ToString.Substring(3, 2) & Today.ToString.Substring(0, 2)
        ' One user name and three company-name matches, one of them only before the cut-off, skip
        ' the message. Every other case shows the permission message through ASK and closes the
        ' form.
        If AppVar.BENUTZER = "usr" Then
        ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("bellefen") >= 0 Then
            Exit Sub
        ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("xxxx") >= 0 And ablaufdatum < "20150228" Then
            Exit Sub
        ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") >= 0 Then
            Exit Sub
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben für dieses Programm keine Berechtigung oder die Berechtigung ist abgelaufen!")
            PutItemID(ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwareberater!")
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
            Me.Close()
            Exit Sub
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Sets the font of the form's direct child controls. The global SCHRIST value "Bold" wins
    ''' first, then the bold menu option, and "Regular" applies only if neither of these does.
    ''' </summary>
    Private Sub L_SCHRIST()

        ' Ändern der Schriftart innerhalb der Maske
        If SCHRIST = "Bold" Then
            For Each ctrl As Control In Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each ctrl As Control In Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each ctrl As Control In Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Saves the settings, then closes both database connections and the form; F7 reaches this only
    ''' when no print run is flagged.
    ''' </summary>
    Private Sub L_ENDE()

        L_SETZE_VG()
        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()

    End Sub

    Private Sub KAL603_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        H_LEISTUNG.Focus()

    End Sub

    Private Sub KAL603_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
    End Sub

    ''' <summary>
    ''' Only for modal display: minimizing is refused with a message and the window is returned to
    ''' its normal state.
    ''' </summary>
    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

        If Me.Modal = False Then Exit Sub

        If Me.WindowState = FormWindowState.Minimized Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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

            Me.WindowState = FormWindowState.Normal

        End If

    End Sub

#Region "Private Sub Form_Load()"
    Private Sub KAL603_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        L_Start()
        iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' Briefly flashes F7 in its pressed colour for 100 ms and then restores its normal background.
    ''' </summary>
    Private Sub KAL603_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
    End Sub

#End Region

#Region "Erfassungsmodus"
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Maps function keys to the form's buttons. Returning True marks the key as handled, so it is
    ''' not processed further; all other keys go to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' A bare Control key passes straight through, so it never reaches the function-key checks
        ' below.
        If keyData = Keys.Control Then
            Return MyBase.ProcessDialogKey(keyData)
        End If

        'Funktionstastenbelegung -----------------------------------------------------------------------
        ' F5  Drucken-Programm aufrufen
        ' F7  Maske verlassen ohne Update
        ' F8  Maske verlassen mit Update
        '----------------------------------------------------------------------------------------------

        ' Hauptbereich unten ....
        If keyData = Keys.F5 Then                                       ' Drucken

            F5.Focus()
            F5.PerformClick()

            Return True

        ElseIf keyData = Keys.F7 Or keyData = Keys.Escape Then          ' Verlassen ohne Update

            F7.Focus()
            F7.PerformClick()

            Return True

        ElseIf keyData = Keys.F8 Then                                   ' Verlassen mit Update (exit)

            F8.Focus()
            F8.PerformClick()

            Return True

        ElseIf keyData = Keys.End Then

        Else
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Return Then           ' Wenn Return-Taste gedrückt ...
            ' Return is turned into Tab only when the message's LParam equals this constant;
            ' otherwise Return keeps its normal handling.
            If msg.LParam = 20080415 Then       ' hier wurde die Return-Taste gedrückt
                SendKeys.Send("{TAB}")          ' ... dann ein sendTab ausführen ...
                Return True                     '     und ENDE
            End If
        End If

        '---------------------------------------------------------------------------------------------------
        ' Nun prüfen, ob die Entertaste ganz normal als "funktioniert wie die Pfeiltaste Nach-Unten", oder ...
        ' welche der vielen Button soll bei welcher Maske OK ? Soll, so wie bisher (InBAR.dll 10.Apr.2008)
        '---------------------------------------------------------------------------------------------------
        Return MyBase.ProcessCmdKey(msg, keyData)
        '---------------------------------------------------------------------------------------------------

    End Function

#End Region

#Region "Drucken"
    Private Sub F5_MouseDown(sender As Object, e As MouseEventArgs) Handles F5.MouseDown
        F5.PerformClick()
    End Sub
    ''' <summary>
    ''' Flashes the button, writes a user and time comment into the selected template file, then
    ''' prints and resets the print state.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click

        Dim F5Color As Color = F5.BackColor
        F5.BackColor = BAR_Global.F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F5.BackColor = F5Color
        Me.Refresh()

        LLDesignerAufrufen = True

        Try

            Dim Vorlage As String()

            ' DD_DV may hold "name-->text"; only the part before "-->" names the file. For
            ' example, "KAL603-->List" gives DRUCKVORLAGEN\KAL603.LST.
            Vorlage = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

            Dim tmpLL As New LLKommentar

            Dim VorlagenName As String, ErrNo As String

            ErrNo = ""
            Dim now As String
            ' The current time as text is cut to its first 10 characters (date) and characters 12
            ' to 16 (hours:minutes). This relies on a dd.MM.yyyy HH:mm layout, giving a stamp like
            ' "[user · date · time]".
            now = DateTime.Now
            VorlagenName = BAR_Global.DRUCKVORLAGEN & "\" & Vorlage(0) & ".LST"
            tmpLL.SchreibeKommentar(VorlagenName, GLDLLVar.LL_LicensingInfo, "[" & AppVar.BENUTZER & " " & ChrW(183) & " " & now.Substring(0, 10) & " " & ChrW(183) & " " & now.Substring(11, 5) & "]", ErrNo)

        Catch ex As Exception

        End Try

        ' LLDesignerAufrufen is set True just before this call, while F8 clears it before the same
        ' call.
        L_DRUCKEN()
        drucken_aktiv = False
        L_PB_ANZ("AUS")

    End Sub

    Private Sub F7_MouseDown(sender As Object, e As MouseEventArgs) Handles F7.MouseDown
        F7.PerformClick()
    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' While a print run is flagged, F7 only clears that flag and leaves the form open;
        ' otherwise it saves settings and closes.
        If drucken_aktiv = True Then
            drucken_aktiv = False
            Exit Sub
        Else
            L_ENDE()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Saves the settings first so they survive even if printing fails, prints with the designer
    ''' flag cleared, then closes both connections and the form.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        LLDesignerAufrufen = False

        F8.BackColor = F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H

        L_SETZE_VG()
        L_DRUCKEN()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()

    End Sub


#End Region

End Class
