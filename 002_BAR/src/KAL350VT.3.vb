Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Threading
Imports System.Data
Imports System.Data.DataTable
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports GL

Partial Public Class KAL350VT
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Deklarationen"
#End Region 'Deklarationen

#Region "Konstruktor"
    Public Sub New()

        InitializeComponent()

    End Sub
#End Region 'Konstruktor

#Region "L_SETZE_VG()"
    ''' <summary>
    ''' Saves the dialog state for the current program and user into the DRVOR column of that
    ''' user's KAVOR row. An existing row is required. With no row, Rows(0) throws, the Catch
    ''' reports it and nothing is saved. Callers close the form either way, so a failed save is
    ''' not retried.
    ''' </summary>
    Private Sub L_SETZE_VG()

        Dim OdbcCmd As New Odbc.OdbcCommand()
        ' ODBC parameters are positional. The two Adds below must stay in the same order as
        ' the two ? placeholders in the SELECT.
        OdbcCmd.Parameters.Clear()

        Try

            With OdbcCmd
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Programmname
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text

                ' The command builder derives its commands from this SelectCommand, so it has
                ' to be assigned before the builder is created.
                daKAVOR.SelectCommand = OdbcCmd
            End With

            ' The table is a form field reused on every save. Clearing it first keeps Rows(0)
            ' pointing at the freshly read row instead of one left from an earlier call.
            dtKAVOR.Clear()
            ' Fill opens the connection itself if it is closed, and returns it to the state it
            ' found it in.
            daKAVOR.Fill(dtKAVOR)

            Dim VORBuild As OdbcCommandBuilder

            ' The builder can only produce update and delete commands if the SELECT result
            ' carries key information. Without it these calls throw and the save ends in the
            ' Catch.
            VORBuild = New OdbcCommandBuilder(daKAVOR)
            ' True makes the generated parameters use column names instead of positional
            ' names.
            daKAVOR.InsertCommand = VORBuild.GetInsertCommand(True)
            daKAVOR.UpdateCommand = VORBuild.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = VORBuild.GetDeleteCommand(True)

            Dim VOR As String = ""
            Dim mydr As DataRow

            'Version <= 7, die Werte sind direkt in kavor gespeichert
            VOR = CStr(dtKAVOR.Rows(0)!DRVOR)
            ' Only the first row is written back. Any further rows for the same program and
            ' user stay untouched.
            mydr = dtKAVOR.Rows(0)

            'Version ab 8, die Vorgabewerte sind in Drfunk zusammengefasst
            PutItemID(VOR, "X_POS", CStr(Me.Location.X))
            ' Saves the window position as it is at save time, so a later save overwrites it
            ' with the newer position.
            PutItemID(VOR, "Y_POS", CStr(Me.Location.Y))
            ' Each of the ten entries contributes four items: name, printer name, and T or F
            ' for the cover sheet flag and the print flag. All ten are always written,
            ' including empty ones.
            PutItemID(VOR, "VT01", VT01.Text)
            PutItemID(VOR, "VT01_DRA", VT01_DRA.Text)
            If VT01_NDB.Checked = True Then
                PutItemID(VOR, "VT01_NDB", "T")
            Else
                PutItemID(VOR, "VT01_NDB", "F")
            End If
            If VT01_DRU.Checked = True Then
                PutItemID(VOR, "VT01_DRU", "T")
            Else
                PutItemID(VOR, "VT01_DRU", "F")
            End If
            PutItemID(VOR, "VT02", VT02.Text)
            PutItemID(VOR, "VT02_DRA", VT02_DRA.Text)
            If VT02_NDB.Checked = True Then
                PutItemID(VOR, "VT02_NDB", "T")
            Else
                PutItemID(VOR, "VT02_NDB", "F")
            End If
            If VT02_DRU.Checked = True Then
                PutItemID(VOR, "VT02_DRU", "T")
            Else
                PutItemID(VOR, "VT02_DRU", "F")
            End If
            PutItemID(VOR, "VT03", VT03.Text)
            PutItemID(VOR, "VT03_DRA", VT03_DRA.Text)
            If VT03_NDB.Checked = True Then
                PutItemID(VOR, "VT03_NDB", "T")
            Else
                PutItemID(VOR, "VT03_NDB", "F")
            End If
            If VT03_DRU.Checked = True Then
                PutItemID(VOR, "VT03_DRU", "T")
            Else
                PutItemID(VOR, "VT03_DRU", "F")
            End If
            PutItemID(VOR, "VT04", VT04.Text)
            PutItemID(VOR, "VT04_DRA", VT04_DRA.Text)
            If VT04_NDB.Checked = True Then
                PutItemID(VOR, "VT04_NDB", "T")
            Else
                PutItemID(VOR, "VT04_NDB", "F")
            End If
            If VT04_DRU.Checked = True Then
                PutItemID(VOR, "VT04_DRU", "T")
            Else
                PutItemID(VOR, "VT04_DRU", "F")
            End If
            PutItemID(VOR, "VT05", VT05.Text)
            PutItemID(VOR, "VT05_DRA", VT05_DRA.Text)
            If VT05_NDB.Checked = True Then
                PutItemID(VOR, "VT05_NDB", "T")
            Else
                PutItemID(VOR, "VT05_NDB", "F")
            End If
            If VT05_DRU.Checked = True Then
                PutItemID(VOR, "VT05_DRU", "T")
            Else
                PutItemID(VOR, "VT05_DRU", "F")
            End If
            PutItemID(VOR, "VT06", VT06.Text)
            PutItemID(VOR, "VT06_DRA", VT06_DRA.Text)
            If VT06_NDB.Checked = True Then
                PutItemID(VOR, "VT06_NDB", "T")
            Else
                PutItemID(VOR, "VT06_NDB", "F")
            End If
            If VT06_DRU.Checked = True Then
                PutItemID(VOR, "VT06_DRU", "T")
            Else
                PutItemID(VOR, "VT06_DRU", "F")
            End If
            PutItemID(VOR, "VT07", VT07.Text)
            PutItemID(VOR, "VT07_DRA", VT07_DRA.Text)
            If VT07_NDB.Checked = True Then
                PutItemID(VOR, "VT07_NDB", "T")
            Else
                PutItemID(VOR, "VT07_NDB", "F")
            End If
            If VT07_DRU.Checked = True Then
                PutItemID(VOR, "VT07_DRU", "T")
            Else
                PutItemID(VOR, "VT07_DRU", "F")
            End If
            PutItemID(VOR, "VT08", VT08.Text)
            PutItemID(VOR, "VT08_DRA", VT08_DRA.Text)
            If VT08_NDB.Checked = True Then
                PutItemID(VOR, "VT08_NDB", "T")
            Else
                PutItemID(VOR, "VT08_NDB", "F")
            End If
            If VT08_DRU.Checked = True Then
                PutItemID(VOR, "VT08_DRU", "T")
            Else
                PutItemID(VOR, "VT08_DRU", "F")
            End If
            PutItemID(VOR, "VT09", VT09.Text)
            PutItemID(VOR, "VT09_DRA", VT09_DRA.Text)
            If VT09_NDB.Checked = True Then
                PutItemID(VOR, "VT09_NDB", "T")
            Else
                PutItemID(VOR, "VT09_NDB", "F")
            End If
            If VT09_DRU.Checked = True Then
                PutItemID(VOR, "VT09_DRU", "T")
            Else
                PutItemID(VOR, "VT09_DRU", "F")
            End If
            PutItemID(VOR, "VT10", VT10.Text)
            PutItemID(VOR, "VT10_DRA", VT10_DRA.Text)
            If VT10_NDB.Checked = True Then
                PutItemID(VOR, "VT10_NDB", "T")
            Else
                PutItemID(VOR, "VT10_NDB", "F")
            End If
            If VT10_DRU.Checked = True Then
                PutItemID(VOR, "VT10_DRU", "T")
            Else
                PutItemID(VOR, "VT10_DRU", "F")
            End If

            ' Assigning the rebuilt string marks the row as modified, which is what makes
            ' Update below send an UPDATE.
            mydr!DRVOR = VOR
            mydr!Programm = Programmname
            mydr!benutzer = AppVar.BENUTZER

            ' Writes only the changed row. Errors from the database land in the Catch below.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' The error is shown and swallowed. The caller cannot tell that the save failed.
            Dim st As New StackTrace()
            Dim ErrMessage As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            ' Finally also runs after the Exit Sub in the Catch, so the command is released on
            ' both paths.
            If OdbcCmd IsNot Nothing Then
                OdbcCmd.Dispose()
            End If
        End Try

    End Sub
#End Region 'L_SETZE_VG()

#Region "Form_Load"
    Private Sub KAL350VT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Briefly shows F7 in its pressed colour. The Refresh is needed because Sleep blocks
        ' the UI thread, and without it the colour change would never be painted.
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H

        ' Translation runs after L_START, so it also covers anything L_START sets on the
        ' controls.
        Call L_START()

        GL.iBSTranslate.iBSTranslateControl(Me)

    End Sub
#End Region 'Form_Load

#Region "KAL350VT_Paint"
    Private Sub KAL350VT_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        RemoveHandler Me.Paint, AddressOf KAL350VT_Paint
        VT01.Focus()
    End Sub
#End Region 'KAL350VT_Paint

#Region "Sub Procedure Definitions"

#End Region

#Region "Main Procedure"



#End Region

#Region "Hilfsfunktionen"


#End Region

#Region "Tasten"


#End Region 'Tasten

#Region "Innerer Teil Formular"

#End Region 'Innerer Teil Formular

#Region "Lokale Deklarationen +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++"

#End Region 'Lokale Deklarationen 

#Region "Neu   - EREIGNISSPROZEDUREN  +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++"
#End Region

#Region "  - FUNKTIONEN  +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++"


#End Region 'FUNKTIONEN

#Region "  - ALLGEMEINE SUBROUTINEN  +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++"
#End Region 'ALLGEMEINE SUBROUTINEN

#Region "Steuerungen Form"
    Dim Me_Text As String = "Verteilersteuerung [21.10.2021]"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    Dim cnnPGMKAIBS As New Odbc.OdbcConnection
#End Region '+++++++++++++++++++++++++++++++++++
#Region "Declarations"
    Dim x_pos As Integer = 0
    Dim y_pos As Integer = 0
#End Region '+++++++++++++++++++++++++++++++++++

#Region "Components"


#End Region 'Components

#Region "ProcessDialogKey"
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' Both F7 and Escape run the F7 path, which saves and closes. Escape therefore never
        ' closes without saving.
        Select Case keyData
            Case Keys.Control
            Case Keys.F7, Keys.Escape
                F7.Focus()
                F7.PerformClick()
                ' Returning True consumes the key so the base form does not handle it a second
                ' time.
                Return True
            Case Keys.F8
                F8.Focus()
                F8.PerformClick()
                Return True
            ' Control and End are matched but do nothing, so they fall through to the base
            ' handling.
            Case Keys.End
        End Select

        ' Call the base method.
        Return MyBase.ProcessDialogKey(keyData)

    End Function
#End Region '+++++++++++++++++++++++++++++++++++
#Region "ProcessCMdKey"
    '#########################################################################################################################
    ' Process Command Key
    '#########################################################################################################################
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        ' Only an Enter message carrying exactly this LParam value is turned into a Tab. Every
        ' other Enter goes to the base handling and from there to the KeyDown handlers below.
        If keyData = Keys.Return Then
            ' Enter key.
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function
#End Region '+++++++++++++++++++++++++++++++++++
#Region "FOCUS"
'---------------------------------------------------------------------------------------------------------------------------------
    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click

        ' Same 100 ms press flash as in Form_Load, with the Refresh needed before the blocking
        ' Sleep.
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H

        ' The form closes even if the save failed, because L_SETZE_VG does not report failure.
        L_SETZE_VG()  '02.04.2019

        'Code schließen der FORM
        Me.Close()

    End Sub '----------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Runs the ten entries in order, moving a pointer character (ChrW 9658) from label to
    ''' label. It stops at the first entry whose run leaves BAR_Global.DollarStatus below zero.
    ''' Everything runs on the UI thread: 100 ms flash plus eleven 500 ms pauses means at least
    ''' 5.6 s without input handling, plus the time taken by L_VERBZEI.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click

        Dim FBVT As String

        F8.BackColor = BAR_Global.F8Farbe
        Me.Refresh()
        Thread.Sleep(100)
        F8.BackColor = BAR_Global.F8_FARBE_H

        ' The label is set before the Sleep, but the Refresh comes after it, so the pointer
        ' appears only once the half second has passed.
        LB01.Text = "1" & ChrW(9658)
        Thread.Sleep(500)
        Me.Refresh()
        ' An entry whose name is empty or only spaces is skipped, but it still gets the
        ' pointer and the pause.
        If iBSStr(VT01.Value).Trim = "" Then
        Else
            FBVT = VT01.Text
            L_VERBZEI(FBVT)
            ' A negative DollarStatus is the failure signal from L_VERBZEI. It is reset to 0
            ' so the next run does not stop at once. Leaving here skips the save and the
            ' close, and the pointer stays on the failed entry.
            If BAR_Global.DollarStatus < 0 Then
                BAR_Global.DollarStatus = 0
                Exit Sub
            End If
        End If
        LB02.Text = "2" & ChrW(9658)
        ' Clearing the pointer from the previous label is done only after that entry
        ' succeeded.
        LB01.Text = "1"
        Thread.Sleep(500)
        Me.Refresh()
        If iBSStr(VT02.Value).Trim = "" Then
        Else
            FBVT = VT02.Text
            L_VERBZEI(FBVT)
            If BAR_Global.DollarStatus < 0 Then
                BAR_Global.DollarStatus = 0
                VT02.Focus()
                Exit Sub
            End If
        End If
        LB03.Text = "3" & ChrW(9658)
        LB02.Text = "2"
        Thread.Sleep(500)
        Me.Refresh()
        If iBSStr(VT03.Value).Trim = "" Then
        Else
            FBVT = VT03.Text
            L_VERBZEI(FBVT)
            If BAR_Global.DollarStatus < 0 Then
                BAR_Global.DollarStatus = 0
                Exit Sub
            End If
        End If
        LB04.Text = "4" & ChrW(9658)
        LB03.Text = "3"
        Thread.Sleep(500)
        Me.Refresh()
        If iBSStr(VT04.Value).Trim = "" Then
        Else
            FBVT = VT04.Text
            L_VERBZEI(FBVT)
            If BAR_Global.DollarStatus < 0 Then
                BAR_Global.DollarStatus = 0
                VT04.Focus()
                Exit Sub
            End If
        End If
        LB05.Text = "5" & ChrW(9658)
        LB04.Text = "4"
        Thread.Sleep(500)
        Me.Refresh()
        If iBSStr(VT05.Value).Trim = "" Then
        Else
            FBVT = VT05.Text
            L_VERBZEI(FBVT)
            If BAR_Global.DollarStatus < 0 Then
                BAR_Global.DollarStatus = 0
                VT05.Focus()
                Exit Sub
            End If
        End If
        LB06.Text = "6" & ChrW(9658)
        LB05.Text = "5"
        Thread.Sleep(500)
        Me.Refresh()
        If iBSStr(VT06.Value).Trim = "" Then
        Else
            FBVT = VT06.Text
            L_VERBZEI(FBVT)
            If BAR_Global.DollarStatus < 0 Then
                BAR_Global.DollarStatus = 0
                VT06.Focus()
                Exit Sub
            End If
        End If
        LB07.Text = "7" & ChrW(9658)
        LB06.Text = "6"
        Thread.Sleep(500)
        Me.Refresh()
        If iBSStr(VT07.Value).Trim = "" Then
        Else
            FBVT = VT07.Text
            L_VERBZEI(FBVT)
            If BAR_Global.DollarStatus < 0 Then
                BAR_Global.DollarStatus = 0
                VT07.Focus()
                Exit Sub
            End If
        End If
        LB08.Text = "8" & ChrW(9658)
        LB07.Text = "7"
        Thread.Sleep(500)
        Me.Refresh()
        If iBSStr(VT08.Value).Trim = "" Then
        Else
            FBVT = VT08.Text
            L_VERBZEI(FBVT)
            If BAR_Global.DollarStatus < 0 Then
                BAR_Global.DollarStatus = 0
                VT08.Focus()
                Exit Sub
            End If
        End If
        LB09.Text = "9" & ChrW(9658)
        LB08.Text = "8"
        Thread.Sleep(500)
        Me.Refresh()
        If iBSStr(VT09.Value).Trim = "" Then
        Else
            FBVT = VT09.Text
            L_VERBZEI(FBVT)
            If BAR_Global.DollarStatus < 0 Then
                BAR_Global.DollarStatus = 0
                VT09.Focus()
                Exit Sub
            End If
        End If
        LB10.Text = "10" & ChrW(9658)
        LB09.Text = "9"
        Thread.Sleep(500)
        Me.Refresh()
        If iBSStr(VT10.Value).Trim = "" Then
        Else
            FBVT = VT10.Text
            L_VERBZEI(FBVT)
            If BAR_Global.DollarStatus < 0 Then
                BAR_Global.DollarStatus = 0
                VT10.Focus()
                Exit Sub
            End If
        End If

        ' Settings are saved only when all ten entries got through without a failure.
        LB10.Text = "10"
        Thread.Sleep(500)
        Me.Refresh()

        L_SETZE_VG()  '07.04.2019

        Me.Close()

    End Sub '-----------------------------------------------------------------------------------------------------------------------
    Private Sub VT01_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VT01.Enter

        ' Entering a field switches it to the active colours. The matching Leave handler
        ' switches it back to the display colours.
        VT01.ForeColor = BAR_Global.FARBE_AKT_V
        VT01.BackColor = BAR_Global.FARBE_AKT_H

        Call iBS_SetStatusText("Name des Verteilers, z.B. Duplikat, Original...")

    End Sub
'-----------------------------------------------------------------------------------------------------------------------------------
    Private Sub VT01_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VT01.KeyDown

        ' Up, Down and Enter move through the fields in the fixed order: name, printer, cover
        ' sheet flag, print flag, then the next entry's name. Keys that are listed but have no
        ' statement keep their default behaviour.
        Select Case e.KeyValue
            Case Keys.Up            'Pfeil hoch
                VT01.Focus()
            Case Keys.Down          'Pfeil runter
                VT01_DRA.Focus()
            Case Keys.Right         'Pfeil rechts
            Case Keys.Left          'Pfeil links
            Case Keys.PageDown      'Bildl runter
            Case Keys.Home          'Pos 1
            Case Keys.End           'Ende
            Case Keys.Enter         'Enter
                VT01_DRA.Focus()
            Case 127                'Entf
        End Select

    End Sub
'-----------------------------------------------------------------------------------------------------------------------------------
    Private Sub VT01_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VT01.Leave

        VT01.ForeColor = BAR_Global.FARBE_ANZ_V
        VT01.BackColor = BAR_Global.FARBE_ANZ_H

        Call iBS_SetStatusText("")

    End Sub
    Private Sub VT01_DRA_Enter(sender As Object, e As EventArgs) Handles VT01_DRA.Enter

        VT01_DRA.ForeColor = BAR_Global.FARBE_AKT_V
        VT01_DRA.BackColor = BAR_Global.FARBE_AKT_H

        Call iBS_SetStatusText("Druckername")
    End Sub

    Private Sub VT01_DRA_KeyDown(sender As Object, e As KeyEventArgs) Handles VT01_DRA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up            'Pfeil hoch
                VT01.Focus()
            Case Keys.Down          'Pfeil runter
                VT01_NDB.Focus()
            Case Keys.Right         'Pfeil rechts
            Case Keys.Left          'Pfeil links
            Case Keys.PageDown      'Bildl runter
            Case Keys.Home          'Pos 1
            Case Keys.End           'Ende
            Case Keys.Enter         'Enter
                VT01_NDB.Focus()
            Case 127                'Entf
        End Select
    End Sub

    Private Sub VT01_DRA_Leave(sender As Object, e As EventArgs) Handles VT01_DRA.Leave

        VT01_DRA.ForeColor = BAR_Global.FARBE_ANZ_V
        VT01_DRA.BackColor = BAR_Global.FARBE_ANZ_H

        Call iBS_SetStatusText("")
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------

    Private Sub VT01_NDB_Enter(sender As Object, e As EventArgs) Handles VT01_NDB.Enter
        Call iBS_SetStatusText("Aktiviert: Es wird nur das Deckblatt ausgegeben.")
        VT01_NDB.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub VT01_NDB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VT01_NDB.KeyDown

        Select Case e.KeyValue
            Case Keys.Up            'Pfeil hoch
                VT01_DRA.Focus()
            Case Keys.Down          'Pfeil runter
                VT01_DRU.Focus()
            Case Keys.Right         'Pfeil rechts
            Case Keys.Left          'Pfeil links
            Case Keys.PageDown      'Bildl runter
            Case Keys.Home          'Pos 1
            Case Keys.End           'Ende
            Case Keys.Enter         'Enter
                VT01_DRU.Focus()
            Case 127                'Entf
        End Select

    End Sub
    Private Sub VT01_NDB_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VT01_NDB.Leave

        Call iBS_SetStatusText("")
        ' The checkboxes go back to a fixed light grey, not to the FARBE_ANZ colours used for
        ' the text fields.
        VT01_NDB.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))

    End Sub
    Private Sub VT01_DRU_Enter(sender As Object, e As EventArgs) Handles VT01_DRU.Enter
        Call iBS_SetStatusText("Aktiviert: Es wird gedruckt..")
        VT01_DRU.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub VT01_DRU_KeyDown(sender As Object, e As KeyEventArgs) Handles VT01_DRU.KeyDown
        Select Case e.KeyValue
            Case Keys.Up            'Pfeil hoch
                VT01_NDB.Focus()
            Case Keys.Down          'Pfeil runter
                ' The last field of an entry leads to the first field of the next entry, so
                ' each entry's handlers depend on the next entry's controls existing.
                VT02.Focus()
            Case Keys.Right         'Pfeil rechts
            Case Keys.Left          'Pfeil links
            Case Keys.PageDown      'Bildl runter
            Case Keys.Home          'Pos 1
            Case Keys.End           'Ende
            Case Keys.Enter         'Enter
                VT02.Focus()
            Case 127                'Entf
        End Select
    End Sub

    Private Sub VT01_DRU_Leave(sender As Object, e As EventArgs) Handles VT01_DRU.Leave
        Call iBS_SetStatusText("")
        VT01_DRU.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    Private Sub VT02_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VT02.Enter

        VT02.ForeColor = BAR_Global.FARBE_AKT_V
        VT02.BackColor = BAR_Global.FARBE_AKT_H

        Call iBS_SetStatusText("Name des Verteilers, z.B. Duplikat, Original...")

    End Sub
'-----------------------------------------------------------------------------------------------------------------------------------
    Private Sub VT02_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VT02.KeyDown

        Select Case e.KeyValue
            Case Keys.Up            'Pfeil hoch
                VT01_DRU.Focus()
            Case Keys.Down          'Pfeil runter
                VT02_DRA.Focus()
            Case Keys.Right         'Pfeil rechts
            Case Keys.Left          'Pfeil links
            Case Keys.PageDown      'Bildl runter
            Case Keys.Home          'Pos 1
            Case Keys.End           'Ende
            Case Keys.Enter         'Enter
                VT02_DRA.Focus()
            Case 127                'Entf
        End Select

    End Sub
'-----------------------------------------------------------------------------------------------------------------------------------
    Private Sub VT02_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VT02.Leave

        VT02.ForeColor = BAR_Global.FARBE_ANZ_V
        VT02.BackColor = BAR_Global.FARBE_ANZ_H

        Call iBS_SetStatusText("")

    End Sub
    Private Sub VT02_DRA_Enter(sender As Object, e As EventArgs) Handles VT02_DRA.Enter

        VT02_DRA.ForeColor = BAR_Global.FARBE_AKT_V
        VT02_DRA.BackColor = BAR_Global.FARBE_AKT_H

        Call iBS_SetStatusText("Druckername")
    End Sub

    Private Sub VT02_DRA_KeyDown(sender As Object, e As KeyEventArgs) Handles VT02_DRA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up            'Pfeil hoch
                VT02.Focus()
            Case Keys.Down          'Pfeil runter
                VT02_NDB.Focus()
            Case Keys.Right         'Pfeil rechts
            Case Keys.Left          'Pfeil links
            Case Keys.PageDown      'Bildl runter
            Case Keys.Home          'Pos 1
            Case Keys.End           'Ende
            Case Keys.Enter         'Enter
                VT02_NDB.Focus()
            Case 127                'Entf
        End Select
    End Sub

    Private Sub VT02_DRA_Leave(sender As Object, e As EventArgs) Handles VT02_DRA.Leave

        VT02_DRA.ForeColor = BAR_Global.FARBE_ANZ_V
        VT02_DRA.BackColor = BAR_Global.FARBE_ANZ_H

        Call iBS_SetStatusText("")
    End Sub
'----------------------------------------------------------------------------------------------------------------------------------

    Private Sub VT02_NDB_Enter(sender As Object, e As EventArgs) Handles VT02_NDB.Enter
        Call iBS_SetStatusText("Aktiviert: Es wird nur das Deckblatt ausgegeben.")
        VT02_NDB.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub VT02_NDB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VT02_NDB.KeyDown

        Select Case e.KeyValue
            Case Keys.Up            'Pfeil hoch
                VT02_DRA.Focus()
            Case Keys.Down          'Pfeil runter
                VT02_DRU.Focus()
            Case Keys.Right         'Pfeil rechts
            Case Keys.Left          'Pfeil links
            Case Keys.PageDown      'Bildl runter
            Case Keys.Home          'Pos 1
            Case Keys.End           'Ende
            Case Keys.Enter         'Enter
                VT02_DRU.Focus()
            Case 127                'Entf
        End Select

    End Sub
    Private Sub VT02_NDB_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles VT02_NDB.Leave

        Call iBS_SetStatusText("")
        VT02_NDB.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))

    End Sub
    Private Sub VT02_DRU_Enter(sender As Object, e As EventArgs) Handles VT02_DRU.Enter
        Call iBS_SetStatusText("Aktiviert: Es wird gedruckt..")
        VT02_DRU.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub VT02_DRU_KeyDown(sender As Object, e As KeyEventArgs) Handles VT02_DRU.KeyDown
        Select Case e.KeyValue
            Case Keys.Up            'Pfeil hoch
                VT02_NDB.Focus()
            Case Keys.Down          'Pfeil runter
                VT03.Focus()
            Case Keys.Right         'Pfeil rechts
            Case Keys.Left          'Pfeil links
            Case Keys.PageDown      'Bildl runter
            Case Keys.Home          'Pos 1
            Case Keys.End           'Ende
            Case Keys.Enter         'Enter
                VT03.Focus()
            Case 127                'Entf
        End Select
    End Sub

    Private Sub VT02_DRU_Leave(sender As Object, e As EventArgs) Handles VT02_DRU.Leave
        Call iBS_SetStatusText("")
        VT02_DRU.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    Private Sub VT03_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VT03.Enter

        VT03.ForeColor = BAR_Global.FARBE_AKT_V
        VT03.BackColor = BAR_Global.FARBE_AKT_H

        Call iBS_SetStatusText("Name des Verteilers, z.B. Duplikat, Original...")

    End Sub
#End Region '+++++++++++++++++++++++++++++++++++ 
End Class
