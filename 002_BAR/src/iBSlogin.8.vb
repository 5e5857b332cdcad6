' Holds two kinds of code for the iBSLOGIN form: routines that create single database tables
' through ODBC, and the form's button and grid handlers. The table routines run a CREATE TABLE
' statement on cnnKAIBS, or on cnnDBIBS for GLFREISTELLUNG, and report the outcome in message
' boxes. None of them opens a connection, so the connection must already be open; otherwise
' ExecuteNonQuery throws and the catch path runs. Most click handlers open another dialog modally
' and close the login form once it returns. CB_SOUND_ON_Click saves the sound setting into the
' user's KAUSERZ row, and btnEnde_Click ends the login with LOGIN_STATUS "ENDE".
Imports System.Net.Mime.MediaTypeNames
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class iBSLOGIN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Creates KAASK with BEZ as its single primary key column. Unlike the other table routines it
    ''' does not reset ASKText and shows no success message, so the user only sees something when
    ''' creation fails.
    ''' </summary>
    Private Sub L_KAASK()
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnKAIBS
            ' If the table already exists, the database rejects this statement and the user sees
            ' the error box below instead of a second copy of the table.
            cmd.CommandText = "CREATE TABLE KAASK (" _
                & "BEZ CHAR(80) NOT NULL, " _
                & "KOM CHAR(255), " _
                & "BU1 CHAR(25), " _
                & "BU2 CHAR(25), " _
                & "BU3 CHAR(25), " _
                & "BU4 CHAR(25), " _
                & "BU5 CHAR(25), " _
                & "BU6 CHAR(25), " _
                & "CONSTRAINT KAASKP1 PRIMARY KEY (BEZ))"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show("Fehler beim Anlegen der Tabelle 'KAASK'!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The stack trace is taken here inside the catch and handed to GL.Fehlermeldung
            ' together with the exception. Building that object is the whole reporting step, and
            ' the variable is not used afterwards.
            Dim st As New StackTrace()
            Dim E As New GL.Fehlermeldung(st, ex)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Creates KABKOE with a four-part key (FIRMA, PROJEKT, GRUPPE, NUMMER), so the same NUMMER may
    ''' repeat under another group, project or company.
    ''' </summary>
    Private Sub L_KABKOE()
        ' ASKText is the shared buffer that B_380_Click fills with PutItemID before calling ASK;
        ' it is emptied here before the table is created.
        ASKText = "" ' am Stack merken

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "CREATE TABLE KABKOE (" _
                & "FIRMA NUMBER (3) NOT NULL, " _
                & "PROJEKT CHAR(10) NOT NULL, " _
                & "GRUPPE CHAR(1) NOT NULL, " _
                & "NUMMER CHAR(10) NOT NULL, " _
                & "BEBU_ZUF NUMBER(10), " _
                & "BEBU_BGK NUMBER(10), " _
                & "BEBU_AGK NUMBER(10), " _
                & "BEBU_WUG NUMBER(10), " _
                & "KOMMENTAR CHAR(255), " _
                & "U_VERSION CHAR(1), " _
                & "CONSTRAINT KABKOEP1 PRIMARY KEY (FIRMA, PROJEKT, GRUPPE, NUMMER))"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Fehler beim Anlegen der Tabelle 'KABKOE'!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Dim st As New StackTrace()
            Dim E As New GL.Fehlermeldung(st, ex)
            ' Exit Sub skips the success box at the end, so exactly one of the two messages
            ' appears: the error box or the "neu angelegt" box.
            Exit Sub
        Finally
        End Try

        MessageBox.Show("Die Tabelle 'KABKOE' wurde neu angelegt!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    ''' <summary>
    ''' Creates KABPOT keyed on FIRMA, PROJEKT, OZ and IDENT. It follows the same pattern as
    ''' L_KABKOE: clear ASKText, run the DDL, then show either the error box or the success box.
    ''' </summary>
    Private Sub L_KABPOT()
        ASKText = "" ' am Stack merken

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "CREATE TABLE KABPOT (" _
                & "FIRMA NUMBER (3) NOT NULL, " _
                & "PROJEKT CHAR(10) NOT NULL, " _
                & "OZ CHAR(32) NOT NULL, " _
                & "IDENT NUMBER (6) NOT NULL, " _
                & "KNR CHAR(3), " _
                & "TEXT CHAR(55), " _
                & "P01 CHAR(1), " _
                & "P02 CHAR(1) ," _
                & "U_VERSION CHAR(1), " _
                & "CONSTRAINT KABPOTP1 PRIMARY KEY (FIRMA, PROJEKT, OZ, IDENT))"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Fehler beim Anlegen der Tabelle 'KABPOT'!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Dim st As New StackTrace()
            Dim E As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
        End Try

        MessageBox.Show("Die Tabelle 'KABPOT' wurde neu angelegt!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    ''' <summary>
    ''' Creates KABKTM with a five-column key. NEU and BISHER are NUMBER(14,3), so they hold 11
    ''' digits before the decimal point and 3 after, up to 99999999999.999.
    ''' </summary>
    Private Sub L_KABKTM()
        ASKText = "" ' am Stack merken

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "CREATE TABLE KABKTM (" _
                & "FIRMA NUMBER (3) NOT NULL, " _
                & "PROJEKT CHAR(10) NOT NULL, " _
                & "BLATT CHAR(10) NOT NULL, " _
                & "OZ CHAR(32) NOT NULL, " _
                & "KTR CHAR(10) NOT NULL, " _
                & "NEU NUMBER (14,3), " _
                & "BISHER NUMBER (14,3)," _
                & "U_VERSION CHAR(1), " _
                & " CONSTRAINT KABKTMP1 PRIMARY KEY (FIRMA,PROJEKT,BLATT,OZ,KTR))"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show("Fehler beim Anlegen der Tabelle 'KABKTM'!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Dim st As New StackTrace()
            Dim E As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
        End Try
        MessageBox.Show("Die Tabelle 'KABKTM' wurde neu angelegt!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    ''' <summary>
    ''' Creates KABPOV keyed on FIRMA, PROJEKT, OZ and NUMMER. WERT is NUMBER(14,3) like the KABKTM
    ''' amounts, and FORMEL and KOM take up to 255 characters each.
    ''' </summary>
    Private Sub L_KABPOV()
        ASKText = "" ' am Stack merken

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "CREATE TABLE KABPOV (" _
                & "FIRMA NUMBER (3) NOT NULL, " _
                & "PROJEKT CHAR(10) NOT NULL, " _
                & "OZ CHAR(32) NOT NULL, " _
                & "NUMMER CHAR (10) NOT NULL, " _
                & "WERT NUMBER (14,3), " _
                & "BEZ CHAR(80), " _
                & "FORMEL CHAR(255), " _
                & "KOM CHAR(255), " _
                & "P1 CHAR(1), " _
                & "P2 CHAR(1) ," _
                & "U_VERSION CHAR(1), " _
                & "CONSTRAINT KABPOVP1 PRIMARY KEY (FIRMA, PROJEKT, OZ, NUMMER))"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show("Fehler beim Anlegen der Tabelle 'KABPOV'!", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Dim st As New StackTrace()
            Dim E As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
        End Try
        MessageBox.Show("Die Tabelle 'KABPOV' wurde neu angelegt!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    ''' <summary>
    ''' Creates GLFREISTELLUNG on cnnDBIBS rather than cnnKAIBS and uses VARCHAR2 and DATE columns.
    ''' On failure it shows no message box of its own and reports only through GL.Fehlermeldung; on
    ''' success it shows the same kind of message as the other routines.
    ''' </summary>
    Private Sub L_GLFREISTELLUNG()
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnDBIBS
            ' The key is (IDENT, LFDNR), so one IDENT can have up to 10000 rows (LFDNR 0 to 9999).
            ' The money columns are NUMBER(19,2), which gives 17 integer digits.
            cmd.CommandText = "CREATE TABLE GLFREISTELLUNG (" _
                & "IDENT NUMBER(10) NOT NULL, " _
                & "LFDNR NUMBER(4) NOT NULL, " _
                & "ART VARCHAR2(1), " _
                & "GUELTIG_VON DATE, " _
                & "GUELTIG_BIS DATE, " _
                & "FIN_NR NUMBER(4), " _
                & "BUNDESLAND NUMBER(2)," _
                & "STEUER_NR VARCHAR2(15), " _
                & "SICHERHEITS_NR VARCHAR2(12), " _
                & "FREIBETRAG NUMERIC(6), " _
                & "R_BETRAG NUMBER(19,2), " _
                & "Z_BETRAG NUMBER(19,2), " _
                & "AB_STEUER NUMBER(19,2), " _
                & "FIRMA NUMBER(3), " _
                & "KST NUMBER(10), " _
                & "IDENT_ARCHIV VARCHAR(35), " _
                & "DAT_ANL DATE, " _
                & "USER_ANL VARCHAR2(14), " _
                & "DAT_AEND DATE, " _
                & "USER_AEND VARCHAR2(14), " _
                & "CONSTRAINT GLFREISTELLUNG_PR PRIMARY KEY(IDENT, LFDNR))"
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim E As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
        End Try
        MessageBox.Show("Die Tabelle 'GLFREISTELLUNG' wurde neu angelegt!", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Handles both F7 and btnEnde. It briefly flashes F7 red, plays an end sound, marks the login
    ''' as ended, and closes the form with DialogResult.Cancel.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click, btnEnde.Click
        Dim OrgC As Color = F7.BackColor
        F7.BackColor = Color.IndianRed
        ' Refresh forces a repaint before Sleep blocks the UI thread; without it the red color
        ' would never be drawn.
        Me.Refresh()
        Threading.Thread.Sleep(500)
        F7.BackColor = OrgC
        Me.Refresh()
        If AppVar.BENUTZER = "ux" Then
            ' For user "ux" the sound comes from an embedded resource. Play returns at once, so
            ' the 700 ms sleep keeps it audible until Stop cuts it off. All other users go through
            ' KASOUT.SOUND.
            Dim MySound As New System.Media.SoundPlayer()
            MySound = New System.Media.SoundPlayer(My.Resources.Audio.Pfft)
            MySound.Play() ' Async-Play
            Threading.Thread.Sleep(GL.iBSInt(700))
            MySound.Stop()
        Else
            Call KASOUT.SOUND("pfft", 0) 'endsound(wait = 0, -1 = no_wait)
        End If
        ' This status and DialogResult.Cancel are what the form hands back when it was shown with
        ' ShowDialog, which tells the caller the user quit rather than logged in.
        AppVar.LOGIN_STATUS = "ENDE"
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Styles the ucboFirma dropdown grid. Header, row and alternate-row colors come from AppFarbe,
    ''' and the marker "_nothing_" sets the color to Nothing so the grid's default is used instead
    ''' of a named color.
    ''' </summary>
    Private Sub ucboFirma_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboFirma.InitializeLayout
        Dim ColumnKey As String
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        If AppFarbe.Ueber0 = "_nothing_" Then
            e.Layout.Override.HeaderAppearance.BackColor = Nothing
        Else
            e.Layout.Override.HeaderAppearance.BackColor = Color.FromName(AppFarbe.Ueber0)
        End If
        With e.Layout.Bands(0).Override
            If AppFarbe.Zebra1 = "_nothing_" Then
                .RowAppearance.BackColor = Nothing
            Else
                .RowAppearance.BackColor = Color.FromName(AppFarbe.Zebra1)
            End If

            If AppFarbe.Zebra2 = "_nothing_" Then
                .RowAlternateAppearance.BackColor = Nothing
            Else
                .RowAlternateAppearance.BackColor = Color.FromName(AppFarbe.Zebra2)
            End If
        End With
        ' Keys are compared upper-cased, so "firma" also matches. Only FIRMA and BEZ1 remain
        ' visible and every other column is hidden. The "000" format pads the company number, so 7
        ' is shown as 007.
        For Each COL As UltraGridColumn In e.Layout.Bands(0).Columns
            ColumnKey = COL.Key.ToUpper
            Select Case ColumnKey
                Case "FIRMA"
                    COL.Header.Caption = "Firma"
                    COL.Width = 40
                    COL.Format = "000"
                    COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                Case "BEZ1"
                    COL.Header.Caption = "Bezeichnung"
                    COL.Width = 200
                    COL.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    COL.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case Else
                    COL.Hidden = True
            End Select
        Next COL
        ' Fixes the visible order to FIRMA then BEZ1, whatever order the columns have in the bound
        ' data.
        e.Layout.Bands(0).Columns.Item("FIRMA").Header.VisiblePosition = 0
        e.Layout.Bands(0).Columns.Item("BEZ1").Header.VisiblePosition = 1
    End Sub
    ''' <summary>
    ''' Plays seven sounds one after another with sleeps totalling 7000 ms (five times 1000 plus
    ''' 2000). The form is blocked on the UI thread for that time. B_ROT_Click runs the same
    ''' sequence.
    ''' </summary>
    Private Sub B_GRUEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_GRUEN.Click
        Call KASOUT.SOUND("plop", 0) 'endsound(wait = 0, -1 = no_wait)
        Call Threading.Thread.Sleep(1000)
        Call KASOUT.SOUND("blop", 0) 'endsound(wait = 0, -1 = no_wait)
        Call Threading.Thread.Sleep(1000)
        Call KASOUT.SOUND("clik", 0) 'endsound(wait = 0, -1 = no_wait)
        Call Threading.Thread.Sleep(1000)
        Call KASOUT.SOUND("tick", 0) 'endsound(wait = 0, -1 = no_wait)
        Call Threading.Thread.Sleep(1000)
        Call KASOUT.SOUND("togl", 0) 'endsound(wait = 0, -1 = no_wait)
        Call Threading.Thread.Sleep(1000)
        Call KASOUT.SOUND("Big_door_closed", 0) 'endsound(wait = 0, -1 = no_wait)
        Call Threading.Thread.Sleep(2000)
        Call KASOUT.SOUND("bomb", 0) 'endsound(wait = 0, -1 = no_wait)

    End Sub

    Private Sub B_ROT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ROT.Click
        Call KASOUT.SOUND("plop", 0) 'endsound(wait = 0, -1 = no_wait)
        Call Threading.Thread.Sleep(1000)
        Call KASOUT.SOUND("blop", 0) 'endsound(wait = 0, -1 = no_wait)
        Call Threading.Thread.Sleep(1000)
        Call KASOUT.SOUND("clik", 0) 'endsound(wait = 0, -1 = no_wait)
        Call Threading.Thread.Sleep(1000)
        Call KASOUT.SOUND("tick", 0) 'endsound(wait = 0, -1 = no_wait)
        Call Threading.Thread.Sleep(1000)
        Call KASOUT.SOUND("togl", 0) 'endsound(wait = 0, -1 = no_wait)
        Call Threading.Thread.Sleep(1000)
        Call KASOUT.SOUND("Big_door_closed", 0) 'endsound(wait = 0, -1 = no_wait)
        Call Threading.Thread.Sleep(2000)
        Call KASOUT.SOUND("bomb", 0) 'endsound(wait = 0, -1 = no_wait)

    End Sub

    ''' <summary>
    ''' Toggles the user's sound setting and saves it. The KAUSERZ row for AppVar.BENUTZER is
    ''' loaded, the TON_AUS entry inside its DATEN string is set to "F" when the box is checked or
    ''' "T" when unchecked, SoundOnOff is updated, and the row is written back through daKAUSERZ.
    ''' </summary>
    Private Sub CB_SOUND_ON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_SOUND_ON.Click
        Dim DR As DataRow
        Dim daINSERT As Odbc.OdbcCommand
        Dim daUPDATE As Odbc.OdbcCommand
        Dim daDELETE As Odbc.OdbcCommand
        Dim Daten As String

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text

            daKAUSERZ.SelectCommand = cmd
            dtKAUSERZ.Clear()
            daKAUSERZ.Fill(dtKAUSERZ)

            ' The command builder derives insert, update and delete statements from the
            ' SelectCommand set above, so the select has to be assigned and filled first. Passing
            ' True makes parameter names follow the column names.
            Dim CMDBLD As New Odbc.OdbcCommandBuilder(daKAUSERZ)
            daINSERT = CMDBLD.GetInsertCommand(True)
            daKAUSERZ.InsertCommand = daINSERT
            daUPDATE = CMDBLD.GetUpdateCommand(True)
            daKAUSERZ.UpdateCommand = daUPDATE
            daDELETE = CMDBLD.GetDeleteCommand(True)
            daKAUSERZ.DeleteCommand = daDELETE

            Daten = ""
            ' If the user has no KAUSERZ row, Rows(0) throws, or if DATEN is DBNull the conversion
            ' to String throws. Either way the method leaves quietly without saving, and no row is
            ' created.
            Try
                Daten = dtKAUSERZ.Rows(0).Item("DATEN")
            Catch ex As Exception
                Exit Sub
            End Try

            DR = dtKAUSERZ.Rows(0)
            ' When switching on, the flag is set before "togl" plays; when switching off, "pfft"
            ' plays before SoundOnOff becomes False.
            If CB_SOUND_ON.Checked = True Then
                PutItemID(Daten, "TON_AUS", "F")
                SoundOnOff = True
                Call KASOUT.SOUND("togl", 0) 'endsound(wait = 0, -1 = no_wait)
            Else
                Call KASOUT.SOUND("pfft", 0) 'endsound(wait = 0, -1 = no_wait)
                PutItemID(Daten, "TON_AUS", "T")
                SoundOnOff = False
            End If

            DR.Item("DATEN") = Daten
            DR.Item("BENUTZER") = AppVar.BENUTZER
            ' Only the changed row is sent, through the UpdateCommand generated above.
            daKAUSERZ.Update(dtKAUSERZ)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim E1 As New GL.Fehlermeldung(st, ex)
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' For user "ux" a bubbling sound plays first. The button is then tinted for 500 ms, FTP999 is
    ''' shown modally, and the login form closes once that dialog returns.
    ''' </summary>
    Private Sub B_FTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_FTP.Click
        If AppVar.BENUTZER = "ux" Then
            Call KASOUT.SOUND("bubbling", 2000)
        End If
        Dim OrgColor As Color = Me.B_FTP.BackColor
        Try
            ' All six branches, including the weekend case, set the same LightGreen color, so the
            ' tint does not depend on the weekday.
            If Date.Today.DayOfWeek.ToString = "Monday" Then
                Me.B_FTP.BackColor = Color.LightGreen
                Me.Refresh()
            ElseIf Date.Today.DayOfWeek.ToString = "Tuesday" Then
                Me.B_FTP.BackColor = Color.LightGreen
                Me.Refresh()
            ElseIf Date.Today.DayOfWeek.ToString = "Wednesday" Then
                Me.B_FTP.BackColor = Color.LightGreen
                Me.Refresh()
            ElseIf Date.Today.DayOfWeek.ToString = "Thursday" Then
                Me.B_FTP.BackColor = Color.LightGreen
                Me.Refresh()
            ElseIf Date.Today.DayOfWeek.ToString = "Friday" Then
                Me.B_FTP.BackColor = Color.LightGreen
                Me.Refresh()
            Else            'Alles, aber kein Arbeitstag
                Me.B_FTP.BackColor = Color.LightGreen
                Me.Refresh()
            End If
        Catch ex As Exception
        End Try
        System.Threading.Thread.Sleep(500)
        Me.B_FTP.BackColor = OrgColor
        Me.Refresh()
        Dim FTPDLG2 As New FTP999
        FTPDLG2.ShowInTaskbar = True
        Try
            FTPDLG2.ShowDialog()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim E1 As New GL.Fehlermeldung(st, ex)
        Finally
            ' Dispose runs in Finally, so the dialog is released even when ShowDialog throws;
            ' Me.Close below then runs in every case.
            FTPDLG2.Dispose()
        End Try
        Me.Close()
    End Sub
    ''' <summary>
    ''' Opens BIS990 modally, disposes it afterwards, then closes the login form whatever the
    ''' dialog's result was.
    ''' </summary>
    Private Sub B_BIS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_BIS.Click
        Dim BIS99 As New BIS990
        BIS99.ShowInTaskbar = True
        Try
            BIS99.ShowDialog()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim E1 As New GL.Fehlermeldung(st, ex)
        Finally
            BIS99.Dispose()
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads the KASFIT row for AppVar.FIRMA and copies its 16 *_FIRMA columns into same-named
    ''' fields through iBSInt. It then opens KABRK300 modally and closes the login form.
    ''' </summary>
    Private Sub B_380_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_380.Click
        Dim cmd As New Odbc.OdbcCommand
        Dim da As New Odbc.OdbcDataAdapter
        Dim dt As New Data.DataTable

        Try
            cmd.Connection = cnnKAIBS
            cmd.CommandText = "SELECT * FROM KASFIT " _
                & "WHERE FIRMA = ? "
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
            cmd.CommandType = CommandType.Text

            da.SelectCommand = cmd
            da.Fill(dt)

            ' With no matching row, ASKText is built as a one-button message: text T0, blank T1 to
            ' T5, button B0 "OK", blank B1 to B5 and BI "F". ASK shows it. Exit Try only leaves
            ' the block, so KABRK300 still opens afterwards with the *_FIRMA fields unchanged.
            If dt.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Firma '" & AppVar.FIRMA & "' nicht gefunden !")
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
                Exit Try
            End If

            ' Fields are assigned one by one. If a column is missing, Item throws at that point:
            ' fields before it already hold new values, later ones keep their old values, and the
            ' catch reports the error.
            PR_FIRMA = iBSInt(dt.Rows(0).Item("PR_FIRMA"))
            SD_FIRMA = iBSInt(dt.Rows(0).Item("SD_FIRMA"))
            MA_FIRMA = iBSInt(dt.Rows(0).Item("MA_FIRMA"))
            KT_FIRMA = iBSInt(dt.Rows(0).Item("KT_FIRMA"))
            FA_FIRMA = iBSInt(dt.Rows(0).Item("FA_FIRMA"))
            US_FIRMA = iBSInt(dt.Rows(0).Item("US_FIRMA"))
            EH_FIRMA = iBSInt(dt.Rows(0).Item("EH_FIRMA"))
            ZB_FIRMA = iBSInt(dt.Rows(0).Item("ZB_FIRMA"))
            PA_FIRMA = iBSInt(dt.Rows(0).Item("PA_FIRMA"))
            KA_FIRMA = iBSInt(dt.Rows(0).Item("KA_FIRMA"))
            GE_FIRMA = iBSInt(dt.Rows(0).Item("GE_FIRMA"))
            LO_FIRMA = iBSInt(dt.Rows(0).Item("LO_FIRMA"))
            TL_FIRMA = iBSInt(dt.Rows(0).Item("TL_FIRMA"))
            GW_FIRMA = iBSInt(dt.Rows(0).Item("GW_FIRMA"))
            ST_FIRMA = iBSInt(dt.Rows(0).Item("ST_FIRMA"))
            UV_FIRMA = iBSInt(dt.Rows(0).Item("UV_FIRMA"))

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim E1 As New GL.Fehlermeldung(st, ex)
        Finally
            cmd.Dispose()
        End Try

        ' This step runs after any of the paths above (found, not found or exception), because
        ' nothing returns from the method before it.
        Dim KABRK300ab As New KABRK300
        KABRK300ab.ShowInTaskbar = True
        Try
            KABRK300ab.ShowDialog()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim E1 As New GL.Fehlermeldung(st, ex)
        Finally
            KABRK300ab.Dispose()
        End Try
        Me.Close()
    End Sub
End Class
