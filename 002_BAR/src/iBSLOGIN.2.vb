' Handles keys and login steps for the login form. Function keys click the matching buttons, F1
' opens a PDF named after the form, and Tab out of the password field or the company combo clicks
' F8. Pruefen_Benutzer reads the user row and checks the entered password with
' iBS_PassWort.KlarCode; on success it fills the shared AppVar user fields and sets LOGIN_STATUS
' to "FIRMA". Laden_ucboFirma loads the user's companies for the current VERFAHREN into dtFIRMA
' and preselects the company remembered in GLPARAM, else the first row.
Imports Infragistics
Imports Infragistics.Win
Imports System.Data.Odbc
Imports System.Drawing
Imports System.Diagnostics
Imports CYLARIA.ENTW.iBS

Partial Public Class iBSLOGIN
    Inherits iBSForm

#Region "F-TASTATURBELEGUNG  / F1 ..."
    ''' <summary>
    ''' F2 to F4 click their buttons but do not return True, so the key also goes on to the base
    ''' handler; F7 and F8 consume the key.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        '------ erst die abfangen, die die ganze Form betreffen ----------
        If keyData = Keys.F1 Then
            Try
                Dim MyInfo As New ProcessStartInfo()
                MyInfo.ErrorDialog = True
                ' The path is DokuVerzeichnis plus the form name plus ".PDF", so this form opens
                ' "iBSLOGIN.PDF". Shell execute opens it in the associated viewer, and ErrorDialog
                ' lets the system report a file that can't be opened; other exceptions are
                ' swallowed.
                MyInfo.FileName = AppVar.DokuVerzeichnis & "\" & Me.Name & ".PDF"
                MyInfo.UseShellExecute = True
                ' Start Process
                Process.Start(MyInfo)
            Catch ex As Exception

            End Try
            Return True

        End If

        '------ aktive Produktivfunktionstasten ------------------------------------------
        If keyData = Keys.F2 Then

            F2.PerformClick()

        End If

        If keyData = Keys.F3 Then

            F3.PerformClick()

        End If

        If keyData = Keys.F4 Then
            F4.PerformClick()

        End If

        '------ aktive Funktionstasten -----------------------------------------------------
        If keyData = Keys.F7 Then
            F7.PerformClick()
            Return True
        End If

        If keyData = Keys.F8 Then
            F8.PerformClick()
            Return True
        End If

        ' Tab from the password field submits like F8 instead of moving focus; the name is
        ' lower-cased, so its casing in the designer does not matter.
        If keyData = Keys.Tab Then
            If Me.ActiveControl.Name.ToLower = "txtpasswort" Then
                F8.PerformClick()
                Return True
            End If

        End If


        If keyData = Keys.Tab Then
            If Me.ActiveControl.Name.ToLower = "ucbofirma" Then
                F8.PerformClick()
                Return True
            End If

        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

#End Region

#Region "EVENTS  ..."

#End Region

#Region "PROZEDUREN AB  ..."
    Private Sub Laden_ucboFirma()

        Dim cmd As OdbcCommand = Nothing
        Dim dr As OdbcDataReader = Nothing
        Dim sHelp As String = ""

        Try

            ' Clearing first stops rows from piling up when the list is reloaded for another user.
            dtFIRMA.Rows.Clear()

            cmd = New OdbcCommand
            cmd.Connection = cnnDBIBS

            ' ODBC binds "?" placeholders by position, so the Add order below must match. The LEFT
            ' OUTER JOIN keeps assignments without a GLFIRMA row, and their KBEZ and BEZ1 then
            ' read as empty strings.
            cmd.CommandText = "SELECT ADFAUSER.FIRMA, ADFAUSER.USERLEVEL, " &
                              "ADFAUSER.MENNAME, GLFIRMA.KBEZ, GLFIRMA.BEZ1 " &
                              "FROM ADFAUSER " &
                              "LEFT OUTER JOIN GLFIRMA ON ADFAUSER.FIRMA = GLFIRMA.FIRMA " &
                              "WHERE ADFAUSER.VERFAHREN = ?  " &
                              " AND ADFAUSER.BENUTZER = ? " &
                              "ORDER BY ADFAUSER.FIRMA asc"
            cmd.Parameters.Clear()
            cmd.Parameters.Add(":VERFAHREN", OdbcType.Char).Value = AppVar.VERFAHREN
            cmd.Parameters.Add(":BENUTZER", OdbcType.Char).Value = RTrim(txtBenutzer.Text)

            dr = cmd.ExecuteReader
            While dr.Read
                Dim drNew As DataRow

                drNew = dtFIRMA.NewRow
                drNew.Item("FIRMA") = CInt(dr.Item("FIRMA"))
                ' FIRMA 7 with BEZ1 "Nord   " gives "007 - Nord".
                drNew.Item("DISPLAY") = CInt(dr.Item("FIRMA")).ToString("000") & " - " & RTrim(dr.Item("BEZ1").ToString)
                drNew.Item("KBEZ") = RTrim(dr.Item("KBEZ").ToString)
                drNew.Item("BEZ1") = RTrim(dr.Item("BEZ1").ToString)
                drNew.Item("USERLEVEL") = RTrim(dr.Item("USERLEVEL").ToString)
                drNew.Item("MENNAME") = RTrim(dr.Item("MENNAME").ToString)

                dtFIRMA.Rows.Add(drNew)

            End While

            dr.Close()

            cmd = New OdbcCommand
            cmd.Connection = cnnDBIBS

            cmd.CommandText = "SELECT * " &
                                "FROM GLPARAM " &
                                "WHERE FIRMA = ?  " &
                                " AND IDENT = ?  " &
                                " AND SO_NR = ? "

            cmd.Parameters.Clear()
            ' The last login is stored under company 0, IDENT "<VERFAHREN>-BENUTZER" and SO_NR set
            ' to the user name; its DATEN text holds a FIRMA item.
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
            cmd.Parameters.Add("IDENT", OdbcType.Char).Value = AppVar.VERFAHREN & "-BENUTZER"
            cmd.Parameters.Add("SO_NR", OdbcType.Char).Value = RTrim(txtBenutzer.Text)

            daGLPARAM.SelectCommand = cmd

            dtGLPARAM.Rows.Clear()
            daGLPARAM.Fill(dtGLPARAM)

            If Not dtGLPARAM Is Nothing Then
                ' Only exactly one row is used; none or several leave LetzteEinlogFirma as it was.
                If dtGLPARAM.Rows.Count = 1 Then
                    If GL.UFModule.GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString, "FIRMA", sHelp) = True Then
                        ' If TryParse fails, it sets LetzteEinlogFirma to 0, which leads to the
                        ' first-row branch below.
                        Integer.TryParse(sHelp, LetzteEinlogFirma)
                    End If
                End If
            End If

            If LetzteEinlogFirma > 0 Then
                ' The remembered company is only preselected if it is among this user's rows. With
                ' no rows at all, Rows(0) throws and the catch shows the missing-company message.
                If dtFIRMA.Select("FIRMA=" & LetzteEinlogFirma).Length = 1 Then
                    ucboFirma.Value = LetzteEinlogFirma
                Else
                    ucboFirma.ActiveRow = ucboFirma.Rows(0)
                End If
                dtFIRMA.DefaultView.RowFilter = ""
            Else
                ucboFirma.ActiveRow = ucboFirma.Rows(0)
            End If

        Catch ex As Exception
            Dim Msg As GL.Fehlermeldung = New GL.Fehlermeldung(New StackTrace(), ex)
            Msg = Nothing
            ' Every exception in the block ends here, database errors included, and all of them
            ' show this same message naming AppVar.BENUTZER.
            MessageBox.Show("Für den Benutzer '" & AppVar.BENUTZER & "' fehlt die Firmennummer", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Finally
            '------ Reader schliessen -------
            If Not dr Is Nothing Then
                ' Closing the reader before disposing the command frees the connection for the
                ' next query.
                If dr.IsClosed = False Then dr.Close()
            End If
            If Not cmd Is Nothing Then cmd.Dispose()
            dr = Nothing
            cmd = Nothing

        End Try


    End Sub

    Private Sub Pruefen_Benutzer()

        Dim sPW_1 As String
        Dim sPW_2 As String

        ' StartMerker stays True through the check and L_HOLE_BE, and is reset only after both.
        StartMerker = True

        sPW_1 = ""
        sPW_2 = ""

        Try
            Cursor = Cursors.WaitCursor

            Dim dr As DataRow = GL.DBZugriff.GetADUSER_1ROW(txtBenutzer.Text.TrimEnd)
            ' BENUTZER is cleared up front, so an unknown user or a wrong password leaves it empty
            ' and LOGIN_STATUS unchanged.
            AppVar.BENUTZER = ""

            If Not dr Is Nothing Then
                sPW_1 = txtPasswort.Text
                sPW_2 = dr.Item("PASSWORT").ToString.TrimEnd

                Dim ObjPass As New iBS_PassWort

                ' The entered text is passed untrimmed, while the stored password has its trailing
                ' blanks removed.
                If ObjPass.KlarCode(sPW_1, sPW_2) Then
                    AppVar.LOGIN_STATUS = "FIRMA"
                    AppVar.BENUTZER = txtBenutzer.Text.TrimEnd
                    AppVar.BENUTZERNAME = dr.Item("NAME").ToString.TrimEnd
                    If GL.GLModule.iBSBool(dr.Item("KZ_ADMIN")) Then
                        AppVar.ADMINISTRATOR = True
                    Else
                        AppVar.ADMINISTRATOR = False
                    End If
                End If

            End If

        Catch ex As Exception
            MessageBox.Show("Fehler beim Lesen des Benutzersatzes [" & ex.Message & "]", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            Cursor = Cursors.Default

        End Try

        ' L_HOLE_BE runs whether the login succeeded or not, even after an exception.
        L_HOLE_BE()
        StartMerker = False

    End Sub

#End Region

End Class
