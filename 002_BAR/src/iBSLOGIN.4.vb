' Login form logic. On load it opens the two ODBC connections (DBIBS and KAIBS), binds an empty
' company table to the company combo and prefills the user name and password from AppVar.BENUTZER.
' B_AUFZU shows or hides the GB_LOG panel with a frame-by-frame animation of the form height and
' panel width, and the shared flag GBDown records which way the next click goes. The four
' standard-menu check boxes behave as a single choice: activating one clears the others, sets
' StandardMenue, saves every box state to the user's KAUSERZ row through L_SETZE_BE and then
' clicks F8. L_SETZE_BE and L_REL_PRU both use cnnKAIBS, so they need the Load step that opens it
' to have succeeded.
Imports CYLARIA.ENTW.iBS
Imports System.Threading
Imports System.Windows
Imports Infragistics
Imports Infragistics.Win.Printing
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports iBS
Imports System.Data
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBSGL

Partial Public Class iBSLOGIN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Removes every KAVOR row whose PROGRAMM is "RELEASE" on the KAIBS connection. Any error is
    ''' silently ignored, and the Finally block disposes the command on both success and failure.
    ''' </summary>
    Private Sub L_REL_PRU()
        Dim olocDBKAINST As OdbcCommand = New OdbcCommand
        Try
            With olocDBKAINST
                .Connection = cnnKAIBS
                .Parameters.Clear()
                .CommandText = "DELETE KAVOR WHERE PROGRAMM = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "RELEASE"
                .CommandType = System.Data.CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
        Finally
            olocDBKAINST.Dispose()
        End Try
    End Sub

    '**************************************************************************
    '** Textmenü ein- oder ausfahren
    '**************************************************************************
    Private Sub B_AUFZU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_AUFZU.Click

        ' The starting geometry is captured first so that GB_LOG can be put back to its designed
        ' size after the width animation has changed it.
        Dim StartX As Integer = GB_LOG.Location.X
        Dim StartH As Integer = GB_LOG.Height
        Dim StartY As Integer = GB_LOG.Location.Y
        Dim StartW As Integer = GB_LOG.Width

        '** Abfrage, ob menü runter oder hoch fahren
        If GBDown = True Then

            ' GBDown = True means the panel is currently collapsed, so this branch expands the
            ' form and reveals the panel.
            KASOUT.SOUND("clik", 0)

            ' Each pass adds 3 in total, so the heights set are 202, 205, … up to 352; the check
            ' after that pass sees 353 and stops.
            Dim iZ1 As Integer = 200
            Do While iZ1 <= 350
                iZ1 += 2
                Me.Height = iZ1
                Me.Refresh()
                Thread.Sleep(1)
                iZ1 += 1
            Loop

            ' The button image briefly shows the forward icon, then the up icon, which marks that
            ' the next click will collapse the panel.
            B_AUFZU.Image = My.Resources.Resources.forwd_16
            Me.Refresh()

            Thread.Sleep(100)

            B_AUFZU.Image = My.Resources.Resources.up_16

            Me.Refresh()
            Thread.Sleep(100)

            GBDown = False

            GB_LOG.Show()
            GB_LOG.Width = 3

            ' The widths set are 6, 13, 20, … 6+7k, ending at 321; the jump from 200 to 300 does
            ' not occur on this sequence.
            Dim iZ3 As Integer = 0
            Do While iZ3 <= 318
                iZ3 += 6
                GB_LOG.Width = iZ3
                Me.Refresh()
                Thread.Sleep(1)
                If iZ3 = 200 Then iZ3 = 300
                iZ3 += 1
            Loop

            ' Location, height and width are restored to the values captured at the start, so the
            ' final size does not depend on where the animation stopped.
            GB_LOG.Location = New System.Drawing.Point(StartX, StartY)
            GB_LOG.Height = StartH
            GB_LOG.Width = StartW

            LB_SRG.Appearance.BackColor = Color.Violet

            ' The labels appear one at a time, about 100 ms apart, to give a staggered reveal.
            LB_111.Visible = True

            System.Threading.Thread.Sleep(100)
            Me.Refresh()
            LB_HOE.Visible = True

            System.Threading.Thread.Sleep(100)
            LB_ALF.Visible = True

            System.Threading.Thread.Sleep(100)
            LB_PFO.Visible = True

            Me.Refresh()

        Else

            ' Collapse branch: the labels are hidden first, then the panel shrinks, and the form
            ' height shrinks last.
            KASOUT.SOUND("pfft", 0)

            B_AUFZU.Image = My.Resources.Resources.forwd_16
            Me.Refresh()

            Thread.Sleep(100)

            B_AUFZU.Image = My.Resources.Resources.down_16

            Me.Refresh()
            Thread.Sleep(100)

            GBDown = True

            LB_111.Visible = False

            System.Threading.Thread.Sleep(100)
            Me.Refresh()
            LB_HOE.Visible = False

            System.Threading.Thread.Sleep(100)
            Me.Refresh()
            LB_ALF.Visible = False

            Me.Refresh()
            LB_PFO.Visible = False

            Me.Refresh()

            ' The widths set are 318, 312, 306 and 300. After 300 the value jumps to 200 and then
            ' steps 200, 194, … down to 2, and the loop stops at −4.
            Dim iZ3 As Integer = 318
            Do While iZ3 > 0
                GB_LOG.Width = iZ3
                iZ3 -= 6
                Me.Refresh()
                Thread.Sleep(1)
                If iZ3 = 300 Then iZ3 = 200
            Loop

            ' The panel is hidden before its size is restored, so the reset is not visible and the
            ' next expand starts from the designed height.
            GB_LOG.Hide()
            GB_LOG.Height = StartH
            GB_LOG.Width = StartW

            ' The height steps down by 2 from 348 to 210, which is the collapsed height that Load
            ' also uses.
            Dim iZ1 As Integer = 350
            Do While iZ1 > 210
                iZ1 -= 2
                Me.Height = iZ1
                Me.Refresh()
                Thread.Sleep(1)
            Loop

            ' Only the first checked box in the order 111, HOE, ALF, PFO decides the indicator
            ' colour; if none is checked, the colour stays as it was.
            If CB_111.Checked = True Then

                LB_SRG.Appearance.BackColor = Color.Red

            ElseIf CB_HOE.Checked = True Then

                LB_SRG.Appearance.BackColor = Color.Green

            ElseIf CB_ALF.Checked = True Then

                LB_SRG.Appearance.BackColor = Color.Blue

            ElseIf CB_PFO.Checked = True Then

                LB_SRG.Appearance.BackColor = Color.Black

            End If

        End If

        ' Focus goes back to F8 after either direction of the toggle.
        F8.Focus()
    End Sub

    ''' <summary>
    ''' The 111, HOE, ALF and PFO handlers follow the same pattern: the clicked box becomes the only
    ''' checked and highlighted one, and the choice is saved and applied through F8.
    ''' </summary>
    Private Sub CB_111_Click(sender As Object, e As EventArgs) Handles CB_111.Click

        ' If the box reads unchecked here, it is forced back to checked, so a click cannot leave
        ' the standard menu without any selection; in that case nothing is saved.
        If CB_111.Checked = False Then

            CB_111.Checked = True

            StandardMenue = "111"

        Else

            ' The other three boxes are cleared and reset to the neutral grey (240,240,240), and
            ' the active box gets HeaderFarbe.
            CB_HOE.Checked = False
            CB_HOE.BackColor = Color.FromArgb(255, 240, 240, 240)
            CB_ALF.Checked = False
            CB_ALF.BackColor = Color.FromArgb(255, 240, 240, 240)
            CB_PFO.Checked = False
            CB_PFO.BackColor = Color.FromArgb(255, 240, 240, 240)

            CB_111.BackColor = HeaderFarbe
            LB_SRG.Appearance.BackColor = Color.Black
            Me.Refresh()

            StandardMenue = "111"

            ' The selection is saved before F8 is clicked, so whatever F8 runs already finds the
            ' new box states stored in KAUSERZ.
            L_SETZE_BE()

            F8.PerformClick()

        End If

    End Sub

    Private Sub CB_HOE_Click(sender As Object, e As EventArgs) Handles CB_HOE.Click

        If CB_HOE.Checked = False Then

            CB_HOE.Checked = True

            StandardMenue = "HOE"

        Else

            CB_ALF.Checked = False
            CB_ALF.BackColor = Color.FromArgb(255, 240, 240, 240)
            CB_111.Checked = False
            CB_111.BackColor = Color.FromArgb(255, 240, 240, 240)
            CB_PFO.Checked = False
            CB_PFO.BackColor = Color.FromArgb(255, 240, 240, 240)

            CB_HOE.BackColor = HeaderFarbe
            LB_SRG.Appearance.BackColor = Color.Red
            Me.Refresh()

            ' Only the HOE choice shows this reminder to import the standard-menu XML file the
            ' first time it is activated.
            MessageBox.Show("Bei der erstmaligen Aktivierung des Standardmenü's das Standardmenü:" & vbCr & vbCr _
                            & "'...DOTNET\iBS_Standard_Menü.XML'" & vbCr & vbCr _
                            & "importieren!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk _
                            )

            StandardMenue = "HOE"

            L_SETZE_BE()

            F8.PerformClick()

        End If

    End Sub

    ''' <summary>
    ''' Same pattern as CB_111_Click, with Gold as the indicator colour.
    ''' </summary>
    Private Sub CB_ALF_Click(sender As Object, e As EventArgs) Handles CB_ALF.Click

        If CB_ALF.Checked = False Then

            CB_ALF.Checked = True

            StandardMenue = "ALF"

        Else

            CB_HOE.Checked = False
            CB_HOE.BackColor = Color.FromArgb(255, 240, 240, 240)
            CB_111.Checked = False
            CB_111.BackColor = Color.FromArgb(255, 240, 240, 240)
            CB_PFO.Checked = False
            CB_PFO.BackColor = Color.FromArgb(255, 240, 240, 240)

            CB_ALF.BackColor = HeaderFarbe
            LB_SRG.Appearance.BackColor = Color.Gold
            Me.Refresh()

            StandardMenue = "ALF"

            L_SETZE_BE()

            F8.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as CB_111_Click; PFO also uses Gold.
    ''' </summary>
    Private Sub CB_PFO_Click(sender As Object, e As EventArgs) Handles CB_PFO.Click

        If CB_PFO.Checked = False Then

            CB_PFO.Checked = True

            StandardMenue = "PFO"

        Else

            CB_HOE.Checked = False
            CB_HOE.BackColor = Color.FromArgb(255, 240, 240, 240)
            CB_111.Checked = False
            CB_111.BackColor = Color.FromArgb(255, 240, 240, 240)
            CB_ALF.Checked = False
            CB_ALF.BackColor = Color.FromArgb(255, 240, 240, 240)

            CB_PFO.BackColor = HeaderFarbe
            LB_SRG.Appearance.BackColor = Color.Gold
            Me.Refresh()

            StandardMenue = "PFO"

            L_SETZE_BE()

            F8.PerformClick()

        End If

    End Sub

    ''' <summary>
    ''' Loads the current user's KAUSERZ row, writes the four check-box states into its DATEN text
    ''' as "T" or "F" items, and saves the row back through daKAUSERZ.
    ''' </summary>
    Private Sub L_SETZE_BE()

        LB_ANZ.Text = "Firmenmodule setzen..."
        Me.Refresh()
        Thread.Sleep(1)

        Dim olocDBKAINST As OdbcCommand = New OdbcCommand
        olocDBKAINST.Parameters.Clear()

        Try
            With olocDBKAINST
                .Connection = cnnKAIBS
                .CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text

                ' dtKAUSERZ is cleared before filling so that only this user's rows are in the
                ' table when it is updated.
                daKAUSERZ.SelectCommand = olocDBKAINST
                dtKAUSERZ.Clear()
                daKAUSERZ.Fill(dtKAUSERZ)
                ' The command builder derives the insert, update and delete commands from the
                ' select. Passing True makes it name the parameters after the columns.
                Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAUSERZ)
                daKAUSERZ.InsertCommand = cb.GetInsertCommand(True)
                daKAUSERZ.UpdateCommand = cb.GetUpdateCommand(True)
                daKAUSERZ.DeleteCommand = cb.GetDeleteCommand(True)

                Dim strDATEN As String = ""
                ' With no KAUSERZ row for the user, or a DATEN value that cannot be read as a
                ' string, the method returns without saving anything; the Finally block still
                ' disposes the command.
                Try
                    strDATEN = dtKAUSERZ.Rows(0).Item("DATEN")
                Catch ex As Exception
                    Exit Sub
                End Try
                Dim drKAUSERZ As DataRow = dtKAUSERZ.Rows(0)

                If CB_ALF.Checked = True Then
                    GL.UFModule.PutItemID(strDATEN, "CB_ALF", "T")
                Else
                    GL.UFModule.PutItemID(strDATEN, "CB_ALF", "F")
                End If

                If CB_HOE.Checked = True Then
                    GL.UFModule.PutItemID(strDATEN, "CB_HOE", "T")
                Else
                    GL.UFModule.PutItemID(strDATEN, "CB_HOE", "F")
                End If

                ' CB_111 is stored under the item key "CB_BAR", not "CB_111".
                If CB_111.Checked = True Then
                    GL.UFModule.PutItemID(strDATEN, "CB_BAR", "T")
                Else
                    GL.UFModule.PutItemID(strDATEN, "CB_BAR", "F")
                End If

                If CB_PFO.Checked = True Then
                    GL.UFModule.PutItemID(strDATEN, "CB_PFO", "T")
                Else
                    GL.UFModule.PutItemID(strDATEN, "CB_PFO", "F")
                End If

                ' strDATEN is written back to the first row, and BENUTZER is set again before the
                ' adapter sends the changed row to the database.
                drKAUSERZ.Item("DATEN") = strDATEN

                drKAUSERZ.Item("BENUTZER") = AppVar.BENUTZER

                daKAUSERZ.Update(dtKAUSERZ)

            End With

        Catch ex As Exception

            ' Any other failure while loading or saving is passed to GL.Fehlermeldung together
            ' with a fresh stack trace.
            Dim FM As GL.Fehlermeldung
            FM = New GL.Fehlermeldung(New StackTrace, ex, False, "")

        Finally
            olocDBKAINST.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Sets up the form collapsed, opens both database connections, creates the company table and
    ''' prefills the login fields.
    ''' </summary>
    Private Sub iBSLOGIN_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        B_ROT.Show()
        B_GRUEN.Hide()
        B_AUFZU.Hide()

        LB_ANZ.Text = ""
        ' Height 210 is the collapsed form height that B_AUFZU_Click returns to.
        Me.Height = 210

        tipFTaste.SetToolTip(F7, "F7")
        tipFTaste.SetToolTip(F8, "F8")

        ' The ODBC connection string is built from the DSN, user and password held in AppVar.
        AppVar.cnnStrgDBIBS = "DSN=" & AppVar.DBIBS_DSN & ";UID=" & AppVar.DBIBS_USER & ";PWD=" & AppVar.DBIBS_PWD

        Try
            cnnDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnDBIBS.Open()
        Catch ex As Exception
            MessageBox.Show("Kann die Datenverbindung BAR [DBIBS] nicht öffnen. [" & ex.Message & "]", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
            Application.Exit()
        End Try

        AppVar.cnnStrgKAIBS = "DSN=" & AppVar.KAIBS_DSN & ";UID=" & AppVar.KAIBS_USER & ";PWD=" & AppVar.KAIBS_PWD

        Try
            cnnKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnKAIBS.Open()
        Catch ex As Exception
            MessageBox.Show("Kann Datenverbindung BAR [KAIBS] nicht öffnen. [" & ex.Message & "]", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' If KAIBS cannot be opened, Load stops here, so LOGIN_STATUS, the company table, the
            ' combo binding and the prefilled fields are not set up.
            Exit Sub
        Finally
        End Try

        AppVar.LOGIN_STATUS = "BENUTZER"

        ' The company table starts empty. Its FIRMA column is the combo value and DISPLAY is the
        ' visible text.
        dtFIRMA = New DataTable("FIRMA")
        dtFIRMA.Columns.Add("FIRMA", GetType(Integer))
        dtFIRMA.Columns.Add("DISPLAY", GetType(String))
        dtFIRMA.Columns.Add("KBEZ", GetType(String))
        dtFIRMA.Columns.Add("BEZ1", GetType(String))
        dtFIRMA.Columns.Add("USERLEVEL", GetType(String))
        dtFIRMA.Columns.Add("MENNAME", GetType(String))
        ' A DataSet accepts only one table named FIRMA, so this Load can add it to AppVar.dsiBS
        ' only once.
        AppVar.dsiBS.Tables.Add(dtFIRMA)

        ucboFirma.DataSource = dtFIRMA
        ucboFirma.DisplayMember = "DISPLAY"
        ucboFirma.ValueMember = "FIRMA"

        txtBenutzer.Text = AppVar.BENUTZER
        If AppVar.BENUTZER <> "" Then
            ' A value such as "USER1¿abc" is split at the "¿" found at position 6: the user name
            ' becomes "USER1" and the password "abc".
            Dim i As Integer = InStr(AppVar.BENUTZER, "¿")
            If i > 0 Then
                txtBenutzer.Text = Mid(AppVar.BENUTZER, 1, i - 1)
                txtPasswort.Text = Mid(AppVar.BENUTZER, i + 1)
            Else
                txtBenutzer.Text = AppVar.BENUTZER
            End If
        End If

        ' When a user name is already known, the cursor starts in the password field.
        If txtBenutzer.Text.Trim <> "" Then
            txtPasswort.Select()
        End If

        ' The company combo stays disabled at load.
        ucboFirma.Enabled = False

        ' When the DBIBS database type is "MSS", the window title is marked with "[MSS]".
        If AppVar.DBIBS_DBTYP = "MSS" Then Me.Text = Me.Text & " · [MSS]"
    End Sub

    ''' <summary>
    ''' On closing, cnnDBIBS is closed if it is open and then disposed.
    ''' </summary>
    Private Sub iBSLOGIN_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If cnnDBIBS IsNot Nothing Then
            If cnnDBIBS.State = ConnectionState.Open Then cnnDBIBS.Close()
            cnnDBIBS.Dispose()
        End If
    End Sub
End Class
