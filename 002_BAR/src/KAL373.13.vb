' Runs a quantity target-versus-actual report form: on load it opens two ODBC connections, styles
' its controls, then steps a progress bar through a fixed chain of loading routines, fills the
' printer list and reads an initial KABPOS table. The F5, F7 and F8 buttons, reachable by function
' keys, mouse and Escape, drive the rest: F8 prints or exports the DRANZ grid to Excel, F5 takes
' the same print route with the designer flag set, and F7 cancels a running print or ends the
' form. The output check boxes act as one exclusive choice, and the CB_BA box is only usable
' together with PDF output. L_START must run before any button is used, because it opens the
' shared connections that FormClosed later closes.
Imports System.Data.Odbc
Imports GL

Partial Public Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Controls..."

    ''' <summary>
    ''' Window caption, applied in L_START after the connections are opened.
    ''' </summary>
    Dim Me_Text As String = "373 - Mengen - Soll | Istvergleich [03.03.2024]"
    Public AppVar As New AppVariable
    Public AppFarbe As New AppFarben

    ''' <summary>
    ''' Both connections are opened in L_START and closed in the FormClosed handler, but only when
    ''' VerboteneVarianten does not contain "373".
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection
    Dim cnnPGMKAIBS As New OdbcConnection

    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0

#End Region

#Region " KAVOR - Daten..."
    ' KAVOR - neu eingeführt für iBS 2.0
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    ' KABPRO - nicht mehr gebraucht ...
    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New DataTable

#End Region

#Region "KABPRZ -Zuordnungsdateien (frei definierbar)"
    Dim daKABPRZ As New OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim cbKABPRZ As New OdbcCommandBuilder
#End Region

#Region "KAB KAlkulations-Basis Dateien ..."
    Dim daKABKA1 As New OdbcDataAdapter
    Dim dtKABKA1 As New DataTable

#End Region


#Region "Kalkulations-Dateien ..."

    'KABPOS
    Dim daKABPOS As New OdbcDataAdapter
    Dim dtKABPOS As New DataTable

#End Region

    Dim daKABPO1 As New OdbcDataAdapter
    Dim dtKABPO1 As New DataTable
    Dim daKABTL As New OdbcDataAdapter
    Dim dtKABTL As New DataTable
    Dim daKABEKT As New OdbcDataAdapter
    Dim dtKABEKT As New DataTable
    Dim daKABMEK As New OdbcDataAdapter
    Dim dtKABMEK As New DataTable

    Dim daKABMED As New OdbcDataAdapter
    Dim dtKABMED As New DataTable

    Dim dtWORK As New DataTable
    Dim drWORK As DataRow = dtWORK.NewRow

    Dim dtSTUSU As New DataTable
    Dim drSTUSU As DataRow = dtSTUSU.NewRow
    Dim daFISTAMM As New OdbcDataAdapter
    Dim dtFISTAMM As New DataTable

    Dim daGLSL_UST As New OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable

    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow
    Dim AnzahlHinweise As Integer = 0

    Dim BAUAKTE_PROJEKT As String = ""

    ''' <summary>
    ''' Stays True for the whole of L_START and is reset to False only at its very end, so it
    ''' remains True if the KABPOS read fails and L_START leaves early.
    ''' </summary>
    Dim StartMerker As Boolean = True

    Dim LLDRUCK As DataSet = New DataSet
    ''' <summary>
    ''' Set to True by the F5 and right-click paths and to False by F8, so the shared print routine
    ''' can tell which path started it.
    ''' </summary>
    Dim LLDesignerAufrufen As Boolean = False

    ''' <summary>
    ''' Checked by F7: while True, F7 only clears this flag instead of ending the form.
    ''' </summary>
    Dim DruckenAktiv As Boolean = False

    Dim AnzahlMarkierterPositionen As Integer = 0

    Dim mwst_satz As Decimal = 19

    Dim ControlAnz As Int16 = 0

    Dim DruckVorlage As String = ""
    Dim P_TRE As Boolean = True
    Dim st5_akt As String = ""
    Dim st4_akt As String = ""
    Dim st3_akt As String = ""
    Dim st2_akt As String = ""
    Dim st1_akt As String = ""
    Dim pos_akt As String = ""
    Dim ind_akt As String = ""

    Dim DDROZ_S1 As String = ""
    Dim DDROZ_S2 As String = ""
    Dim DDROZ_S3 As String = ""
    Dim DDROZ_S4 As String = ""
    Dim DDROZ_S5 As String = ""

    Dim DTEXT_S1 As String = ""
    Dim DTEXT_S2 As String = ""
    Dim DTEXT_S3 As String = ""
    Dim DTEXT_S4 As String = ""
    Dim DTEXT_S5 As String = ""

    Dim D_MIT_PG As String = ""
    Dim D_MIT_PE As String = ""
    Dim DANZ_UP As Integer = 0

    Dim DSTART_OZ As String = ""
    Dim DSTART_TX As String = ""
    Dim DSTART_ME As String = ""
    Dim DSTART_PA As String = ""

    Dim DSTART_S5 As String = ""
    Dim DSTART_S4 As String = ""
    Dim DSTART_S3 As String = ""
    Dim DSTART_S2 As String = ""
    Dim DSTART_S1 As String = ""

    Dim DOZ_M_SOL As Decimal = 0.0
    Dim DOZ_M_IST As Decimal = 0.0
    Dim DOZ_B_SOL As Decimal = 0.0
    Dim DOZ_B_IST As Decimal = 0.0

    Dim DSUM_GS_SOL As Decimal = 0.0
    Dim DSUM_S5_SOL As Decimal = 0.0
    Dim DSUM_S4_SOL As Decimal = 0.0
    Dim DSUM_S3_SOL As Decimal = 0.0
    Dim DSUM_S2_SOL As Decimal = 0.0
    Dim DSUM_S1_SOL As Decimal = 0.0

    Dim DSUM_GS_IST As Decimal = 0.0
    Dim DSUM_S5_IST As Decimal = 0.0
    Dim DSUM_S4_IST As Decimal = 0.0
    Dim DSUM_S3_IST As Decimal = 0.0
    Dim DSUM_S2_IST As Decimal = 0.0
    Dim DSUM_S1_IST As Decimal = 0.0

    Dim dtPOS As New DataTable
    Dim drPOS As DataRow = dtPOS.NewRow
    Dim AktFeld As String = ""
    Dim DSTD_GS_SOL As Decimal = 0.0
    Dim DSTD_S5_SOL As Decimal = 0.0
    Dim DSTD_S4_SOL As Decimal = 0.0
    Dim DSTD_S3_SOL As Decimal = 0.0
    Dim DSTD_S2_SOL As Decimal = 0.0
    Dim DSTD_S1_SOL As Decimal = 0.0

    Dim DSTD_GS_IST As Decimal = 0.0
    Dim DSTD_S5_IST As Decimal = 0.0
    Dim DSTD_S4_IST As Decimal = 0.0
    Dim DSTD_S3_IST As Decimal = 0.0
    Dim DSTD_S2_IST As Decimal = 0.0
    Dim DSTD_S1_IST As Decimal = 0.0
    Dim Hauptprojekt As String = ""

    Dim Sol_B As Decimal = 0.0
    Dim Sol_H As Decimal = 0.0
    Dim Ist_B As Decimal = 0.0
    Dim Ist_H As Decimal = 0.0

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Start-up sequence called from Load. Each load step first sets a status text, refreshes the
    ''' form and advances the progress bar, so the bar, which is switched on with 9 steps, shows the
    ''' user which step is running.
    ''' </summary>
    Public Sub L_START()
        L_SCHRIST()

        'UMFELD-Vorgaben holen und Testen ...
        PALAB(Me)
        L_PB_ANZ("AUS", 0)
        iBS_SetStatusText("")
        Me.Refresh()

        StartMerker = True

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' A failure to open either connection is only recorded as DollarStatus -999; start-up
        ' continues with the remaining steps.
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

        ' On short screens the form is shrunk to 50 pixels below the screen height, so for
        ' SCREEN_VER 540 the height becomes 490, and Panel1 is anchored so it stretches with the
        ' width.
        If SCREEN_VER < 555 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        H_BLVON.Appearance.ForeColor = FARBE_ANZ_V
        H_BLVON.Appearance.BackColor = FARBE_ANZ_H

        H_BLBIS.Appearance.ForeColor = FARBE_ANZ_V
        H_BLBIS.Appearance.BackColor = FARBE_ANZ_H

        MIME.Appearance.ForeColor = FARBE_ANZ_V
        MIME.Appearance.BackColor = FARBE_ANZ_H

        MEME.Appearance.ForeColor = FARBE_ANZ_V
        MEME.Appearance.BackColor = FARBE_ANZ_H

        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        Cursor.Current = Cursors.WaitCursor

        L_PB_ANZ("EIN", 9)
        iBS_SetStatusText("Einlesen der Vorgaben aktiv...")
        Me.Refresh()
        UPB.PerformStep()
        L_HOLE_VG()

        iBS_SetStatusText("Einlesen der Druckvorlagen aktiv...")
        Me.Refresh()
        UPB.PerformStep()
        L_HOLE_DV()

        iBS_SetStatusText("Einlesen der Bauakte aktiv...")
        Me.Refresh()
        UPB.PerformStep()
        L_HOLE_BA()

        iBS_SetStatusText("Einlesen der Aufmaßblätter aktiv...")
        Me.Refresh()
        UPB.PerformStep()
        L_HOLE_BL()

        iBS_SetStatusText("Einlesen der Unterprojekte aktiv...")
        Me.Refresh()
        UPB.PerformStep()
        L_HOLE_UP()

        iBS_SetStatusText("Einlesen der Projektdaten aktiv...")
        Me.Refresh()
        UPB.PerformStep()
        L_HOLE_PR()

        iBS_SetStatusText("Einlesen der Positionen aktiv...")
        Me.Refresh()
        UPB.PerformStep()
        L_HOLE_OZ()

        iBS_SetStatusText("Einlesen der Drucker aktiv...")
        Me.Refresh()
        UPB.PerformStep()

        Dim drucke As New Drawing.Printing.PrintDocument
        Dim printer As String
        ' The system default printer is taken first; only if its name is empty does the first
        ' installed printer become the fallback. The dropdown keeps any text it already has.
        Dim ersterdrucker As String = drucke.PrinterSettings.PrinterName

        For Each printer In Drawing.Printing.PrinterSettings.InstalledPrinters
            DD_DRU.Items.Add(printer)
            If ersterdrucker = "" Then ersterdrucker = printer
        Next

        DD_DRU.ForeColor = FARBE_ANZ_V
        DD_DRU.BackColor = FARBE_ANZ_H

        If DD_DRU.Text = "" Then DD_DRU.Text = ersterdrucker

        ' wir haben nun alle VORGABEN (incl. KAVOR-Eintrag) und alle
        ' DRUCKVORLAGEN persönlich bereitgestellt
        ' jetzt können wir beginnen !!!

        iBS_SetStatusText("Tabellen initialisieren aktiv...")
        Me.Refresh()
        UPB.PerformStep()

        Dim mycmd As New OdbcCommand

        mycmd.Parameters.Clear()
        Try
            'KABPOS
            ' *********************************************************************************
            ' *** Positionen nach OZ's Sortiert (für die Pos-Eingabe) *************************
            ' *********************************************************************************
            mycmd.Connection = cnnPGMKAIBS
            ' Replacing dtKABPOS with a new DataTable before Fill means the table holds exactly
            ' the columns and rows of this query. Any error is shown through Fehlermeldung and
            ' ends L_START, which skips the check box setup, the F5 restriction and the
            ' StartMerker reset below.
            mycmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            mycmd.CommandType = CommandType.Text

            daKABPOS.SelectCommand = mycmd
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")

            Exit Sub
        Finally

        End Try


        ' CB_BA is usable only when BAUAKTE_PROJEKT is filled and PDF output is selected; in every
        ' other case it is unchecked and disabled.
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

        ' The designer button F5 stays enabled only for administrators or when LL_MitDesigner is
        ' set.
        If AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner Then
            '
        Else
            F5.Enabled = False
        End If

        Cursor.Current = Cursors.WaitCursor

        iBS_SetStatusText("")
        Me.Refresh()
        L_PB_ANZ("AUS", 0)

        StartMerker = False
        F8.Focus()


        LB_Soll.Font = New Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Underline)
        LB_Ist.Font = New Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Underline)

    End Sub

    ''' <summary>
    ''' Sets the font on the form's direct child controls only, not on controls nested inside
    ''' panels. Bold is used if SCHRIST is "Bold" or the menu item is checked, Regular if SCHRIST is
    ''' "Regular", and for any other value the fonts are left as they are.
    ''' </summary>
    Private Sub L_SCHRIST()

        Dim CTRL As Control

        If SCHRIST = "Bold" Then
            For Each CTRL In Me.Controls
                CTRL.Font = New Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold)
            Next
        Else
            If tsm_SCHRIST.Checked Then
                For Each CTRL In Me.Controls
                    CTRL.Font = New Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold)
                Next
            Else

                If SCHRIST = "Regular" Then
                    For Each CTRL In Me.Controls
                        CTRL.Font = New Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Regular)
                    Next
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' L_SETZE_VG runs while the form is still open; Close then raises FormClosed, which does the
    ''' cleanup.
    ''' </summary>
    Private Sub L_ENDE()

        L_SETZE_VG()

        Me.Close()

    End Sub

    ''' <summary>
    ''' The short color change on F7 shows the button as pressed. Disposing and closing the
    ''' connections happen only when "373" is not in VerboteneVarianten; the menu is told about the
    ''' end only for modeless forms.
    ''' </summary>
    Private Sub KAL373_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        If VerboteneVarianten.IndexOf("373") < 0 Then
            Try
                If Not Me.Modal Then Me.Dispose()
            Catch ex As Exception
                Exit Try
            End Try

            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If

        If Not Me.Modal Then
            If AppVar.MENU IsNot Nothing Then AppVar.MENU.PGMEnde(Me.Name)
        End If

    End Sub

    Private Sub KAL373_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    End Sub

    Private Sub KAL373_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
    End Sub

    ''' <summary>
    ''' A modal form may not be minimized: the user gets a message and the window is put back to
    ''' Normal. ASKText is built from keyed items, T0–T5 for text lines, B0–B5 for button captions
    ''' and BI for the icon code, and DollarStatus is reset to 0 before ASK.
    ''' </summary>
    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Me.Modal Then
            If Me.WindowState = FormWindowState.Minimized Then
                ASKText = ""
                GL.UFModule.PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
                GL.UFModule.PutItemID(ASKText, "T1", "")
                GL.UFModule.PutItemID(ASKText, "T2", "")
                GL.UFModule.PutItemID(ASKText, "T3", "")
                GL.UFModule.PutItemID(ASKText, "T4", "")
                GL.UFModule.PutItemID(ASKText, "T5", "")
                GL.UFModule.PutItemID(ASKText, "B0", "OK")
                GL.UFModule.PutItemID(ASKText, "B1", "")
                GL.UFModule.PutItemID(ASKText, "B2", "")
                GL.UFModule.PutItemID(ASKText, "B3", "")
                GL.UFModule.PutItemID(ASKText, "B4", "")
                GL.UFModule.PutItemID(ASKText, "B5", "")
                GL.UFModule.PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                Me.WindowState = FormWindowState.Normal
            End If
        End If
    End Sub

    Private Sub KAL373_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        L_START()

        iBSTranslate.iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' Maps F5, F7/Escape and F8 to their buttons and returns True, so the key goes no further.
    ''' Ctrl on its own and every other key, including End, whose case is empty, go to the base
    ''' handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Abfangen der ESC-Taste im KeyPreview-Modus
        If keyData = Keys.Control Then
            Return MyBase.ProcessDialogKey(keyData)
        End If

        Select Case keyData

            Case Keys.F5
                F5.Focus()
                F5.PerformClick()

                Return True

            Case Keys.F7, Keys.Escape
                F7.Focus()
                F7.PerformClick()

                Return True

            Case Keys.F8
                F8.Focus()
                F8.PerformClick()

                Return True

            Case Keys.End

        End Select

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        'Wenn die gedrückte Taste die Enter-Taste war (Keycode=13),
        'dann muß die Taste entschärft werden (mit Return True deklarieren)

        If keyData = Keys.Enter Then
            ' 20080415 --> Das ist der Wert für die Scannertaste
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        ' Any Enter press other than the scanner one is passed on unchanged.
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub F5_MouseDown(sender As Object, e As MouseEventArgs) Handles F5.MouseDown

        F5.PerformClick()

    End Sub

    ''' <summary>
    ''' Designer print path: the comment block of the selected template file is stamped with the
    ''' user name, date and time, and then the normal print routine runs with LLDesignerAufrufen
    ''' True.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        Dim acol As Color = F5.BackColor

        F5.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F5.BackColor = acol
        Me.Refresh()

        LLDesignerAufrufen = True

        Try
            ' The template dropdown value is split at "-->", and its first part plus ".LST" in the
            ' DRUCKVORLAGEN folder is the file to stamp.
            Dim datei As String() = CStr(DD_DV.Value).Split(New String() {"-->"}, StringSplitOptions.None)
            Dim lst As New GL.LLKommentar
            Dim fehler As String = ""

            ' The stamp takes the first ten characters of the current date text as the date and
            ' five characters from position 11 as hours and minutes, so it depends on the
            ' culture's date format. Any error here is swallowed and printing still goes ahead.
            Dim z As String = Date.Now
            lst.SchreibeKommentar(DRUCKVORLAGEN + "\" + datei(0) + ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, "[" + AppVar.BENUTZER + " · " + z.Substring(0, 10) + " · " + z.Substring(11, 5) + "]", fehler)

        Catch ex As Exception

        End Try

        L_DRUCKEN()

        ' Clearing the flag and the progress bar after L_DRUCKEN returns puts the form back in its
        ' idle state.
        DruckenAktiv = False

        L_PB_ANZ("AUS", 0)

    End Sub

    Private Sub F7_MouseDown(sender As Object, e As MouseEventArgs) Handles F7.MouseDown

        F7.PerformClick()

    End Sub

    ''' <summary>
    ''' While a print is running, F7 or Escape only clears DruckenAktiv; otherwise they end the form
    ''' through L_ENDE, which saves the settings first.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        If DruckenAktiv Then
            DruckenAktiv = False
        Else
            L_ENDE()
        End If

    End Sub

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        LLDesignerAufrufen = False
        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        F8.BackColor = F8_FARBE_H

        ' With more than one subproject row and CB_MIT_PE checked, the sheet range is widened to
        ' "" through "ZZZZZ", so the whole range is included.
        If UPANZ.Rows.Count > 1 And CB_MIT_PE.Checked = True Then
            H_BLVON.Value = ""
            H_BLBIS.Value = "ZZZZZ"
        End If

        ' Excel output needs the DRANZ grid to be visible; otherwise the print branch below runs,
        ' even when CB_EXL is checked.
        If CB_EXL.Checked = True And DRANZ.Visible = True Then
            '» Druck nach EXCEL ...
            ' dazu müssen zunächst die Anzeigen aller Baugruppen geholt werden ...
            Dim xls_fn_neu As String = TMPDIR + AppVar.BENUTZER
            ' The export file is placed in TMPDIR and named after the user, so each user
            ' overwrites their own previous export.
            Dim xls_fn As String = xls_fn_neu + ".xls"

            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" + xls_fn + "]")
                Me.Refresh()
                UltraGridExcelExporter.Export(DRANZ, xls_fn)

                System.Diagnostics.Process.Start("excel.exe", """" + xls_fn + """")

            Catch ex As Exception

                ASKText = ""
                GL.UFModule.PutItemID(ASKText, "T0", "Die Datei '" + xls_fn + "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
                GL.UFModule.PutItemID(ASKText, "T1", "")
                GL.UFModule.PutItemID(ASKText, "T2", "")
                GL.UFModule.PutItemID(ASKText, "T3", "")
                GL.UFModule.PutItemID(ASKText, "T4", "")
                GL.UFModule.PutItemID(ASKText, "T5", "")
                GL.UFModule.PutItemID(ASKText, "B0", "OK")
                GL.UFModule.PutItemID(ASKText, "B1", "")
                GL.UFModule.PutItemID(ASKText, "B2", "")
                GL.UFModule.PutItemID(ASKText, "B3", "")
                GL.UFModule.PutItemID(ASKText, "B4", "")
                GL.UFModule.PutItemID(ASKText, "B5", "")
                GL.UFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()

            End Try
            ' The form ends after the Excel attempt whether or not the export or the Excel start
            ' worked.
            L_ENDE()
        Else
            Dim DDRUCKE_OLD As Integer = 0

            If CB_IST_MAS.Checked Then DDRUCKE_OLD = 3 Else DDRUCKE_OLD = 2

            ' With no subproject rows at all, the print runs without PG and with PE.
            If UPANZ.Rows.Count = 0 Then
                D_MIT_PG = "F"
                D_MIT_PE = "T"
            End If

            If CB_NUR_VOB.Checked = True Then
                ASKText = ""
                GL.UFModule.PutItemID(ASKText, "T0", "Achtung: Es werden nur diejenigen Positionen ausgegeben,")
                GL.UFModule.PutItemID(ASKText, "T1", "die eine Mengenüber- bzw. unterschreitung von 10 % haben!")
                GL.UFModule.PutItemID(ASKText, "T2", "")
                GL.UFModule.PutItemID(ASKText, "T3", "")
                GL.UFModule.PutItemID(ASKText, "T4", "")
                GL.UFModule.PutItemID(ASKText, "T5", "")
                GL.UFModule.PutItemID(ASKText, "B0", "OK")
                GL.UFModule.PutItemID(ASKText, "B1", "Abbruch")
                GL.UFModule.PutItemID(ASKText, "B2", "")
                GL.UFModule.PutItemID(ASKText, "B3", "")
                GL.UFModule.PutItemID(ASKText, "B4", "")
                GL.UFModule.PutItemID(ASKText, "B5", "")
                GL.UFModule.PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                ' After the 10 % warning, any DollarStatus above 1 jumps to label 80, so settings
                ' are neither saved nor printed.
                If DollarStatus > 1 Then
                    GoTo 80
                End If
            End If

            L_SETZE_VG()

            L_DRUCKEN()
            ' In this branch CB_EXL can only be checked while DRANZ is hidden; in that case the
            ' form stays open after printing.
            If CB_EXL.Checked = True Then
            Else
                Me.Close()
            End If

        End If

80:

    End Sub

    ''' <summary>
    ''' The mouse button decides the path: right goes through F5 with the designer flag set, left
    ''' through F8 as a normal print.
    ''' </summary>
    Private Sub F8_MouseDown(sender As Object, e As MouseEventArgs) Handles F8.MouseDown

        Select Case e.Button
            Case MouseButtons.Right

                ' Right-click starts the designer path through F5, which stays disabled where the
                ' admin check above disabled it.
                F5.Enabled = AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner
                LLDesignerAufrufen = True
                F5.PerformClick()

            Case MouseButtons.Left

                LLDesignerAufrufen = False
                F8.PerformClick()

        End Select

    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click

        L_ENDE()

    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click

        RECHNER()

    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click

        HardCopy(Me)

    End Sub

    ''' <summary>
    ''' The output boxes CB_PDF, CB_DRD, CB_DRW, CB_VOR, CB_EXL and CB_XPS behave like radio
    ''' buttons: a click that would uncheck the current box checks it again, and checking one clears
    ''' the others.
    ''' </summary>
    Private Sub CB_PDF_Click(sender As Object, e As EventArgs) Handles CB_PDF.Click

        If CB_PDF.Checked = False Then
            CB_PDF.Checked = True
            Exit Sub
        End If

        CB_DRD.Checked = False
        CB_DRW.Checked = False
        CB_VOR.Checked = False
        CB_EXL.Checked = False
        CB_XPS.Checked = False

        ' When BAUAKTE is empty, the CB_BA state is left as it is.
        If BAUAKTE = "" Then Exit Sub

        If CB_PDF.Checked = True Then
            CB_BA.Enabled = True
        Else
            CB_BA.Enabled = False
        End If

    End Sub

    Private Sub CB_VOR_Click(sender As Object, e As EventArgs) Handles CB_VOR.Click

        If CB_VOR.Checked = False Then
            CB_VOR.Checked = True
            Exit Sub
        End If

        CB_PDF.Checked = False
        CB_DRD.Checked = False
        CB_DRW.Checked = False
        CB_EXL.Checked = False
        CB_XPS.Checked = False

        ' When BAUAKTE is filled, choosing the preview disables CB_BA; when it is empty, CB_BA is
        ' left untouched.
        If BAUAKTE = "" Then Exit Sub

        CB_BA.Enabled = False


    End Sub

    Private Sub CB_DRD_Click(sender As Object, e As EventArgs) Handles CB_DRD.Click

        If CB_DRD.Checked = False Then
            CB_DRD.Checked = True
            Exit Sub
        End If

        CB_DRW.Checked = False
        CB_PDF.Checked = False
        CB_VOR.Checked = False
        CB_EXL.Checked = False
        CB_XPS.Checked = False
        ' Unlike the PDF and preview handlers, this one disables CB_BA whether or not BAUAKTE is
        ' filled.
        CB_BA.Enabled = False

    End Sub

End Class
