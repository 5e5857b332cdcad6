' Holds the state of the position-management form (ODBC connections, adapter and table pairs,
' flags and counters), saves the user's layout and menu choices when the form closes, and handles
' a few small UI events. On close, FormClosed calls L_SETZE_VG, which loads this user's KAVOR row
' for the form, folds window geometry, menu check states, splitter distances and font choices into
' its DRVOR text with PutItemID, writes the row back and then calls L_SETZE_PR. The connections
' are closed only after that save, because the save reads through cnnPGMKAIBS. Errors during the
' save are reported through the shared ASK dialog, which is filled through BAR_Global.ASKText.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Drawing.Text
Imports GL

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm



#Region "Globale Variablen"

#End Region

#Region "Form-Eigenschaften"
    ''' <summary>
    ''' Caption text for the form: the program number and title, followed by a bracketed suffix.
    ''' </summary>
    Dim Me_Text As String = "113 Positionsverwaltung" & " " & "[03.03.2024]"

    ''' <summary>
    ''' AppVar.BENUTZER is the user half of the KAVOR key in L_SETZE_VG, and AppVar.MENU is told
    ''' about the close in FormClosed.
    ''' </summary>
    Public AppVar As AppVariable = New AppVariable()
    Public AppFarbe As AppFarben = New AppFarben()

#End Region

#Region "Datenbank Verbindungen"

    ''' <summary>
    ''' The two ODBC connections for this form. Both are closed in FormClosed after the preferences
    ''' are saved.
    ''' </summary>
    Public cnnPGMDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' L_SETZE_VG reads and writes KAVOR through this connection, so it must still be open when
    ''' that method runs.
    ''' </summary>
    Public cnnPGMKAIBS As New Odbc.OdbcConnection
#End Region

#Region "Datenadapter"

    Dim daGLRTFTEXT As New Odbc.OdbcDataAdapter
    Dim dtGLRTFTEXT As New DataTable
    Dim daKASTEX As New Odbc.OdbcDataAdapter
    Dim dtKASTEX As New DataTable
    ''' <summary>
    ''' KAVOR adapter and table. L_SETZE_VG gives the adapter a select command for the current
    ''' program and user, and generates its insert, update and delete commands each time it runs.
    ''' </summary>
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daKASFIT As New Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable
    Dim daKASGEW As New Odbc.OdbcDataAdapter
    Dim dtKASGEW As New DataTable
    Dim daKASPOA As New Odbc.OdbcDataAdapter
    Dim dtKASPOA As New DataTable
    Dim cbKABPOA As New Odbc.OdbcCommandBuilder
    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim cbKABPRO As New Odbc.OdbcCommandBuilder
    Dim daKABPRZ As New Odbc.OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim cbKABPRZ As New Odbc.OdbcCommandBuilder
    Dim daKABPOS As New Odbc.OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim daKABPOSx As New Odbc.OdbcDataAdapter
    Dim dtKABPOSx As New DataTable
    Dim daKABPOS_REF As New Odbc.OdbcDataAdapter
    Dim dtKABPOS_REF As New DataTable
    Dim daOKABPOS As New Odbc.OdbcDataAdapter
    Dim dtOKABPOS As New DataTable
    Dim daKABPON As New Odbc.OdbcDataAdapter
    Dim dtKABPON As New DataTable
    Dim dtKABKOA As New DataTable

    Dim daKABPOA1 As New Odbc.OdbcDataAdapter
    Dim dtKABPOA1 As New DataTable
    Dim daKABTL As New Odbc.OdbcDataAdapter
    Dim dtKABTL As New DataTable
    Dim daKABTLk As New Odbc.OdbcDataAdapter
    Dim dtKABTLk As New DataTable
    Dim daKABEKT As New Odbc.OdbcDataAdapter
    Dim dtKABEKT As New DataTable
    Dim daKABPOV As New Odbc.OdbcDataAdapter
    Dim dtKABPOV As New DataTable
    Dim daKABMEK As New Odbc.OdbcDataAdapter
    Dim dtKABMEK As New DataTable
    Dim daKABMED As New Odbc.OdbcDataAdapter
    Dim dtKABMED As New DataTable
    Dim daKABME4 As New Odbc.OdbcDataAdapter
    Dim dtKABME4 As New DataTable
    Dim daKABGOZ As New Odbc.OdbcDataAdapter
    Dim dtKABGOZ As New DataTable


    Dim dtTEX As New DataTable

#End Region

#Region "Globale Variablen"

    Public AKPR As String = ""
    Public LEPO As String = ""
    Public MEMA As String = ""
    Public letztesFeld As Boolean = False
    ''' <summary>
    ''' When False, L_SETZE_VG also saves the active OZANZ row height under OZANZ_ZH.
    ''' </summary>
    Public P_TREE As Boolean = True
    Public rltre As Boolean = True
    Public PROREF(9) As String
    Public OZ_REF As String = ""
    Public zprojekt As String = ""
    Public BAUAKTE_PROJEKT As String = ""
    ''' <summary>
    ''' True until the first Paint event. Paint then moves focus to H_POS once and clears this flag,
    ''' so later repaints leave focus alone.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim DRANZ_MERKER As Boolean = False

    Public ebene As Integer = 1
    Public nicht_da_oz As Boolean = True
    Public nicht_da_no As Boolean = True

    Public AfterRowRegionScroll As Boolean = False
    Dim len_lt As Integer = 0

    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Public nichts_machen As Boolean = False
    Dim HITS As Integer = 0

    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

    Dim tmerker As Boolean = False

    Dim dranz_zh As Integer = 25
    Dim oz_von As String = ""
    Dim oz_bis As String = ""
    Dim OZMaske As String = ""


    Dim LL_LSTName As String = "KAL113"
    Dim PfadLLVorlage As String = ""
    Dim LLdsDRUCK As DataSet = New DataSet
    Public LLDesignerAufrufen As Boolean = False


    ''' <summary>
    ''' Three integers, each defaulting to 240. L_SETZE_VG saves them under keys with the same
    ''' names.
    ''' </summary>
    Public PO113_HR As Integer = 240
    Public PO113_HG As Integer = 240
    Public PO113_HB As Integer = 240
    Dim dtPO As DataTable = New DataTable
    ''' <summary>
    ''' Field initialisers run in declaration order, so dtPO already exists here. The row takes
    ''' whatever columns dtPO has at this moment and is not added to the table.
    ''' </summary>
    Dim drPO As DataRow = dtPO.NewRow

    Dim dtPROTO As DataTable = New DataTable
    ''' <summary>
    ''' Same pattern as drPO: a detached row built from dtPROTO when the form instance is created.
    ''' </summary>
    Dim drPROTO As DataRow = dtPROTO.NewRow()
    Dim nrPROTO As Integer = 0
    Dim WieVor_TEXT As String = ""
    Dim WieVor_LANG As String = ""
    Dim WieVor_ME As String = ""
    Dim ozanz_zh As Integer = 25

    Public LVMNotiz As Boolean = False
    Public VAMNotiz As Boolean = False
    Public OZZuLetzt As String = ""
    Public IstAuftrag As Boolean = False
    Public REP_FAK As Decimal = 0

    Public KopieMerker As Boolean = False
    Public AufsetzenMit As String = ""
    Public NichtMehrFragen As Boolean = False

    Public tsbOZMerker As Integer = 0

    ''' <summary>
    ''' Captured from the global project number when the instance is created. L_SETZE_VG writes it
    ''' back to the global before saving, so PRZuLetzt stores this form's project even if the global
    ''' changed in the meantime.
    ''' </summary>
    Public AktuellesProjekt As String = BAR_Global.PROJEKT_NR

    Dim Trace_Ein As Boolean = False
    Dim PROJEKT_REO As String = ""
    Dim dtPOS As DataTable = New DataTable
    ''' <summary>
    ''' Detached row built from dtPOS at construction, like drPO and drPROTO.
    ''' </summary>
    Dim drPOS As DataRow = dtPOS.NewRow()

#End Region

    ''' <summary>
    ''' The field initialisers above have already run when InitializeComponent creates the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Saves this user's preferences for this form. It loads the KAVOR row matching the form Name
    ''' and the user, rewrites keys inside its DRVOR text, and writes the row back. Any exception
    ''' shows an error dialog and returns without calling L_SETZE_PR. On success, L_SETZE_PR runs
    ''' after the command has been disposed.
    ''' </summary>
    Private Sub L_SETZE_VG()
        ' Restores the shared project number from this instance, because PRZuLetzt below is read
        ' from the global.
        BAR_Global.PROJEKT_NR = AktuellesProjekt
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Using cmd
            Try
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                ' ODBC binds "?" placeholders by position, not by name, so PROGRAMM must be added
                ' before BENUTZER to match the order in the SQL text.
                cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                cmd.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmd
                ' Cleared first so that rows from an earlier call don't stay in the table that
                ' Rows(0) and Update work on.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                ' The command builder derives insert, update and delete commands from the select.
                ' Passing True uses column names as parameter names. Generating the update needs a
                ' key column in the select result; if there is none, the builder throws and the
                ' catch below reports it.
                Dim cbVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cbVOR.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cbVOR.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cbVOR.GetDeleteCommand(True)
                Dim sDRVOR As String = ""
                ' Assumes the row exists. If no KAVOR row matches this program and user, Rows(0)
                ' throws, the error dialog appears, and nothing is saved. A DBNull DRVOR also
                ' throws, because CStr cannot convert it.
                sDRVOR = CStr(dtKAVOR.Rows(0)("DRVOR"))
                Dim drVOR As DataRow = dtKAVOR.Rows(0)
                If Me.WindowState = FormWindowState.Maximized Then
                    ' Every PutItemID call stores a key and value in sDRVOR, which is copied back
                    ' into DRVOR at the end. Yes/no settings are stored as "T" or "F". Keys that
                    ' are never written keep whatever value they already had in the stored text.
                    PutItemID(sDRVOR, "MERKER_MAX", "T")
                Else
                    PutItemID(sDRVOR, "MERKER_MAX", "F")
                End If
                ' Position and size are stored as decimal text; for example, a form at X 100 is
                ' stored as X_POS "100".
                PutItemID(sDRVOR, "X_POS", CStr(Me.Location.X))
                PutItemID(sDRVOR, "Y_POS", CStr(Me.Location.Y))
                PutItemID(sDRVOR, "ME_X", CStr(Me.Width))
                PutItemID(sDRVOR, "ME_Y", CStr(Me.Height))
                ' PRZuLetzt takes the project set at the start of this method, and OZZuLetzt takes
                ' the current LEPO value.
                PutItemID(sDRVOR, "PRZuLetzt", BAR_Global.PROJEKT_NR)
                PutItemID(sDRVOR, "OZZuLetzt", LEPO)
                PutItemID(sDRVOR, "SCHRITT", CStr(SCHRITT.Value))
                If CB_SCHRITT.Checked Then
                    PutItemID(sDRVOR, "CB_SCHRITT", "T")
                Else
                    PutItemID(sDRVOR, "CB_SCHRITT", "F")
                End If
                If tsm_SCHRITT.Checked Then
                    PutItemID(sDRVOR, "tsm_SCHRITT", "T")
                Else
                    PutItemID(sDRVOR, "tsm_SCHRITT", "F")
                End If
                PutItemID(sDRVOR, "PO113_HR", CStr(PO113_HR))
                PutItemID(sDRVOR, "PO113_HG", CStr(PO113_HG))
                PutItemID(sDRVOR, "PO113_HB", CStr(PO113_HB))
                If tsm_SCHRIST.Checked Then
                    PutItemID(sDRVOR, "tsm_SCHRIST", "T")
                Else
                    PutItemID(sDRVOR, "tsm_SCHRIST", "F")
                End If
                If tsm_TON.Checked Then
                    PutItemID(sDRVOR, "tsm_TON", "T")
                Else
                    PutItemID(sDRVOR, "tsm_TON", "F")
                End If
                If tsm_TXANZ_HINWEIS.Checked Then
                    PutItemID(sDRVOR, "tsm_TXANZ_HINWEIS", "T")
                Else
                    PutItemID(sDRVOR, "tsm_TXANZ_HINWEIS", "F")
                End If
                Dim iWert As Integer
                If Not P_TREE Then
                    Try
                        ' If OZANZ has no active row, the NullReferenceException is swallowed
                        ' here, OZANZ_ZH keeps its previous stored value, and the rest of the save
                        ' continues.
                        PutItemID(sDRVOR, "OZANZ_ZH", CStr(iBSInt(OZANZ.ActiveRow.Height)))
                    Catch ex As Exception
                    End Try
                End If
                If tsm_EX_POS_LV_MEN.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_LV_MEN", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_LV_MEN", "F")
                End If
                If tsm_EX_POS_VA_MEN.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_VA_MEN", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_VA_MEN", "F")
                End If
                If tsm_EX_POS_FA_MEN.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_FA_MEN", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_FA_MEN", "F")
                End If
                If tsm_EX_POS_FA_MEN_0.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_FA_MEN_0", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_FA_MEN_0", "F")
                End If
                If tsm_EX_POS_ME____.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_ME____", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_ME____", "F")
                End If
                If tsm_EX_POS_POSART.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_POSART", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_POSART", "F")
                End If
                If tsm_EX_POS_KT20ST.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_KT20ST", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_KT20ST", "F")
                End If
                If tsm_EX_POS_KT20ST_O.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_KT20ST_O", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_KT20ST_O", "F")
                End If
                If tsm_EX_POS_KT40ST.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_KT40ST", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_KT40ST", "F")
                End If
                If tsm_EX_POS_KT40ST_O.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_KT40ST_O", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_KT40ST_O", "F")
                End If
                If tsm_EX_POS_KT.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_KT", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_KT", "F")
                End If
                If tsm_EX_POS_LT____.Checked Then
                    ' The key is stored as "tsm_EX_POS_LT", without the trailing underscores of
                    ' the control name. Any code reading it back must use this key.
                    PutItemID(sDRVOR, "tsm_EX_POS_LT", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_LT", "F")
                End If
                If tsm_EX_POS_EP_KAL.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_EP_KAL", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_EP_KAL", "F")
                End If
                If tsm_EX_POS_EP_KOS.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_EP_KOS", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_EP_KOS", "F")
                End If
                If tsm_EX_POS_KALKOS.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_KALKOS", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_KALKOS", "F")
                End If
                If tsm_EX_POS_EP_ZIL.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_EP_ZIL", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_EP_ZIL", "F")
                End If
                If tsm_EX_POS_EP_FAK.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_EP_FAK", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_EP_FAK", "F")
                End If
                If tsm_EX_POS_NACHLA.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_NACHLA", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_NACHLA", "F")
                End If
                If tsm_EX_POS_STDVOR.Checked Then
                    PutItemID(sDRVOR, "tsm_EX_POS_STDVOR", "T")
                Else
                    PutItemID(sDRVOR, "tsm_EX_POS_STDVOR", "F")
                End If
                ' The first checked font item wins and is stored as a three-character code: XXX,
                ' or A/C plus the point size (for example A10 or C12). If no font item is checked,
                ' tsm_RTF is not written and keeps its stored value.
                If tsm_RTF_XX.Checked Then
                    PutItemID(sDRVOR, "tsm_RTF", "XXX")
                ElseIf tsm_RTF_ARIAL_09.Checked Then
                    PutItemID(sDRVOR, "tsm_RTF", "A09")
                ElseIf tsm_RTF_ARIAL_10.Checked Then
                    PutItemID(sDRVOR, "tsm_RTF", "A10")
                ElseIf tsm_RTF_ARIAL_11.Checked Then
                    PutItemID(sDRVOR, "tsm_RTF", "A11")
                ElseIf tsm_RTF_ARIAL_12.Checked Then
                    PutItemID(sDRVOR, "tsm_RTF", "A12")
                ElseIf tsm_RTF_COURIER_09.Checked Then
                    PutItemID(sDRVOR, "tsm_RTF", "C09")
                ElseIf tsm_RTF_COURIER_10.Checked Then
                    PutItemID(sDRVOR, "tsm_RTF", "C10")
                ElseIf tsm_RTF_COURIER_11.Checked Then
                    PutItemID(sDRVOR, "tsm_RTF", "C11")
                ElseIf tsm_RTF_COURIER_12.Checked Then
                    PutItemID(sDRVOR, "tsm_RTF", "C12")
                End If
                ' Stored as "1" or "2" for the two checked items, and "0" when neither is checked,
                ' so this key is always written.
                If tsdd_RF_1.Checked Then
                    PutItemID(sDRVOR, "tsdd_RF", "1")
                ElseIf tsdd_RF_2.Checked Then
                    PutItemID(sDRVOR, "tsdd_RF", "2")
                Else
                    PutItemID(sDRVOR, "tsdd_RF", "0")
                End If
                If tsm_POLI.Checked Then
                    PutItemID(sDRVOR, "tsm_POLI", "T")
                Else
                    PutItemID(sDRVOR, "tsm_POLI", "F")
                End If
                ' Unlike most keys, an empty string is stored when neither POLI item is checked.
                If tsm_POLI_1.Checked Then
                    PutItemID(sDRVOR, "tsm_POLI_X", "1")
                ElseIf tsm_POLI_2.Checked Then
                    PutItemID(sDRVOR, "tsm_POLI_X", "2")
                Else
                    PutItemID(sDRVOR, "tsm_POLI_X", "")
                End If
                If tsm_KABLT113.Checked Then
                    PutItemID(sDRVOR, "tsm_KABLT113", "T")
                Else
                    PutItemID(sDRVOR, "tsm_KABLT113", "F")
                End If
                If tsm_TT.Checked Then
                    PutItemID(sDRVOR, "tsm_TT", "T")
                Else
                    PutItemID(sDRVOR, "tsm_TT", "F")
                End If
                If tsm_ME_GR.Checked Then
                    PutItemID(sDRVOR, "tsm_ME_GR", "T")
                Else
                    PutItemID(sDRVOR, "tsm_ME_GR", "F")
                End If
                If tsm_ME_KL.Checked Then
                    PutItemID(sDRVOR, "tsm_ME_KL", "T")
                Else
                    PutItemID(sDRVOR, "tsm_ME_KL", "F")
                End If
                If tsm_ME_WE.Checked Then
                    PutItemID(sDRVOR, "tsm_ME_WE", "T")
                Else
                    PutItemID(sDRVOR, "tsm_ME_WE", "F")
                End If
                ' The control tsm_REF_ALL is saved under the key REF_ALL, without the tsm_ prefix.
                If tsm_REF_ALL.Checked Then
                    PutItemID(sDRVOR, "REF_ALL", "T")
                Else
                    PutItemID(sDRVOR, "REF_ALL", "F")
                End If
                ' Only CheckState.Checked gives "T"; Indeterminate and Unchecked are both saved as
                ' "F".
                If tsb_EXPAND.CheckState = CheckState.Checked Then
                    PutItemID(sDRVOR, "tsb_EXPAND", "T")
                Else
                    PutItemID(sDRVOR, "tsb_EXPAND", "F")
                End If
                If tsm_SF_MENGE.Checked Then
                    PutItemID(sDRVOR, "tsm_SF_MENGE", "T")
                Else
                    PutItemID(sDRVOR, "tsm_SF_MENGE", "F")
                End If
                Try
                    ' Guarded separately so that a failure reading the combo text skips only
                    ' POLI_Farbe and does not abort the whole save.
                    PutItemID(sDRVOR, "POLI_Farbe", tscb_POLI.Text)
                Catch ex As Exception
                End Try
                ' The four splitter distances are saved in pixels under their control names. The
                ' zero assignment is overwritten straight away by SPLITTER_VER.
                iWert = 0
                iWert = SPLITTER_VER.SplitterDistance
                PutItemID(sDRVOR, "SPLITTER_VER", CStr(iWert))
                iWert = SPLITTER_HLI.SplitterDistance
                PutItemID(sDRVOR, "SPLITTER_HLI", CStr(iWert))
                iWert = SPLITTER_HL2.SplitterDistance
                PutItemID(sDRVOR, "SPLITTER_HL2", CStr(iWert))
                iWert = SPLITTER_VRE.SplitterDistance
                PutItemID(sDRVOR, "SPLITTER_VRE", CStr(iWert))
                If tsm_EPF.Checked Then
                    ' The key names Mit_EPF and Mit_EPZ below do not follow the control names
                    ' tsm_EPF and tsm_EPZ.
                    PutItemID(sDRVOR, "Mit_EPF", "T")
                Else
                    PutItemID(sDRVOR, "Mit_EPF", "F")
                End If
                If tsm_LEPO.Checked Then
                    PutItemID(sDRVOR, "tsm_LEPO", "T")
                Else
                    PutItemID(sDRVOR, "tsm_LEPO", "F")
                End If
                If tsm_EPZ.Checked Then
                    PutItemID(sDRVOR, "Mit_EPZ", "T")
                Else
                    PutItemID(sDRVOR, "Mit_EPZ", "F")
                End If
                If tsm_REF_AUS.Checked Then
                    PutItemID(sDRVOR, "tsm_REF_AUS", "T")
                Else
                    PutItemID(sDRVOR, "tsm_REF_AUS", "F")
                End If
                If tsm_REF_KT.Checked Then
                    PutItemID(sDRVOR, "tsm_REF_KT", "T")
                Else
                    PutItemID(sDRVOR, "tsm_REF_KT", "F")
                End If
                If tsm_QUER.Checked Then
                    PutItemID(sDRVOR, "PDF_QUER", "T")
                Else
                    PutItemID(sDRVOR, "PDF_QUER", "F")
                End If
                ' Print size: 9 to 12 from the first checked item. If none of those is checked, 8
                ' is stored.
                If tsm_09.Checked Then
                    PutItemID(sDRVOR, "GRAD", "9")
                ElseIf tsm_10.Checked Then
                    PutItemID(sDRVOR, "GRAD", "10")
                ElseIf tsm_11.Checked Then
                    PutItemID(sDRVOR, "GRAD", "11")
                ElseIf tsm_12.Checked Then
                    PutItemID(sDRVOR, "GRAD", "12")
                Else
                    PutItemID(sDRVOR, "GRAD", "8")
                End If
                Try
                    ' Same guard as for OZANZ: with no active DRANZ row, DRANZ_ZH keeps its old
                    ' value.
                    PutItemID(sDRVOR, "DRANZ_ZH", CStr(iBSInt(DRANZ.ActiveRow.Height)))
                Catch ex As Exception
                End Try
                If tsm_SW.Checked Then
                    PutItemID(sDRVOR, "SCHWARZ_WEISS", "T")
                Else
                    PutItemID(sDRVOR, "SCHWARZ_WEISS", "F")
                End If
                If tsm_EXART_EXCEL.Checked Then
                    PutItemID(sDRVOR, "EXART_EXCEL", "T")
                Else
                    PutItemID(sDRVOR, "EXART_EXCEL", "F")
                End If
                If tsm_EXART_PDF.Checked Then
                    PutItemID(sDRVOR, "EXART_PDF", "T")
                Else
                    PutItemID(sDRVOR, "EXART_PDF", "F")
                End If
                ' B_FONT.Text is stored as-is; CB_FETT adds the bold flag.
                PutItemID(sDRVOR, "FONT", B_FONT.Text)
                If CB_FETT.Checked Then
                    PutItemID(sDRVOR, "FETT", "T")
                Else
                    PutItemID(sDRVOR, "FETT", "F")
                End If
                ' KALKULATION is written only when 215 or 220 is checked. Otherwise the previous
                ' value stays in DRVOR.
                If tsm_215.Checked Then
                    PutItemID(sDRVOR, "KALKULATION", "215")
                ElseIf tsm_220.Checked Then
                    PutItemID(sDRVOR, "KALKULATION", "220")
                End If
                If tsm_OZANZ_LV.Checked Then
                    PutItemID(sDRVOR, "tsm_OZANZ_LV", "T")
                Else
                    PutItemID(sDRVOR, "tsm_OZANZ_LV", "F")
                End If
                If tsm_OZANZ_EP.Checked Then
                    PutItemID(sDRVOR, "tsm_OZANZ_EP", "T")
                Else
                    PutItemID(sDRVOR, "tsm_OZANZ_EP", "F")
                End If
                If tsm_KEIHT.Checked Then
                    PutItemID(sDRVOR, "tsm_KEIHT", "T")
                Else
                    PutItemID(sDRVOR, "tsm_KEIHT", "F")
                End If
                If tsm_GEWERK.Checked Then
                    PutItemID(sDRVOR, "tsm_GEWERK", "T")
                Else
                    PutItemID(sDRVOR, "tsm_GEWERK", "F")
                End If
                If tsm_DYNDS.Checked Then
                    PutItemID(sDRVOR, "tsm_DYNDS", "T")
                Else
                    PutItemID(sDRVOR, "tsm_DYNDS", "F")
                End If
                ' Copies the rebuilt text into the loaded row. PROGRAMM and BENUTZER receive the
                ' same values used in the select. Update then sends the modified row through the
                ' generated update command.
                drVOR("DRVOR") = sDRVOR
                drVOR("PROGRAMM") = Me.Name
                drVOR("BENUTZER") = AppVar.BENUTZER
                daKAVOR.Update(dtKAVOR)
            Catch ex As Exception
                ' The error dialog is described by keys in the shared ASKText: T0–T5 for text
                ' lines, B0–B5 for buttons, and BI. Resetting ASKText first leaves only the keys
                ' set here. This dialog uses BI "F", while tsm_SW_Click uses "I".
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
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
                PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                ASK()
                ' Leaving here skips L_SETZE_PR, but the Using block still disposes cmd.
                Exit Sub
            End Try
        End Using
        ' Reached only when the KAVOR save succeeded.
        L_SETZE_PR()
    End Sub

    ''' <summary>
    ''' Close sequence: optional sound, a short F7 colour flash, the preference save, closing both
    ''' connections, notifying the menu, and disposal. Save and close happen only when "113" is not
    ''' in VerboteneVarianten.
    ''' </summary>
    Private Sub KABPO113_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' IndexOf returning below zero means "113" is absent. If it is present, nothing is saved
        ' and both connections are left as they are.
        If BAR_Global.VerboteneVarianten.IndexOf("113") < 0 Then
            If tsm_TON.Checked Then KASOUT.SOUND(BAR_Global.TonProgrammEnde, 1000)
            ' Refresh forces a repaint so the colour change is visible before the 100 ms Sleep
            ' blocks the UI thread. The colour is then set to F7_FARBE_H.
            F7.BackColor = BAR_Global.F7Farbe
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            F7.BackColor = BAR_Global.F7_FARBE_H
            ' Must run before the connections are closed, because L_SETZE_VG queries and updates
            ' KAVOR through cnnPGMKAIBS.
            L_SETZE_VG()
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If
        ' Only a non-modal instance notifies the menu, passing the form Name, and only when
        ' AppVar.MENU is set.
        If Not Me.Modal Then
            If AppVar.MENU IsNot Nothing Then
                AppVar.MENU.PGMEnde(Me.Name)
            End If
        End If
        Try
            ' Any exception from Dispose is ignored, so closing never fails at this step.
            MyBase.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub KABPO113_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub

    Private Sub KABPO113_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
    End Sub

    ''' <summary>
    ''' Focus cannot be set reliably before the form is visible, so it is done on the first paint.
    ''' The StartMerker check makes every later Paint event return immediately.
    ''' </summary>
    Private Sub KABPO113_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If Not StartMerker Then Exit Sub
        H_POS.Focus()
        StartMerker = False
    End Sub

    ''' <summary>
    ''' When the item is checked after the click, shows an OK-only information dialog saying that
    ''' exports will be black and white. Unchecking shows nothing.
    ''' </summary>
    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click
        If tsm_SW.Checked Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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
            PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            ASK()

        End If

        ' Reopens the options dropdown in both cases, because clicking a menu item closes the
        ' dropdown by default in WinForms ToolStrips.
        tsm_OPTIONEN.ShowDropDown()

    End Sub
End Class
