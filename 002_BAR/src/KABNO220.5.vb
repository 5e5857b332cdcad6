' Code-behind for a WinForms form that opens two ODBC connections, prepares empty tables for
' KABKOA, KABPRZ and KABEKT with generated insert, update and delete commands, and then hands over
' to L_HOLE_VG, L_NR and L_HOLE_KA. The keyboard routes F7 or Escape to the F7 button, which
' stores settings through L_SETZE_VG and closes the form. F8 goes to the F8 button, which asks for
' confirmation and then calls L_SETZE_VG and L_LESE_KA. The DB2… and …2DB helpers move values
' between DataRow fields and editor controls, mapping empty and zero values in their own way.
' StartMerker is shared state: it stays true from L_START until the first Paint has focused the
' grid, and it blocks tsm_NORM until then.
Imports System.Diagnostics
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL
Imports GL.iBSTranslate

Partial Class KABNO220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Window caption, assigned to Me.Text in L_START.
    ''' </summary>
    Dim Me_Text As String = "Nachtragsoptimierung [03.03.2024]"

    Dim AppVar As AppVariable = New AppVariable

    Dim AppFarbe As AppFarben = New AppFarben

    Dim cnnPGMDBIBS As OdbcConnection = New OdbcConnection
    Dim cnnPGMKAIBS As OdbcConnection = New OdbcConnection

    Dim daKAVOR As OdbcDataAdapter = New OdbcDataAdapter
    Dim dtKAVOR As DataTable = New DataTable

    Dim daKASFIT As OdbcDataAdapter = New OdbcDataAdapter
    Dim dtKASFIT As DataTable = New DataTable

    Dim daKABPRO As OdbcDataAdapter = New OdbcDataAdapter
    Dim dtKABPRO As DataTable = New DataTable
    Dim daKABPRZ As OdbcDataAdapter = New OdbcDataAdapter
    Dim dtKABPRZ As DataTable = New DataTable
    Dim cbKABPRZ As OdbcCommandBuilder = New OdbcCommandBuilder
    Dim daKABEKT As OdbcDataAdapter = New OdbcDataAdapter
    Dim dtKABEKT As DataTable = New DataTable
    Dim cbKABEKT As OdbcCommandBuilder = New OdbcCommandBuilder

    Dim AKPR As String = ""
    Dim LEPO As String = ""
    Dim MEMA As String = ""

    Dim letztesFeld As Boolean = False

    Dim P_TRE As Boolean = True

    ''' <summary>
    ''' True from L_START until the first Paint has run its one-time grid focus; tsm_NORM_Click
    ''' ignores clicks while it is set.
    ''' </summary>
    Dim StartMerker As Boolean = True

    Dim ENDE_MERKER As Boolean = False
    Dim DRANZ_MERKER As Boolean = False

    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""

    Dim ka_gruppe As String = "A"
    Dim nichts_machen As Boolean = False
    Dim HITS As Integer = 0

    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

    Dim alte_oz As String = ""
    Dim neue_oz As String = ""

    Dim anz_fehl As Integer = 0

    Dim rest_ka As String = ""

    Dim BAUAKTE_PROJEKT As String = ""

    ''' <summary>
    ''' Setup routine called from the Load handler. Every later data routine depends on the two
    ''' connections and the adapters configured here.
    ''' </summary>
    Sub L_START()

        KASOUT.START_INI()

        L_SCHRIST()

        PALAB(Me)

        StartMerker = True

        ' If either connection cannot be opened, only DollarStatus is set to -999 and setup
        ' carries on with the table preparation below.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        KAANZ.Hide()

        Me.Text = Me_Text

        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        ' On small screens the form height is limited to the screen size minus 50, and Panel1 is
        ' anchored left and right so it stretches with the form.
        If SCREEN_VER < 497 Then

            Panel1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right

            Me.Height = SCREEN_VER - 50
        End If

        ' KABKOA
        Dim cmdKABKOA As OdbcCommand = New OdbcCommand
        cmdKABKOA.Parameters.Clear()

        ' The FIRMA = -1 query gives dtKABKOA its column layout and gives the adapter the SELECT
        ' from which the command builder below derives its commands.
        Try
            cmdKABKOA.Connection = cnnPGMKAIBS
            cmdKABKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"
            cmdKABKOA.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmdKABKOA
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
        Catch ex As Exception
            Dim st1 As New StackTrace()
            Dim ObjFehler As GL.Fehlermeldung = New GL.Fehlermeldung(st1, ex, False, "")
            ' Any failure ends L_START here, so L_HOLE_VG, L_NR and L_HOLE_KA never run and the
            ' form stays only partly initialised.
            Exit Sub
        Finally

        End Try

        ' OdbcCommandBuilder needs the SelectCommand set above. Passing True makes the generated
        ' parameters use column names instead of positional names.
        Try
            cbKABKOA = New OdbcCommandBuilder(daKABKOA)
            daKABKOA.InsertCommand = cbKABKOA.GetInsertCommand(True)
            daKABKOA.UpdateCommand = cbKABKOA.GetUpdateCommand(True)
            daKABKOA.DeleteCommand = cbKABKOA.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st1 As New StackTrace()
            Dim ObjFehler As GL.Fehlermeldung = New GL.Fehlermeldung(st1, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' KABPRZ
        Dim cmdKABPRZ As OdbcCommand = New OdbcCommand
        cmdKABPRZ.Parameters.Clear()

        ' Same schema-only load as KABKOA, here for KABPRZ. A failure again aborts the rest of
        ' setup.
        Try
            cmdKABPRZ.Connection = cnnPGMKAIBS
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
            cmdKABPRZ.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdKABPRZ
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
        Catch ex As Exception
            Dim st1 As New StackTrace()
            Dim ObjFehler As GL.Fehlermeldung = New GL.Fehlermeldung(st1, ex, False, "")
            Exit Sub
        Finally

        End Try

        Try
            cbKABPRZ = New OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st1 As New StackTrace()
            Dim ObjFehler As GL.Fehlermeldung = New GL.Fehlermeldung(st1, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' KABEKT
        Dim cmdKABEKT As OdbcCommand = New OdbcCommand
        cmdKABEKT.Parameters.Clear()

        ' Same pattern for KABEKT. The order KABKOA, KABPRZ, KABEKT decides which later tables
        ' stay unprepared if an earlier one fails.
        Try
            cmdKABEKT.Connection = cnnPGMKAIBS
            cmdKABEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"
            cmdKABEKT.CommandType = CommandType.Text
            daKABEKT.SelectCommand = cmdKABEKT
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
        Catch ex As Exception
            Dim st1 As New StackTrace()
            Dim ObjFehler As GL.Fehlermeldung = New GL.Fehlermeldung(st1, ex, False, "")
            Exit Sub
        Finally

        End Try

        Try
            cbKABEKT = New OdbcCommandBuilder(daKABEKT)
            daKABEKT.InsertCommand = cbKABEKT.GetInsertCommand(True)
            daKABEKT.UpdateCommand = cbKABEKT.GetUpdateCommand(True)
            daKABEKT.DeleteCommand = cbKABEKT.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st1 As New StackTrace()
            Dim ObjFehler As GL.Fehlermeldung = New GL.Fehlermeldung(st1, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' The progress bar stays hidden until a routine calls L_PB_ANZ with a mode other than
        ' "AUS".
        L_PB_ANZ("AUS", 0)

        L_HOLE_VG()

        L_NR()

        L_HOLE_KA()

        StartMerker = True

        PROJEKT_REF = PROJEKT_NR

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        ' Tooltips are shown only when TOOLTIP_EIN is true and the tsm_TT menu item is checked. If
        ' TOOLTIP_EIN is false, the menu item is also unchecked.
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Picks the font from SCHRIST or the tsm_SCHRIST menu item. "Bold" or a checked item gives
    ''' bold 8pt. "Regular" gives regular 8pt. Any other value leaves the fonts unchanged. Only
    ''' direct children of the form are changed, and A_PROJEKT is always set to bold.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then

            For Each ctl As Windows.Forms.Control In Me.Controls
                ctl.Font = New Drawing.Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
            Next

            A_PROJEKT.Font = New Drawing.Font("Microsoft Sans Serif", 9.0!, FontStyle.Bold)

        Else
            If tsm_SCHRIST.Checked = True Then

                For Each ctl As Windows.Forms.Control In Me.Controls
                    ctl.Font = New Drawing.Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
                Next

                A_PROJEKT.Font = New Drawing.Font("Microsoft Sans Serif", 9.0!, FontStyle.Bold)

            Else
                If SCHRIST = "Regular" Then

                    For Each ctl As Windows.Forms.Control In Me.Controls
                        ctl.Font = New Drawing.Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
                    Next

                    A_PROJEKT.Font = New Drawing.Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)


                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Disposes the form, closes both connections and then calls Close.
    ''' </summary>
    Private Sub L_ENDE()

        MyBase.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Keys.Control on its own falls through to the base handling. The Keys.End branch has no
    ''' action, so End is also handled by the base.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Control Then

        Else

            ' Escape behaves exactly like F7, so it stores the settings and closes the form
            ' instead of just cancelling.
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

    ''' <summary>
    ''' Turns Enter into a Tab only when the message's LParam equals this particular value. Every
    ''' other Enter press goes to the base handler unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then
            If msg.LParam = 20080415 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    Private Function InitPGM() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' An empty field clears the combo to Nothing. DBNull gives "" from ToString, so a NULL column
    ''' also clears it. Any other value is converted to Integer, which throws if the text is not
    ''' numeric.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String,
                         ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then

            ue_UCBO.Value = CType(ue_dr(ue_FeldName), Integer)

        Else

            ue_UCBO.Value = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Unlike the Integer and Long versions, an empty or zero field shows 0 here rather than an
    ''' empty editor.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String,
                         ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then

            If CType(ue_dr(ue_FeldName), Double) <> 0 Then
                ue_UNE.Value = CType(ue_dr(ue_FeldName), Double)
            Else

                ue_UNE.Value = 0

            End If

        Else

            ue_UNE.Value = 0

        End If

    End Sub
    ''' <summary>
    ''' Both an empty field and a stored 0 leave the editor empty (Nothing). A value of 7 is shown
    ''' as 7.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String,
                         ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then

            If CType(ue_dr(ue_FeldName), Integer) <> 0 Then
                ue_UNE.Value = CType(ue_dr(ue_FeldName), Integer)
            Else

                ue_UNE.Value = Nothing

            End If

        Else

            ue_UNE.Value = Nothing

        End If

    End Sub
    ''' <summary>
    ''' Same mapping as DB2UNEInteger but with Long, for values beyond the Integer range.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String,
                         ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then

            If CType(ue_dr(ue_FeldName), Long) <> 0 Then
                ue_UNE.Value = CType(ue_dr(ue_FeldName), Long)
            Else

                ue_UNE.Value = Nothing

            End If

        Else

            ue_UNE.Value = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Writes the combo value back to the row. With no selection, the field gets DBNull when
    ''' ue_DBNull is true, otherwise the fallback ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String,
                         ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CType(ue_UCBO.Value, Integer)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' Empty, blank and zero editor values all count as "no value". For example, 0 with ue_DBNull
    ''' False and ue_Wert 5 stores 5, and with ue_DBNull True stores DBNull.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String,
                         ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CType(ue_UNE.Value, Double) <> 0 Then
            ue_dr(ue_FeldName) = CType(ue_UNE.Value, Double)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub
    ''' <summary>
    ''' The zero test uses Double but the stored value is converted to Integer. For example, 2.6
    ''' passes the test and is stored as 3.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String,
                         ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CType(ue_UNE.Value, Double) <> 0 Then
            ue_dr(ue_FeldName) = CType(ue_UNE.Value, Integer)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same as UNE2DBInteger, but both the zero test and the stored value use Long.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String,
                         ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CType(ue_UNE.Value, Long) <> 0 Then
            ue_dr(ue_FeldName) = CType(ue_UNE.Value, Long)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

#Region "Initialisiere"

    ''' <summary>
    ''' Translation runs after L_START, so it also covers the caption and any control text set
    ''' during setup.
    ''' </summary>
    Private Sub KABNO220_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call L_START()

        iBSTranslateControl(Me)

    End Sub

#End Region

    ''' <summary>
    ''' "AUS" only hides the bar. Any other mode resets it to 0, sets the maximum to V_MAX with a
    ''' step of 1, and applies either the theme colours or UPB_FARBE_V and UPB_FARBE_H depending on
    ''' UPB_WiN.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String,
                 ByVal V_MAX As Integer)

        If ART = "AUS" Then
            UPB.Hide()
            Exit Sub
        End If

        UPB.Value = 0
        UPB.Show()

        UPB.Maximum = V_MAX

        If UPB_WiN = True Then
            UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
        Else
            UPB.FillAppearance.ThemedElementAlpha = Alpha.UseAlphaLevel
            UPB.FillAppearance.ForeColor = UPB_FARBE_V
            UPB.FillAppearance.BackColor = UPB_FARBE_H
        End If

        UPB.Step = 1

    End Sub


    ''' <summary>
    ''' Runs on every close, including the close started by F7 or the menu. It briefly flashes F7
    ''' and then closes both connections.
    ''' </summary>
    Private Sub KABNO220_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        MyBase.Dispose()

        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub

    Private Sub KABNO220_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABNO220_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' Runs its work only on the first paint after setup. It puts the BGN cell of the first grid
    ''' row into edit mode.
    ''' </summary>
    Private Sub KABNO220_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        If StartMerker = False Then
            Exit Sub
        End If

        Try
            KAANZ.Focus()
            KAANZ.Rows(0).Cells("BGN").Activated = True
            KAANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
        Catch ex As Exception

        End Try

        StartMerker = False

    End Sub

    Public Sub New()

        InitializeComponent()

    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click

        Me.Close()

    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click

        RECHNER()

    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click

        HardCopy(Me)

    End Sub

    ''' <summary>
    ''' The 100 ms pause with a forced Refresh makes the colour change visible before the settings
    ''' are saved and the form closes.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        Call L_SETZE_VG()
        Me.Close()

        F7.BackColor = F7_FARBE_H

    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click

        tsm_NORM.PerformClick()

    End Sub

    ''' <summary>
    ''' Resets the form to 805 by 504 at the top-left corner with the splitter at 500, then saves
    ''' this layout through L_SETZE_VG.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        If StartMerker = True Then Exit Sub

        X_POS = 0
        Y_POS = 0

        Me.Width = 805
        Me.Height = 504

        SPLITTER_VER.SplitterDistance = 500
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        Call L_SETZE_VG()

    End Sub

    ''' <summary>
    ''' Builds the confirmation dialog by writing keyed entries (T for text lines, B for buttons, BI
    ''' for the icon) into ASKText before calling ASK.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        ASKText = ""

        PutItemID(ASKText, "T0", "Sollen jetzt die Einzelkosten mit den neuen BGK Faktoren neu ermittelt werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "ACHTUNG: Sicherungskopie erstellt oder Projekt archiviert?")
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

        ' ASK reports the choice through DollarStatus. A value of 2 ends here without saving or
        ' recalculating, and any other value continues.
        If DollarStatus = 2 Then Exit Sub

        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        ' Settings are saved first, and L_LESE_KA then recalculates the costs.
        Call L_SETZE_VG()

        Call L_LESE_KA()

        F8.BackColor = F8_FARBE_H

    End Sub

    ''' <summary>
    ''' Reopening the Options drop-down keeps the menu open after the click, so several options can
    ''' be changed in a row.
    ''' </summary>
    Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click

        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Together with the two handlers below, this makes CB_FAK, CB_LEI and CB_EKT behave like radio
    ''' buttons. A box that reads unchecked after the click is checked again, so a click can never
    ''' clear it. Otherwise the other two boxes are cleared.
    ''' </summary>
    Private Sub CB_FAK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_FAK.Click

        If CB_FAK.Checked = False Then
            CB_FAK.Checked = True
        Else
            CB_FAK.Checked = True
            CB_LEI.Checked = False
            CB_EKT.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Same exclusive selection as CB_FAK, with CB_LEI as the selected box.
    ''' </summary>
    Private Sub CB_LEI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_LEI.Click

        If CB_LEI.Checked = False Then
            CB_LEI.Checked = True
        Else
            CB_FAK.Checked = False
            CB_LEI.Checked = True
            CB_EKT.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Same exclusive selection as CB_FAK, with CB_EKT as the selected box.
    ''' </summary>
    Private Sub CB_EKT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_EKT.Click

        If CB_EKT.Checked = False Then
            CB_EKT.Checked = True
        Else
            CB_FAK.Checked = False
            CB_LEI.Checked = False
            CB_EKT.Checked = True
        End If

    End Sub
End Class
