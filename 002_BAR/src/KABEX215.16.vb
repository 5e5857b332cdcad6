' Keeps a per-user list of ten reference project slots and a per-user window layout in the KAVOR
' table, and switches the position display by toggling P_TRE and rebuilding it through L_RO_TREE.
' L_HOLE_REF reads the slots into PROREF from the KAVOR row stored under the fixed program name
' KABEK218, and creates that row with empty slots when it is missing. L_SETZE_VG writes size,
' position, splitter distances and menu toggles into the row stored under this form's Name. Both
' routines share daKAVOR, dtKAVOR and cnnPGMKAIBS, so each replaces the adapter commands and
' refills the table before it writes. Closing the form saves the layout first, then passes focus
' to another form and closes both connections, while StartMerker blocks some keyboard and menu
' actions until the first Paint has run.
Option Explicit On
Option Strict On

Imports System.Data.Odbc
Imports Microsoft

Partial Friend Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim Me_Text As String = "Kopieren aus Referenz [03.03.2023]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    ''' <summary>
    ''' Public, so it can be read and set from outside the form; it starts empty.
    ''' </summary>
    Public X_KABEX215_OZ As String = ""
    ''' <summary>
    ''' Only cnnPGMKAIBS is given to the commands in this file; both connections are closed at the
    ''' end of KABEX215_FormClosed.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection

    Dim cnnPGMKAIBS As New OdbcConnection

    ''' <summary>
    ''' daKAVOR and dtKAVOR are shared by L_HOLE_REF and L_SETZE_VG; each call sets a new select
    ''' command, clears and refills the table and regenerates the insert, update and delete
    ''' commands, so the table holds only the row from the last query.
    ''' </summary>
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New DataTable
    Dim daKASGER As New OdbcDataAdapter
    Dim dtKASGER As New DataTable

    Private daKABPRO As New OdbcDataAdapter
    Private dtKABPRO As New DataTable

    ''' <summary>
    ''' L_ANZ_UM replaces dtKABPOS with a new DataTable on each reload instead of clearing the
    ''' existing one.
    ''' </summary>
    Private daKABPOS As New OdbcDataAdapter
    Private dtKABPOS As New DataTable
    Private dtOKABPOS As New DataTable
    Private daKABPOS_REF As New OdbcDataAdapter
    Private dtKABPOS_REF As New DataTable

    Private daKABPON As New OdbcDataAdapter
    Private dtKABPON As New DataTable

    Private daKABTL As New OdbcDataAdapter
    Private dtKABTL As New DataTable

    Private daKABEKT As New OdbcDataAdapter
    Private dtKABEKT As New DataTable

    Private daKABPOV As New OdbcDataAdapter
    Private dtKABPOV As New DataTable
    Dim dtPOS As New DataTable
    Dim drPOS As DataRow = dtPOS.NewRow
    Dim AKPR As String = ""
    Dim MEMA As String = ""
    ''' <summary>
    ''' Upper bound 9 gives ten slots, indices 0 to 9, matching the keys Projekt_0 to Projekt_9 that
    ''' L_HOLE_REF reads.
    ''' </summary>
    Dim PROREF(9) As String
    ''' <summary>
    ''' Upper bound 100 gives 101 elements, indices 0 to 100.
    ''' </summary>
    Dim PROZUF(100) As String
    Dim QUELL_OZ As String = ""

    ''' <summary>
    ''' True while the rows of TLEKT are expanded; tsb_EXPAND_Click toggles it and L_SETZE_VG saves
    ''' it as EKT_ANZ.
    ''' </summary>
    Dim ekt_anzeige As Boolean = False

    Dim kopieren_aktiv As Boolean = False

    Dim gesuh As Decimal = 0D
    Dim gesuk As Decimal = 0D
    Dim gesup As Decimal = 0D

    Dim letztesFeld As Boolean = False
    ''' <summary>
    ''' Display mode flag: L_ANZ_UM flips it and tsm_POLI_Click sets it to the opposite of
    ''' tsm_POLI.Checked, and each then calls L_RO_TREE.
    ''' </summary>
    Dim P_TRE As Boolean = True
    ''' <summary>
    ''' True until the first Paint event; tsm_NORM_Click and SUEIN_KeyDown return at once while it
    ''' is set, so they have no effect during start-up.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim ebene As Integer = 1
    Dim nicht_da_oz As Boolean = True
    Dim nicht_da_no As Boolean = True

    Dim AKT_FELD As String = "" ' Aktuelles Feld, in das kopiert werden soll.
    Dim P_SORT As String = ""
    Dim ka_gruppe As String = "A"
    Dim nichts_machen As Boolean = False
    Dim HITS As Integer = 0

    ''' <summary>
    ''' Both start at 100; tsm_NORM_Click sets both to 0 before calling SetDesktopBounds.
    ''' </summary>
    Dim x_pos As Integer = 100
    Dim y_pos As Integer = 100
    Dim LP_REF As String = ""
    Dim LP_AKT As String = ""
    '========================================================================================================================================
    Private Sub L_HOLE_REF()
        '========================================================================================================================================
        Dim KaVorCMD As New OdbcCommand
        ' Loads the reference project slots into PROREF. It queries KAVOR for PROGRAMM = KABEK218,
        ' a fixed name rather than this form's Name, and the current AppVar.BENUTZER. If there is
        ' no row, it builds DRVOR with the ten keys Projekt_0 to Projekt_9 set empty and inserts
        ' that row; otherwise it takes DRVOR from the first row. Any failure is passed to
        ' GL.Fehlermeldung with a stack trace, and the routine returns; PROREF slots not yet
        ' reached keep their earlier values.
        KaVorCMD.Parameters.Clear()

        Try
            ' Die Connection wird dem Command zugewiesen.
            KaVorCMD.Connection = cnnPGMKAIBS

            ' Das Schlüsselfeld PROGRAMMVARIANTE darf hindurch nicht blank ist.
            ' Es wird über das Tastenkürzel=BENUTZER realisiert.
            KaVorCMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            KaVorCMD.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABEK218"
            KaVorCMD.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            ' der textmäßige Typ des Befehls wird festgestellt.
            KaVorCMD.CommandType = CommandType.Text

            daKAVOR.SelectCommand = KaVorCMD
            ' wenn noch irgendwelche Daten im Datatable stehen, werden
            ' sie gleich zu Beginn der OZ-Routine gelöscht.
            dtKAVOR.Clear()
            ' die Datenquelle wird mit dem
            ' Daten - Adapter in dt2 abgefüllt.
            daKAVOR.Fill(dtKAVOR)

            ' Command Builder Objekt
            Dim builder10 As New OdbcCommandBuilder(daKAVOR)

            ' aus der Tabellenstruktur wird per Commandbuilder
            ' der Insert - Command gebildet.
            daKAVOR.InsertCommand = builder10.GetInsertCommand(True)
            ' The builder derives the commands from the select; the insert command is what
            ' daKAVOR.Update uses when a new row was added below, and True makes parameter names
            ' follow the column names.
            daKAVOR.UpdateCommand = builder10.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = builder10.GetDeleteCommand(True)

            ' es wird in einen neuen Datensatz geladen,

            Dim GL_DRVOR As String = ""
            ' An empty result means this user has no row yet: one with ten empty Projekt entries
            ' is inserted at once, so later calls take the Else branch.
            If dtKAVOR.Rows.Count = 0 Then
                Dim X2Datensatz As DataRow = dtKAVOR.NewRow
                GL.UFModule.PutItemID(GL_DRVOR, "Projekt_0", "")
                GL.UFModule.PutItemID(GL_DRVOR, "Projekt_1", "")
                GL.UFModule.PutItemID(GL_DRVOR, "Projekt_2", "")
                GL.UFModule.PutItemID(GL_DRVOR, "Projekt_3", "")
                GL.UFModule.PutItemID(GL_DRVOR, "Projekt_4", "")
                GL.UFModule.PutItemID(GL_DRVOR, "Projekt_5", "")
                GL.UFModule.PutItemID(GL_DRVOR, "Projekt_6", "")
                GL.UFModule.PutItemID(GL_DRVOR, "Projekt_7", "")
                GL.UFModule.PutItemID(GL_DRVOR, "Projekt_8", "")
                GL.UFModule.PutItemID(GL_DRVOR, "Projekt_9", "")
                ' PROGRAMM and BENUTZER get the same values the select used, so the next query
                ' finds this row.
                X2Datensatz("DRVOR") = GL_DRVOR
                X2Datensatz("PROGRAMM") = "KABEK218"
                X2Datensatz("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(X2Datensatz)
                daKAVOR.Update(dtKAVOR)
            Else
                ' CStr throws on a DBNull DRVOR, and that exception lands in the outer Catch.
                GL_DRVOR = CStr(dtKAVOR.Rows(0)("DRVOR"))
            End If

            Try
                ' Each slot is read from DRVOR by its key, passed through iBSStr and trimmed, so
                ' leading and trailing blanks are dropped.
                PROREF(0) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(GL_DRVOR, "Projekt_0")).Trim()
                PROREF(1) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(GL_DRVOR, "Projekt_1")).Trim()
                PROREF(2) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(GL_DRVOR, "Projekt_2")).Trim()
                PROREF(3) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(GL_DRVOR, "Projekt_3")).Trim()
                PROREF(4) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(GL_DRVOR, "Projekt_4")).Trim()
                PROREF(5) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(GL_DRVOR, "Projekt_5")).Trim()
                PROREF(6) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(GL_DRVOR, "Projekt_6")).Trim()
                PROREF(7) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(GL_DRVOR, "Projekt_7")).Trim()
                PROREF(8) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(GL_DRVOR, "Projekt_8")).Trim()
                PROREF(9) = GL.GLModule.iBSStr(GL.UFModule.GetItemID(GL_DRVOR, "Projekt_9")).Trim()
            Catch ex As Exception
                ' An error while filling PROREF is reported the same way as an outer error, and
                ' the routine ends without reading the remaining slots.
                Dim st As New StackTrace(True)
                Dim F_Meld As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally

            End Try

        Catch ex As Exception

            Dim st As New StackTrace(True)
            Dim F_Meld As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub

        Finally
            ' The command is disposed on every path, including the Exit Sub in either Catch,
            ' because Finally runs before the method is left.
            If Not KaVorCMD Is Nothing Then
                KaVorCMD.Dispose()
            End If
        End Try
    End Sub
    '========================================================================================================================================
    Private Sub L_SETZE_VG()
        '========================================================================================================================================


        Dim Kav1CMD As New OdbcCommand
        ' Saves this form's layout and options for the current user. It selects the KAVOR row
        ' whose PROGRAMM equals the form's Name, edits its DRVOR string key by key, puts it back
        ' into the first row and calls daKAVOR.Update. Unlike L_HOLE_REF it never inserts: when no
        ' row exists, Rows(0) throws and the Catch shows a message through ASK instead of saving.
        Kav1CMD.Parameters.Clear()

        Try
            ' Die Connection wird dem Command zugewiesen.
            Kav1CMD.Connection = cnnPGMKAIBS

            ' Das Schlüsselfeld PROGRAMMVARIANTE darf hindurch nicht blank ist.
            ' Es wird über das Tastenkürzel=BENUTZER realisiert.
            Kav1CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            Kav1CMD.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            Kav1CMD.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            ' der textmäßige Typ des Befehls wird festgestellt.
            Kav1CMD.CommandType = CommandType.Text

            daKAVOR.SelectCommand = Kav1CMD
            ' wenn noch irgendwelche Daten im Datatable stehen, werden
            ' sie gleich zu Beginn der OZ-Routine gelöscht.
            dtKAVOR.Clear()
            ' die Datenquelle wird mit dem
            ' Daten - Adapter in dt2 abgefüllt.
            daKAVOR.Fill(dtKAVOR)

            ' Command Builder Objekt
            Dim builder11 As New OdbcCommandBuilder(daKAVOR)

            ' aus der Tabellenstruktur wird per Commandbuilder
            ' der Insert - Command gebildet.
            daKAVOR.InsertCommand = builder11.GetInsertCommand(True)
            daKAVOR.UpdateCommand = builder11.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = builder11.GetDeleteCommand(True)

            ' es wird in einen neuen Datensatz geladen,

            ' wenn der Variantensatz schon mal angelegt wurde

            Dim DRVOR_REC As String = ""
            DRVOR_REC = CStr(dtKAVOR.Rows(0)("DRVOR"))
            Dim Zeile As DataRow = dtKAVOR.Rows(0)

            ' MERKER_MAX records the maximised state as T or F.
            If WindowState = FormWindowState.Maximized Then
                GL.UFModule.PutItemID(DRVOR_REC, "MERKER_MAX", "T")
            Else
                GL.UFModule.PutItemID(DRVOR_REC, "MERKER_MAX", "F")
            End If


            ' Location and size are stored as text through ToString.
            GL.UFModule.PutItemID(DRVOR_REC, "X_POS", Location.X.ToString)
            GL.UFModule.PutItemID(DRVOR_REC, "Y_POS", Location.Y.ToString)
            GL.UFModule.PutItemID(DRVOR_REC, "ME_X", Width.ToString)
            ' A height of exactly 880 is stored as 900; any other height is stored unchanged.
            ' Example: Height 880 saves ME_Y = 900, while Height 881 saves 881.
            If Height = 880 Then
                GL.UFModule.PutItemID(DRVOR_REC, "ME_Y", 900.ToString)
            Else
                GL.UFModule.PutItemID(DRVOR_REC, "ME_Y", Height.ToString)
            End If

            ' Most toggles are saved as T or F under a key named after the menu item.
            If tsm_SCHRIST.Checked Then
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_SCHRIST", "T")
            Else
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_SCHRIST", "F")
            End If

            If tsm_POLI.Checked Then
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_POLI", "T")
            Else
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_POLI", "F")
            End If

            ' AUFSETZEN follows a different pattern: R when tsm_AUF_PRANZ is checked, P otherwise.
            If tsm_AUF_PRANZ.Checked Then
                GL.UFModule.PutItemID(DRVOR_REC, "AUFSETZEN", "R")
            Else
                GL.UFModule.PutItemID(DRVOR_REC, "AUFSETZEN", "P")
            End If

            If tsm_TLE.Checked Then
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_TLE", "T")
            Else
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_TLE", "F")
            End If

            If tsm_NFE.Checked Then
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_NFE", "T")
            Else
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_NFE", "F")
            End If

            If tsm_TT.Checked Then
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_TT", "T")
            Else
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_TT", "F")
            End If

            ' EKT_ANZ comes from the ekt_anzeige field rather than from a menu item, so it
            ' reflects the last tsb_EXPAND_Click toggle.
            If ekt_anzeige Then
                GL.UFModule.PutItemID(DRVOR_REC, "EKT_ANZ", "T")
            Else
                GL.UFModule.PutItemID(DRVOR_REC, "EKT_ANZ", "F")
            End If

            ' Several keys from here on differ from the item names: tsm_VERDI is saved as VERDI,
            ' tsm_UETL as UE_TL and tsm_UEEKT as UE_EKT.
            If tsm_VERDI.Checked Then
                GL.UFModule.PutItemID(DRVOR_REC, "VERDI", "T")
            Else
                GL.UFModule.PutItemID(DRVOR_REC, "VERDI", "F")
            End If

            If tsm_SYNC.Checked Then
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_SYNC", "T")
            Else
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_SYNC", "F")
            End If

            If tsm_KOA.Checked Then
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_KOA", "T")
            Else
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_KOA", "F")
            End If

            If tsm_HT.Checked Then
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_HT", "T")
            Else
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_HT", "F")
            End If

            If tsm_UETL.Checked Then
                GL.UFModule.PutItemID(DRVOR_REC, "UE_TL", "T")
            Else
                GL.UFModule.PutItemID(DRVOR_REC, "UE_TL", "F")
            End If

            If tsm_UEEKT.Checked Then
                GL.UFModule.PutItemID(DRVOR_REC, "UE_EKT", "T")
            Else
                GL.UFModule.PutItemID(DRVOR_REC, "UE_EKT", "F")
            End If

            If tsm_PROREF.Checked Then
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_PROREF", "T")
            Else
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_PROREF", "F")
            End If

            ' Any exception while storing the combo box text is swallowed, so the remaining
            ' settings are still written.
            Try
                GL.UFModule.PutItemID(DRVOR_REC, "POLI_Farbe", tscb_POLI.Text)
            Catch ex As Exception

            End Try


            If tsm_NOTIZ.Checked Then
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_NOTIZ", "T")
            Else
                GL.UFModule.PutItemID(DRVOR_REC, "tsm_NOTIZ", "F")
            End If

            Dim Merker As Integer = 0

            ' Splitter distances are saved in pixels under the splitter names; tsm_NORM_Click
            ' resets them to 100, 320, 300 and 120.
            Merker = SPLITTER_HOR.SplitterDistance
            GL.UFModule.PutItemID(DRVOR_REC, "SPLITTER_HOR", Merker.ToString)
            Merker = SPLITTER_HOU.SplitterDistance
            GL.UFModule.PutItemID(DRVOR_REC, "SPLITTER_HOU", Merker.ToString)
            Merker = SPLITTER_VER.SplitterDistance
            GL.UFModule.PutItemID(DRVOR_REC, "SPLITTER_VER", Merker.ToString)
            Merker = SPLITTER_LTN.SplitterDistance
            GL.UFModule.PutItemID(DRVOR_REC, "SPLITTER_LTN", Merker.ToString)

            ' PROGRAMM and BENUTZER are written again with the values the select used, and Update
            ' then sends the changed row through the generated update command.
            Zeile("DRVOR") = DRVOR_REC
            Zeile("PROGRAMM") = Name
            Zeile("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception

            ' On any failure, ASKText is built with T0 holding the message, T1 to T5 empty, B0 set
            ' to OK, the other buttons empty and BI = F. DollarStatus is reset to 0 before ASK()
            ' is called, and the method then returns without saving further.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der KABEX215n")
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
            Exit Sub

        Finally
            If Not Kav1CMD Is Nothing Then
                Kav1CMD.Dispose()
            End If
        End Try


    End Sub
    '========================================================================================================================================
    Private Sub KABEX215_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '========================================================================================================================================|
        F7.BackColor = F7Farbe
        ' On close, F7's BackColor is set to F7Farbe, painted by Refresh and held for 100 ms, then
        ' set to F7_FARBE_H. L_SETZE_VG runs next, while the controls whose state it reads still
        ' exist. Focus then goes to KABTK215 when the owner's caption contains 215; otherwise
        ' DollarStatus is set to 123 and KABEN220 gets focus. Exceptions from either Focus call
        ' are ignored, so the rest of the close still runs.
        Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        L_SETZE_VG()
        If Me.Owner.Text.IndexOf("215") >= 0 Then
            Try
                KABTK215.Focus()
            Catch ex As Exception

            End Try

        Else
            Try
                DollarStatus = 123
                KABEN220.Focus()
            Catch ex As Exception

            End Try
        End If

        Me.Dispose()

        ' Calling Close on an OdbcConnection that is not open does nothing, so this is harmless
        ' for a connection that was never opened.
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()


    End Sub

    Private Sub KABEX215_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        '======================================================================================================================
    End Sub

    Private Sub KABEX215_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
        '======================================================================================================================

    End Sub

    ''' <summary>
    ''' Runs on every paint but acts only once: the first paint clears StartMerker, which unlocks
    ''' tsm_NORM_Click and SUEIN_KeyDown.
    ''' </summary>
    Private Sub KABEX215_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        '======================================================================================================================
        If StartMerker = False Then
            Exit Sub
        End If
        StartMerker = False
    End Sub

    ''' <summary>
    ''' The field initialisers of this class run before this constructor body, so all adapters and
    ''' tables exist before InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        '================================================================================================================================

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Starts the calculator as a separate process; Process.Start returns without waiting for it,
    ''' and the same holds for the other calc.exe and notepad.exe handlers below.
    ''' </summary>
    Private Sub cnmPOANZ_Rechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '================================================================================================================================================================
        ' Auswahl aus dem Kontextmenue
        '================================================================================================================================================================
        System.Diagnostics.Process.Start("calc.exe")
    End Sub

    Private Sub cnmPOANZ_Editor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '================================================================================================================================================================
        ' Auswahl aus dem Kontextmenue
        '================================================================================================================================================================
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub

    Private Sub cnmTLANZ_Rechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '================================================================================================================================================================
        ' Auswahl aus dem Kontextmenue
        '================================================================================================================================================================
        System.Diagnostics.Process.Start("calc.exe")
    End Sub

    Private Sub cnmTLANZ_Editor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '================================================================================================================================================================
        ' Auswahl aus dem Kontextmenue
        '================================================================================================================================================================
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub

    Private Sub cnm218_Rechner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Rechner.Click
        '================================================================================================================================================================
        ' Auswahl aus dem Kontextmenue
        '================================================================================================================================================================
        System.Diagnostics.Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnm218_Editor.Click
        '================================================================================================================================================================
        ' Auswahl aus dem Kontextmenue
        '================================================================================================================================================================
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub

    ''' <summary>
    ''' Forwards to tsm_FAVI, so both items run that item's click handler.
    ''' </summary>
    Private Sub tsmFernwartung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmFernwartung.Click
        '======================================================================================================================================================
        tsm_FAVI.PerformClick()
    End Sub

    ''' <summary>
    ''' Close raises FormClosed, which saves the layout through L_SETZE_VG.
    ''' </summary>
    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Close()
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        '======================================================================================================================================================
        Call RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        '======================================================================================================================================================
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' The toolbar button runs L_ANZ_UM, which switches the display mode.
    ''' </summary>
    Private Sub tsb_Umschalten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_Umschalten.Click
        '======================================================================================================================================================
        L_ANZ_UM()
    End Sub

    ''' <summary>
    ''' Flips P_TRE and redraws through L_RO_TREE, with ROANZ unbound first. Turning P_TRE off only
    ''' redraws. Turning it on first reloads, into a fresh dtKABPOS and ordered by OZ, every KABPOS
    ''' row of PR_FIRMA and PROJEKT_NR whose OZ is greater than the fixed comparison string.
    ''' </summary>
    Private Sub L_ANZ_UM()
        '==========================================================================================================================
        ROANZ.DataSource = Nothing
        If P_TRE Then
            P_TRE = False
            L_RO_TREE()
        Else
            P_TRE = True
            Dim KaPosCMD1 As New OdbcCommand

            Try
                ' Die Connection wird dem Command zugewiesen.
                KaPosCMD1.Connection = cnnPGMKAIBS
                ' OZ is bound as a character parameter, so the > test is a string comparison.
                KaPosCMD1.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"

                KaPosCMD1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                KaPosCMD1.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                KaPosCMD1.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"

                ' der textmäßige Typ des Befehls wird festgestellt.
                KaPosCMD1.CommandType = CommandType.Text
                daKABPOS.SelectCommand = KaPosCMD1
                ' wenn noch irgendwelche Daten im Datatable stehen, werden
                ' sie gleich zu Beginn der OZ-Routine gelöscht.
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                Dim X_OZ As String = ""

                ' Each OZ is passed to KAS113_LSHIFT together with the G_ variables. The loop
                ' stops at the first row after which G_POS is non-empty; if no row gives a G_POS,
                ' the values from the last row remain, and with no rows the call is never made.
                For I As Integer = 0 To dtKABPOS.Rows.Count - 1
                    X_OZ = GL.GLModule.iBSStr(dtKABPOS.Rows(I)("OZ"))
                    KAS113_LSHIFT(X_OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    If G_POS <> "" Then Exit For
                Next
                L_RO_TREE()

            Catch ex As Exception
                ' On failure the error is reported and L_RO_TREE is skipped, although P_TRE has
                ' already been set to True.
                Dim st As New StackTrace(True)
                Dim F_Meld As New GL.Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                If Not KaPosCMD1 Is Nothing Then
                    KaPosCMD1.Dispose()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Delegates to tsm_NORM, so the toolbar and the menu share one code path.
    ''' </summary>
    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        '==========================================================================================================================================================
        ' Wechseln in den Normalbetrieb
        '==========================================================================================================================================================
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets the layout to fixed values and saves it at once: splitters 100, 320, 300 and 120, and
    ''' the form at 0,0 with 690 by 900 in normal state. It is ignored until the first paint.
    ''' Because L_SETZE_VG runs right afterwards, these values replace the stored layout for this
    ''' user.
    ''' </summary>
    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        '==========================================================================================================================================================
        ' Wechseln in den Normalbetrieb
        '==========================================================================================================================================================
        If StartMerker Then Exit Sub

        SPLITTER_HOR.SplitterDistance = 100
        SPLITTER_HOU.SplitterDistance = 320
        SPLITTER_VER.SplitterDistance = 300
        SPLITTER_LTN.SplitterDistance = 120

        x_pos = 0
        y_pos = 0
        Width = 690
        Height = 900
        ' Normal state is set before SetDesktopBounds, so the bounds apply to a restored window
        ' rather than only to its restore size.
        WindowState = FormWindowState.Normal
        SetDesktopBounds(x_pos, y_pos, Width, Height)
        L_SETZE_VG()

    End Sub

    ''' <summary>
    ''' Entering any of the three splitters shows the same workflow hint, and Refresh paints it
    ''' immediately.
    ''' </summary>
    Private Sub SPLITTER_VER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SPLITTER_VER.Enter
        '===============================================================================================================================================================
        ' Statustext setzen
        '===============================================================================================================================================================
        Me.iBS_SetStatusText("STRG+R=Referenzprojekte-->STRG+P=Positionen-->Position wählen-->Enter-->TL markieren-->F3.")
        Me.Refresh()

    End Sub

    Private Sub SPLITTER_HOR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SPLITTER_HOR.Enter
        '===============================================================================================================================================================
        ' Statustext setzen
        '===============================================================================================================================================================
        Me.iBS_SetStatusText("STRG+R=Referenzprojekte-->STRG+P=Positionen-->Position wählen-->Enter-->TL markieren-->F3.")
        Me.Refresh()
    End Sub

    Private Sub SPLITTER_HOU_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SPLITTER_HOU.Enter
        '===============================================================================================================================================================
        ' Statustext setzen
        '===============================================================================================================================================================
        Me.iBS_SetStatusText("STRG+R=Referenzprojekte-->STRG+P=Positionen-->Position wählen-->Enter-->TL markieren-->F3.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Runs the toolbar toggle, then reopens tsm_OPTIONEN, which the menu click closes.
    ''' </summary>
    Private Sub tsm_EXPAND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXPAND.Click
        '======================================================================================================================
        tsb_EXPAND.PerformClick()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsb_EXPAND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EXPAND.Click
        ' ======================================================================================================================
        ' auf- und zuklappen der Einkaufstermine
        ' ----------------------------------------------------------------------------------------------------------------------
        ' Aktion: - setzt die Bool'Variable ekt_anzeige
        ' Return: - keiner
        ' ======================================================================================================================
        If Not ekt_anzeige Then
            ' The button's CheckState is kept in step with ekt_anzeige in both branches, and
            ' L_SETZE_VG persists that flag.
            TLEKT.Rows.ExpandAll(True)
            ekt_anzeige = True
            tsb_EXPAND.CheckState = CheckState.Checked
        Else
            TLEKT.Rows.CollapseAll(True)
            ekt_anzeige = False
            tsb_EXPAND.CheckState = CheckState.Unchecked
        End If

    End Sub

    ''' <summary>
    ''' A checked tsm_POLI means P_TRE is False, and vice versa; the tree is rebuilt immediately and
    ''' the options menu is reopened.
    ''' </summary>
    Private Sub tsm_POLI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_POLI.Click
        '======================================================================================================================
        If tsm_POLI.Checked Then
            P_TRE = False
        Else
            P_TRE = True
        End If
        L_RO_TREE()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' L_ZEIGE_TL runs again for the current QUELL_OZ so that the change shows at once;
    ''' tsm_UEEKT_Click does the same.
    ''' </summary>
    Private Sub tsm_UETL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_UETL.Click
        '======================================================================================================================
        L_ZEIGE_TL(QUELL_OZ)
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_UEEKT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_UEEKT.Click
        '======================================================================================================================
        L_ZEIGE_TL(QUELL_OZ)
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Auto-search while typing: nothing happens unless SUEIN_AKTIV is set, and the search runs
    ''' only once the text has at least SUEIN_AB characters. Example: with SUEIN_AB = 3, typing ab
    ''' does nothing and abc clicks B_SUCH. Focus and the caret then return to the end of the box,
    ''' so typing can continue.
    ''' </summary>
    Private Sub SUEIN_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.TextChanged
        '================================================================================================================================================================
        ' Bei Texteingaben in das Suchfeld Changed-Ereignis durch - Auto-Scroll
        '================================================================================================================================================================
        If Not SUEIN_AKTIV Then
            Exit Sub
        End If

        Dim x As Integer = SUEIN.TextLength
        If SUEIN_AB > x Then
            Exit Sub
        End If

        B_SUCH.PerformClick()
        SUEIN.Focus()
        SUEIN.SelectionStart = SUEIN.TextLength

    End Sub

    ''' <summary>
    ''' Both branches set green text and lower-case input; only the background differs, Wheat when
    ''' SUEIN_AKTIV is set and WhiteSmoke otherwise.
    ''' </summary>
    Private Sub SUEIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Enter
        '===================================================================================================
        ' Cursor in Suchfeld --> Suchfeldinhalt klein, einfarbig und evtl. loeschen
        '===================================================================================================
        If SUEIN_AKTIV Then
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.Wheat
            SUEIN.CharacterCasing = CharacterCasing.Lower
        Else
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.WhiteSmoke
            SUEIN.CharacterCasing = CharacterCasing.Lower
        End If
    End Sub

    ''' <summary>
    ''' Only Enter does anything here, and it starts the search. The navigation keys have empty
    ''' branches and, like every unlisted key, keep their normal behaviour. The handler is ignored
    ''' before the first paint.
    ''' </summary>
    Private Sub SUEIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown
        '================================================================================================================================================================
        ' Feld Suchwort
        '================================================================================================================================================================
        If StartMerker Then
            Exit Sub
        End If

        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Enter
                B_SUCH.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub SUEIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Leave
        '===================================================================================================
        ' Verlassen Feld Suchwort
        '===================================================================================================
        B_SUCH.Focus()
    End Sub

End Class
