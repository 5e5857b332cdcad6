' Drives printing from print templates on a form where the user marks trades in GWANZ and bidders
' in BIANZ, picks a template in DD_DV and sets output options, while the actual output runs in
' L_ABLAUF. F5, F8 and F7 (or Escape) are routed to their buttons. F5 stamps a user and time
' comment into the template file and prints. F8 checks the mail, PDF, cover-letter and bidder
' options and then prints either once or once per marked trade. F7 either clears the running-print
' flag or closes the form. The form-level adapters, tables and flags are shared state between
' these handlers and the rest of the class, and L_ENDE closes both ODBC connections on exit.
Imports System.Data.Odbc
Imports VS = iBS
Imports LL = ListLabel
Imports PDF = Infragistics.Documents.Report.Document
Imports INFRA = Infragistics.Win
Imports INFRA_EXP = Infragistics.Win.UltraWinGrid.ExcelExport
Imports combit
Imports combit.ListLabel27
Imports System.Threading.Thread
Imports System.IO
Imports System.IO.Stream
Partial Public Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim Me_Text As String = "280 Druck Ausschreibung [03.03.2024]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    ''' <summary>
    ''' Two connections are kept open for the form's lifetime; the KABPRI table is created and read
    ''' through cnnPGMKAIBS, and L_ENDE closes both.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection
    Dim cnnPGMKAIBS As New OdbcConnection
    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daGLFIRMA As New OdbcDataAdapter
    Dim dtGLFIRMA As New DataTable
    Dim daFISTAMM As New OdbcDataAdapter
    Dim dtFISTAMM As New DataTable
    Dim daGLSL_UST As New OdbcDataAdapter
    Dim dtGLSL_UST As New DataTable
    Dim daGLADTEXT As New OdbcDataAdapter
    Dim dtGLADTEXT As New DataTable
    Dim daADUSER As New OdbcDataAdapter
    Dim dtADUSER As New DataTable
    Dim daGLADKLW As New OdbcDataAdapter
    Dim dtGLADKLW As New DataTable
    Dim daGLADKLZW As New OdbcDataAdapter
    Dim dtGLADKLZW As New DataTable
    Dim daGLRTFTEXT As New OdbcDataAdapter
    Dim dtGLRTFTEXT As New DataTable
    Dim daKASTEX As New OdbcDataAdapter
    Dim dtKASTEX As New DataTable
    Dim daKASGEW As New OdbcDataAdapter
    Dim dtKASGEW As New DataTable
    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim cbKABPRO As New OdbcCommandBuilder
    Dim daKABPRI As New OdbcDataAdapter
    Dim dtKABPRI As New DataTable
    ''' <summary>
    ''' Replaced in L_KABPRI by a builder bound to daKABPRI, whose generated commands are then
    ''' stored in the adapter.
    ''' </summary>
    Dim cbKABPRI As New OdbcCommandBuilder
    Dim daKABPRZ As New OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim daKABPRN As New OdbcDataAdapter
    Dim dtKABPRN As New DataTable
    Dim daKABGOZ As New OdbcDataAdapter
    Dim dtKABGOZ As New DataTable
    Dim daKABPOS As New OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim dtBI As New DataTable
    ''' <summary>
    ''' A detached row taken from the table when the form is constructed; it is not added to dtBI.
    ''' </summary>
    Dim drBI As DataRow = dtBI.NewRow
    Dim dtGW As New DataTable
    Dim drGW As DataRow = dtGW.NewRow
    Dim dtTEX As New DataTable
    Dim BAUAKTE_PROJEKT As String = ""
    Dim P_TRE As Boolean = True
    ''' <summary>
    ''' One-shot guard for the Paint handler, cleared on the first paint.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim st5_akt As String = ""
    Dim st4_akt As String = ""
    Dim st3_akt As String = ""
    Dim st2_akt As String = ""
    Dim st1_akt As String = ""
    Dim pos_akt As String = ""
    Dim ind_akt As String = ""
    Dim start_s5 As String = ""
    Dim start_t5 As String = ""
    Dim start_s4 As String = ""
    Dim start_t4 As String = ""
    Dim start_s3 As String = ""
    Dim start_t3 As String = ""
    Dim start_s2 As String = ""
    Dim start_t2 As String = ""
    Dim start_s1 As String = ""
    Dim start_t1 As String = ""
    Dim gp1 As Decimal = 0
    Dim gp2 As Decimal = 0
    Dim gp3 As Decimal = 0
    Dim gp4 As Decimal = 0
    Dim gp5 As Decimal = 0
    Dim ggw As Decimal = 0
    Dim gpn As Decimal = 0
    Dim nen As Decimal = 0
    Dim gpb As Decimal = 0
    Dim gpm As Decimal = 0
    Dim mwst_satz As Decimal = 19
    Dim nachlass As Decimal = 0
    Dim poanz_merker As Integer = 0
    Dim anzpo As Integer = 0
    Dim anzfe As Integer = 0
    Dim LLDRUCK As New DataSet
    ''' <summary>
    ''' F5 leaves this true for its L_ABLAUF run, while F8 resets it to false before its runs.
    ''' </summary>
    Dim LLDesignerAufrufen As Boolean = False
    Dim AktDatumZeit As Date = Date.MinValue
    Dim Verbindung As String = "Position"
    Dim bi_name1 As String = ""
    Dim bi_ident As Integer = 0
    Dim ab_ganz As String = ""
    Dim ab_name1 As String = ""
    Dim bi_name2 As String = ""
    Dim bi_ort__ As String = ""
    Dim bi_tel__ As String = ""
    Dim ab_tel__ As String = ""
    Dim bi_fax__ As String = ""
    Dim ab_fax__ As String = ""
    Dim bi_mail_ As String = ""
    Dim ab_mail_ As String = ""
    Dim mail_an As String = ""
    Dim bh_adresse As String = ""
    Dim bh_name1 As String = ""
    Dim pl_adresse As String = ""
    Dim pl_name1 As String = ""
    ''' <summary>
    ''' While true, F7 only clears this flag instead of closing the form.
    ''' </summary>
    Dim drucken_aktiv As Boolean = False
    Dim dtKOPF As New DataTable
    Dim dtPOSITION As New DataTable
    Dim dtSTUSU As New DataTable
    Dim dtANSCH As New DataTable
    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow
    Dim OberGruppe As String = ""
    ''' <summary>
    ''' A VB array bound of 100 gives 101 slots, indexes 0 to 100.
    ''' </summary>
    Dim AdressAuswahl(100) As String
    Dim H_ART_Org As String = ""
    Dim H_AUF_Org As String = ""
    Dim ad_text4 As String = ""
    Dim ad_text5 As String = ""
    Dim B_GWMerker As String = "-"
    Dim B_BIMerker As String = "-"
    '-
    Private Sub L_KABPRI()
        ' Cleared so the dialog text built in the Catch starts empty.
        BAR_Global.ASKText = ""

        Dim Befehl As New OdbcCommand
        Befehl.Parameters.Clear()


        Try
            Befehl.Connection = cnnPGMKAIBS
            ' The composite key FIRMA, PROJEKT, NUMMER is what lets the command builder below
            ' generate update and delete statements.
            Befehl.CommandText = "CREATE TABLE KABPRI (FIRMA NUMBER (3) NOT NULL, " &
            "PROJEKT CHAR(10) NOT NULL, " &
            "NUMMER NUMBER(3) NOT NULL, " &
            "ADRESSE NUMBER (10,0), " &
            "BIETER CHAR(80), " &
            "AN_SUMME NUMBER (11,2), " &
            "ANGEOT_PR NUMBER (11,2), " &
            "ANGEOT_BT NUMBER (11,2), " &
            "AB_SUMME NUMBER (11,2), " &
            "NA NUMBER (3,0), " &
            "KOMMENTAR CHAR(255), " &
            "U_VERSION CHAR(1), " &
            "WIVO CHAR(10), " &
            "CONSTRAINT KABPRI_PK PRIMARY KEY (FIRMA,PROJEKT,NUMMER))"
            Befehl.CommandType = CommandType.Text
            ' If the CREATE is rejected, for example because the table already exists, control
            ' moves to the Catch.
            Befehl.ExecuteNonQuery()
        Catch ex As Exception
            BAR_Global.ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Anlegen der Tabelle 'KABPRI'!")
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
            ASK()
            ' The exception is logged and the method leaves before the adapter is prepared, so
            ' dtKABPRI and its commands keep their earlier state.
            Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try


        ' Reached only when the CREATE succeeded.
        BAR_Global.ASKText = ""
        PutItemID(ASKText, "T0", "Die Tabelle 'KABPRI' wurde neu angelegt!")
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
        Befehl.Parameters.Clear()

        Try
            Befehl.Connection = cnnPGMKAIBS
            ' FIRMA = -1 matches no row, so Fill returns only the column schema, giving an empty
            ' table ready for new rows.
            Befehl.CommandText = "SELECT * FROM KABPRI WHERE FIRMA = -1"
            Befehl.CommandType = CommandType.Text
            daKABPRI.SelectCommand = Befehl

            ' A fresh table replaces the field so no rows or columns from an earlier fill remain.
            dtKABPRI = New DataTable
            daKABPRI.Fill(dtKABPRI)
        Catch ex As Exception
            Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try


        Try
            ' The builder derives INSERT, UPDATE and DELETE from the select; True names parameters
            ' after the columns, and storing them in the adapter fixes them for later Update
            ' calls.
            cbKABPRI = New OdbcCommandBuilder(daKABPRI)
            daKABPRI.InsertCommand = cbKABPRI.GetInsertCommand(True)
            daKABPRI.UpdateCommand = cbKABPRI.GetUpdateCommand(True)
            daKABPRI.DeleteCommand = cbKABPRI.GetDeleteCommand(True)
        Catch ex As Exception
            Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try

    End Sub
    '-
    Private Sub L_ENDE()
        L_SETZE_VG()
        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Me.Dispose()
        ' Closing runs after the dispose step; Close on an already closed OdbcConnection does
        ' nothing.
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Me.Close()
    End Sub
    '+
    Private Sub KAL280_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ' Paint fires repeatedly; the flag makes focusing GWANZ happen only once.
        If StartMerker = False Then Exit Sub

        StartMerker = False

        GWANZ.Focus()

    End Sub
    '+ Form_Load
    Private Sub KAL280_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        L_START()
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub
    '+ Form_Closed
    Private Sub KAL280_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed


        ' Flashes F7 in its press color for 100 ms, then sets it to the highlight color.
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
    End Sub
    '+
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Each handled key focuses and clicks its button and returns True, so the key is consumed;
    ''' Escape acts like F7. The Control key alone and End reach the base handler unchanged.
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
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Only an Enter whose LParam equals this marker is turned into Tab, moving focus to
            ' the next control; an ordinary Enter keeps its base behaviour.
            If msg.LParam.ToInt32 = 20080415 Then  ' Eingabe von Control
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click

        ' F8 sets this back to false, so the flag records which button started the L_ABLAUF run.
        LLDesignerAufrufen = True

        Dim OBFarbF7 = F5.BackColor

        F5.BackColor = F8Farbe
        Me.Refresh()
        Sleep(100)
        F5.BackColor = OBFarbF7

        ' das Dateidatum ausgeben ...
        Try
            ' Only the part before the first '-->' names the template; a value 'A-->B' gives the
            ' file A.LST in DRUCKVORLAGEN, and a value without '-->' is used whole.
            Dim DVArray() As String = CStr(DD_DV.Value).Split(New String() {"-->"}, StringSplitOptions.None)
            Dim LLKom As New GL.LLKommentar
            Dim dummy As String = ""
            ' Now becomes a string in the current culture; the substrings expect a dd.MM.yyyy
            ' HH:mm:ss layout, taking characters 0 to 9 as the date and 11 to 15 as hours and
            ' minutes.
            Dim xdatum As String = Now
            ' Any failure here, such as a missing file or a shorter date string, is swallowed by
            ' the empty Catch, so printing still goes ahead.
            LLKom.SchreibeKommentar(DRUCKVORLAGEN & "\" & DVArray(0) & ".LST", GL.iBSVariable.GLDLLVar.LL_LicensingInfo, "[" & AppVar.BENUTZER & " · " & xdatum.Substring(0, 10) & " · " & xdatum.Substring(11, 5) & "]", dummy)
        Catch ex As Exception

        End Try


        L_ABLAUF()

    End Sub
    Private Sub F7_Click_1(sender As Object, e As EventArgs) Handles F7.Click

        ' A second press during printing clears the flag; otherwise the button flashes and the
        ' form ends.
        If drucken_aktiv = True Then
            drucken_aktiv = False
        Else
            F7.BackColor = F7Farbe
            Me.Refresh()
            Sleep(100)
            L_ENDE()
            F7.BackColor = F7_FARBE_H
        End If

    End Sub
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        ASKText = ""

        F8.BackColor = F8Farbe
        Me.Refresh()
        Sleep(100)
        F8.BackColor = F8_FARBE_H

        ' Mail output needs a mail text file: an empty path or a missing file stops here with a
        ' warning and focus on the mail checkbox.
        If CB_EM.Checked = True Then
            If PfadnameMail = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben eMail gewählt, es ist aber kein Pfadname für den eMailtext vorhanden!")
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
                ASK()

                CB_EM.Focus()
                Exit Sub
            End If
            ' Any exception during the check is treated the same as a missing file.
            Try

                If File.Exists(PfadnameMail) = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie haben eMail gewählt, die gewählte Datei für den eMailtext ist aber nícht (mehr) vorhanden!")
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
                    ASK()

                    CB_EM.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben eMail gewählt, die gewählte Datei für den eMailtext ist aber nícht (mehr) vorhanden!")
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
                ASK()

                CB_EM.Focus()
                Exit Sub
            End Try

        End If

        ' Mail output is allowed only together with PDF output.
        If CB_PDF.Checked = False And CB_EM.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Wenn Sie die Druckausgabe per Mail versenden möchten, müßen Sie die Ausgabe PDF wählen!")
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

            CB_PDF.Focus()

            Exit Sub
        End If

        ' The whole .LST file is read and searched case-insensitively; a template that mentions
        ' 'table:anschreiben' conflicts with the cover letter being off, so the user either
        ' switches it on or cancels.
        If CB_ANSCH.Checked = False And CB_AUFTRAG.Checked = True Then

            Dim iSR As StreamReader = New StreamReader(DRUCKVORLAGEN & "\" & DD_DV.Text & ".LST")

            Dim STXTVOR As String = iSR.ReadToEnd
            iSR.Close()
            If STXTVOR.ToLower.IndexOf("table:anschreiben") >= 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben als Druckoption 'Mit Anschreiben' deaktiviert.")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "In der gewählten Druckvorlage '" & DD_DV.Text & "'")
                PutItemID(ASKText, "T3", "ist aber die Tabelle 'Anschreiben' vorhanden!")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")

                PutItemID(ASKText, "B0", "Mit Anschreiben aktivieren")
                PutItemID(ASKText, "B1", "Abbruch")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")

                PutItemID(ASKText, "BI", "!")
                ' DollarStatus is reset to 0 before each ASK and read afterwards.
                DollarStatus = 0
                ASK()

                ' A status of 1 turns the cover letter on and continues; any other value cancels
                ' with focus on the checkbox.
                If DollarStatus = 1 Then
                    CB_ANSCH.Checked = True
                Else

                    CB_ANSCH.Focus()
                    Exit Sub
                End If

            End If
        End If
        ' Contract printing needs at least one BIANZ row with DRU set.
        If CB_AUFTRAG.Checked = True Then
            Dim anzdru As Integer = 0
            For Each row As INFRA.UltraWinGrid.UltraGridRow In BIANZ.Rows
                If row.Cells("DRU").Value = True Then
                    anzdru += 1
                End If
            Next
            If anzdru = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Sie haben keinen Bieter markiert.")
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

                BIANZ.Focus()
                Exit Sub
            End If
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Auftrag's LV für die/den markierten Bieter wird gedruckt.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")

            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()

            ' Only a status of 1 continues; anything else cancels the print.
            If DollarStatus = 1 Then
            Else
                Exit Sub
            End If
        End If


        LLDesignerAufrufen = False

        ' L_SETZE_PR runs only after every check has passed and before any output is produced.
        L_SETZE_PR()

        Try
            ' With CB_PDF_1 each marked trade gets its own run. The GNR values of marked rows are
            ' joined with '|', so rows with GNR 01 and 02 give '01|02|'.
            If CB_PDF_1.Checked = True Then
                Dim anzdru As Integer = 0
                Dim gnrdru As String = ""
                For Each row As INFRA.UltraWinGrid.UltraGridRow In GWANZ.Rows
                    If row.Cells("DRU").Value = True Then
                        anzdru += 1
                        If gnrdru = "" Then
                            gnrdru = iBSStr(row.Cells("GNR").Value).Trim & "|"
                        Else
                            gnrdru = gnrdru & iBSStr(row.Cells("GNR").Value).Trim & "|"
                        End If

                    End If
                Next
                ' With no trade marked, nothing is printed and focus returns to GWANZ.
                If anzdru = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie haben kein Gewerk markiert.")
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

                    GWANZ.Focus()
                    Exit Sub
                End If
                ' A single marked trade prints in one run with the grid marks as they are.
                If anzdru = 1 Then
                    L_ABLAUF()
                Else
                    ' Otherwise all marks are cleared first, then each collected GNR is marked and
                    ' activated on its own, printed, and unmarked again, so each L_ABLAUF run sees
                    ' exactly one marked trade row and no row stays marked afterwards.
                    Dim SPL() As String = gnrdru.Split(CChar("|"))

                    For Each Row As INFRA.UltraWinGrid.UltraGridRow In GWANZ.Rows
                        Row.Cells("DRU").Value = False
                    Next
                    For I = 0 To SPL.Length - 1

                        For Each row As INFRA.UltraWinGrid.UltraGridRow In GWANZ.Rows
                            If SPL(I) = iBSStr(row.Cells("GNR").Value).Trim Then
                                row.Cells("DRU").Value = True
                                row.Activated = True
                                L_ABLAUF()
                                row.Cells("DRU").Value = False
                                row.Activated = False
                            End If
                        Next
                    Next
                End If

                ' The form closes only after this per-trade path; the single-run path below leaves
                ' it open.
                L_ENDE()
            Else
                L_ABLAUF()
            End If
        Catch ex As Exception
            ' An exception from any run is logged; the remaining runs and the closing call are
            ' skipped, so the form stays open.
            Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub
End Class
