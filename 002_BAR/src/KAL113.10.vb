' Shows a print-options dialog for LV positions and starts printing, the list designer, or closing
' from its function keys. Loading the form runs L_START, which opens both ODBC connections, loads
' templates, saved settings and positions, fills the printer list and sets control states. If the
' position check leaves DollarStatus negative, it shows a notice and ends at once. L_ENDE first
' writes the current options back into the user's KAVOR row through L_SETZE_VG, then closes the
' connections and the form. F5, F7/Escape and F8 reach their buttons through ProcessDialogKey, and
' the shared daKAVOR/dtKAVOR pair, DollarStatus and ASKText tie the steps together.
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinGrid
Imports System.IO.Path
Imports System.Data.Odbc
Imports GL

Partial Public Class KAL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Caption assigned to Me.Text in L_START.
    ''' </summary>
    Private Me_Text As String = "Drucken der LV Positionen [03.03.2024]"
    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben
    ''' <summary>
    ''' Saves the dialog's current options by reloading this form's and user's KAVOR row, rewriting
    ''' keys inside its DRVOR string with PutItemID, and writing the row back through
    ''' builder-generated commands.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim sqlComm As New OdbcCommand
        sqlComm.Parameters.Clear()

        Try
            '*) VOR-Einstellungen des Formularaufrufes / Druckvorlage abspeichern

            sqlComm.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so the Add calls must stay in the same order as
            ' the two question marks.
            sqlComm.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            sqlComm.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            sqlComm.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            sqlComm.CommandType = CommandType.Text
            ' SelectCommand has to be set again here, because L_START points daKAVOR at the
            ' GLOBAL/ALLE query for the RTF check.
            daKAVOR.SelectCommand = sqlComm
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete commands from the SELECT just set;
            ' passing True names their parameters after the columns. The Update below depends on
            ' them.
            Dim oCB As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = oCB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = oCB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = oCB.GetDeleteCommand(True)

            Dim cSUB As String = ""
            Dim drVOR As DataRow

            ' Only the first matching row is used. If the user has no row yet, Rows(0) throws and
            ' the Catch reports the error, so nothing is saved.
            cSUB = dtKAVOR.Rows(0)("DRVOR")
            drVOR = dtKAVOR.Rows(0)

            '-----------------------------------------------------------------------------------------
            '*) DRVOR entnehmen und mit neuen Inhalten füllen

            If tsm_CENTER.Checked = True Then
                ' Boolean options are stored as "T" or "F" strings under their keys.
                PutItemID(cSUB, "ZENTRIERT", "T")
            Else
                PutItemID(cSUB, "ZENTRIERT", "F")
            End If
            PutItemID(cSUB, "X_POS", Location.X)
            PutItemID(cSUB, "Y_POS", Location.Y)

            PutItemID(cSUB, "Vorlage", Trim(DD_DV.Value))
            PutItemID(cSUB, "DD_DRU", DD_DRU.Text)


            ' Page range key: "H" for tsm_HSTU, "J" for tsm_JSTU, otherwise "K".
            If tsm_HSTU.Checked = True Then
                PutItemID(cSUB, "SEIWE", "H")
            ElseIf tsm_JSTU.Checked = True Then
                PutItemID(cSUB, "SEIWE", "J")
            Else
                PutItemID(cSUB, "SEIWE", "K")
            End If

            ' The first checked output box wins. If none is checked, AUSGABE is not written and
            ' keeps whatever value the string already held.
            If (CB_PDF.Checked = True) Then
                PutItemID(cSUB, "AUSGABE", "P")
            ElseIf (CB_VOR.Checked = True) Then
                PutItemID(cSUB, "AUSGABE", "V")
            ElseIf (CB_DRD.Checked = True) Then
                PutItemID(cSUB, "AUSGABE", "D")
            ElseIf (CB_DRW.Checked = True) Then
                PutItemID(cSUB, "AUSGABE", "W")
            ElseIf (CB_EXL.Checked = True) Then
                PutItemID(cSUB, "AUSGABE", "E")
            End If

            If tsm_SCHRIST.Checked = True Then
                PutItemID(cSUB, "tsm_SCHRIST", "T")
            Else
                PutItemID(cSUB, "tsm_SCHRIST", "F")
            End If

            If CB_VB.Checked = True Then
                PutItemID(cSUB, "Mit_VB", "T")
            Else
                PutItemID(cSUB, "Mit_VB", "F")
            End If

            If CB_EP.Checked = True Then
                PutItemID(cSUB, "Mit_EP", "T")
            Else
                PutItemID(cSUB, "Mit_EP", "F")
            End If
            ' Price type is "KAL" when CB_KAL is checked, otherwise "FAK".
            If CB_KAL.Checked = True Then
                PutItemID(cSUB, "EP_ART", "KAL")
            Else
                PutItemID(cSUB, "EP_ART", "FAK")
            End If

            If CB_SUM.Checked = True Then
                PutItemID(cSUB, "Mit_SUM", "T")
            Else
                PutItemID(cSUB, "Mit_SUM", "F")
            End If

            If CB_STD.Checked = True Then
                PutItemID(cSUB, "Mit_STD", "T")
            Else
                PutItemID(cSUB, "Mit_STD", "F")
            End If

            If CB_LT.Checked = True Then
                PutItemID(cSUB, "Mit_LT", "T")
            Else
                PutItemID(cSUB, "Mit_LT", "F")
            End If

            If CB_KT.Checked = True Then
                PutItemID(cSUB, "Mit_KT", "T")
            Else
                PutItemID(cSUB, "Mit_KT", "F")
            End If

            If CB_NOTIZ.Checked = True Then
                PutItemID(cSUB, "Mit_NO", "T")
            Else
                PutItemID(cSUB, "Mit_NO", "F")
            End If

            If CB_GRAFIK.Checked = True Then
                PutItemID(cSUB, "Mit_GR", "T")
            Else
                PutItemID(cSUB, "Mit_GR", "F")
            End If

            ' The edited string goes back into the row before Update; PROGRAMM and BENUTZER are
            ' set to the same values used in the filter.
            drVOR("DRVOR") = cSUB

            drVOR("PROGRAMM") = Me.Name
            drVOR("BENUTZER") = AppVar.BENUTZER

            daKAVOR.Update(dtKAVOR)
            '-----------------------------------------------------------------------------------------


        Catch ex As Exception
            ' Errors are reported through Fehlermeldung with a resource message; Exit Sub still
            ' runs the Finally, so the command is disposed.
            Dim st As New StackTrace(True)
            Dim errMSG As New Fehlermeldung(st, ex, False, My.Resources.ResourceManager.GetString("MsgString002"))
            Exit Sub
        Finally
            If Not sqlComm Is Nothing Then
                sqlComm.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Builds the dialog on load. The font setup runs first, the connections must be open before
    ''' the loading routines, and PRUEF_OZ runs last because its result can close the form.
    ''' </summary>
    Public Sub L_START()
        '---------------------------------------------------------------------------
        Call L_SCHRIST()
        '---------------------------------------------------------------------------

        PALAB(Me)

        iBS_SetStatusText("")
        Refresh()
        StartMerker = False       ' <--- nur für LL erforderlich, die Startmerker wir sonst ignoriert!!!

        UPB.Width = 495

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' Both connections share one Try, so if the first Open fails the second is not attempted
        ' and DollarStatus becomes -999.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
            'Somit wird gleich nach der Anmeldebox (Start_iBS) auf Fehler abgeprüft
        End Try
        Me.Text = Me_Text 'do not close this comment. iBSTranslate needs that to identify.

        '----- iBS_StatusStrip -----
        iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' On screens shorter than 555 pixels the form is shrunk to the screen height minus 50, for
        ' example 480 gives 430. The panel is anchored left, top and right so it follows the
        ' width.
        If SCREEN_VER < 555 Then
            Panel1.Anchor = AnchorStyles.Left Or _
                 AnchorStyles.Top Or _
                AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        Call L_HOLE_DV()
        Call L_HOLE_VG()

        Call L_HOLE_BA()
        Call L_HOLE_OZ()

        '-----Drucker abrufen
        Dim pdPrintDoc As New System.Drawing.Printing.PrintDocument
        ' The default printer comes from a fresh PrintDocument. If it is empty, the first
        ' installed printer is taken; after that the name is no longer empty, so later printers do
        ' not replace it.
        Dim sDfltPrinterName As String = pdPrintDoc.PrinterSettings.PrinterName

        For Each sPrinterName As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            DD_DRU.Items.Add(sPrinterName)
            If sDfltPrinterName = "" Then sDfltPrinterName = sPrinterName
        Next

        DD_DRU.ForeColor = FARBE_ANZ_V
        DD_DRU.BackColor = FARBE_ANZ_H

        ' The default is used only when DD_DRU.Text is still empty after the earlier loading
        ' routines.
        If DD_DRU.Text = "" Then DD_DRU.Text = sDfltPrinterName

        Call KAS210_HOLE_PA()
        PART.DataSource = dtKABPOA

        PART.ValueMember = "KEY"
        PART.DisplayMember = "BEZEICHNUNG"

        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H

        ' CB_BA is checked and enabled only when BAUAKTE_PROJEKT is set and PDF output is
        ' selected; otherwise it is unchecked and disabled.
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
        '------LL-Rechte

        If AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner Then
        Else
            F5.Enabled = False
        End If
        '-------------------------------------------------------------------------------------------------------
        StartMerker = False

        '---RTF-Schutzprofi aktiv ?
        If RTF_AKTIV = False Then
            ' Reads the shared GLOBAL/ALLE settings row and sets RTF_AKTIV when its RTF key is
            ' "T". Any error is ignored and RTF_AKTIV stays False. This query reuses dtKAVOR and
            ' replaces daKAVOR's SelectCommand.
            Dim sqlComm2 As New OdbcCommand
            Try
                sqlComm2.Parameters.Clear()

                sqlComm2.Connection = cnnPGMKAIBS
                sqlComm2.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                sqlComm2.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                sqlComm2.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                sqlComm2.CommandType = CommandType.Text
                daKAVOR.SelectCommand = sqlComm2
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim cDRVOR As String = ""
                If dtKAVOR.Rows.Count > 0 Then
                    cDRVOR = dtKAVOR.Rows(0)("DRVOR")
                    If iBSStr(GetItemID(cDRVOR, "RTF")).Trim = "T" Then
                        RTF_AKTIV = True
                    End If
                End If
            Catch ex As Exception
            Finally
                If Not sqlComm2 Is Nothing Then
                    sqlComm2.Dispose()
                End If
            End Try
        End If

        '-----Firmennamen holen.

        tstb_FIRMA.Text = iBSVariable.GLDLLVar.Firmenname

        Call PRUEF_OZ()

        ' A negative DollarStatus at this point leads to a single-button notice about missing
        ' positions, followed by L_ENDE, which still saves the settings before closing.
        If DollarStatus < 0 Then
            ASKText = ""

            PutItemID(ASKText, "T0", "In diesem Projekt sind keine Positionen vorhanden!")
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

            ' DollarStatus is reset before ASK so that the dialog's result is not confused with
            ' the earlier error value.
            DollarStatus = 0
            ASK()
            L_ENDE()
        Else

        End If

    End Sub

    ''' <summary>
    ''' Sets the font of the form's direct child controls. "Bold" in SCHRIST or a checked
    ''' tsm_SCHRIST gives bold, "Regular" gives regular, and any other combination leaves the fonts
    ''' unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold)
            Next
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Regular)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Settings are saved first, while cnnPGMKAIBS is still open, because L_SETZE_VG needs it. A
    ''' non-modal form is disposed before the connections are closed.
    ''' </summary>
    Private Sub L_ENDE()

        L_SETZE_VG()

        If Not Me.Modal Then Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()

    End Sub


    Private Sub KAL113_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        CB_KT.Focus()
    End Sub

    ''' <summary>
    ''' Paint does nothing, so painting is left to the base handling.
    ''' </summary>
    Private Sub KAL113_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Exit Sub
    End Sub

    ''' <summary>
    ''' L_START runs before translation, so Me.Text already holds Me_Text when iBSTranslate looks
    ''' for it.
    ''' </summary>
    Private Sub KAL113_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call L_START()
        iBSTranslate.iBSTranslateControl(Me)
    End Sub


    Private Sub KAL113_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        'Sicherheitshalber: falls DLLs (F8-Farbe) nicht korrekt sind
        '---------------------------------------------------------------------------
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        '---------------------------------------------------------------------------
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Maps F5, F7/Escape and F8 to their buttons: it focuses the button and then clicks it.
    ''' Returning True marks the key as handled. The Control and End branches are empty and fall
    ''' through to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If keyData = Keys.Control Then

        ElseIf keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return (CBool(1))

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return (CBool(1))

        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return (CBool(1))
        ElseIf keyData = Keys.End Then

        End If

        Return (MyBase.ProcessDialogKey(keyData))
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
                                         ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Only a Return whose LParam matches the value below is turned into Tab; every other key
        ' goes to the base handling.
        If keyData = Keys.Return Then
            If CInt(msg.LParam) = 20080415 Then 'with this key state in lparam, a 'virtualised' keypress always looks the same.
                SendKeys.Send("{TAB}")
                Return True    'return 'true' to swallow the keypress
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function


    Private Sub F5_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles F5.MouseDown
        F5.PerformClick()
    End Sub

    ''' <summary>
    ''' Flashes the button, marks designer mode, and stamps the template file with the user and time
    ''' before printing. The template name is the text before "--&gt;" in DD_DV, so "ABC--&gt;Text"
    ''' becomes DRUCKVORLAGEN\ABC.LST.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click


        Dim colorBACK As System.Drawing.Color

        colorBACK = F5.BackColor

        F5.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F5.BackColor = colorBACK
        Me.Refresh()

        LLDesignerAufrufen = True
        Dim s2() As String
        Try
            s2 = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
            Dim llk As New LLKommentar()
            ' The Substring calls assume the date text has the form "dd.MM.yyyy HH:mm:ss", giving
            ' the first 10 characters as the date and 5 characters from position 11 as the time. A
            ' shorter string throws, the error is swallowed, and L_DRUCKEN still runs.
            Dim datumZeit As String = DateTime.Now
            llk.SchreibeKommentar(DRUCKVORLAGEN & "\" & s2(0) & ".LST", iBSVariable.GLDLLVar.LL_LicensingInfo, "[" + AppVar.BENUTZER + " · " + datumZeit.Substring(0, 10) + " · " + datumZeit.Substring(11, 5) + "]", "")
        Catch ex As Exception
        End Try

        L_DRUCKEN()

        ' After the print or design run, the active flag is cleared and the progress display is
        ' switched off.
        DruckenAktiv = False
        L_PB_ANZ("AUS", 0)
    End Sub
    Private Sub F7_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles F7.MouseDown
        F7.PerformClick()
    End Sub

    ''' <summary>
    ''' While DruckenAktiv is True, the first F7 only clears the flag and returns; only a later
    ''' press closes the form through L_ENDE.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        If DruckenAktiv = True Then
            DruckenAktiv = False
            Exit Sub
        End If

        L_ENDE()

    End Sub


    ''' <summary>
    ''' Starts a normal print run. When grid rows are marked, it first asks whether to print them.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        LLDesignerAufrufen = False

        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        F8.BackColor = F8_FARBE_H

        AnzahlMarkierterPositionen = 0
        'Prüfen, ob markierte Positionen existieren
        For Each aktuelleZeile As UltraGridRow In OZANZ.Rows
            Try
                If aktuelleZeile.Cells("MARK").Value = True Then
                    AnzahlMarkierterPositionen += 1
                End If
            Catch ex As Exception
                Exit For
            End Try
        Next

        If AnzahlMarkierterPositionen > 0 Then
            '------------------------[ ASK() ]-------------
            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen die")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", AnzahlMarkierterPositionen)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "markierten Positionen gedruckt werden?")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch und markierte Positionen entfernen")
            PutItemID(ASKText, "B2", "Abbruch und markierte Positionen 'nicht' entfernen")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")

            PutItemID(ASKText, "BI", "?")


            DollarStatus = 0
            '---------------------------------------------
            ASK()
            '---------------------------------------------
            If DollarStatus > 1 Then
                For Each aktuelleZeile As UltraGridRow In OZANZ.Rows
                    If aktuelleZeile.Cells("MARK").Value = True Then
                        aktuelleZeile.Selected = False
                        ' 2024-01-28 Markierungen behalten
                        If DollarStatus = 2 Then
                            aktuelleZeile.Cells("MARK").Value = False
                        End If
                    End If
                Next

                Exit Sub
            End If
        End If

        L_DRUCKEN()

    End Sub
    ''' <summary>
    ''' A left click prints through F8. A right click re-evaluates F5's enabled state from the
    ''' user's rights and then clicks F5 in designer mode.
    ''' </summary>
    Private Sub F8_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles F8.MouseDown
        Select Case e.Button
            Case MouseButtons.Left
                LLDesignerAufrufen = False
                F8.PerformClick()

            Case MouseButtons.Right
                F5.Enabled = AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner
                LLDesignerAufrufen = True
                F5.PerformClick()

        End Select
    End Sub

    ''' <summary>
    ''' On entry, the comment box takes DD_DV's place: the template dropdown is hidden, the box
    ''' moves to DD_DV's X position and is widened by DD_DRU's width, and the label and status text
    ''' switch to comment entry.
    ''' </summary>
    Private Sub DRUVOR_KOM_Enter(sender As Object, e As EventArgs) Handles DRUVOR_KOM.Enter
        DD_DV.Hide()

        DRUVOR_KOM.Location = New System.Drawing.Point(DD_DV.Location.X, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = DD_DRU.Width + DRUVOR_KOM.Width
        LB_Druckvorlagen.Text = "Kommentar zu der aktuellen Druckvorlage"

        DRUVOR_KOM.Appearance.ForeColor = FARBE_AKT_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Zusatzkommentar für diese Druckvorlage eingeben, dann mit 'Enter' auslösen.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up, Down and Enter move focus to F8, so Enter finishes the comment; the other listed keys do
    ''' nothing.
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

End Class
