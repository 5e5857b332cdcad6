' Part of the KAB21310 form: it prepares ODBC adapters for KABMEK and KABMED, fills the KTR
' drop-down from KABKTR, and restores and saves per-user window settings kept in KAVOR. The KAVOR
' settings are one DRVOR string of keyed items, read with GetItemID and written with PutItemID.
' L_HOLE_VG turns them into window size, position, menu checks and splitter distance, and
' L_SETZE_VG writes the current state back when the form closes. That save must run before the
' connections are closed, because it still uses cnnPGMKAIBS. Helper routines move values between
' DataRow fields and the iBS combo and numeric editors, treating empty and zero in fixed ways.
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports System.Data
Imports System.Data.Odbc
Imports GL

Partial Friend Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Each stage reports its error through GL.Fehlermeldung and leaves the routine, so later
    ''' stages are skipped. For example, if the KABMEK fill fails, KABMED is never prepared.
    ''' </summary>
    Private Sub L_KAB_INI()
        ' --------------------------------------------------------------------------
        '   Daten aus Aufb holen und füllen
        ' --------------------------------------------------------------------------
        Dim cmdDBKABMEK As New OdbcCommand
        Dim cmdDBKABMED As New OdbcCommand

        cmdDBKABMEK.Parameters.Clear()
        Try
            With cmdDBKABMEK
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMEK WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With

            ' The select command must be set on the adapter before the command builder below is
            ' created, because the builder derives the insert, update and delete statements from
            ' the adapter's SelectCommand.
            daKABMEK.SelectCommand = cmdDBKABMEK
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)
        Catch myError As Exception
            Dim myST As New StackTrace
            Dim myFM As New GL.Fehlermeldung(myST, myError, False)
            Exit Sub
        Finally
        End Try

        Try
            cbKABMEK = New Odbc.OdbcCommandBuilder(daKABMEK)
            ' Passing True makes the generated parameters take their names from the column names
            ' instead of positional placeholders.
            daKABMEK.InsertCommand = cbKABMEK.GetInsertCommand(True)
            daKABMEK.UpdateCommand = cbKABMEK.GetUpdateCommand(True)
            daKABMEK.DeleteCommand = cbKABMEK.GetDeleteCommand(True)
        Catch myError As Exception
            Dim myST As New StackTrace
            Dim myFM As New GL.Fehlermeldung(myST, myError, False)
            Exit Sub
        Finally
        End Try

        cmdDBKABMED.Parameters.Clear()
        Try
            With cmdDBKABMED
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMED WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With

            daKABMED.SelectCommand = cmdDBKABMED
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
        Catch myError As Exception
            Dim myST As New StackTrace
            Dim myFM As New GL.Fehlermeldung(myST, myError, False)
            Exit Sub
        Finally
        End Try

        Try
            cbKABMED = New Odbc.OdbcCommandBuilder(daKABMED)
            daKABMED.InsertCommand = cbKABMED.GetInsertCommand(True)
            daKABMED.UpdateCommand = cbKABMED.GetUpdateCommand(True)
            daKABMED.DeleteCommand = cbKABMED.GetDeleteCommand(True)
        Catch myError As Exception
            Dim myST As New StackTrace
            Dim myFM As New GL.Fehlermeldung(myST, myError, False)
            Exit Sub
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' A Control key on its own goes straight to the base handling. F5, F7, Escape and F8 are
    ''' consumed here by clicking the matching button, and any other key falls through to the base
    ''' class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        If keyData = Keys.Control Then
        Else
            If keyData = Keys.F5 Then
                ' Focus moves to the button first, so the control being edited loses focus before
                ' the button's click handler runs.
                F5.Focus()
                F5.PerformClick()
                Return True
            End If

            If keyData = Keys.F7 OrElse
               keyData = Keys.Escape Then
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

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message,
                                               ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Return Then
            ' Return becomes a Tab only when LParam holds exactly this number; every other Return
            ' goes to the base handler unchanged.
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Function InitPGM() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' DBNull converts to an empty string, so a null field clears the combo instead of failing in
    ''' CInt.
    ''' </summary>
    Private Sub DB2UCBOInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Empty and zero fields both leave the editor at 0, unlike the Integer and Long variants,
    ''' which clear it to Nothing.
    ''' </summary>
    Private Sub DB2UNEDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr(ue_FeldName)) <> 0 Then ue_UNE.Value = CDbl(ue_dr(ue_FeldName)) Else ue_UNE.Value = 0
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' A field holding 0 is shown as an empty editor, so zero and null look the same to the user.
    ''' </summary>
    Private Sub DB2UNEInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr(ue_FeldName)) <> 0 Then ue_UNE.Value = CInt(ue_dr(ue_FeldName)) Else ue_UNE.Value = Nothing
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    Private Sub DB2UNELong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr(ue_FeldName)) <> 0 Then ue_UNE.Value = CLng(ue_dr(ue_FeldName)) Else ue_UNE.Value = Nothing
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' If the combo has no value, ue_DBNull chooses between writing DBNull and writing the fallback
    ''' ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ue_DBNull As Boolean, ue_Wert As Integer)
        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    Private Sub UNE2DBDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Double)
        ' Zero counts as no value here. An editor holding 0 with ue_DBNull False and ue_Wert 5
        ' stores 5, and with ue_DBNull True it stores DBNull.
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

    Private Sub UNE2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Integer)
        ' The zero check converts with CDbl before the value is stored with CInt.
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

    Private Sub UNE2DBLong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Long)
        ' As in the other editor writers, an editor that is empty, Nothing or zero falls through
        ' to the DBNull or fallback choice.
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

    Private Sub KAB21310_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus

    End Sub

    Private Sub KAB21310_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave

    End Sub

    ''' <summary>
    ''' The controls are translated only after L_START has run.
    ''' </summary>
    Private Sub KAB21310_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call L_START()
        Call iBSTranslate.iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' Rows are read for the current firm and project, ordered by NUMMER. An empty result hides the
    ''' tsm_KTR menu and adds nothing to the combo.
    ''' </summary>
    Private Sub L_HOLE_KT()

        Dim cmdDB As New OdbcCommand

        Try
            With cmdDB
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER ASC"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                .CommandType = CommandType.Text
            End With

            daKABKTR.SelectCommand = cmdDB
            dtKABKTR = New DataTable
            daKABKTR.Fill(dtKABKTR)
            If dtKABKTR.Rows.Count = 0 Then
                tsm_KTR.Visible = False
                Exit Sub
            End If

        Catch myError As Exception
            Dim myST As New StackTrace
            Dim myFM As New GL.Fehlermeldung(myST, myError, False)
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        For cnt As Integer = 0 To dtKABKTR.Rows.Count - 1
            Try
                ' Each entry joins the trimmed number and description with a middle dot. If
                ' building that text throws, for example because BEZ cannot be trimmed, the entry
                ' falls back to the number alone.
                tscb_KTR.Items.Add(iBSStr(dtKABKTR.Rows(cnt).Item("NUMMER").Trim) & "·" & iBSStr(dtKABKTR.Rows(cnt).Item("BEZ").Trim))
            Catch myError As Exception
                tscb_KTR.Items.Add(iBSStr(dtKABKTR.Rows(cnt).Item("NUMMER").Trim))
            End Try

        Next


    End Sub

    ''' <summary>
    ''' These grid settings are set before the preferences are read, tying the grid's saved layout
    ''' to firm, program name and user.
    ''' </summary>
    Private Sub L_HOLE_VG()

        FOEIN.iBSFirma = AppVar.FIRMA
        FOEIN.iBSProgramm = Name
        FOEIN.iBSBenutzer = AppVar.BENUTZER
        FOEIN.iBSLayoutName = "STANDARD"
        FOEIN.iBSConnectionString = AppVar.cnnStrgDBIBS
        FOEIN.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmdDB As New System.Data.Odbc.OdbcCommand
        cmdDB.Parameters.Clear()

        Try
            With cmdDB
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With

            daKAVOR.SelectCommand = cmdDB
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            Dim cb As Odbc.OdbcCommandBuilder
            cb = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim drvor As String = ""
            ' The row count returned by Fill decides whether a default preference row has to be
            ' created and saved right away, so a later L_SETZE_VG finds a row to update.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                ' keine Daten gefunden
                Dim drKAVOR As DataRow
                drKAVOR = dtKAVOR.NewRow
                ' The defaults are written with PutItemID into the empty drvor string, building
                ' the same keyed format that GetItemID reads back below.
                PutItemID(drvor, "tsm_TT", "T")
                PutItemID(drvor, "X_POS", "0")
                PutItemID(drvor, "Y_POS", "0")
                PutItemID(drvor, "ME_X", "750")
                PutItemID(drvor, "ME_Y", "900")
                PutItemID(drvor, "SPLITTER_HOR", "60")
                PutItemID(drvor, "MERKER_MAX", "F")
                drKAVOR.Item("DRVOR") = drvor
                drKAVOR.Item("PROGRAMM") = Name
                drKAVOR.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drKAVOR)
                daKAVOR.Update(dtKAVOR)
            Else
                drvor = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            'Kontrolle ob der alte Monitor noch vorhanden ist
            'oder ob sich die Auflösung verändert hat

            If iBSStr(GetItemID(drvor, "MERKER_MAX")) = "T" Then
                WindowState = FormWindowState.Maximized
            Else
                Dim Mx, My As Integer
                Mx = 750
                My = 900
                Try
                    Mx = iBSInt(GetItemID(drvor, "ME_X"))
                    My = iBSInt(GetItemID(drvor, "ME_Y"))
                    ' Sizes below 200 fall back to the defaults, so an ME_X of 150 becomes a width
                    ' of 750. A failed conversion resets both values the same way.
                    If Mx < 200 Then Mx = 750
                    If My < 200 Then My = 900
                Catch myError As Exception
                    Mx = 750
                    My = 900
                End Try

                X_POS = iBSInt(GetItemID(drvor, "X_POS"))
                Y_POS = iBSInt(GetItemID(drvor, "Y_POS"))
                ' An X_POS of 0, as in the default row, means no saved position, so the window is
                ' centered instead of placed.
                If X_POS = 0 Then
                    StartPosition = FormStartPosition.CenterScreen
                Else
                    SetDesktopBounds(X_POS, Y_POS, Mx, My)
                End If
            End If


            ' Only X_POS and Y_POS are checked against the screens. The width and height are not
            ' part of this test.
            Dim allScr As Screen() = Screen.AllScreens
            Dim xProof As Boolean = False
            Dim DeviceName As String = ""
            Dim BReite, BHoehe As Integer
            For Each scr As Screen In allScr
                DeviceName = DeviceName & scr.DeviceName
                BReite = scr.Bounds.Width
                BHoehe = scr.Bounds.Height
                ' The position is kept when it does not exceed the right and bottom edge of at
                ' least one screen, taking each screen's place on the desktop into account.
                If X_POS <= scr.Bounds.Right AndAlso Y_POS <= scr.Bounds.Bottom Then xProof = True
            Next
            ' If no screen contains the saved position, the tsm_NORM menu action is run.
            ' StartMerker is False only while that click runs.
            If xProof = False Then
                StartMerker = False
                Call tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' tsm_SCHRIST is unchecked when the key is missing or holds anything but T. Only a T
            ' also runs L_SCHRIST.
            If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(drvor, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If
            ' Unlike tsm_SCHRIST, a missing tsm_TT key defaults to checked. Only a stored value
            ' other than T unchecks it.
            If iBSStr(GetItemID(drvor, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(drvor, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            ' Splitter Oben Unten
            '---------------------
            Dim e_sh As Integer = 0
            Try
                ' A stored 0, or a value that fails to convert, gives the default splitter
                ' distance of 60.
                e_sh = iBSInt(GetItemID(drvor, "SPLITTER_HOR"))
                If e_sh = 0 Then e_sh = 60
            Catch myError As Exception
                e_sh = 60
            End Try

            SPLITTER_HOR.SplitterDistance = e_sh

        Catch myError As Exception
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' This routine rebuilds the adapter and its commands the same way L_HOLE_VG does. It then
    ''' updates the first KAVOR row for this program and user in place.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim cmdDB As New System.Data.Odbc.OdbcCommand
        cmdDB.Parameters.Clear()

        Try
            With cmdDB
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With

            daKAVOR.SelectCommand = cmdDB
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            Dim cb As Odbc.OdbcCommandBuilder
            cb = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim drvor As String = ""

            ' The row must already exist. Without one, this line throws and control goes to the
            ' error dialog below.
            drvor = dtKAVOR.Rows(0).Item("DRVOR")
            Dim myRow As DataRow = dtKAVOR.Rows(0)
            If WindowState = FormWindowState.Maximized Then
                PutItemID(drvor, "MERKER_MAX", "T")
            Else
                PutItemID(drvor, "MERKER_MAX", "F")
            End If

            ' The position and size are stored as they are at close time. When the form is
            ' maximized, MERKER_MAX T makes L_HOLE_VG ignore them on the next start.
            PutItemID(drvor, "X_POS", Location.X)
            PutItemID(drvor, "Y_POS", Location.Y)

            PutItemID(drvor, "ME_X", Width)
            PutItemID(drvor, "ME_Y", Height)

            If tsm_SCHRIST.Checked = True Then
                PutItemID(drvor, "tsm_SCHRIST", "T")
            Else
                PutItemID(drvor, "tsm_SCHRIST", "F")
            End If
            If tsm_TT.Checked = True Then
                PutItemID(drvor, "tsm_TT", "T")
            Else
                PutItemID(drvor, "tsm_TT", "F")
            End If

            Dim e_sh As Integer = 0

            e_sh = SPLITTER_HOR.SplitterDistance
            PutItemID(drvor, "SPLITTER_HOR", e_sh)

            myRow.Item("DRVOR") = drvor

            myRow.Item("PROGRAMM") = Name
            myRow.Item("BENUTZER") = AppVar.BENUTZER

            ' Update writes only the changed DRVOR, PROGRAMM and BENUTZER values back through the
            ' generated update command.
            daKAVOR.Update(dtKAVOR)

        Catch myError As Exception
            ' The dialog text is built as keyed items: T0 holds the message, B0 holds the only
            ' button label, and all other text and button slots are left empty.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Schreiben der KAB21310")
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

            Call BAR_Subs.ASK()

        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try
    End Sub

    Private Sub KAB21310_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' F7 is shown in F7Farbe for 100 milliseconds, with Refresh forcing the repaint, before it
        ' is switched to F7_FARBE_H.
        F7.BackColor = BAR_Global.F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H
        ' The preferences are saved before Dispose and before the connections are closed, because
        ' L_SETZE_VG still queries and updates through cnnPGMKAIBS.
        Call L_SETZE_VG()
        Call Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub KAB21310_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    Private Sub KAB21310_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' PaintMerker makes the rest of this handler run only on the first paint; every later
        ' paint leaves at once.
        If PaintMerker = True Then Exit Sub
        Me.PaintMerker = True

        ' The grid step runs only when KABME310_FNR is 0 and all five WE values are non-empty.
        If Me.KABME310_FNR = 0 Then
            ' Abfrage von KAB21310, selber Auftrag, keine Neueingabe
            If Me.KABME310_WE1 <> "" And
               Me.KABME310_WE2 <> "" And
               Me.KABME310_WE3 <> "" And
               Me.KABME310_WE4 <> "" And
               Me.KABME310_WE5 <> "" Then

                ' Edit mode is left first, so the WE1 cell of the active row can be activated
                ' before the grid action is performed. ActiveRow must not be Nothing at this
                ' point.
                FOEIN.PerformAction(UltraGridAction.ExitEditMode, False, False)
                FOEIN.ActiveRow.Cells("WE1").Activated = True
                FOEIN.PerformAction(CType(24, UltraGridAction), False, False)
            End If
        End If
    End Sub

End Class
