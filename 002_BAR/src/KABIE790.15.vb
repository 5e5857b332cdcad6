' Partial form for a master-data export/import screen: it keeps the per-table ODBC state, the form
' lifecycle handlers, the toolbar and menu actions and the keyboard focus chain for the
' export/import entry fields and table checkboxes. Load calls L_START and then translates the
' controls. The first Paint clears StartMerker, and the NORM and SCHRIST handlers ignore events
' until then. Choosing an export file clears the import field and the other way round, so at most
' one of the two names is filled at a time. On a regular close, F7 is flashed, L_SETZE_VG runs,
' the form is disposed and both connections are closed; non-modal instances then report their end
' to AppVar.MENU.
Imports GL
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinEditors

Partial Friend Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablen Deklaration"

    Dim Me_Text As String = "790 Stammdaten Export+Import [17.05.2022]"

    'Globals
    Friend AppVar As AppVariable = New AppVariable
    Friend AppFarbe As AppFarben = New AppFarben

    ' Connections mit datenbank

    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection

    ''' <summary>
    ''' Shared by tsm_INFO, which clears dtKAVOR before every fill so that Rows(0) always comes from
    ''' the latest query.
    ''' </summary>
    Dim daKAVOR As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKAVOR As DataTable = New DataTable

    Dim daGLSL_UST As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtGLSL_UST As DataTable = New DataTable

    ' Kassenstammdaten

    Dim daKASFIT As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKASFIT As DataTable = New DataTable

    ' KASMAT Aktuell 

    Dim daKASMAT As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKASMAT As DataTable = New DataTable
    Dim cbKASMAT As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim KASMAT_OK As Int32 = 0
    Dim KASMAT_NO As Int32 = 0

    ' KASLON Aktuell 

    Dim daKASLON As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKASLON As DataTable = New DataTable
    Dim cbKASLON As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim KASLON_OK As Int32 = 0
    Dim KASLON_NO As Int32 = 0

    ' KASGER Aktuell 

    Dim daKASGER As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKASGER As DataTable = New DataTable
    Dim cbKASGER As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim KASGER_OK As Int32 = 0
    Dim KASGER_NO As Int32 = 0

    ' KASKOA Aktuell 

    Dim daKASKOA As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKASKOA As DataTable = New DataTable
    Dim cbKASKOA As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim KASKOA_OK As Int32 = 0
    Dim KASKOA_NO As Int32 = 0

    ' KASKOE Aktuell 

    Dim daKASKOE As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKASKOE As DataTable = New DataTable
    Dim cbKASKOE As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim KASKOE_OK As Int32 = 0
    Dim KASKOE_NO As Int32 = 0

    ' KASPOA Aktuell 

    Dim daKASPOA As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKASPOA As DataTable = New DataTable
    Dim cbKASPOA As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim KASPOA_OK As Int32 = 0
    Dim KASPOA_NO As Int32 = 0

    ' KASGEW Aktuell 

    Dim daKASGEW As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKASGEW As DataTable = New DataTable
    Dim cbKASGEW As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim KASGEW_OK As Int32 = 0
    Dim KASGEW_NO As Int32 = 0

    ' KASSDA Aktuell 

    Dim daKASSDA As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKASSDA As DataTable = New DataTable
    Dim cbKASSDA As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim KASSDA_OK As Int32 = 0
    Dim KASSDA_NO As Int32 = 0

    ' KASPST Aktuell 

    Dim daKASPST As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKASPST As DataTable = New DataTable
    Dim cbKASPST As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim KASPST_OK As Int32 = 0
    Dim KASPST_NO As Int32 = 0

    ' KASKAT Aktuell 

    Dim daKASKAT As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKASKAT As DataTable = New DataTable
    Dim cbKASKAT As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim KASKAT_OK As Int32 = 0
    Dim KASKAT_NO As Int32 = 0

    ' KASBKR Aktuell 

    Dim daKASBKR As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKASBKR As DataTable = New DataTable
    Dim cbKASBKR As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim KASBKR_OK As Int32 = 0
    Dim KASBKR_NO As Int32 = 0

    ' KASTL Aktuell 

    Dim daKASTL As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKASTL As DataTable = New DataTable
    Dim cbKASTL As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim KASTL_OK As Int32 = 0
    Dim KASTL_NO As Int32 = 0

    ' KASEKT Aktuell 

    Dim daKASEKT As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKASEKT As DataTable = New DataTable
    Dim cbKASEKT As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim KASEKT_OK As Int32 = 0
    Dim KASEKT_NO As Int32 = 0

    ' KASFOR zu Aktuell 

    Dim daKASFOR As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKASFOR As DataTable = New DataTable
    Dim cbKASFOR As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim KASFOR_OK As Int32 = 0
    Dim KASFOR_NO As Int32 = 0

    ' GLADRES Aktuell 

    Dim daGLADRES As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtGLADRES As DataTable = New DataTable
    Dim cbGLADRES As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim GLADRES_OK As Int32 = 0
    Dim GLADRES_NO As Int32 = 0

    ' GLME Aktuell 

    Dim daGLME As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtGLME As DataTable = New DataTable
    Dim cbGLME As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim GLME_OK As Int32 = 0
    Dim GLME_NO As Int32 = 0

    ' ADUSER 

    Dim daADUSER As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtADUSER As DataTable = New DataTable
    Dim cbADUSER As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim ADUSER_OK As Int32 = 0
    Dim ADUSER_NO As Int32 = 0

    ' ADFAUSER 

    Dim daADFAUSER As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtADFAUSER As DataTable = New DataTable
    Dim cbADFAUSER As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim ADFAUSER_OK As Int32 = 0
    Dim ADFAUSER_NO As Int32 = 0

    ' KAUSERE

    Dim cbKAUSERE As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder

    ' KAUSERZ

    Dim daKAUSERZ As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtKAUSERZ As DataTable = New DataTable
    Dim cbKAUSERZ As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim KAUSER_OK As Int32 = 0
    Dim KAUSER_NO As Int32 = 0
    Dim KAUSERE_OK As Int32 = 0
    Dim KAUSERE_NO As Int32 = 0

    ' Variante Vorsysteme

    Dim cbKAVOR As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim KAUSERZ_OK As Int32 = 0
    Dim KAUSERZ_NO As Int32 = 0
    Dim KAVOR_OK As Int32 = 0
    Dim KAVOR_NO As Int32 = 0

    ' FIBUCH

    Dim daFIBUCH As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    Dim dtFIBUCH As DataTable = New DataTable
    Dim cbFIBUCH As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder
    Dim FIBUCH_OK As Int32 = 0
    Dim FIBUCH_NO As Int32 = 0

    ' Prototkoll-Datatable

    Dim dtPROTO As DataTable = New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow

    ' Anzahl Datensätze 

    Dim ExportAnz As Int32 = 0

    ' Start
    Dim StartMerker As Boolean = True

    Dim ebene As Int16 = 1

    Dim nicht_da_pr As Boolean = True

    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim loe_projekt As String = ""
    Dim nichts_machen As Boolean = False

    Dim HITS As Int32 = 0
    Dim hits_ba As Int32 = 0

    Dim ADNR As Int32 = 0

    ''' <summary>
    ''' Start position of 100/100; tsm_NORM_Click overwrites both with 0 before it moves the window.
    ''' </summary>
    Dim X_POS As Integer = 100     ' Position links
    Dim Y_POS As Integer = 100     ' Position oben

    Dim liste As String = ""

    Dim spalte As String = ""
    Dim datum_ As String = ""
    Dim uhrzei As String = ""
    Dim betrag As String = ""
    Dim satz As String = ""
    Dim l As Int64 = 0

    ''' <summary>
    ''' Default file names that EXPORT_Enter and IMPORT_Enter copy into their field only when that
    ''' field is empty on entry.
    ''' </summary>
    Dim ExportDatei As String = ""
    Dim ImportDatei As String = ""

#Region "Fehlervariablen"
    ''' <summary>
    ''' When set, the next F7 click only clears this flag and does not close the form.
    ''' </summary>
    Dim DruckenAktiv As Boolean = False
#End Region

#End Region

    '''<summary>
    '''Field-Konvertierung vom Typ numerisch (Integer) in Datenbankfeld (nullbar)
    '''</summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        ' Writes the editor value as Int32 only when it is not Nothing, not empty and not zero;
        ' otherwise DBNull goes in if ue_DBNull is True, else the fallback ue_Wert. Zero therefore
        ' counts as "no value": editor 0 with ue_DBNull=False and ue_Wert=5 stores 5. ue_UNE is
        ' ByRef but is never reassigned here.
        If Not CType(ue_UNE, UltraNumericEditor).Value Is Nothing AndAlso CType(ue_UNE, UltraNumericEditor).Value.ToString <> "" AndAlso CDbl(CType(ue_UNE, UltraNumericEditor).Value) <> 0 Then
            ' CInt rounds half to even, so 2.6 is stored as 3 and 2.5 as 2.
            ue_dr(ue_FeldName) = CInt(CType(ue_UNE, UltraNumericEditor).Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    ''' <summary>
    ''' Same three-way rule as UNE2DBInteger, but the zero test uses CLng instead of CDbl. An editor
    ''' value of 0.4 therefore becomes 0 here and falls to DBNull or ue_Wert, while UNE2DBInteger
    ''' sees 0.4 as non-zero and stores CInt(0.4) = 0.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If Not CType(ue_UNE, UltraNumericEditor).Value Is Nothing AndAlso CType(ue_UNE, UltraNumericEditor).Value.ToString <> "" AndAlso CLng(CType(ue_UNE, UltraNumericEditor).Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(CType(ue_UNE, UltraNumericEditor).Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' Laden der Maske KABIE790
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub KABIE790_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Prozedur L_START: Aufbereiten der Maske
        L_START()

        ' Übersetzung der Maske
        iBSTranslate.iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' Schließen der Maske KABIE790
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub KABIE790_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        ' Menüvariante X: Das Programm ist hier irregulär beendet worden
        If BAR_Global.VerboteneVarianten.IndexOf("790") >= 0 Then
        Else

            ' Brief visual feedback: F7 takes the F7Farbe colour, the form is repainted, the
            ' thread waits 100 ms and the colour goes back to F7_FARBE_H.
            F7.BackColor = BAR_Global.F7Farbe
            Refresh()
            Threading.Thread.Sleep(100)
            F7.BackColor = BAR_Global.F7_FARBE_H

            ' Aktualisieren der Feld-/Gruppenrahmen/Rahmenfeldervariablen
            L_SETZE_VG()

            ' aufgerufene Form aus Listeneinträgen entfernen
            ' (Screenshot löschen bleibt Aufgabe des Hauptformulars = das, welches die Form erzeugt hatte)
            Me.Dispose()

            ' Runs only on this regular path; when the forbidden-variant test above matches, both
            ' connections stay as they are.
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()

        End If

        ' Runs on both paths of the check above; only non-modal instances report to the menu, and
        ' only when AppVar.MENU is set.
        If Me.Modal = False Then
            If Not AppVar.MENU Is Nothing Then
                AppVar.MENU.PGMEnde(Me.Name)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Aktivieren der Maske KABIE790
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub KABIE790_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated

    End Sub

    ''' <summary>
    ''' Änderungen zur Laufzeit
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub KABIE790_Layout(sender As Object, e As LayoutEventArgs) Handles MyBase.Layout

    End Sub

    ''' <summary>
    ''' Zeichenbereich neu zeichnen; Fokus setzen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub KABIE790_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        ' One-shot: the first Paint puts the focus on EXPORT and clears the flag, so later
        ' repaints do not move the focus.
        If StartMerker = True Then
            StartMerker = False

            EXPORT.Focus()
        End If

    End Sub


    ''' <summary>
    ''' InitializeComponent must run before any handler touches the designer controls (EXPORT,
    ''' IMPORT, F7, the checkboxes and the menu items).
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    ''' <summary>
    ''' Starts the calculator program by name through the shell; Process.Start throws if it cannot
    ''' be found.
    ''' </summary>
    Private Sub cnm218_Rechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Rechner.Click
        System.Diagnostics.Process.Start("calc.exe")
    End Sub


    Private Sub cnm218_Editor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' The toolbar button and the menu item share one handler through PerformClick.
    ''' </summary>
    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Ignored before the first Paint. Afterwards the window is restored to normal, sized 860 x 570
    ''' and placed at 0/0, and then L_SETZE_VG refreshes the frame variables.
    ''' </summary>
    Private Sub tsm_NORM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then
        Else
            X_POS = 0
            Y_POS = 0

            Me.Width = 860

            Me.Height = 570

            ' The state is set to Normal before SetDesktopBounds, so the new bounds apply to the
            ' visible window and not only to a maximised window's restore bounds.
            Me.WindowState = FormWindowState.Normal
            Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

            ' Aktualisieren der Feld-/Gruppenrahmen/Rahmenfeldervariablen
            L_SETZE_VG()
        End If
    End Sub

    Private Sub KABIE790_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged

    End Sub

    Private Sub F7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.Click
        ' DollarStatus is set to -1 before the flash and before the check, so it is -1 whether or
        ' not the form closes.
        DollarStatus = -1

        F7.BackColor = BAR_Global.F7Farbe
        Refresh()
        Threading.Thread.Sleep(100)

        ' A pending DruckenAktiv swallows exactly one F7 click.
        If DruckenAktiv Then
            DruckenAktiv = False
        Else

            Me.Close()
            F7.BackColor = BAR_Global.F7_FARBE_H

        End If
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    ''' <summary>
    ''' Reads the global settings row (PROGRAMM "GLOBAL", BENUTZER "ALLE") from KAVOR, takes the
    ''' INFO item from its DRVOR list and builds PROGRAMM_INFO as that directory plus the form
    ''' caption before "[". Example: caption "ABC [x]" and INFO item "P" give "P\ABC". A caption
    ''' without "[" is used whole.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        Dim cmdComm As New Odbc.OdbcCommand
        Dim sSQL As String

        cmdComm.Parameters.Clear()

        Try

            cmdComm.Connection = cnnPGMKAIBS

            sSQL = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            ' ODBC binds "?" markers by position, not by name, so these two Add calls must stay in
            ' the same order as the markers in sSQL.
            cmdComm.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmdComm.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

            cmdComm.CommandType = CommandType.Text
            cmdComm.CommandText = sSQL

            daKAVOR.SelectCommand = cmdComm
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            Dim DRVOR As String = ""

            ' With no settings row, a message is built as an item list in ASKText (texts T0-T5,
            ' buttons B0-B5, BI set to "W" here and to "I" in ME_SizeChanged), DollarStatus is
            ' reset to 0, ASK shows it, and the info window is not opened.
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If

            ' DRVOR is an item list read with GetItemID. If the column holds DBNull, this
            ' assignment throws into the Catch below.
            DRVOR = dtKAVOR.Rows(0)("DRVOR")

            Dim MNM() As String = Me.Text.Split("[")

            PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\" & iBSStr(MNM(0)).Trim

        Catch ex As Exception
            ' Any failure while reading the settings is reported through GL.Fehlermeldung, and the
            ' method returns before the info window is created; the Finally block still disposes
            ' the command.
            Dim st As New StackTrace()

            Dim fm As New GL.Fehlermeldung(st, ex, False, "")

            Exit Sub

        Finally
            If cmdComm IsNot Nothing Then
                cmdComm.Dispose()
                cmdComm = Nothing
            End If
        End Try


        ' The info window is shown non-modally as an owned form, so WinForms keeps it in front of
        ' this form and closes it together with it.
        Dim z As New ANZINFO

        Me.AddOwnedForm(z)
        z.ShowInTaskbar = True
        z.Text = Me.Text

        Try
            z.Show()
            z.Activate()

        Catch ex As Exception
            Dim st As New StackTrace()

            Dim fm As New GL.Fehlermeldung(st, ex, False, "")

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Opens the options drop-down from the TT menu entry.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click
        tsm_QUICKY.PerformClick()
    End Sub

    ''' <summary>
    ''' Opens the QUICKY dialog modally with this form's name and a two-line label, and disables
    ''' this form for as long as the dialog runs. Finally re-enables the form even when ShowDialog
    ''' throws. Afterwards the focus goes to F8 when FolgeProgramm is empty; otherwise the form
    ''' closes through an F7 click.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_QUICKY.Click

        Dim oQuicky As New QUICKY()

        oQuicky.QUICKY_NAM = Me.Name
        oQuicky.QUICKY_BEZ = "790" & vbCrLf & "Stammdaten Export+Import"

        oQuicky.ShowInTaskbar = False

        Try

            Me.Enabled = False

            oQuicky.AutoScroll = True
            oQuicky.ShowInTaskbar = False

            oQuicky.ShowDialog()

            oQuicky.Dispose()
            oQuicky = Nothing

        Catch ex As Exception
            Dim st As New StackTrace()

            Dim fm As New Fehlermeldung(st, ex, False, "")

            ' On an exception the method leaves here, so the FolgeProgramm check below is skipped;
            ' the Finally block still runs first.
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        If FolgeProgramm = "" Then
            F8.Focus()
        Else
            F7.PerformClick()
        End If

    End Sub

    Private Sub ME_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Only modal instances block minimising: the user gets a message, and the state goes
        ' straight back to Normal.
        If Me.Modal Then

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
                Return
            End If
        End If
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        ' Checkbox changes before the first Paint are ignored; afterwards L_SCHRIST runs and the
        ' options menu is reopened so that it stays visible after the click.
        If StartMerker = True Then
        Else
            L_SCHRIST()
            tsm_OPTIONEN.ShowDropDown()
        End If

    End Sub

    ''' <summary>
    ''' Anzeigen der Maske KABIE790
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub KABIE790_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' Also focused on the first Paint; both paths put the focus on the export field.
        EXPORT.Focus()

    End Sub

    Private Sub B_EXPORT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_EXPORT.Click

        ' The import field is cleared first, so at most one of export and import carries a file
        ' name; the save dialog starts from the current export value, and Cancel leaves the export
        ' field as it was.
        IMPORT.Value = ""
        SFD.FileName = CType(EXPORT.Value, String)
        If SFD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            EXPORT.Value = SFD.FileName
        Else
            ' immer kein Speichern
            Return
        End If

    End Sub

    Private Sub EXPORT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EXPORT.Enter

        iBS_SetStatusText("Name der Exportdatei.")
        EXPORT.Appearance.ForeColor = FARBE_AKT_V
        EXPORT.Appearance.BackColor = FARBE_AKT_H

        ' The ExportDatei default fills the field only when it is empty, so a name the user typed
        ' is kept when the focus comes back.
        If EXPORT.Value = "" Then
            EXPORT.Value = ExportDatei
        End If

    End Sub

    Private Sub EXPORT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EXPORT.KeyDown

        ' Up stays on EXPORT; Down, Tab and Enter move to IMPORT; F16 closes through an F7 click;
        ' the Right, Left, PageDown, Home and End cases do nothing.
        Select Case e.KeyValue
            Case Keys.Up
                EXPORT.Focus()

            Case Keys.Down
                IMPORT.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Tab
                IMPORT.Focus()

            Case Keys.Enter
                IMPORT.Focus()

            Case Keys.F16
                F7.PerformClick()

        End Select
    End Sub

    Private Sub EXPORT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles EXPORT.Leave

        iBS_SetStatusText("")
        EXPORT.Appearance.ForeColor = FARBE_ANZ_V
        EXPORT.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    Private Sub B_IMPORT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_IMPORT.Click

        ' Mirror of B_EXPORT_Click: the export field is cleared first, any file type can be
        ' chosen, and Cancel leaves the import field unchanged.
        EXPORT.Value = ""

        OFD.Filter = "Alle Dateien(*.*)|*.*"
        OFD.FileName = ""

        If OFD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            IMPORT.Value = OFD.FileName
        Else
            ' immer kein Speichern
            Return
        End If

    End Sub

    Private Sub IMPORT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles IMPORT.Enter

        iBS_SetStatusText("Name der importdatei.")
        IMPORT.Appearance.ForeColor = FARBE_AKT_V
        IMPORT.Appearance.BackColor = FARBE_AKT_H

        If IMPORT.Value = "" Then
            IMPORT.Value = ImportDatei
        End If

    End Sub

    Private Sub IMPORT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles IMPORT.KeyDown

        ' Up goes back to EXPORT; Down, Tab and Enter go to the first table checkbox, CB_KASMAT;
        ' F16 closes through F7.
        Select Case e.KeyValue
            Case Keys.Up
                EXPORT.Focus()

            Case Keys.Down
                CB_KASMAT.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Tab
                CB_KASMAT.Focus()

            Case Keys.Enter
                CB_KASMAT.Focus()

            Case Keys.F16
                F7.PerformClick()

        End Select
    End Sub

    Private Sub IMPORT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles IMPORT.Leave

        iBS_SetStatusText("")
        IMPORT.Appearance.ForeColor = FARBE_ANZ_V
        IMPORT.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    Private Sub CB_KASMAT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_KASMAT.Enter

        iBS_SetStatusText("Aktiviert: Exportieren der Materialtabelle.")
        ' Checkboxes take the active background on Enter; their Leave handlers set a fixed light
        ' grey, ARGB 255/240/240/240, and not a FARBE_ANZ value.
        CB_KASMAT.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_KASMAT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_KASMAT.KeyDown

        ' Up jumps straight to EXPORT, skipping IMPORT; Down and Enter move to CB_KASGER. Unlike
        ' the text fields, the checkboxes have no Tab case, and their F16 case does nothing.
        Select Case e.KeyValue
            Case Keys.Up
                EXPORT.Focus()

            Case Keys.Down
                CB_KASGER.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                CB_KASGER.Focus()

            Case Keys.F16

        End Select
    End Sub

    Private Sub CB_KASMAT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_KASMAT.Leave

        iBS_SetStatusText("")
        CB_KASMAT.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_KASGER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_KASGER.Enter

        iBS_SetStatusText("Aktiviert: Exportieren der Gerätetabelle.")
        CB_KASGER.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_KASGER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_KASGER.KeyDown

        ' Focus chain step: Up goes to CB_KASMAT; Down and Enter go to CB_KASLON.
        Select Case e.KeyValue
            Case Keys.Up
                CB_KASMAT.Focus()

            Case Keys.Down
                CB_KASLON.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                CB_KASLON.Focus()

            Case Keys.F16

        End Select
    End Sub

    Private Sub CB_KASGER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_KASGER.Leave

        iBS_SetStatusText("")
        CB_KASGER.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_KASLON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_KASLON.Enter

        iBS_SetStatusText("Aktiviert: Exportieren der Lohntabelle.")
        CB_KASLON.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_KASLON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_KASLON.KeyDown

        ' Focus chain step: Up goes to CB_KASGER; Down and Enter go to CB_KASTL.
        Select Case e.KeyValue
            Case Keys.Up
                CB_KASGER.Focus()

            Case Keys.Down
                CB_KASTL.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                CB_KASTL.Focus()

            Case Keys.F16

        End Select
    End Sub

    Private Sub CB_KASLON_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_KASLON.Leave

        iBS_SetStatusText("")
        CB_KASLON.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_KASTL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_KASTL.Enter

        iBS_SetStatusText("Aktiviert: Exportieren der Stammteilleistungstabelle.")
        CB_KASTL.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_KASTL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_KASTL.KeyDown

        ' Focus chain step: Up goes to CB_KASLON; Down and Enter go to CB_KASKOA.
        Select Case e.KeyValue
            Case Keys.Up
                CB_KASLON.Focus()

            Case Keys.Down
                CB_KASKOA.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                CB_KASKOA.Focus()

            Case Keys.F16

        End Select
    End Sub

    Private Sub CB_KASTL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_KASTL.Leave

        iBS_SetStatusText("")
        CB_KASTL.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_KASKOA_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_KASKOA.Enter

        iBS_SetStatusText("Aktiviert: Exportieren der Stammkostenarten.")
        CB_KASKOA.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_KASKOA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_KASKOA.KeyDown

        ' Focus chain step: Up goes to CB_KASTL; Down and Enter go to CB_KASPOA.
        Select Case e.KeyValue
            Case Keys.Up
                CB_KASTL.Focus()

            Case Keys.Down
                CB_KASPOA.Focus()

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.End

            Case Keys.Enter
                CB_KASPOA.Focus()

            Case Keys.F16

        End Select
    End Sub

End Class
