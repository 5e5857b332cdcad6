' Handles menu and window events for this part of the KABPO113 form. Menu entries switch the H_ME
' unit list and the SF_MENGE quantity field, a modal form is kept from being minimized, and a
' batch run rewrites the long texts of every position in the current project so that lines made of
' a single umlaut are joined into the surrounding text. Every message goes through ASK: ASKText is
' built with PutItemID, DollarStatus is reset to 0 first and read back afterwards. The batch run
' fills dtKABPOS through daKABPOS, writes each row back at once, collects failures in dtPROTO and
' nrPROTO, and ends with L_ANZ_OZ(LEPO).
Imports GL.UFModule
Imports CYLARIA.ENTW.iBS
Imports combit.ListLabel27
Imports Infragistics.Win.UltraWinGrid
Imports iBS = CYLARIA.ENTW.iBS

Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_ME_WE_Click(sender As Object, e As EventArgs) Handles tsm_ME_WE.Click


        ' Checking this entry unchecks the GR and KL entries and empties H_ME. Unchecking it
        ' refills H_ME from Lese_Mengeneinheiten, with the ME column as both display text and
        ' value.
        If tsm_ME_WE.Checked Then
            tsm_ME_GR.Checked = False
            tsm_ME_KL.Checked = False
            H_ME.DataSource = Nothing
        Else
            H_ME.DataSource = Lese_Mengeneinheiten()
            H_ME.DisplayMember = "ME"
            H_ME.ValueMember = "ME"
        End If

        ' A menu click closes the drop-downs, so the parent and then the submenu are reopened in
        ' this order to leave the user where they were.
        tsm_OPTIONEN.ShowDropDown()
        tsm_ME.ShowDropDown()

    End Sub

    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

        ' Only a modal instance is held back from minimizing; a modeless one may minimize.
        If Not Me.Modal Then Exit Sub

        If Me.WindowState = FormWindowState.Minimized Then

            ' ASKText describes the dialog: T0 to T5 are text lines, B0 to B5 are button captions
            ' and BI is a one-letter icon code.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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

            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            ' Restoring the window raises SizeChanged again, but WindowState is then Normal, so no
            ' second message appears.
            Me.WindowState = FormWindowState.Normal
        End If

    End Sub

    Private Sub tsm_TXANZ_HINWEIS_Click(sender As Object, e As EventArgs) Handles tsm_TXANZ_HINWEIS.Click

        ' Only reopens the options menu so it stays visible after this entry is clicked.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_RTF_UM_Click(sender As Object, e As EventArgs) Handles tsm_RTF_UM.Click
        ASKText = ""
        PutItemID(ASKText, "T0", "Die Langtexte werden dahingehend überprüft, ob es Zeilen gibt, die nur aus einem einzigen")
        PutItemID(ASKText, "T1", "Umlaut bestehen.")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "Falls ja, wird der Zeilenvorschub davor und dahinter entfernt.")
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

        ' A DollarStatus above 1 after the confirmation returns before anything is read or
        ' changed.
        If DollarStatus > 1 Then Exit Sub

        Dim cmdSELECT As Odbc.OdbcCommand

        'PROTO bilden
        dtPROTO = New DataTable("PROTO")
        ' dtPROTO holds one text line per failed position, and nrPROTO counts them; that count
        ' chooses the closing message and whether a protocol file is written.
        dtPROTO.Columns.Add("TEXT", GetType(String))
        nrPROTO = 0

        cmdSELECT = New Odbc.OdbcCommand
        cmdSELECT.Parameters.Clear()
        cmdSELECT.Connection = cnnPGMKAIBS
        ' Reads every position of company PR_FIRMA and project PROJEKT_NR, ordered by OZ, so the
        ' status text follows position order.
        cmdSELECT.CommandText _
        = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?" _
        & " ORDER BY OZ"
        cmdSELECT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        cmdSELECT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
        cmdSELECT.CommandType = CommandType.Text
        daKABPOS.SelectCommand = cmdSELECT
        dtKABPOS = New DataTable
        daKABPOS.Fill(dtKABPOS)

        If dtKABPOS.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Positionen im Projekt vorhanden!")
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

            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        Else

            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            Dim LANG$ = ""
            Dim OLANG$ = ""

            Dim lengthOLANG As Integer = 0
            Dim PBII As Integer = 0

            For kk As Integer = 0 To dtKABPOS.Rows.Count - 1

                ' The progress bar is stepped at an interval that depends on the row count. Below
                ' 50 rows PBII is always 0, so it steps on every row after the first; with 300
                ' rows it steps at kk = 50, 100, 150, 200 and 250.
                If dtKABPOS.Rows.Count < 50 Then
                    PBII = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    PBII = kk Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    PBII = kk Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    PBII = kk Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    PBII = kk Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    PBII = kk Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    PBII = kk Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    PBII = kk Mod 500
                Else
                    PBII = kk Mod 1000
                End If

                If PBII = 0 And kk > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & kk & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                ' KAS113_LSHIFT fills the G_ fields from the row's OZ. Here only G_DROZ is used,
                ' as the position label in the status text and in protocol lines.
                KAS113_LSHIFT(dtKABPOS.Rows(kk)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                iBS_SetStatusText("Position: " & G_DROZ)

                Me.Refresh()

                Try

                    ' A DBNull in LANG fails the string conversion, and the outer Catch skips that
                    ' row without a protocol entry.
                    LANG = dtKABPOS.Rows(kk)("LANG")            'LANGTEXT

                    OLANG = LANG
                    If LANG <> "" Then

                        'mögliche Umlaute an Position 2 bearbeiten
                        lengthOLANG = LANG.Length
                        ' The first character is copied unchecked, so a break pattern starting at
                        ' index 0 is never collapsed.
                        OLANG = LANG.Substring(0, 1)
                        ' The loop runs to lengthOLANG, one past the last index. That final
                        ' Substring throws, and the inner Catch ends the loop.
                        For zz = 1 To lengthOLANG

                            Try
                                ' Looks for CR, any character, an umlaut or ß, then CR at zz to
                                ' zz+3. For "abc" CR LF "ä" CR LF "def", the match at zz = 3
                                ' yields "abcädef". The zz+3 guard keeps every Substring inside
                                ' the string.
                                If zz + 3 < lengthOLANG AndAlso (LANG.Substring(zz, 1) = vbCr And LANG.Substring(zz + 3, 1) = vbCr _
                                And (LANG.Substring(zz + 2, 1) = "ä" Or LANG.Substring(zz + 2, 1) = "ö" Or LANG.Substring(zz + 2, 1) = "ü" _
                                    Or LANG.Substring(zz + 2, 1) = "Ä" Or LANG.Substring(zz + 2, 1) = "Ö" Or LANG.Substring(zz + 2, 1) = "Ü" Or LANG.Substring(zz + 2, 1) = "ß")) Then
                                    OLANG &= LANG.Substring(zz + 2, 1)
                                    ' Together with Next's own step, zz moves on by five. That
                                    ' drops both CRs and the characters at zz+1 and zz+4, whatever
                                    ' they hold.
                                    zz += 4
                                Else
                                    OLANG &= LANG.Substring(zz, 1)
                                End If
                            Catch ex As Exception
                                Exit For
                            End Try
                        Next
                    End If
                    ' The text is written back even when no pattern was found.
                    dtKABPOS.Rows(kk)("LANG") = OLANG

                    Try

                        ' Update sends every pending change in the table, not just row kk. A row
                        ' whose update failed is reverted, so it is not sent again on later calls.
                        daKABPOS.Update(dtKABPOS)

                    Catch ex As Exception

                        'ERROR
                        nrPROTO += 1
                        drPROTO = dtPROTO.NewRow
                        ' The protocol line names the position by its G_DROZ label.
                        drPROTO("TEXT") = "Umlautnormierung [Update] fehlgeschlagen an Position: " & G_DROZ
                        dtPROTO.Rows.Add(drPROTO)
                        dtKABPOS.Rows(kk).RejectChanges()
                        'ERROR
                    End Try
                Catch ex As Exception
                End Try
            Next

            L_PB_ANZ("AUS", 0)
            iBS_SetStatusText("")
            Me.Refresh()
            Cursor.Current = Cursors.Arrow

            If nrPROTO = 0 Then

                ASKText = ""
                ' The count is every row read, including rows skipped by the outer Catch and rows
                ' whose text did not change.
                PutItemID(ASKText, "T0", "Es wurden '" & dtKABPOS.Rows.Count & "' Positionen normiert.")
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

                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()

            Else

                ASKText = ""
                PutItemID(ASKText, "T0", "Es wurden '" & nrPROTO & "' Fehler festgestellt!")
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


                'PROTOKOLL erzeugen
                Dim PROTOFILE = TMPDIR & "\Umlaut_Normierung_" & AppVar.BENUTZER & ".txt"

                ' The file goes to TMPDIR under the user's BENUTZER name, and CreateText replaces
                ' the previous run's file.
                Dim objWriter As System.IO.StreamWriter = System.IO.File.CreateText(PROTOFILE)
                objWriter.Write("Protokoll RTF Normierung vom " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)

                For Each PROTOTXT As DataRow In dtPROTO.Rows
                    objWriter.Write(PROTOTXT("TEXT") & vbCrLf)
                Next

                objWriter.Close()

                ' Opens the protocol in Notepad without waiting for it to close.
                Process.Start("notepad.exe", PROTOFILE)
            End If

            ' Runs after both outcomes, but only when the project had positions.
            L_ANZ_OZ(LEPO)


        End If

    End Sub

    Private Sub tsm_SF_MENGE_Click(sender As Object, e As EventArgs) Handles tsm_SF_MENGE.Click

        ' The label and the quantity field are shown or hidden together, following the check
        ' state.
        If tsm_SF_MENGE.Checked Then
            LB_SF_MENGE.Visible = True
            SF_MENGE.Visible = True
        Else
            LB_SF_MENGE.Visible = False
            SF_MENGE.Visible = False
        End If

    End Sub


End Class
