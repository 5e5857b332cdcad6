' Handles part of the invoice form's work: it registers the current program and user in KAVOR,
' runs the three, six and twelve month checkboxes and their toolbar searches, opens the user,
' company and bank dialogs, and offers the highest stored invoice number of a document circle as
' its new base number. The checkbox handlers share the form fields ebene and AKT_FELD with the
' rest of the class. Entering a box moves ebene from 1 to 2 and calls L_SCHALTEN, and leaving a
' checked box clears the other two. Messages are built into ASKText with PutItemID and shown by
' ASK, which reports back through DollarStatus. Database work runs through ODBC commands on
' cnnPGMKAIBS or cnnPGMDBIBS and fills the form's data adapters and tables.
Imports Infragistics.Win.UltraWinToolbars
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Documents.Excel
Imports System
Imports Infragistics
Imports Infragistics.Win.FormattedLinkLabel
Imports combit.ListLabel
Imports Aloaha.ZUGFeRD
Imports GL

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads the KAVOR rows for AppVar.PROGRAMM and AppVar.BENUTZER into dtKAVOR and prepares
    ''' daKAVOR to write them back. A database error is not passed on: it ends in an information
    ''' message naming the user, and the caller carries on.
    ''' </summary>
    Private Sub L_ANMELDEN()
        Dim cmdGen As New OdbcCommand
        cmdGen.Parameters.Clear()
        Try
            cmdGen.Connection = cnnPGMKAIBS
            cmdGen.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdGen.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = AppVar.PROGRAMM
            cmdGen.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdGen.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdGen
            ' Clearing first keeps rows from an earlier fill from mixing with this one.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives insert, update and delete statements from the select above, and
            ' True names their parameters after the columns. daKAVOR.Update below needs the insert
            ' command set here.
            Dim builder As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = builder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = builder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = builder.GetDeleteCommand(True)
            ' The table holds the rows read for this program and user. A start entry is added and
            ' written back only when there are none, so an existing registration is not
            ' duplicated.
            If dtKAVOR.Rows.Count = 0 Then
                Dim newrow As DataRow = dtKAVOR.NewRow
                ' PROGRAMM and BENUTZER get the same key values the select used, so the next call
                ' finds this row and adds no second one.
                newrow.Item("DRVOR") = "(ALF) Programmstart"
                newrow.Item("PROGRAMM") = AppVar.PROGRAMM
                newrow.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(newrow)
                daKAVOR.Update(dtKAVOR)
            End If
        Catch ex As Exception
            ' Texts go into T0 to T5 and button captions into B0 to B5 of ASKText, and unused
            ' slots are set empty. Only B0 is filled, so the message has a single OK button, BI is
            ' set to 'I', and DollarStatus is reset before ASK shows it.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Anmelden des Benutzer's: " & AppVar.BENUTZER)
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
        Finally
        End Try
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------'
    'FENSTER - Grundgerüst'!
    Private Sub tsm_INFO_I_Click(sender As Object, e As EventArgs) Handles tsm_INFO_I.Click
        ' Forwards to the main info menu item, so both entries run the same handler.
        Me.tsm_INFO.PerformClick()
    End Sub

    Private Sub tsm_I_Valnolio_Click(sender As Object, e As EventArgs) Handles tsm_I_Valnolio.Click, tsm_I_Höhne.Click
        ' Each of these four handlers serves two menu items, and all four start the same address
        ' through the shell.
        Process.Start("http://www.edv-hoehne.example/")
    End Sub
    Private Sub tsm_I_Miberen_Click(sender As Object, e As EventArgs) Handles tsm_I_Miberen.Click, tsm_I_Breukel.Click
        Process.Start("http://www.edv-hoehne.example/")
    End Sub
    Private Sub tsm_I_Fenrivia_Click(sender As Object, e As EventArgs) Handles tsm_I_Fenrivia.Click, tsm_I_Bumb.Click
        Process.Start("http://www.edv-hoehne.example/")
    End Sub
    Private Sub tsm_I_Beck_Click(sender As Object, e As EventArgs) Handles tsm_I_Beck.Click, tsm_I_Galdavel.Click
        Process.Start("http://www.edv-hoehne.example/")
    End Sub

    ''' <summary>
    ''' Entering a period box does nothing more while ebene is above 2. At 1, ebene is raised to 2
    ''' and L_SCHALTEN runs before AKT_FELD records this box; at 2, only the field name, the status
    ''' text and the highlight change.
    ''' </summary>
    Private Sub CB_M03_Enter(sender As Object, e As EventArgs) Handles CB_M03.Enter
        'RICHTUNG ===========================================================================================v
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then ebene = 2 : L_SCHALTEN()
        AKT_FELD = "CB_M03"
        'TEXTE ==============================================================================================v
        Me.iBS_SetStatusText("Aktiviert: Dieses ist eine '" & "3" & "' Monatsrechnung.")
        ' Refresh repaints at once, so the status text is visible before further input is handled.
        Me.Refresh()
        'FARBE ==============================================================================================v
        CB_M03.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Arrow and Enter keys walk the fixed field order GEWERK_NR, CB_M03, CB_M06, CB_M12,
    ''' UD_RD_TEXT, and F16 triggers F7. The other listed keys are caught but do nothing.
    ''' </summary>
    Private Sub CB_M03_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_M03.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                GEWERK_NR.Focus()
            Case Keys.Down
                CB_M06.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_M06.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Leaving clears the status line and puts the neutral grey back in place of FARBE_AKT_H.
    ''' </summary>
    Private Sub CB_M03_Leave(sender As Object, e As EventArgs) Handles CB_M03.Leave
        'TEXTE ==============================================================================================v
        Me.iBS_SetStatusText("")
        Me.Refresh()
        'FARBE ==============================================================================================v
        CB_M03.BackColor = Color.FromArgb(255, 240, 240, 240)

        ' A checked box clears the other two. For example, leaving CB_M03 checked unchecks CB_M06
        ' and CB_M12, so only CB_M03 stays set.
        If CB_M03.Checked = True Then
            CB_M06.Checked = False
            CB_M12.Checked = False
        End If

        ' A period flag on top of the CB_MONAT mark only raises a warning, with BI set to 'W'.
        ' Both boxes stay checked.
        If CB_M03.Checked = True And CB_MONAT.Checked = True Then
            'Meldung:
            ASKText = ""
            PutItemID(ASKText, "T0", "Achtung: Diese Rechnung ist bereits als Monatsrechnung gekennzeichnet!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
        End If
    End Sub

    ''' <summary>
    ''' Same entry sequence as CB_M03, for the six month box.
    ''' </summary>
    Private Sub CB_M06_Enter(sender As Object, e As EventArgs) Handles CB_M06.Enter
        'RICHTUNG ===========================================================================================v
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then ebene = 2 : L_SCHALTEN()
        AKT_FELD = "CB_M06"
        'TEXTE ==============================================================================================v
        Me.iBS_SetStatusText("Aktiviert: Dieses ist eine '" & "6" & "' Monatsrechnung.")
        Me.Refresh()
        'FARBE ==============================================================================================v
        CB_M06.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up returns to CB_M03, and Down or Enter moves on to CB_M12.
    ''' </summary>
    Private Sub CB_M06_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_M06.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_M03.Focus()
            Case Keys.Down
                CB_M12.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                CB_M12.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' Same leave sequence as CB_M03. The exclusion and the CB_MONAT warning apply to the six month
    ''' box.
    ''' </summary>
    Private Sub CB_M06_Leave(sender As Object, e As EventArgs) Handles CB_M06.Leave
        'TEXTE ==============================================================================================v
        Me.iBS_SetStatusText("")
        Me.Refresh()
        'FARBE ==============================================================================================v
        CB_M06.BackColor = Color.FromArgb(255, 240, 240, 240)

        If CB_M06.Checked = True Then
            CB_M03.Checked = False
            CB_M12.Checked = False
        End If

        If CB_M06.Checked = True And CB_MONAT.Checked = True Then
            'Meldung:
            ASKText = ""
            PutItemID(ASKText, "T0", "Achtung: Diese Rechnung ist bereits als Monatsrechnung gekennzeichnet!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
        End If
    End Sub

    ''' <summary>
    ''' Same entry sequence as CB_M03, with the status text marking the twelve month box as a yearly
    ''' invoice.
    ''' </summary>
    Private Sub CB_M12_Enter(sender As Object, e As EventArgs) Handles CB_M12.Enter
        'RICHTUNG ===========================================================================================v
        If ebene > 2 Then Exit Sub
        If ebene = 1 Then ebene = 2 : L_SCHALTEN()
        AKT_FELD = "CB_M12"
        'TEXTE ==============================================================================================v
        Me.iBS_SetStatusText("Aktiviert: Dieses ist eine '" & "12" & "' Monatsrechnung (=Jahresrechnung).")
        Me.Refresh()
        'FARBE ==============================================================================================v
        CB_M12.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Down and Enter leave the period group for UD_RD_TEXT, and Up goes back to CB_M06.
    ''' </summary>
    Private Sub CB_M12_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_M12.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                CB_M06.Focus()
            Case Keys.Down
                UD_RD_TEXT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                UD_RD_TEXT.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    ''' <summary>
    ''' The handler's name differs from its box, but it is wired to CB_M12.Leave and clears CB_M03
    ''' and CB_M06 when twelve months is checked.
    ''' </summary>
    Private Sub CB_MONAT12_Leave(sender As Object, e As EventArgs) Handles CB_M12.Leave
        'TEXTE ==============================================================================================v
        Me.iBS_SetStatusText("")
        Me.Refresh()
        'FARBE ==============================================================================================v
        CB_M12.BackColor = Color.FromArgb(255, 240, 240, 240)

        If CB_M12.Checked = True Then
            CB_M03.Checked = False
            CB_M06.Checked = False
        End If

        If CB_M12.Checked = True And CB_MONAT.Checked = True Then
            'Meldung:
            ASKText = ""
            PutItemID(ASKText, "T0", "Achtung: Diese Rechnung ist bereits als Monatsrechnung gekennzeichnet!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
        End If
    End Sub

    ''' <summary>
    ''' Runs the search with the fixed term 'm03'. SUEIN_AKTIV is off and rkanz_mit_summe is on only
    ''' while B_SUCH's click is handled, and both are put back afterwards. Nothing happens while
    ''' StartMerker is set.
    ''' </summary>
    Private Sub tsb_M03_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_M03.Click
        If StartMerker = True Then Exit Sub
        SUEIN_AKTIV = False
        rkanz_mit_summe = True
        '----------------------------------------------------------
        SUEIN.Value = "m03"
        B_SUCH.PerformClick()
        '----------------------------------------------------------
        rkanz_mit_summe = False
        SUEIN_AKTIV = True
    End Sub
    ''' <summary>
    ''' Same sequence as tsb_M03, with the term 'm06'.
    ''' </summary>
    Private Sub tsb_M06_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_M06.Click
        If StartMerker = True Then Exit Sub
        SUEIN_AKTIV = False
        rkanz_mit_summe = True
        '----------------------------------------------------------
        SUEIN.Value = "m06"
        B_SUCH.PerformClick()
        '----------------------------------------------------------
        rkanz_mit_summe = False
        SUEIN_AKTIV = True
    End Sub
    ''' <summary>
    ''' Same sequence as tsb_M03, with the term 'm12'.
    ''' </summary>
    Private Sub tsb_M12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_M12.Click
        If StartMerker = True Then Exit Sub
        SUEIN_AKTIV = False
        rkanz_mit_summe = True
        '----------------------------------------------------------
        SUEIN.Value = "m12"
        B_SUCH.PerformClick()
        '----------------------------------------------------------
        rkanz_mit_summe = False
        SUEIN_AKTIV = True
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------'
    'GLOBALE SUCH-PROGZEILE
    '-----------------------------------------------------------------------------------------------------------------------'
    Private Sub tsm_GLBENUTZER_Click(sender As Object, e As EventArgs) Handles tsm_GLBENUTZER.Click
        ' The form is disabled while the modal dialog is open and is re-enabled in Finally even if
        ' the dialog throws. An error is reported through Fehlermeldung, and focus returns to
        ' H_RNR either way.
        Cursor.Current = Cursors.WaitCursor
        Dim obj As New GLBENUTZER()
        obj.ShowInTaskbar = False
        Try
            Me.Enabled = False
            obj.ShowDialog()
            obj.Dispose()
        Catch ex As Exception
            Dim meldung As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            Me.Enabled = True
        End Try
        H_RNR.Focus()
    End Sub
    Private Sub tsm_GLFIRMA_Click(sender As Object, e As EventArgs) Handles tsm_GLFIRMA.Click
        ' Same modal dialog sequence as the user dialog, for GLFIRMA.
        Cursor.Current = Cursors.WaitCursor
        Dim obj As New GLFIRMA()
        obj.ShowInTaskbar = False
        Try
            Me.Enabled = False
            obj.ShowDialog()
            obj.Dispose()
        Catch ex As Exception
            Dim meldung As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            Me.Enabled = True
        End Try
        H_RNR.Focus()
    End Sub
    ''' <summary>
    ''' Opens the bank dialog only after checking the company record in GLFIRMA on cnnPGMDBIBS, and
    ''' a KZ_FIBU of 'E' shows a warning and stops. A missing GLFIRMA row lets the dialog open,
    ''' while a database error is reported and also stops.
    ''' </summary>
    Private Sub tsm_FIBanken_Click(sender As Object, e As EventArgs) Handles tsm_FIBanken.Click
        Dim cmdGen As New OdbcCommand
        Try
            'GL - PRÜFUNG!
            cmdGen.Parameters.Clear()
            cmdGen.Connection = cnnPGMDBIBS
            cmdGen.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
            cmdGen.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
            cmdGen.CommandType = CommandType.Text
            daGLFIRMA.SelectCommand = cmdGen
            ' A new table is made each time, so no columns or rows from an earlier read remain.
            dtGLFIRMA = New DataTable
            dtGLFIRMA.Clear()
            daGLFIRMA.Fill(dtGLFIRMA)
            If dtGLFIRMA.Rows.Count > 0 Then
                If iBSStr(dtGLFIRMA.Rows(0).Item("KZ_FIBU")).Trim = "E" Then 'E: EXTERNE FIBU!
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Sie können dieses Programm nicht aufrufen, da Sie eine angeschlossene Fianzbuchhaltung haben [-->GLFIRMA]!" & vbNewLine & vbNewLine & "Wenden Sie sich bitte an die Finanzbuchhaltung.")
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
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Dim meldung As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Finally runs on every path, including the Exit Sub statements inside Try, so the
            ' command is disposed before any return.
            If Not cmdGen Is Nothing Then cmdGen.Dispose()
        End Try
        Cursor.Current = Cursors.WaitCursor
        ' This point is reached only when the company check passed or found no row.
        Dim obj As New FIBANKEN()
        obj.ShowInTaskbar = False
        Try
            Me.Enabled = False
            obj.ShowDialog()
            obj.Dispose()
        Catch ex As Exception
            Dim meldung As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            Me.Enabled = True
        End Try
        H_RNR.Focus()
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------'
    'MACROS:
    '-----------------------------------------------------------------------------------------------------------------------'

    Private Sub CB_M03_Click(sender As Object, e As EventArgs) Handles CB_M03.Click
        ' The Leave handler applies the full exclusion. Here, only a checked CB_M12 causes a
        ' reaction, and it is unchecked together with CB_M06.
        If CB_M12.Checked = True Then
            CB_M06.Checked = False
            CB_M12.Checked = False
        End If
    End Sub

    Private Sub CB_M06_Click(sender As Object, e As EventArgs) Handles CB_M06.Click
        If CB_M12.Checked = True Then
            CB_M03.Checked = False
            CB_M12.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Checking the twelve month box clears the other two at once, without waiting for Leave.
    ''' </summary>
    Private Sub CB_M12_Click(sender As Object, e As EventArgs) Handles CB_M12.Click
        If CB_M12.Checked = True Then
            CB_M03.Checked = False
            CB_M06.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Offers the highest invoice number of type R stored in KABRKO for a year and document circle
    ''' as the new base number RNR in KASBKR. The select sorts by NUMMER descending, so row 0 holds
    ''' the candidate: with rows 1041 and 1040, the question names 1041. Both ByRef arguments are
    ''' only read.
    ''' </summary>
    Private Sub L_BASIS_RNR(ByRef _jahr As Integer, ByRef _bkr_ As Integer)
        Dim selcmd As New OdbcCommand
        selcmd.Parameters.Clear()
        selcmd.Connection = cnnPGMKAIBS
        selcmd.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? ORDER BY NUMMER DESC"
        selcmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ALF_FNR
        selcmd.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "R"
        selcmd.Parameters.Add("JAHR", Odbc.OdbcType.Int).Value = _jahr
        selcmd.Parameters.Add("BKR", Odbc.OdbcType.Int).Value = _bkr_
        selcmd.CommandType = CommandType.Text
        daKABRKO.SelectCommand = selcmd
        dtKABRKO = New DataTable
        ' A failed fill is ignored. The table then has no rows, and the next line ends the method
        ' without asking.
        Try
            daKABRKO.Fill(dtKABRKO)
        Catch ex As Exception
        End Try
        If dtKABRKO.Rows.Count = 0 Then Exit Sub
        '-----------------------------------------
        Dim AKT_KASBKR As String = ""
        Dim selfrma As New OdbcCommand
        Try
            selfrma.Connection = cnnPGMKAIBS
            selfrma.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? AND JAHR = ? AND BKR = ?"
            selfrma.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
            selfrma.Parameters.Add("JAHR", Odbc.OdbcType.Int).Value = _jahr
            selfrma.Parameters.Add("BKR", Odbc.OdbcType.Int).Value = _bkr_
            selfrma.CommandType = CommandType.Text
            daKASBKR.SelectCommand = selfrma
            dtKASBKR = New DataTable
            daKASBKR.Fill(dtKASBKR)
            If dtKASBKR.Rows.Count > 0 Then
                ' A nonzero RNR15 is shown in place of RNR. With RNR 1200 and RNR15 0 the line
                ' reads 1200; with RNR15 1500 it reads 1500.
                If iBSLng(dtKASBKR.Rows(0).Item("RNR15")) = 0 Then
                    AKT_KASBKR = "Aktuelle Basisrechnungsnummer = " & dtKASBKR.Rows(0).Item("RNR")
                Else
                    AKT_KASBKR = "Aktuelle Basisrechnungsnummer = " & dtKASBKR.Rows(0).Item("RNR15")
                End If
            End If
        Catch ex As Exception
        Finally
            If Not selfrma Is Nothing Then selfrma.Dispose()
        End Try
        '-----------------------------------------
        ASKText = ""
        ' This question offers two buttons, OK in B0 and Abbruch in B1, and sets BI to '?'.
        PutItemID(ASKText, "T0", "Soll die Rechnungsnummer '" & iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim & "' im")
        PutItemID(ASKText, "T1", "Belegkreis '" & CStr(_jahr) & " | " & CStr(_bkr_) & "' als neue Basisrechnungsnummer hinterlegt werden?")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "{-->Programme-->Stammdaten-->Belegkreise}")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", AKT_KASBKR)
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' The update runs only when DollarStatus is 0 or 1 after ASK. Any higher value leaves
        ' KASBKR unchanged.
        If DollarStatus > 1 Then Exit Sub
        '-----------------------------------------
        Dim RNR_IN As Long = iBSLng(iBSStr(dtKABRKO.Rows(0).Item("NUMMER")).Trim)
        Dim updcmd As New OdbcCommand
        Try
            updcmd.Parameters.Clear()
            updcmd.Connection = cnnPGMKAIBS
            ' Errors from the update are caught and shown as an error message.
            updcmd.CommandText = "UPDATE KASBKR SET RNR = ? WHERE FIRMA = ? AND JAHR = ? AND BKR = ?"
            ' ODBC parameters bind by position, so they are added in the order of the question
            ' marks: RNR, FIRMA, JAHR, BKR.
            updcmd.Parameters.Add("RNR", OdbcType.Int).Value = RNR_IN
            updcmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
            updcmd.Parameters.Add("JAHR", Odbc.OdbcType.Char).Value = _jahr
            updcmd.Parameters.Add("BKR", Odbc.OdbcType.Char).Value = _bkr_
            updcmd.CommandType = CommandType.Text
            updcmd.ExecuteNonQuery()
        Catch ex As Exception
            Dim meldung As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not updcmd Is Nothing Then updcmd.Dispose()
        End Try
        '-----------------------------------------
    End Sub

    Private Sub DD_AKTIV_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_AKTIV.Enter

        ' Entering the list only sets this help text in the status line.
        Me.iBS_SetStatusText("Momentan aktive Benutzer der Bauauftragsrechnung. Zum Löschen des Eintrages: Mit Links anklicken, dann Rechtsclick!")

    End Sub

End Class
