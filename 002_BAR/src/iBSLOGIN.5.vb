' Runs the two-step login behind the F8 button: the first click checks the user and switches the
' form to company selection, and a later click takes the chosen company, runs the database,
' release and printer checks and closes the dialog with OK. AppVar.LOGIN_STATUS carries the step
' between clicks, moving from BENUTZER to FIRMA and then to OK. After either step, a start file
' named by the first command-line argument may have LL20 replaced with LL22, followed by a notice.
' L_CHECK_DB picks the database check by AppVar.DBIBS_DBTYP.
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Public Class iBSLOGIN
    Inherits iBSForm

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click

        ' Keeps the button's current colour so it can be restored at the end of the flash below.
        Dim gelb As System.Drawing.Color = F8.BackColor

        Try
            ' DayOfWeek.ToString returns the English member name on every culture, so these
            ' comparisons do not depend on language settings. Every branch sets the same colour.
            If Date.Today.DayOfWeek.ToString = "Monday" Then
                F8.BackColor = Color.LightGreen
                Refresh()
            ElseIf Date.Today.DayOfWeek.ToString = "Tuesday" Then
                F8.BackColor = Color.LightGreen
                Refresh()
            ElseIf Date.Today.DayOfWeek.ToString = "Wednesday" Then
                F8.BackColor = Color.LightGreen
                Refresh()
            ElseIf Date.Today.DayOfWeek.ToString = "Thursday" Then
                F8.BackColor = Color.LightGreen
                Refresh()
            ElseIf Date.Today.DayOfWeek.ToString = "Friday" Then
                F8.BackColor = Color.LightGreen
                Refresh()
            Else
                F8.BackColor = Color.LightGreen
                Refresh()
            End If

        Catch ex As Exception

        End Try


        ' Blocks the UI thread for half a second so the green just painted by Refresh stays
        ' visible.
        System.Threading.Thread.Sleep(500)

        Try
            If Date.Today.DayOfWeek.ToString = "Monday" Then
                ' FTAbs gets the same value on every weekday.
                FTAbs = Color.DarkBlue
            ElseIf Date.Today.DayOfWeek.ToString = "Tuesday" Then
                FTAbs = Color.DarkBlue
            ElseIf Date.Today.DayOfWeek.ToString = "Wednesday" Then
                FTAbs = Color.DarkBlue
            ElseIf Date.Today.DayOfWeek.ToString = "Thursday" Then
                FTAbs = Color.DarkBlue
            ElseIf Date.Today.DayOfWeek.ToString = "Friday" Then
                FTAbs = Color.DarkBlue
            Else
                FTAbs = Color.DarkBlue
            End If

        Catch ex As Exception

        End Try

        F8.BackColor = gelb
        Refresh()



        ' Declared outside the Try so that Finally can close and dispose the dialog, even when
        ' Exit Sub leaves early at the rejected password check.
        Dim Dialog As GLPWDVERW = Nothing

        Try

            ' First step. The user and password have not been accepted yet.
            If AppVar.LOGIN_STATUS = "BENUTZER" Then

                CB_ALF.Hide()
                CB_111.Hide()
                CB_HOE.Hide()
                CB_PFO.Hide()
                LB_ANZ.Show()
                LB_ANZ.Text = "Benutzerprüfung aktiv..."
                Refresh()
                System.Threading.Thread.Sleep(1)

                ' Success is read back from AppVar.LOGIN_STATUS. Only a change to FIRMA continues;
                ' any other value ends in the error message below.
                Pruefen_Benutzer()

                If AppVar.LOGIN_STATUS = "FIRMA" Then

                    Dialog = New GLPWDVERW
                    Dialog.Eingangsdaten("CHECK")
                    Dialog.ShowDialog()

                    ' On any return code other than OK, the status goes back to BENUTZER so the
                    ' next click repeats the user check. Exit Sub also skips the command-line
                    ' block at the end.
                    If Dialog.RueckRCode <> "OK" Then
                        AppVar.LOGIN_STATUS = "BENUTZER"
                        Exit Sub
                    End If

                    ' Locking the credentials and focusing the company box readies the form for
                    ' the second click, which takes the FIRMA branch.
                    txtBenutzer.Enabled = False
                    txtPasswort.Enabled = False
                    ucboFirma.Enabled = True
                    ucboFirma.Focus()

                    Laden_ucboFirma()

                    ' Colours the three group boxes by weekday. Saturday and Sunday fall to Else,
                    ' where GB_1 turns black and the other two turn blanched almond.
                    Try
                        '###############################################################
                        If Date.Today.DayOfWeek.ToString = "Monday" Then
                            GB_1.Appearance.BackColor = Color.Green
                            GB_2.Appearance.BackColor = Color.Green
                            GB_3.Appearance.BackColor = Color.Green

                        ElseIf Date.Today.DayOfWeek.ToString = "Tuesday" Then
                            GB_1.Appearance.BackColor = Color.Bisque
                            GB_2.Appearance.BackColor = Color.Bisque
                            GB_3.Appearance.BackColor = Color.Bisque

                        ElseIf Date.Today.DayOfWeek.ToString = "Wednesday" Then
                            GB_1.Appearance.BackColor = Color.Brown
                            GB_2.Appearance.BackColor = Color.Brown
                            GB_3.Appearance.BackColor = Color.Brown

                        ElseIf Date.Today.DayOfWeek.ToString = "Thursday" Then
                            GB_1.Appearance.BackColor = Color.YellowGreen
                            GB_2.Appearance.BackColor = Color.YellowGreen
                            GB_3.Appearance.BackColor = Color.YellowGreen

                        ElseIf Date.Today.DayOfWeek.ToString = "Friday" Then
                            GB_1.Appearance.BackColor = Color.Blue
                            GB_2.Appearance.BackColor = Color.Blue
                            GB_3.Appearance.BackColor = Color.Blue

                        Else
                            GB_1.Appearance.BackColor = Color.Black
                            GB_2.Appearance.BackColor = Color.BlanchedAlmond
                            GB_3.Appearance.BackColor = Color.BlanchedAlmond
                        End If

                    Catch ex As Exception

                    End Try

                    If AppVar.BENUTZER = "ux" Then
                        B_AUFZU.PerformClick()

                        F8.BackColor = Color.LightGreen
                        Refresh()
                        System.Threading.Thread.Sleep(300)

                        ' Here the button is reset to F8_FARBE_H rather than to the colour saved
                        ' at the start.
                        F8.BackColor = F8_FARBE_H
                        Refresh()
                        System.Threading.Thread.Sleep(100)
                    End If

                Else
                    MessageBox.Show("Fehler beim Anmelden (" & txtBenutzer.Text & ")", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            ElseIf AppVar.LOGIN_STATUS = "FIRMA" Then

                ' CInt throws on a non-numeric cell. The outer Catch then reports the error, and
                ' DialogResult stays unset.
                AppVar.FIRMA = CInt(ucboFirma.ActiveRow.Cells("FIRMA").Value)
                ' The status is OK from here on, even if a later check throws.
                AppVar.LOGIN_STATUS = "OK"
                If AppVar.FIRMA <> LetzteEinlogFirma Then
                    ' The company is stored only when it differs from LetzteEinlogFirma.
                    SpeichernEinlogFirma(AppVar.VERFAHREN, AppVar.BENUTZER, AppVar.FIRMA)
                End If
                AppVar.MENNAME = RTrim(ucboFirma.ActiveRow.Cells("MENNAME").Value.ToString)
                Dim tmpuserlevel As Integer
                ' A level of 7 or more sets ADMINISTRATOR. For example, "7" sets it and "6" leaves
                ' it as it was. A non-numeric value leaves it untouched, and nothing here resets
                ' it to False.
                If Integer.TryParse(ucboFirma.ActiveRow.Cells("USERLEVEL").Value.ToString, tmpuserlevel) Then
                    If tmpuserlevel >= 7 Then
                        AppVar.ADMINISTRATOR = True
                    End If
                End If
                ' In VB, Nothing compares equal to "". A cell of only blanks becomes "" after
                ' RTrim and so falls back to STANDARD.
                If AppVar.MENNAME = "" OrElse AppVar.MENNAME = Nothing Then AppVar.MENNAME = "STANDARD"

                ' The database, release and printer checks run while the dialog is shown, and
                ' DialogResult is set after them: setting it fires FormClosing at once under Mono,
                ' which closes the DBIBS connection that the checks use.
                L_CHECK_DB()
                ' If any of these checks throws, control jumps to the outer Catch and the form
                ' stays open.
                L_REL_PRU()
                L_CHECK_STL()

                LB_ANZ.Text = "Suche Standarddrucker..."
                Refresh()

                Dim Standarddrucker As String

                Try
                    ' A new PrinterSettings refers to the system default printer. Its PrinterName
                    ' is empty when no default is set.
                    Dim MOD_PrinterSettings As New System.Drawing.Printing.PrinterSettings
                    Standarddrucker = MOD_PrinterSettings.PrinterName
                    If Standarddrucker = "" Then
                        ASKText = ""
                        ' ASKText starts empty, so every key from T0 to T5 and from B0 to B5 is
                        ' written, the unused ones with empty strings.
                        PutItemID(ASKText, "T0", "Es wurde kein Standarddrucker gefunden!")
                        PutItemID(ASKText, "T1", "Wenden Sie sich bitte an Ihren Systemadministrator!")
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
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Es gibt ein Problem beim Prüfen des Standarddruckers!")
                    PutItemID(ASKText, "T1", "Eine erweiterte Fehlermeldung kommt anschließend.")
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

                    ' The detailed report follows the notice, as the notice's second line
                    ' announces.
                    Dim MyFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                End Try
                ' This is reached after the printer check whether it succeeded, warned or failed.
                DialogResult = Windows.Forms.DialogResult.OK

            End If

            ' Clears the status text after either branch, and also when LOGIN_STATUS matched
            ' neither branch.
            LB_ANZ.Text = ""
            Refresh()

        Catch ex As Exception
            Dim MyFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not Dialog Is Nothing Then
                Dialog.Close()
                Dialog.Dispose()
            End If
        End Try

        Try
            ' Element 0 is the program path, so the start file is the first real argument. This
            ' block runs after every click that does not leave early at Exit Sub.
            Dim Cmd() As String = Environment.GetCommandLineArgs
            If Cmd.Length >= 2 Then
                Dim content As String = IO.File.ReadAllText(Cmd(1))
                ' IndexOf returns -1 when the text is absent, so this needs a match starting at
                ' index 1 or later.
                If content.IndexOf("LL20") > 0 Then

                    Try
                        ' Replace changes every occurrence, not only the first.
                        content = content.Replace("LL20", "LL22")
                        IO.File.WriteAllText(Cmd(1), content)
                    Catch ex As Exception
                        Dim MyFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    End Try

                    ' The notice is shown even when the write above failed and was reported.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In der Start XML der Bauauftragsrechnung:")
                    PutItemID(ASKText, "T1", Cmd(1))
                    PutItemID(ASKText, "T2", "wurde auf die 'List und Label' Version '22' umgestellt!")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "Falls Sie keine angeschlossene Fibu oder Bebu haben, bitte manuell noch den Download von 'LL22_Kunde' durchführen")
                    PutItemID(ASKText, "T5", "und in das angegebene Zielverzeichnis entpacken.")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()

                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' For any database type other than ORACLE or MSS, no check runs.
    ''' </summary>
    Private Sub L_CHECK_DB()
        If AppVar.DBIBS_DBTYP = "ORACLE" Then
            L_CHECK_DB_ORA()
        ElseIf AppVar.DBIBS_DBTYP = "MSS" Then
            L_CHECK_DB_MSS()
        End If
    End Sub
End Class
