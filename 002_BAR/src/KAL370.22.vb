' A print form built on iBSForm, whose fields hold ODBC connections, adapter and table pairs, and
' the counters, totals and address strings its print routines share. Function keys are routed to
' buttons: F5 starts printing, F7 or Escape ends or interrupts, and F8 clicks F8. The F5 handler
' can rebuild a per-user temporary folder. It then either runs the HVAB print, or fetches the
' distribution list, stamps a comment into the chosen template and prints as single sheets or as
' one run. The drucken_aktiv flag links the two buttons: F5 clears it after a run, and F7 clears
' it instead of closing while it is set.
Imports GL

Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Me_Text As String = "370 Druck Mengenermittlung [03.03.2024]"
    '*** Jede Form benötigt (bei uns) eine Variable AppVariable (hier AppVar als Voreinstellung... das geht so besser/einfacher) ***
    Dim AppVar As New AppVariable
    '*** Jede Form benötigt (bei uns) eine Variable AppFarben (hier AppFarbe als Voreinstellung... das geht so besser/einfacher) ***
    Dim AppFarbe As New AppFarben

    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection


    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0


    Dim daGLFIRMA As New Odbc.OdbcDataAdapter
    Dim dtGLFIRMA As New DataTable
    Dim daGLRTFTEXT As New Odbc.OdbcDataAdapter
    Dim dtGLRTFTEXT As New DataTable
    Dim daGLME As New Odbc.OdbcDataAdapter
    Dim dtGLME As New DataTable
    Dim daFIBUCH As New Odbc.OdbcDataAdapter
    Dim dtFIBUCH As New DataTable
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daKASTEX As New Odbc.OdbcDataAdapter
    Dim dtKASTEX As New DataTable
    Dim dtTEX As New DataTable

    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    ''' <summary>
    ''' Each OdbcCommandBuilder here is created without an adapter, so it only generates insert,
    ''' update and delete commands once its DataAdapter property is set to the matching adapter.
    ''' </summary>
    Dim cbKABPRO As New Odbc.OdbcCommandBuilder
    Dim daKABPRZ As New Odbc.OdbcDataAdapter
    Dim dtKABPRZ As New DataTable

    Dim daKABPRA As New Odbc.OdbcDataAdapter
    Dim dtKABPRA As New DataTable
    Dim cbKABPRA As New Odbc.OdbcCommandBuilder
    Dim daKABPRN As New Odbc.OdbcDataAdapter
    Dim dtKABPRN As New DataTable
    Dim daKABKTR As New Odbc.OdbcDataAdapter
    Dim dtKABKTR As New DataTable
    Dim daKABMEK As New Odbc.OdbcDataAdapter
    Dim dtKABMEK As New DataTable
    Dim cbKABMEK As New Odbc.OdbcCommandBuilder
    Dim daKABMED As New Odbc.OdbcDataAdapter
    Dim dtKABMED As New DataTable
    Dim daKABME1 As New Odbc.OdbcDataAdapter
    Dim dtKABME1 As New DataTable
    Dim daKABPOS As New Odbc.OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim cbKABPOS As New Odbc.OdbcCommandBuilder
    Dim daKABPOS_1 As New Odbc.OdbcDataAdapter
    Dim dtKABPOS_1 As New DataTable

    Dim dtZUSA As New DataTable
    ''' <summary>
    ''' The row is made when the form is constructed, while dtZUSA has no columns yet, and NewRow
    ''' returns a detached row that is not in dtZUSA.Rows.
    ''' </summary>
    Dim drZUSA As DataRow = dtZUSA.NewRow

    Dim dtVT As New DataTable
    Dim drVT As DataRow = dtVT.NewRow

    Dim dtADR As New DataTable
    Dim drADR As DataRow = dtADR.NewRow

    Dim BAUAKTE_PROJEKT As String = ""

    Dim P_TRE As Boolean = True
    Dim StartMerker As Boolean = True
    Dim DRANZ_MERKER As Boolean = False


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

    Dim AnzahlHinweise As Integer = 0

    Dim LLDRUCK As New DataSet

    ''' <summary>
    ''' F5 sets this to True before both print paths, the HVAB path and the normal path.
    ''' </summary>
    Dim LLDesignerAufrufen As Boolean = False

    Dim Verbindung As String = "Position"

    Dim fa_name1 As String = ""
    Dim ag_name1 As String = ""
    Dim ab_adres As String = ""
    Dim ab_adreo As String = ""
    Dim ab_str__ As String = ""
    Dim ab_lkz__ As String = ""
    Dim ab_plz__ As String = ""
    Dim ab_name1 As String = ""
    Dim bh_name1 As String = ""
    Dim pl_name1 As String = ""

    Dim ab_name2 As String = ""
    Dim bh_name2 As String = ""
    Dim pl_name2 As String = ""

    Dim ab_ort__ As String = ""
    Dim bh_ort__ As String = ""
    Dim pl_ort__ As String = ""

    Dim ab_tel__ As String = ""
    Dim bh_tel__ As String = ""
    Dim pl_tel__ As String = ""

    Dim ab_fax__ As String = ""
    Dim bh_fax__ As String = ""
    Dim pl_fax__ As String = ""

    Dim ab_mail_ As String = ""
    Dim bh_mail_ As String = ""
    Dim pl_mail_ As String = ""
    Dim bh_kurz As String = ""
    Dim mail_an As String = ""

    Dim bh_name3 As String = ""
    Dim bh_name4 As String = ""

    Dim b_anfang_merker As String = "aus"
    Dim b_ende_merker As String = "aus"

    ''' <summary>
    ''' F7 reads this to decide between interrupting and closing, and F5 resets it to False after
    ''' L_DRUCKEN returns.
    ''' </summary>
    Dim drucken_aktiv As Boolean = False
    Dim verteiler_nr As Integer = 0

    Dim dtKOPF As New DataTable
    Dim dtPOSI As New DataTable
    Dim dtSTUS As New DataTable

    Dim dtPROT As New DataTable
    Dim drPROT As DataRow = dtPROT.NewRow
    Dim TBNummer As String = ""

    Dim kabmed_zeilen As Integer = 0

    Dim anz_52 As Integer = 0
    Dim sum_52 As Decimal = 0
    Dim st1 As Decimal = 0
    Dim st2 As Decimal = 0
    Dim b11 As Decimal = 0
    Dim b12 As Decimal = 0
    Dim b21 As Decimal = 0
    Dim b22 As Decimal = 0

    Dim anz_54 As Integer = 0
    Dim sum_54 As Decimal = 0

    Dim b1 As Decimal = 0
    Dim b2 As Decimal = 0

    Dim t11 As Decimal = 0
    Dim t12 As Decimal = 0
    Dim t21 As Decimal = 0
    Dim t22 As Decimal = 0

    Dim Gesamtsumme As Decimal = 0
    Dim GesamtsummeVortrag As Decimal = 0

    Dim ktr_nr As String = ""
    Dim ktr_bez1 As String = ""
    Dim ktr_bez2 As String = ""
    Dim ktr_bez3 As String = ""
    Dim ktr_kdnr As String = ""
    Dim ktr_na1 As String = ""
    Dim ktr_na2 As String = ""
    Dim ktr_na3 As String = ""
    Dim ktr_na4 As String = ""
    Dim ktr_str As String = ""
    Dim ktr_lkz As String = ""
    Dim ktr_plz As String = ""
    Dim ktr_ort As String = ""

    Dim Pfadname_Briefbogen As String = ""
    Dim LetzteAdresse As String = ""

    Dim OZ_Aktuell_OZ As String = ""
    Dim OZ_Aktuell_KT As String = ""
    Dim OZ_Aktuell_ME As String = ""

    Dim Summe_23 As Decimal = 0
    Dim Blatt_Nr_Aktuell_bei_Einzelblatt As String = ""
    Dim Blatt_T1_Aktuell_bei_Einzelblatt As String = ""

    Dim NaKoOZ As Boolean = False
    Dim NaKo23 As Integer = 3

    Dim EPOptional As Decimal = 0
    Dim GSOptional As Decimal = 0

    Dim F22_Merker As Integer = 0
    Dim F22_1X As Decimal = 0
    Dim F22_1Y As Decimal = 0
    Dim F22_NR As Integer = 0

    Dim dtPOS As New DataTable
    Dim drPOS As DataRow = dtPOS.NewRow

    Dim MengenKZ As Integer = 3

    Dim RText01 As String = ""
    Dim Anzahl_ME As Integer = 0
    Dim Druckgruppe_270 As Boolean = False
    Dim SummeProzent As Decimal = 0
    Dim AktuellePosition As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Turns function keys into button clicks so they behave like mouse clicks: focus first, then
    ''' PerformClick, then True so the key is not processed further.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Control alone and End match a branch but do nothing, so they fall through to the base
        ' handling below.
        If keyData = Keys.Control Then
        ElseIf keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 Or keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Return Then
            ' Return becomes a Tab only when the message's LParam equals this fixed value; every
            ' other Return keeps its normal handling through the base class.
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        ' Briefly shows the pressed colour for 100 ms as click feedback, then restores the
        ' button's previous colour.
        Dim saveCol As System.Drawing.Color = F5.BackColor
        F5.BackColor = BAR_Global.F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F5.BackColor = saveCol

        If CB_GRAFIK.Checked = True Then
            ' The F22 counter restarts at 0 whenever the graphics option is used, matching the
            ' freshly emptied per-user folder.
            F22_NR = 0
            ' The per-user folder under TMPDIR is deleted recursively so each run starts with it
            ' empty.
            If IO.Directory.Exists(BAR_Global.TMPDIR & "F22_" & AppVar.BENUTZER) = True Then
                Try
                    IO.Directory.Delete(BAR_Global.TMPDIR & "F22_" & AppVar.BENUTZER, True)
                Catch SysExc As Exception
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Löschen des temporären Verzeichnisses:")
                    PutItemID(BAR_Global.ASKText, "T1", BAR_Global.TMPDIR & "F22_" & AppVar.BENUTZER)
                    PutItemID(BAR_Global.ASKText, "T2", "Eventuell ist dieses Verzeichnis im Zugriff!?")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "Weitere Fehlermeldung anzeigen!")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "!")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    ' Technical details are only passed to GL.Fehlermeldung, with the current call
                    ' stack, if the ASK dialog leaves DollarStatus above 1.
                    If BAR_Global.DollarStatus > 1 Then
                        Dim callStack As New StackTrace()           ' get call stack
                        Dim gl_fehler As New GL.Fehlermeldung(callStack, SysExc, False, "")
                    End If
                    ' A failed delete switches the graphics option off, but the create step below
                    ' still runs.
                    CB_GRAFIK.Checked = False
                End Try
            End If
            Try
                ' CreateDirectory does not fail if the folder already exists, so after a failed
                ' delete this step usually still succeeds.
                IO.Directory.CreateDirectory(BAR_Global.TMPDIR & "F22_" & AppVar.BENUTZER)
            Catch SysExc As Exception
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Anlegen des temporären Verzeichnisses:")
                PutItemID(BAR_Global.ASKText, "T1", BAR_Global.TMPDIR & "F22_" & AppVar.BENUTZER)
                PutItemID(BAR_Global.ASKText, "T2", "Eventuell ist dieses Verzeichnis im Zugriff!?")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "Weitere Fehlermeldung anzeigen!")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "!")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                If BAR_Global.DollarStatus > 1 Then
                    Dim callStack As New StackTrace()           ' get call stack
                    Dim gl_fehler As New GL.Fehlermeldung(callStack, SysExc, False, "")
                End If
                CB_GRAFIK.Checked = False
            End Try
        End If

        ' The HVAB path skips the distribution list, the template comment, numbering and the
        ' single-sheet choice.
        If tsm_HVAB.Checked = True Then
            LLDesignerAufrufen = True
            L_DRUCKEN_HVAB()
        Else
            L_HOLE_VT()
            ' A negative DollarStatus from L_HOLE_VT aborts before anything is printed and puts
            ' focus on the distribution-list button.
            If BAR_Global.DollarStatus < 0 Then
                B_VT.Focus()
                Exit Sub
            End If

            LLDesignerAufrufen = True

            Try
                ' Only the text before the first "-->" names the template. For example,
                ' "ABC-->Text" gives lpath(0) = "ABC" and the file DRUCKVORLAGEN\ABC.LST.
                Dim lpath() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
                Dim xx As New GL.LLKommentar

                Dim Text As String = ""
                ' Bem is the current time as text in the culture's format. The comment uses its
                ' first 10 characters and the 5 starting at index 11, which assumes a layout long
                ' enough for both.
                Dim Bem As String = CStr(Date.Now())

                ' The stamp written into the template is the user name, then the two parts of Bem,
                ' joined by " · " inside square brackets.
                xx.SchreibeKommentar(BAR_Global.DRUCKVORLAGEN & "\" & lpath(0) & ".LST", iBSVariable.GLDLLVar.LL_LicensingInfo, "[" & AppVar.BENUTZER & " · " & Bem.Substring(0, 10) & " · " & Bem.Substring(11, 5) & "]", Text)

            Catch ex As Exception

            End Try

            ' L_NR runs before either print mode, so single-sheet and continuous printing both
            ' start from the same numbering step.
            L_NR()

            If CB_EINBLA.Checked = True Then
                L_EINZELBLATT()
            Else

                L_DRUCKEN()

                ' Only the continuous run resets drucken_aktiv and calls L_PB_ANZ with "AUS" and
                ' 0; the single-sheet branch does neither here.
                drucken_aktiv = False
                L_PB_ANZ("AUS", 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same 100 ms colour flash as F5, but it ends on F7_FARBE_H rather than restoring the saved
    ''' colour.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H
        ' While a print is flagged active, a press only clears the flag, so a second press is
        ' needed to reach L_ENDE.
        If drucken_aktiv = True Then
            drucken_aktiv = False
        Else
            L_ENDE()
        End If
    End Sub
End Class
