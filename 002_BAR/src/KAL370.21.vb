' Startup and shutdown of the KAL370 form. On load the form briefly flashes F7 and runs L_START,
' which refuses access when "370" is among the forbidden variants and otherwise opens the two ODBC
' connections. L_START then loads user defaults and the lists behind a progress bar while the form
' stays disabled, builds adapters for KABPRO and KABMEK, fills the printer list and colours, and
' applies any values handed over in VerbindungsOffizier. FormClosed closes the connections only
' when the access check passed, and for non-modal forms it reports the end to AppVar.MENU.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Threading
Imports GL

Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '----------------------------------------------------------------
    '------   ***************************************************  --
    '------   *                                                 *  --
    '------   *          GAEBDatei Drucken / Schreiben          *  --
    '------   *                                                 *  --
    '------   ***************************************************  --
    '----------------------------------------------------------------
#Region " --------Variablen------------------------------------------------------"

#End Region

#Region " --------Startroutine---------------------------------------------------"

    ''' <summary>
    ''' Call order matters: the access check comes first, then the connections are opened, then the
    ''' loaders run. Every exit after the form is disabled hides the progress bar and re-enables the
    ''' form.
    ''' </summary>
    Public Sub L_START()

        GB_OPTIONEN.Visible = False

        ' The same IndexOf test is repeated in FormClosed, so connections that were never opened
        ' on this path are not closed there.
        If VerboteneVarianten.IndexOf("370") >= 0 Then

            ' T0 carries the message and B0 the only button label; every other T and B slot is set
            ' to empty.
            ASKText = ""
            PutItemID(ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            ' DollarStatus is zeroed first, so only a -1 set during ASK closes the form; Exit Sub
            ' is reached either way.
            PutItemID(ASKText, "BI", "!") : DollarStatus = &H0 : ASK() : If DollarStatus = -1 Then Me.Close()
            Exit Sub

        End If

        START_INI()

        '..... Schriftart festlegen
        L_SCHRIST()

        PALAB(Me)

        Me.Cursor = Cursors.WaitCursor
        iBS_SetStatusText("")
        Me.Refresh()

        UTOOLTIP.InitialDelay = TT_DELAY
        UPB.Width = 552
        UTOOLTIP.Enabled = TOOLTIP_EIN

        DRANZ.Hide() : TXANZ.Hide() : OZANZ.Hide() : BLANZ.Hide()

        ' A failed open only records -999 in DollarStatus; the start is not stopped here.
        Try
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

        ' On screens shorter than 850 the form height follows SCREEN_VER plus 50, and Panel1 is
        ' anchored without Bottom so it does not stretch with that height.
        If SCREEN_VER < 850 Then
            Panel1.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right), AnchorStyles)
            Me.Height = SCREEN_VER + 50
        End If

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("Lesen der Benutzervorgaben...")
        Me.Refresh()

        L_HOLE_VG()

        ' The form is shown but disabled so the status text and progress bar stay visible while
        ' the loaders run and no input is accepted.
        Me.Visible = True
        Me.Enabled = False

        ' PerformStep is called eleven times in all: once here, once after each of the nine
        ' loaders and once before the table setup.
        L_PB_ANZ("EIN", 10) : UPB.PerformStep()
        iBS_SetStatusText("Lesen der Verteiler...")
        Me.Refresh()
        L_HOLE_VT()
        UPB.PerformStep()
        iBS_SetStatusText("Lesen der Kostenträger...")
        Me.Refresh()
        L_HOLE_KT()
        UPB.PerformStep()
        iBS_SetStatusText("Lesen der Textbausteine...")
        Me.Refresh()
        L_HOLE_TX()
        UPB.PerformStep()
        iBS_SetStatusText("Lesen der Maskentexte...")
        Me.Refresh()
        L_HOLE_MT()
        UPB.PerformStep()
        iBS_SetStatusText("Lesen der Druckvorlagen...")
        Me.Refresh()
        L_HOLE_DV()
        UPB.PerformStep()
        iBS_SetStatusText("Lesen der Projektdaten...")
        Me.Refresh()
        L_HOLE_PR()
        UPB.PerformStep()
        iBS_SetStatusText("Lesen der Bauakte...")
        Me.Refresh()
        L_HOLE_BA()
        UPB.PerformStep()
        iBS_SetStatusText("Lesen der Aufmaßblätter...")
        Me.Refresh()
        L_HOLE_BL()
        UPB.PerformStep()
        iBS_SetStatusText("Lesen der Positionen...")
        Me.Refresh()
        L_HOLE_OZ()
        UPB.PerformStep()

        ' The BLU data is read only when Pfadname_BLU is set.
        If Not Pfadname_BLU = "" Then
            L_HOLE_BLU()
        End If

        ' CB_BA can be used only when a BAUAKTE_PROJEKT is known and CB_PDF is checked; in every
        ' other case it is forced off and disabled.
        If Not BAUAKTE_PROJEKT = "" Then
            If CB_PDF.Checked Then
                CB_BA.Checked = True
                CB_BA.Enabled = True
            Else
                CB_BA.Checked = False
                CB_BA.Enabled = False
            End If
        Else
            CB_BA.Checked = False
            CB_BA.Enabled = False
        End If

        ' F5 stays enabled only for administrators or when LL_MitDesigner is set; the empty Then
        ' branch leaves it as it is.
        If AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner Then

        Else
            F5.Enabled = False
        End If


        iBS_SetStatusText("Tabellen initialisieren...")
        Me.Refresh()
        UPB.PerformStep()

        ' The fill gives dtKABPRO the column layout of KABPRO, which the OdbcCommandBuilder below
        ' needs to derive its commands from this SELECT.
        Dim objCmd1 As New OdbcCommand()
        objCmd1.Parameters.Clear()
        Try
            objCmd1.Connection = cnnPGMKAIBS
            objCmd1.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = -1"
            objCmd1.CommandType = CommandType.Text
            daKABPRO.SelectCommand = objCmd1
            dtKABPRO = New DataTable()
            daKABPRO.Fill(dtKABPRO)
        Catch ex As Exception
            ' Any failure reports through Fehlermeldung and ends the start, so the printer list,
            ' colours and handed-over values are skipped.
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            L_PB_ANZ("AUS", 0) : Me.Cursor = Cursors.Default : Me.Enabled = True
            Exit Sub
        Finally
        End Try

        'Insert Parameters mappen
        Try
            ' Passing True names the generated parameters after the columns. Update and delete
            ' commands need key information from the SELECT; if it is missing, GetUpdateCommand
            ' throws and this handler ends the start.
            cbKABPRO = New OdbcCommandBuilder(daKABPRO)
            daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
            daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
            daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            L_PB_ANZ("AUS", 0) : Me.Cursor = Cursors.Default : Me.Enabled = True
            Exit Sub
        Finally
        End Try

        ' KABMEK is prepared exactly like KABPRO: a fill with the FIRMA = -1 filter, followed by a
        ' command builder.
        Dim objCmd2 As New OdbcCommand()
        objCmd2.Parameters.Clear()
        Try
            objCmd2.Connection = cnnPGMKAIBS
            objCmd2.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = -1"
            objCmd2.CommandType = CommandType.Text
            daKABMEK.SelectCommand = objCmd2
            dtKABMEK = New DataTable()
            daKABMEK.Fill(dtKABMEK)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            L_PB_ANZ("AUS", 0) : Me.Cursor = Cursors.Default : Me.Enabled = True
            Exit Sub
        Finally
        End Try

        'Insert Parameters mappen
        Try
            cbKABMEK = New OdbcCommandBuilder(daKABMEK)
            daKABMEK.InsertCommand = cbKABMEK.GetInsertCommand(True)
            daKABMEK.UpdateCommand = cbKABMEK.GetUpdateCommand(True)
            daKABMEK.DeleteCommand = cbKABMEK.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex)
            L_PB_ANZ("AUS", 0) : Me.Cursor = Cursors.Default : Me.Enabled = True
            Exit Sub
        Finally
        End Try



        '*************************************************************
        '*** Drucker ***
        '*************************************************************

        Dim pD As New Printing.PrintDocument()
        Dim sDan As String = pD.PrinterSettings.PrinterName
        For Each sDru As String In Printing.PrinterSettings.InstalledPrinters
            DD_DRU.Items.Add(sDru)
            ' The system default printer, else the first installed one, is kept as a fallback. It is
            ' used only if DD_DRU has no text yet, and with no printers installed the text stays empty.
            If sDan = "" Then
                sDan = sDru
            End If
        Next

        DD_DRU.ForeColor = FARBE_ANZ_V
        DD_DRU.BackColor = FARBE_ANZ_H

        ' A printer name already present in DD_DRU is kept; only an empty box receives the
        ' fallback.
        If DD_DRU.Text = "" Then
            DD_DRU.Text = sDan
        End If

        SB_VT.ForeColor = FARBE_ANZ_V
        SB_VT.BackColor = FARBE_ANZ_H

        ADR_VON.Appearance.ForeColor = FARBE_ANZ_V
        ADR_VON.Appearance.BackColor = FARBE_ANZ_H

        ADR_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ADR_BIS.Appearance.BackColor = FARBE_ANZ_H

        H_DATUM.ForeColor = FARBE_ANZ_V
        H_DATUM.BackColor = FARBE_ANZ_H
        ' Each start resets the date to today and the page number to 1.
        H_DATUM.Value = Date.Today

        H_SEITE.Value = "1"
        H_SEITE.ForeColor = FARBE_ANZ_V
        H_SEITE.BackColor = FARBE_ANZ_H

        H_BLVON.Appearance.ForeColor = FARBE_ANZ_V
        H_BLVON.Appearance.BackColor = FARBE_ANZ_H

        H_BLBIS.Appearance.ForeColor = FARBE_ANZ_V
        H_BLBIS.Appearance.BackColor = FARBE_ANZ_H

        FILTER.Appearance.ForeColor = FARBE_ANZ_V
        FILTER.Appearance.BackColor = FARBE_ANZ_H

        H_UZEI.ForeColor = FARBE_ANZ_V
        H_UZEI.BackColor = FARBE_ANZ_H

        LIUEB.ForeColor = FARBE_ANZ_V
        LIUEB.BackColor = FARBE_ANZ_H

        DD_KTR.Appearance.ForeColor = FARBE_ANZ_V
        DD_KTR.Appearance.BackColor = FARBE_ANZ_H

        H_KOM1.ForeColor = FARBE_ANZ_V
        H_KOM1.BackColor = FARBE_ANZ_H
        H_KOM2.ForeColor = FARBE_ANZ_V
        H_KOM2.BackColor = FARBE_ANZ_H
        H_KOM3.ForeColor = FARBE_ANZ_V
        H_KOM3.BackColor = FARBE_ANZ_H

        L_PB_ANZ("AUS", 0)

        iBS_SetStatusText("Fertig")
        Me.Refresh()

        Me.Cursor = Cursors.Default
        Me.Enabled = True

        '*** Startwerte reinschreiben nach Einsprung aus einer anderen Routine
        H_BLVON.Focus()

        ' The full address range defaults are written on every start, before any handed-over
        ' values.
        ADR_VON.Value = "0001A0"
        ADR_BIS.Value = "9999Z0"

        ' VerbindungsOffizier is a '#'-separated hand-over from another routine. Field 0 is a
        ' position key split by KAS113_LSHIFT into the G_ parts, and field 1 is a sheet number.
        If VerbindungsOffizier = "" Then

        Else
            Try
                Dim vb() As String
                vb = Split(VerbindungsOffizier, "#")

                'Versatzstückbeginn auflösen
                Call KAS113_LSHIFT(vb(0) _
                                , G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1 _
                                , G_OZPOS, G_OZIND _
                                , G_ST5, G_ST4, G_ST3, G_ST2, G_ST1 _
                                , G_POS, G_IND, G_DROZ)

                ' Each VON and BIS pair gets the same value, so the range covers one position; for
                ' a value like P#12 both sheet boxes receive 12.
                ST5_BIS.Value = G_ST5
                ST5_VON.Value = G_ST5
                ST4_BIS.Value = G_ST4
                ST4_VON.Value = G_ST4
                ST3_BIS.Value = G_ST3
                ST3_VON.Value = G_ST3
                ST2_BIS.Value = G_ST2
                ST2_VON.Value = G_ST2
                ST1_BIS.Value = G_ST1
                ST1_VON.Value = G_ST1
                POS_BIS.Value = G_POS
                POS_VON.Value = G_POS
                IND_BIS.Value = G_IND
                IND_VON.Value = G_IND
                ' If field 1 is missing, vb(1) throws and the empty Catch swallows it, leaving the
                ' position fields already set and the sheet range untouched.
                H_BLVON.Value = vb(1)
                H_BLBIS.Value = vb(1)

            Catch ex As Exception

            End Try
            ' The hand-over is cleared whether or not it could be applied, so a later start does
            ' not reuse it.
            VerbindungsOffizier = ""

        End If

        ' RTF_AKTIV is only ever switched on here, never off; once set, the KAVOR lookup is
        ' skipped.
        If RTF_AKTIV Then
            'Bitte nix tun... denn er hat bereits das RTF Feld gefüllt beim LL
        Else
            Dim objCmdKAVOR As New OdbcCommand()
            Dim SQL As String
            Try
                objCmdKAVOR.Parameters.Clear()
                objCmdKAVOR.Connection = cnnPGMKAIBS

                SQL = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                objCmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                objCmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

                objCmdKAVOR.CommandText = SQL
                objCmdKAVOR.CommandType = CommandType.Text

                daKAVOR.SelectCommand = objCmdKAVOR

                ' Clearing first keeps rows from an earlier fill out of dtKAVOR, because Fill
                ' appends to the table.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim LongDRUVOR, LLCODE As String
                LongDRUVOR = ""
                If dtKAVOR.Rows.Count > 0 Then
                    LongDRUVOR = dtKAVOR.Rows(0).Item("DRVOR")
                    ' Only the first GLOBAL/ALLE row is read; a trimmed RTF item equal to T
                    ' enables RTF, and any other value or no row leaves the flag as it was. Errors
                    ' are ignored and the command is disposed in Finally.
                    LLCODE = GL.iBSStr(GL.GetItemID(LongDRUVOR, "RTF")).Trim
                    If LLCODE = "T" Then
                        RTF_AKTIV = True
                    End If
                End If
            Catch ex As Exception
            Finally
                objCmdKAVOR.Dispose()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' SCHRIST "Bold" is tested before the menu check, so a checked tsm_SCHRIST overrides
    ''' "Regular"; with neither, fonts stay unchanged. Me.Controls covers only the form's direct
    ''' children, and the four text fields are also set by name.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            H_UZEI.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_KOM1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_KOM2.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_KOM3.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            H_UZEI.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_KOM1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_KOM2.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_KOM3.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        ElseIf SCHRIST = "Regular" Then
            For Each ctrl As Control In Me.Controls
                ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
            H_UZEI.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            H_KOM1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            H_KOM2.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            H_KOM3.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        End If

    End Sub

#End Region

#Region " --------BeendeRoutine--------------------------------------------------"

    ''' <summary>
    ''' Defaults are saved through L_SETZE_VG before Close, because FormClosed may dispose the form.
    ''' </summary>
    Private Sub L_ENDE()

        L_SETZE_VG()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Non-modal forms dispose themselves here, with errors ignored, before the connections are
    ''' closed. Modal forms are left to the caller and do not notify the menu.
    ''' </summary>
    Private Sub KAL370_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        If VerboteneVarianten.IndexOf("370") >= 0 Then

        Else
            Try
                If Not Me.Modal Then Me.Dispose()
            Catch ex As Exception

            End Try

            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If

        If Not Me.Modal Then
            If AppVar.MENU IsNot Nothing Then
                AppVar.MENU.PGMEnde(Me.Name)
            End If
        End If

    End Sub

#End Region

#Region " --------Events---------------------------------------------------------"

    ''' <summary>
    ''' While StartMerker is True, the next paint clears it and moves focus to POS_VON, so the focus
    ''' set on H_BLVON in L_START is replaced once per setting.
    ''' </summary>
    Private Sub KAL370_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        If StartMerker Then
            StartMerker = False
            POS_VON.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Refresh paints F7 in F7Farbe before Sleep blocks the UI thread for 100 ms, producing a short
    ''' flash. Translation runs after L_START, even when L_START exits early.
    ''' </summary>
    Private Sub KAL370_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        F7.BackColor = F7Farbe
        Me.Refresh()
        Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        L_START()

        Call iBSTranslate.iBSTranslateControl(Me)

    End Sub

#End Region

#Region " --------Datengrids-----------------------------------------------------"

#End Region

End Class
