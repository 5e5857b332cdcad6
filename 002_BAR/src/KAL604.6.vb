' Runs a print dialog form for one report: the user picks an output mode, a printer and a
' template, then prints or ends. Load calls L_START, which opens two ODBC connections, restores
' this user's saved settings for the form from the KAVOR table, fills the printer list, prepares
' KABPOS and runs a licence check that can close the form straight away. Settings are kept as one
' keyed string (DRVOR) in a single KAVOR row per form name and user. L_HOLE_VG creates that row,
' and L_SETZE_VG writes it back, so it has to run before L_SETZE_VG. F8 saves and prints, F5
' prints with the designer flag set, and F7 or Escape either stops a running print or saves and
' closes.
Imports GL
Imports CYLARIA.ENTW.iBS
Imports System.Math
Imports System.Drawing.Printing


Partial Public Class KAL604
    Inherits iBSForm

    ''' <summary>
    ''' Caption assigned in L_START only after both database connections have opened.
    ''' </summary>
    Dim Me_Text As String = "604 - Anlage 4.7 DB Bereitstellungsgeräte [03.03.2024]"

    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    ''' <summary>
    ''' Opened in L_START. L_ENDE and F8 close it again. All KAVOR and KABPOS queries in this class
    ''' go through cnnPGMKAIBS.
    ''' </summary>
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection

    ''' <summary>
    ''' Window position read from the saved settings. Values above 500 are reset to 0, and a 0 in
    ''' either coordinate makes the form open centred.
    ''' </summary>
    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0

    ' Löschen / Einfügen / Update
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    ''' <summary>
    ''' Filled with the KAVOR rows for this form name and user. Only Rows(0) is ever read or
    ''' written.
    ''' </summary>
    Dim dtKAVOR As New DataTable

    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable

    Dim daKABPRZ As New Odbc.OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim cbKABPRZ As New Odbc.OdbcCommandBuilder

    Dim daKABPOS As New Odbc.OdbcDataAdapter
    Dim dtKABPOS As New DataTable

    Dim daKABTL As New Odbc.OdbcDataAdapter
    Dim dtKABTL As New DataTable

    Dim daKABEKT As New Odbc.OdbcDataAdapter
    Dim dtKABEKT As New DataTable

    Dim daKASGER As New Odbc.OdbcDataAdapter
    Dim dtKASGER As New DataTable

    Dim daFISTAMM As New Odbc.OdbcDataAdapter
    Dim dtFISTAMM As New DataTable

    Dim daGLSL_UST As New Odbc.OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable

    Dim BAUAKTE_PROJEKT As String = ""
    ''' <summary>
    ''' True while L_START runs and while the tsm_NORM click is simulated. The last step of L_START
    ''' sets it False.
    ''' </summary>
    Dim StartMerker As Boolean = True

    Dim LLDRUCK As New DataSet
    ''' <summary>
    ''' F5 sets this True and F8 sets it False just before each calls L_DRUCKEN, so printing sees
    ''' which button started it.
    ''' </summary>
    Dim LLDesignerAufrufen As Boolean = False

    Dim Verbindung As Integer = 0
    ''' <summary>
    ''' While True, F7 only clears this flag instead of closing the form. F5 clears it after
    ''' printing.
    ''' </summary>
    Dim drucken_aktiv As Boolean = False
    Dim AnzahlMarkierterPositionen As Integer = 0

    Dim mwst_satz As Decimal = 19

    Dim ControlAnz As Integer = 0
    Dim DruckVorlage As String = ""

    ''' <summary>
    ''' Loads the saved settings string for this form and user, creating a default row on first use,
    ''' then restores window position, output mode, printer, options, H_LEISTUNG, H_KATALOG and the
    ''' template from it.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Dim OdbcCommand As New Odbc.OdbcCommand

        ' OdbcCommand
        OdbcCommand.Parameters.Clear()
        Try
            OdbcCommand.Connection = cnnPGMKAIBS
            OdbcCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            OdbcCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            OdbcCommand.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            OdbcCommand.CommandType = CommandType.Text

            daKAVOR.SelectCommand = OdbcCommand
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives insert, update and delete commands from the select, so
            ' daKAVOR.Update can write the row back. Passing True names the parameters after the
            ' columns.
            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            Dim drvor As String = ""

            ' On first use, a row with X_POS and Y_POS at 0 is inserted at once, so L_SETZE_VG
            ' later finds Rows(0).
            If dtKAVOR.Rows.Count = 0 Then
                Dim mydrRow As DataRow
                mydrRow = dtKAVOR.NewRow
                UFModule.PutItemID(drvor, "X_POS", "0")
                UFModule.PutItemID(drvor, "Y_POS", "0")
                mydrRow.Item("DRVOR") = drvor
                mydrRow.Item("PROGRAMM") = Me.Name
                mydrRow.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(mydrRow)
                daKAVOR.Update(dtKAVOR)
            Else
                drvor = dtKAVOR.Rows(0)("DRVOR")
            End If

            x_pos = iBSInt(UFModule.GetItemID(drvor, "X_POS"))   ' Locationvorbelegung
            y_pos = iBSInt(UFModule.GetItemID(drvor, "Y_POS"))   ' Locationvorbelegung

            ' Example: a stored X of 650 becomes 0. Any 0 coordinate then takes the CenterScreen
            ' branch below, so a stored 120/0 also opens centred.
            If x_pos > 500 Then
                x_pos = 0
            End If

            If y_pos > 500 Then
                y_pos = 0
            End If

            If x_pos = 0 Or y_pos = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                ' Only the location changes. Passing the current Width and Height keeps the
                ' designed size.
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

            Dim screens As Screen() = System.Windows.Forms.Screen.AllScreens

            Dim x_ok As Boolean = False
            Dim h_screen As Integer
            Dim w_screen As Integer
            Dim screen_name As String = ""

            ' Each screen's own bounds are tested, not the combined desktop. The loop stops at the
            ' first screen whose right and bottom edge the stored position does not pass.
            For Each scr As Screen In screens
                screen_name = screen_name & scr.DeviceName
                w_screen = scr.Bounds.Width
                h_screen = scr.Bounds.Height

                If x_pos <= scr.Bounds.Right AndAlso y_pos <= scr.Bounds.Bottom Then
                    x_ok = True
                    Exit For
                End If
            Next

            ' No screen contains the stored position, so the tsm_NORM action is run. StartMerker
            ' is False only for the duration of that call and is set back to True afterwards.
            If x_ok = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If


            DD_DRU.Text = iBSStr(UFModule.GetItemID(drvor, "DD_DRU"))

            ' Mapping of the AUSGABE letter: empty or P checks PDF, V, D and W check their boxes,
            ' and any other letter checks CB_EXL. L_SETZE_VG stores E for that box.
            If iBSStr(UFModule.GetItemID(drvor, "AUSGABE")).Trim = "" Then
                CB_PDF.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(drvor, "AUSGABE")).Trim = "P" Then
                    CB_PDF.Checked = True
                ElseIf iBSStr(UFModule.GetItemID(drvor, "AUSGABE")).Trim = "V" Then
                    CB_VOR.Checked = True
                ElseIf iBSStr(UFModule.GetItemID(drvor, "AUSGABE")).Trim = "D" Then
                    CB_DRD.Checked = True
                ElseIf iBSStr(UFModule.GetItemID(drvor, "AUSGABE")).Trim = "W" Then
                    CB_DRW.Checked = True
                Else
                    CB_EXL.Checked = True
                End If
            End If

            ' Only a stored T checks the option and applies bold fonts through L_SCHRIST. An empty
            ' or F value leaves it unchecked.
            If iBSStr(UFModule.GetItemID(drvor, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If
            ' With no stored value, tsm_Meldung keeps its designer state.
            If iBSStr(UFModule.GetItemID(drvor, "tsm_Meldung")) = "T" Then
                tsm_Meldung.Checked = True
            ElseIf iBSStr(UFModule.GetItemID(drvor, "tsm_Meldung")) = "F" Then
                tsm_Meldung.Checked = False
            End If

            H_LEISTUNG.Value = iBSInt(UFModule.GetItemID(drvor, "Leistung"))
            H_KATALOG.Value = iBSStr(UFModule.GetItemID(drvor, "Katalog")).Trim

            ' An empty catalogue falls back to G, and an empty template falls back to KAL604.
            If H_KATALOG.Value = "" Then
                H_KATALOG.Value = "G"
            End If

            If iBSStr(UFModule.GetItemID(drvor, "Vorlage")).Trim = "" Then
                DD_DV.Value = "KAL604"
            Else
                DD_DV.Value = iBSStr(UFModule.GetItemID(drvor, "Vorlage")).Trim
            End If

        Catch ex As Exception
            ' Any failure is reported here, and the remaining settings are not restored.
            Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)

            Exit Sub

        Finally
            If Not OdbcCommand Is Nothing Then OdbcCommand.Dispose()

        End Try

    End Sub ' L_HOLE_VG

    ''' <summary>
    ''' Writes the current window position, template, printer, output mode, H_LEISTUNG, H_KATALOG
    ''' and the two menu options into the stored settings string. The string is re-read first, so
    ''' keys this method does not set keep their stored values.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim OdbcCommand As New Odbc.OdbcCommand

        ' OdbcCommand
        OdbcCommand.Parameters.Clear()
        Try
            OdbcCommand.Connection = cnnPGMKAIBS
            OdbcCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            OdbcCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            OdbcCommand.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            OdbcCommand.CommandType = CommandType.Text

            daKAVOR.SelectCommand = OdbcCommand
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)


            Dim drvor As String = ""
            ' Relies on the row created by L_HOLE_VG. With an empty table, Rows(0) throws and the
            ' Catch reports it, so nothing is saved.
            drvor = dtKAVOR.Rows(0)("DRVOR")
            Dim mydrRow As DataRow = dtKAVOR.Rows(0)
            UFModule.PutItemID(drvor, "X_POS", Me.Location.X)
            UFModule.PutItemID(drvor, "Y_POS", Me.Location.Y)

            UFModule.PutItemID(drvor, "Vorlage", DD_DV.Value)

            UFModule.PutItemID(drvor, "DD_DRU", DD_DRU.Text)

            ' The boxes are tested in this order and the first checked one wins. If none is
            ' checked, AUSGABE keeps its previous value.
            If CB_PDF.Checked = True Then
                UFModule.PutItemID(drvor, "AUSGABE", "P")
            ElseIf CB_VOR.Checked = True Then
                UFModule.PutItemID(drvor, "AUSGABE", "V")
            ElseIf CB_DRD.Checked = True Then
                UFModule.PutItemID(drvor, "AUSGABE", "D")
            ElseIf CB_DRW.Checked = True Then
                UFModule.PutItemID(drvor, "AUSGABE", "W")
            ElseIf CB_EXL.Checked = True Then
                UFModule.PutItemID(drvor, "AUSGABE", "E")
            End If

            UFModule.PutItemID(drvor, "Leistung", H_LEISTUNG.Value)
            UFModule.PutItemID(drvor, "Katalog", H_KATALOG.Value)

            If tsm_SCHRIST.Checked = True Then
                UFModule.PutItemID(drvor, "tsm_SCHRIST", "T")
            Else
                UFModule.PutItemID(drvor, "tsm_SCHRIST", "F")
            End If

            If tsm_Meldung.Checked = True Then
                UFModule.PutItemID(drvor, "tsm_Meldung", "T")
            Else
                UFModule.PutItemID(drvor, "tsm_Meldung", "F")
            End If

            mydrRow.Item("DRVOR") = drvor
            mydrRow.Item("PROGRAMM") = Me.Name
            mydrRow.Item("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)

            Exit Sub

        Finally
            If Not OdbcCommand Is Nothing Then OdbcCommand.Dispose()

        End Try

    End Sub 'L_SETZE_VG

    ''' <summary>
    ''' Startup sequence: fonts and progress bar, then both connections, then saved settings and the
    ''' other loaders, then the printer list, KABPOS and finally the licence check. L_HOLE_VG needs
    ''' cnnPGMKAIBS open, which is why it comes after the connection block.
    ''' </summary>
    Public Sub L_START()


        Call L_SCHRIST()

        PALAB(Me)

        L_PB_ANZ("AUS", 0)

        Me.iBS_SetStatusText("")
        Me.Refresh()

        StartMerker = True

        UPB.Width = 495

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        'Übergabeparameter aus BAR entgegennehmen und datenbank_verbindung aufbauen
        Try
            ' If either connection fails, DollarStatus becomes -999, both connections are closed,
            ' the form closes and the rest of L_START is skipped.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
            Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
            Me.Close()
            Exit Sub
        End Try

        Me.Text = Me_Text
        Me.iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' Bildschirmhöhe ist kleiner als 555 Pixel 01.09.2020
        If SCREEN_VER < 555 Then
            ' On a short screen the panel is no longer anchored to the bottom, and the form is
            ' made 50 pixels shorter than the screen. For example, a 500-pixel screen gives a
            ' 450-pixel form.
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            Me.Height = SCREEN_VER - 50
        End If

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        Call L_HOLE_VG()

        Call L_HOLE_PR()

        Call L_HOLE_DV()

        Call L_HOLE_BA()

        Call L_HOLE_SA()

        H_LEISTUNG.Appearance.ForeColor = FARBE_ANZ_V
        H_LEISTUNG.Appearance.BackColor = FARBE_ANZ_H

        H_KATALOG.Appearance.ForeColor = FARBE_ANZ_V
        H_KATALOG.Appearance.BackColor = FARBE_ANZ_H

        Dim myPrtDoc As New PrintDocument
        Dim t_zeile As String
        ' Starts with the default printer's name. The first installed printer is used only when
        ' that name is empty.
        Dim std_zeile As String = myPrtDoc.PrinterSettings.PrinterName

        For Each t_zeile In PrinterSettings.InstalledPrinters
            DD_DRU.Items.Add(t_zeile)
            If std_zeile = "" Then
                std_zeile = t_zeile
            End If
        Next

        DD_DRU.ForeColor = FARBE_ANZ_V
        DD_DRU.BackColor = FARBE_ANZ_H

        ' Set after the stored printer was loaded, so the default printer is used only when no
        ' printer was saved.
        If DD_DRU.Text = "" Then DD_DRU.Text = std_zeile

        Dim OdbcCommand As New Odbc.OdbcCommand

        ' OdbcCommand
        OdbcCommand.Parameters.Clear()
        Try
            OdbcCommand.Connection = cnnPGMKAIBS
            OdbcCommand.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            OdbcCommand.CommandType = CommandType.Text

            ' dtKABPOS is replaced by a new table filled from KABPOS rows with FIRMA = -1. If this
            ' fails, L_START exits here, before the BAUAKTE_PROJEKT and licence checks run.
            daKABPOS.SelectCommand = OdbcCommand
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

        Catch ex As Exception
            Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)

            Exit Sub

        Finally

        End Try


        ' CB_BA is checked and enabled only when BAUAKTE_PROJEKT is non-empty and PDF output is
        ' selected. Otherwise it is unchecked and locked.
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


        ' F5 stays usable only for administrators or users with the designer permission. Both F5
        ' handlers and the F5 key route through this button.
        If AppVar.ADMINISTRATOR = True Or AppVar.LL_MitDesigner = True Then
        Else
            F5.Enabled = False
        End If

        StartMerker = False

        ' Builds yyyyMMdd digits by position from the short date string, which assumes a
        ' day.month.year layout. Because the strings have a fixed length, the string comparison
        ' below orders them like dates.
        Dim heute_int As String = Date.Today.ToString.Substring(6, 4) & Date.Today.ToString.Substring(3, 2) & Date.Today.ToString.Substring(0, 2)

        ' The user name zz skips the check. Every other user must have a lower-cased company name
        ' containing one of the listed fragments, and one of those fragments is accepted only
        ' before a cut-off. Anyone else sees a message and the form closes.
        If AppVar.BENUTZER = "zz" Then
        Else
            If AppVar.BEZ_FIRMA.ToLower.IndexOf("bellefen") >= 0 Then

            ElseIf (AppVar.BEZ_FIRMA.ToLower.IndexOf("xxxx") >= 0 And heute_int < "20150228") Then

            ElseIf AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") >= 0 Then

            Else
                ' ASKText is built as a keyed string: T0 to T5 are text lines and B0 to B5 are
                ' button captions, with unused entries set empty. DollarStatus is reset to 0
                ' before ASK shows the message.
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Sie haben für dieses Programm keine Berechtigung oder die Berechtigung ist abgelaufen!")
                UFModule.PutItemID(ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwareberater!")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")

                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")

                UFModule.PutItemID(ASKText, "BI", "I")

                DollarStatus = 0

                ASK()

                Me.Close()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Font rule: a global SCHRIST of Bold, or a checked tsm_SCHRIST, makes fonts bold. A global
    ''' value of Regular makes them regular, and any other value leaves them unchanged. Only the
    ''' form's direct child controls are changed.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each c_Me As Control In Me.Controls
                c_Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next
        ElseIf Me.tsm_SCHRIST.Checked = True Then
            For Each c_Me As Control In Me.Controls
                c_Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each c_Me As Control In Me.Controls
                c_Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Settings are saved first, because L_SETZE_VG needs cnnPGMKAIBS still open.
    ''' </summary>
    Private Sub L_ENDE()
        Call L_SETZE_VG()

        Me.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()

    End Sub 'L_ENDE

    Private Sub KAL604_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        H_LEISTUNG.Focus()
    End Sub
    Private Sub KAL604_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
    End Sub
    ''' <summary>
    ''' Applies only while the form is shown modally. A minimize is answered with a message, and the
    ''' window is put back to Normal.
    ''' </summary>
    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Me.Modal = False Then Exit Sub

        If Me.WindowState = FormWindowState.Minimized Then

            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")

            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")

            UFModule.PutItemID(ASKText, "BI", "I")

            DollarStatus = 0

            ASK()

            Me.WindowState = FormWindowState.Normal

        Else

        End If
    End Sub
    Private Sub KAL604_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call L_START()

        iBSTranslate.iBSTranslateControl(Me)

    End Sub
    Private Sub KAL604_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Briefly flashes F7 in its pressed colour, then restores the standard colour.
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' F5, F8, and F7 or Escape are turned into clicks on the matching buttons and reported as
    ''' handled with True. A bare Control key and all other keys go to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.Control Then
        Else
            If keyData = Keys.F5 Then
                F5.Focus()
                F5.PerformClick()
                Return True
            End If
            If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
                F7.Focus()
                F7.PerformClick()
                Return True
            End If
            If keyData = Keys.F8 Then
                F8.Focus()
                F8.PerformClick()
                Return True
            End If
            If keyData = Keys.End Then
            End If
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Return Then
            ' Only a Return whose LParam is exactly 20080415 is turned into a Tab. Every other
            ' Return keeps its normal handling.
            If CInt(msg.LParam) = 20080415 Then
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
    ''' Flashes F5, sets the designer flag and writes the user name and time as a comment into the
    ''' template file before printing. Any error while writing the comment is ignored, so printing
    ''' always runs.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        Dim AlteFarbe As Color = F5.BackColor
        F5.BackColor = F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F5.BackColor = AlteFarbe
        Me.Refresh()

        LLDesignerAufrufen = True

        Try
            ' The template name is the part before "-->". For example, "KAL604-->Text" gives
            ' DRUCKVORLAGEN\KAL604.LST.
            Dim Vorlage As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
            Dim LLKom As New GL.LLKommentar
            Dim Fehlertext As String = ""
            Dim Jetzt As String = CStr(Now)
            ' The fixed substrings assume Now's string starts with a 10-character date, followed
            ' by a space and the HH:mm time.
            LLKom.SchreibeKommentar(DRUCKVORLAGEN & "\" & Vorlage(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, "[" & AppVar.BENUTZER & " · " & Jetzt.Substring(0, 10) & " · " & Jetzt.Substring(11, 5) & "]", Fehlertext)
        Catch ex As Exception
        End Try

        L_DRUCKEN()
        drucken_aktiv = False
        L_PB_ANZ("AUS", 0)
    End Sub

    Private Sub F7_MouseDown(sender As Object, e As MouseEventArgs) Handles F7.MouseDown
        F7.PerformClick()
    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        ' A first press during printing only clears drucken_aktiv. Without a running print, the
        ' press saves the settings and closes through L_ENDE.
        If drucken_aktiv = True Then
            drucken_aktiv = False
        Else
            L_ENDE()
        End If
    End Sub

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        LLDesignerAufrufen = False
        F8.BackColor = F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H

        ' Settings are saved before printing, while cnnPGMKAIBS is still open. Both connections
        ' are closed only after L_DRUCKEN returns, and then the form closes.
        L_SETZE_VG()
        L_DRUCKEN()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()
    End Sub

End Class
