' Form logic for a position search within one project. On load, both ODBC connections are opened
' and InitPGM reads the project row selected by PR_FIRMA and PROJEKT_NR, copying its OZ_*_STELLEN
' values into the G_OZ* globals; only then does L_START run. Text typed into SUEIN goes to SUCHEN,
' with a leading "#" turned into a flag, and navigation keys hand focus back to the OZANZ list.
' Menu items tsm_08 to tsm_12 behave as one exclusive group that rebuilds the list through
' L_OZ_LIST, F2 runs L_SUMME, and F7 closes with POSUCH_OZ emptied. StartMerker blocks key
' handling until it is cleared, and Loeschen_aktiv makes F7 cancel that mode instead of closing.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports System.Threading
Imports Ionic.Zip
Imports GL
Imports CYLARIA.ENTW

Partial Public Class POSUCH
    Inherits iBS.iBSForm

    ' Kopie von der BERECHNUNG_KALKULIEREN [01.08.2011]
    Dim Me_Text As String = "Suchen nach Positionen [20.06.2024]"

    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    ''' <summary>
    ''' Both connections are created without a connection string; POSUCH_Load assigns one from
    ''' AppVar and opens them, so neither can be used before Load has run.
    ''' </summary>
    Dim cnnPGMDBIBS As System.Data.Odbc.OdbcConnection = New System.Data.Odbc.OdbcConnection
    Dim cnnPGMKAIBS As System.Data.Odbc.OdbcConnection = New System.Data.Odbc.OdbcConnection

    Dim KeineEvents As Boolean = True

    Dim dsPGM As New DataSet
    Dim daKAVOR As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daKABPRO As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim daKABPOS As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim daKABPOS1 As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABPOS1 As New DataTable
    Dim daKABEKT As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABEKT As New DataTable
    Dim daKABTL As New System.Data.Odbc.OdbcDataAdapter
    Dim dtKABTL As New DataTable
    Dim dtPOS As New DataTable
    Dim drPOS As DataRow = dtPOS.NewRow()
    Dim dtSTUSU As New DataTable
    Dim drSTUSU As DataRow = dtSTUSU.NewRow()
    Dim dtEX As New DataTable

    ''' <summary>
    ''' Returns False when the project row is missing or any exception occurs, and True only after
    ''' the G_OZ* globals have been filled from the row. POSUCH_Load closes the form on False.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Dim cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand
        Try
            'PROJEKTNUMMER
            With cmd
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                ' ODBC binds "?" placeholders by position, not by name, so these Add calls must
                ' stay in the same order as FIRMA and NUMMER in the SQL text.
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
                .CommandType = CommandType.Text
            End With
            daKABPRO.SelectCommand = cmd
            daKABPRO.Fill(dtKABPRO)
            ' No matching project: the user sees a one-button message and the function returns
            ' False, leaving the G_OZ* globals untouched.
            If dtKABPRO.Rows.Count = 0 Then
                ' ASKText is emptied first and then filled key by key through PutItemID. Only T0
                ' and B0 carry text; every other T and B slot is set to an empty string. ASK is
                ' called only after all keys are in place.
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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
                Call ASK()
                InitPGM = False
                Exit Function
            Else
                Dim iKUNUMP1 As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
                Dim sKUBEZ1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
                Dim sKUBEZ2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
                Dim sKUBEZ3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

                ' Only row 0 is read, so if the query ever returned more than one row, the first
                ' one decides the values.
                G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
                G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
                G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
                G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
                G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
                G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
                G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

            End If

        Catch ex As Exception
            ' The error is reported through Fehlermeldung, and False is returned so the caller
            ' closes the form.
            Dim myStackTrace As New StackTrace()
            Dim err As Fehlermeldung = New Fehlermeldung(myStackTrace, ex, False, "")
            InitPGM = False
            Exit Function
        Finally
            ' Finally also runs after the Exit Function in the not-found and Catch branches, so
            ' the command is disposed on every path.
            If Not cmd Is Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If
        End Try

        InitPGM = True
    End Function

    ''' <summary>
    ''' DB-Feld als INTEGER in das COMBO-Feld übertragen
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBS.iBSuCombo)

        ' A DBNull field gives "" from ToString, so a NULL column clears the combo. Any other text
        ' must convert with CInt or an exception is thrown.
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' prüfen NE double
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)

        ' Unlike the Integer and Long variants, both NULL and 0 end as 0 here. For example, a NULL
        ' column shows 0, not an empty editor.
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' prüfen NE integer
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)

        ' NULL and 0 both leave the editor empty (Nothing). For example, a stored 0 is displayed
        ' as blank.
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' prüfen NE long
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' COMBO-Feld als INTEGER in das DB-Feld (DBNULL = True -> übertrage auch DBNULL)
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        ' With no combo selection, ue_DBNull decides between writing DBNull and writing the
        ' fallback ue_Wert.
        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CType(ue_UCBO.Value, Integer)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' UNE-double-Feld in das DB-Feld (DBNULL = True -> übertrage auch DBNULL)
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        ' Zero is treated like an empty editor. For example, with Value 0, ue_DBNull False and
        ' ue_Wert 5, the row receives 5; with ue_DBNull True it receives DBNull. This pairs with
        ' DB2UNEDouble, which turns NULL back into 0.
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' UNE-integer-Feld in das DB-Feld (DBNULL = True -> übertrage auch DBNULL)
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        ' The zero test uses CDbl, while the stored value uses CInt, which rounds half to even.
        ' For example, 2.5 is written as 2 and 3.5 as 4.
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' UNE-long-Feld in das DB-Feld (DBNULL = True -> übertrage auch DBNULL)
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        ' Same mapping as UNE2DBInteger, but the zero test and the stored value both use CLng.
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both connections are opened before InitPGM, which queries through cnnPGMKAIBS. If opening
    ''' fails, the exception is reported here and the form closes.
    ''' </summary>
    Private Sub POSUCH_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The caption is set before the connections are tried, so it is already in place if an
        ' error message appears during Load.
        Me.Text = "[01.08.2011] Suchen Positionen"

        tipFTaste.SetToolTip(F7, "[F7] Programmende")

        'Datenbank Open
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            Dim xMsg = -999
            Dim myStackTrace As New StackTrace()
            Dim err As Fehlermeldung = New Fehlermeldung(myStackTrace, ex, False, "")
            Me.Close()
            Exit Sub
        End Try
        ' InitPGM runs only once both connections have opened; on failure the form closes before
        ' L_START runs.
        If InitPGM() = False Then
            Me.Close()
            Exit Sub
        End If
        L_START()
        ' Translation runs last, after L_START has set up the form.
        iBSTranslate.iBSTranslateControl(Me)
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    ''' <summary>
    ''' Starts True. While it stays True, SUEIN_KeyDown and F2_Click return at once; it is cleared
    ''' outside this code.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim ausgabeart As String = "PO"
    Dim HITS As Integer = 0
    Dim SUNA_TYP As String = "01"

    Dim x_pos As Integer = 100
    Dim y_pos As Integer = 100

    Dim ozanz_zh As Integer = 25

    ''' <summary>
    ''' Holds the name of the field that last received focus; OZANZ_Enter sets it to "OZANZ".
    ''' </summary>
    Dim AKFE As String = ""
    Dim dtSUNA As New DataTable
    ''' <summary>
    ''' While True, the next F7 press only resets this flag and leaves the form open.
    ''' </summary>
    Dim Loeschen_aktiv As Boolean = False
    Dim start_s5 As String = ""
    Dim gp5 As Decimal = 0
    Dim gh5 As Decimal = 0
    Dim start_t5 As String = ""
    Dim start_s4 As String = ""
    Dim gp4 As Decimal = 0
    Dim gh4 As Decimal = 0
    Dim start_t4 As String = ""
    Dim start_s3 As String = ""
    Dim gp3 As Decimal = 0
    Dim gh3 As Decimal = 0
    Dim start_t3 As String = ""
    Dim start_s2 As String = ""
    Dim gp2 As Decimal = 0
    Dim gh2 As Decimal = 0
    Dim start_t2 As String = ""
    Dim start_s1 As String = ""
    Dim gp1 As Decimal = 0
    Dim gh1 As Decimal = 0
    Dim start_t1 As String = ""
    Dim gpl As Decimal = 0
    Dim gpv As Decimal = 0
    Dim gpk As Decimal = 0
    Dim MitDruckOZ As String = ""

    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow()
    Dim dzPROTO As Integer = 0
    Dim ARCHIV_Verzeichnis As String = "" '27.03.2009 umstellung Archivierung

    Dim MerkenStufe1 As String = ""
    Dim MerkenStufe2 As String = ""
    Dim MerkenStufe3 As String = ""
    Dim MerkenStufe4 As String = ""
    Dim Anz_Po As Integer = 0
    Dim Anz_St As Integer = 0
    Dim Anz_HT As Integer = 0

    ''' <summary>
    ''' The F2 button computes totals through L_SUMME.
    ''' </summary>
    Private Sub F2_Click_1(sender As Object, e As EventArgs) Handles F2.Click
        L_SUMME()
        Exit Sub
    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        ' Flashes the button for 200 ms. Refresh is needed because Sleep blocks the UI thread, so
        ' without it the colour change would never be painted.
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(200)
        F7.BackColor = F7_FARBE_H
        Me.Refresh()

        ' In Loeschen_aktiv mode a second F7 press is needed to close the form. The normal exit
        ' empties POSUCH_OZ first, so it holds "" after this path.
        If Loeschen_aktiv = True Then
            Loeschen_aktiv = False
        Else
            POSUCH_OZ = ""
            Me.Close()
        End If
    End Sub

    Private Sub tsbENDE_Click(sender As Object, e As EventArgs)
        POSUCH_OZ = ""
        Me.Close()
    End Sub
    Private Sub EndeToolStripMenuItem_Click(sender As Object, e As EventArgs)
        POSUCH_OZ = ""
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the search box and hides B_MARK; SUEIN_KeyDown reverses both when the user leaves the
    ''' box by key.
    ''' </summary>
    Private Sub tsm_F_Click(sender As Object, e As EventArgs) Handles tsm_F.Click
        SUEIN.Visible = True
        SUEIN.Focus()
        B_MARK.Visible = False

    End Sub
    ''' <summary>
    ''' Every text change searches again at once. Surrounding blanks are trimmed first, so " #ab" is
    ''' handled like "#ab".
    ''' </summary>
    Private Sub SUEIN_TextChanged(sender As Object, e As EventArgs) Handles SUEIN.TextChanged
        Dim Suchwort As String = iBSStr(SUEIN.Value).Trim
        Dim AT As Boolean = True
        If Suchwort = "" Then
            Exit Sub
        ElseIf Suchwort.Substring(0, 1) = "#" Then
            Dim Bis As Integer = Suchwort.Length
            ' A lone "#" gives no search text and triggers no search.
            If Bis = 1 Then
                Exit Sub
            End If
            AT = True
            ' Strips the "#": for "#abc", Length is 4 and Substring(1, 3) gives "abc", so SUCHEN
            ' receives ("abc", True). Plain "abc" is passed with AT = False.
            Suchwort = Suchwort.Substring(1, Bis - 1)
        Else
            AT = False
        End If

        Call SUCHEN(dvPOS, Suchwort, AT)
        Exit Sub
    End Sub

    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter
        iBS_SetStatusText("Kürzel eingeben, dann mit den Pfeiltasten die gewünschte Position wählen, dann mit Enter übergeben.")
        Me.Refresh()
    End Sub
    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown
        If StartMerker = True Then Exit Sub

        ' KeyValue holds the numeric key code. Up, Down, Enter, Tab and Esc all close the search
        ' box the same way. The listed cases with no statements behave exactly like unlisted keys
        ' and do nothing.
        Select Case e.KeyValue
            Case 38 ' (Keys.Up)
                ' Focus moves to the list before SUEIN is hidden, so the list, not the hidden box,
                ' ends up with focus; B_MARK comes back, undoing tsm_F_Click.
                OZANZ.Focus()
                SUEIN.Visible = False
                B_MARK.Visible = True
            Case 40 ' (Keys.Down)
                OZANZ.Focus()
                SUEIN.Visible = False
                B_MARK.Visible = True
            Case 39 ' (Keys.Right)
            Case 37 ' (Keys.Left)
            Case 34 ' (Keys.PageDown)
            Case 33 ' (Keys.PageUp)
            Case 36 ' (Keys.Home)
            Case 13 ' Enter
                OZANZ.Focus()
                SUEIN.Visible = False
                B_MARK.Visible = True
            Case 9 'Tab
                OZANZ.Focus()
                SUEIN.Visible = False
                B_MARK.Visible = True
            Case 27 ' Esc
                OZANZ.Focus()
                SUEIN.Visible = False
                B_MARK.Visible = True
            Case 35 ' (Keys.End)
            Case 28
            Case 29
            Case 30
            Case 31
            Case 32
        End Select
    End Sub

    Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave
    End Sub

    Private Sub OZANZ_Enter(sender As Object, e As EventArgs) Handles OZANZ.Enter
        ' Records the list as the active field so other handlers can tell where focus was.
        AKFE = "OZANZ"
        iBS_SetStatusText("Wählen Sie die Position...")
    End Sub
    Private Sub F2_Click(sender As Object, e As EventArgs)
        If StartMerker = True Then Exit Sub
        L_OZ_LIST()
        Exit Sub
    End Sub

    ''' <summary>
    ''' tsm_08 to tsm_12 form one group. If the clicked item reads unchecked, it is only checked and
    ''' no list is rebuilt. If it was already checked, the other four are unchecked and L_OZ_LIST
    ''' builds the list again.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        If tsm_08.Checked = False Then
            tsm_08.Checked = True
            ' Reopens the parent menu before its submenu so the menu stays visible after a click.
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = False Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = False Then
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = False Then
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = False Then
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        ' With both export types checked the combined caption wins. If neither is checked, the
        ' caption keeps its previous text.
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If


    End Sub

    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        ' The menu item and the F8 button share one code path through PerformClick.
        F8.PerformClick()
    End Sub

End Class
