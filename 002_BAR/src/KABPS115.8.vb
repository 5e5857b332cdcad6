' Reads project data through ODBC into form-level adapter and DataTable fields and uses it to fill
' controls and output strings. The lookups cover an address's name, phone and mail, an item's unit
' price and total, a position's flags and a file-folder path. L_KA_UP zeroes the cost and hour
' columns of every cost type in the project and writes them back, and L_NR runs it before opening
' KABNR220 modally. L_HOLE_GW and L_HOLE_KA bind KEY/BEZ tables to two dropdowns. Most queries
' share PR_FIRMA and PROJEKT_NR, and daKABKOA/dtKABKOA are reused by both L_KA_UP and L_HOLE_KA,
' so whichever runs last decides what the table holds.
Imports System.Data
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win

Partial Public Class KABPS115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Looks up one GLADRES row by ident on cnnPGMDBIBS and returns the display name, phone and
    ''' first mail address through the ByRef parameters. If there is no row or the query throws, it
    ''' exits without assigning any output, so callers keep whatever they passed in.
    ''' </summary>
    Private Sub L_LESE_AD(ByVal _ident As Integer,
                          ByRef _name As String,
                          ByRef _tel_ As String,
                          ByRef _mail As String)

        Dim cmdKABKOP As New OdbcCommand

        '*** Ausgabe Status ***
        DollarStatus = 0

        Try
            cmdKABKOP.Parameters.Clear()
            cmdKABKOP.Connection = cnnPGMDBIBS
            cmdKABKOP.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
            cmdKABKOP.Parameters.Add("IDENT", OdbcType.Int).Value = _ident
            cmdKABKOP.CommandType = CommandType.Text
            ' The adapter and table are form fields, so the row stays in dtGLADRES after the call;
            ' the code after the Try only runs when Fill succeeded and returned at least one row.
            daGLADRES.SelectCommand = cmdKABKOP
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)
            If dtGLADRES.Rows.Count = 0 Then
                '*** Ausgabe Status ***
                DollarStatus = -1
                ' ASKText is rebuilt from empty with keyed entries T0–T5, B0–B5 and BI before
                ' ASK() is called; the same block shape recurs in this class.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Adresse ist nicht vorhanden!")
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
                '*** Ausgabe Status ***
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If Not cmdKABKOP Is Nothing Then
                cmdKABKOP.Dispose()
            End If
        End Try

        ' With an empty first name only NAME1 is used; otherwise both are joined if they fit. For
        ' example, VNAME "Anna" (4) and NAME1 "Berg" (4) give 4 + 4 + 1 = 9, so the result is
        ' "Anna Berg".
        If iBSStr(dtGLADRES.Rows(0)("VNAME")).Trim = "" Then
            _name = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim
        Else
            ' The two lengths are added together with the separating space. For example,
            ' 20 + 20 + 1 = 41 shows a warning and uses NAME1 alone.
            If iBSStr(dtGLADRES.Rows(0)("VNAME")).Trim.Length + iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim.Length + 1 > 40 Then
                '*** Ausgabe Status ***
                ASKText = ""
                PutItemID(ASKText, "T0", "Vor- und Nachname übersteigen '40' Stellen!")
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
                '*** Ausgabe Status ***
                DollarStatus = 0
                ASK()
                _name = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim
            Else
                _name = iBSStr(dtGLADRES.Rows(0)("VNAME")).Trim & " " & iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim
            End If
        End If
        ' This check runs after the name was built, so any length warning has already been shown;
        ' with CB_BINA checked, ident 1234 makes the name "1234".
        If CB_BINA.Checked Then
            _name = iBSStr(_ident).Trim
        End If

        _tel_ = iBSStr(dtGLADRES.Rows(0)("TEL")).Trim
        _mail = iBSStr(dtGLADRES.Rows(0)("E_MAIL1")).Trim
    End Sub
    ''' <summary>
    ''' Returns the formatted unit price, total price and price of one KABGOZ row matched by firm,
    ''' project, trade, OZ and SUB, where _ident supplies SUB. All three outputs start as "0", so a
    ''' missing row or an error before assignment still leaves usable strings.
    ''' </summary>
    Private Sub L_LESE_KABGOZ(ByVal _oz As String,
                              _ident As Integer,
                              _gew As String,
                              ByRef _ep As String,
                              ByRef _gp As String,
                              ByRef _pr As String,
                              _lv As Decimal)
        _ep = "0"
        _gp = "0"
        _pr = "0"
        Dim cmdKABGOZ As New OdbcCommand

        Try
            cmdKABGOZ.Connection = cnnPGMKAIBS
            cmdKABGOZ.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND OZ = ? AND SUB = ?"
            cmdKABGOZ.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABGOZ.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABGOZ.Parameters.Add("GEWERK", OdbcType.Char).Value = _gew
            cmdKABGOZ.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            ' The ident parameter is bound to the SUB column, not to an address.
            cmdKABGOZ.Parameters.Add("SUB", OdbcType.Int).Value = _ident
            cmdKABGOZ.CommandType = CommandType.Text
            daKABGOZ_H.SelectCommand = cmdKABGOZ
            dtKABGOZ_H = New DataTable
            daKABGOZ_H.Fill(dtKABGOZ_H)
            If dtKABGOZ_H.Rows.Count = 0 Then
                Exit Sub
            End If

            _ep = iBSDec(dtKABGOZ_H.Rows(0)("EP"))
            _ep = iBSDec(dtKABGOZ_H.Rows(0)("EP")).ToString("###,###,##0.00")
            ' The total is EP times _lv, rounded to two places away from zero before formatting.
            ' For example, EP 12.345 and _lv 3 give 37.035, which becomes 37.04 and is shown as
            ' "37.04".
            _gp = Math.Round(iBSDec(dtKABGOZ_H.Rows(0)("EP")) * _lv, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
            ' The format string uses the current culture's separators, so 1234.5 becomes
            ' "1,234.50" or "1.234,50" depending on the culture.
            _pr = iBSDec(dtKABGOZ_H.Rows(0)("EP")).ToString("###,###,##0.00")
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
        Finally
            If Not cmdKABGOZ Is Nothing Then
                cmdKABGOZ.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing for an archived project ("T" in ARCHIV). Otherwise it first resets all cost
    ''' types through L_KA_UP, then shows KABNR220 modally.
    ''' </summary>
    Private Sub L_NR()
        ' Any failure reading dtKASPST, for example no rows, is swallowed, and the method then
        ' goes on as if the project were not archived.
        Try
            If iBSStr(dtKASPST.Rows(0)("ARCHIV")).Trim = "T" Then
                Exit Sub
            End If
        Catch ex As Exception

        End Try
        ' L_KA_UP reports its own errors and returns normally, so the dialog opens even if the
        ' reset failed or found no cost types.
        L_KA_UP()
        '*** Form laden ***
        Dim r_KABNR220 As New KABNR220
        r_KABNR220.ShowInTaskbar = False
        Try
            ' The form is disabled while the dialog runs, and the Finally re-enables it whether
            ' ShowDialog succeeds or throws.
            Me.Enabled = False
            r_KABNR220.ShowDialog()
            r_KABNR220.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

    End Sub
    ''' <summary>
    ''' Loads every KABKOA row of the firm and project into dtKABKOA, sets the sixteen cost and hour
    ''' columns to 0 on each row, then writes the changes back through daKABKOA.Update.
    ''' </summary>
    Public Sub L_KA_UP()

        iBS_SetStatusText("Nullsetzen der Kostenarten aktiv...")
        ' The refresh lets the status text paint before the query blocks the UI thread.
        Me.Refresh()

        Dim cmdKABKOA As New OdbcCommand
        Try
            cmdKABKOA.Parameters.Clear()
            cmdKABKOA.Connection = cnnPGMKAIBS
            cmdKABKOA.CommandText = "SELECT * FROM KABKOA " &
                    "WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
            cmdKABKOA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABKOA.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABKOA.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmdKABKOA
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
            ' With no cost types, a message is shown and the method exits before the loop, so
            ' nothing is written back.
            If dtKABKOA.Rows.Count = 0 Then
                '*** Ausgabe Status ***
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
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
                '*** Ausgabe Status ***
                DollarStatus = 0
                ASK()
                cmdKABKOA.Dispose()
                iBS_SetStatusText("")
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
            cmdKABKOA.Dispose()
            iBS_SetStatusText("")
            Exit Sub
        End Try
        ' Every row is changed, so Update has a modified row for each cost type of the project.
        For j = 0 To dtKABKOA.Rows.Count - 1
            dtKABKOA.Rows(j).Item("KOS_D") = 0
            dtKABKOA.Rows(j).Item("KOS_I") = 0
            dtKABKOA.Rows(j).Item("KOS_U") = 0
            dtKABKOA.Rows(j).Item("KOS_F") = 0
            dtKABKOA.Rows(j).Item("KOS_V") = 0
            dtKABKOA.Rows(j).Item("KOS_NEP") = 0
            dtKABKOA.Rows(j).Item("KOS_VA") = 0
            dtKABKOA.Rows(j).Item("KOS_FA") = 0
            dtKABKOA.Rows(j).Item("KOS_GS") = 0

            dtKABKOA.Rows(j).Item("KOS_IST") = 0

            dtKABKOA.Rows(j).Item("STUNDEN") = 0
            dtKABKOA.Rows(j).Item("STUNDEN_F") = 0
            dtKABKOA.Rows(j).Item("STD_VA") = 0
            dtKABKOA.Rows(j).Item("STD_FA") = 0
            dtKABKOA.Rows(j).Item("STD_GS") = 0
            dtKABKOA.Rows(j).Item("STD_IST") = 0
        Next
        Try
            ' Update sends only the rows changed in the loop, using the commands configured on
            ' daKABKOA.
            daKABKOA.Update(dtKABKOA)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If Not cmdKABKOA Is Nothing Then
                cmdKABKOA.Dispose()
            End If
        End Try

        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' With ART "AUS" the progress bar is hidden, CB_BINA is shown and V_MAX is ignored. Any other
    ''' ART value resets the bar to 0, shows it in place of CB_BINA and sets its range to V_MAX with
    ''' step 1.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String,
                         ByVal V_MAX As Integer)
        'ProgressBar anzeigen und auf Anfang setzen
        If ART = "AUS" Then
            UPB.Hide()
            CB_BINA.Show()

        Else
            UPB.Value = 0
            UPB.Show()
            CB_BINA.Hide()

            UPB.Maximum = V_MAX

            ' UPB_WiN chooses between the default themed fill and explicit colours UPB_FARBE_V and
            ' UPB_FARBE_H on a transparent theme layer.
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            UPB.Step = 1
        End If

    End Sub

    ''' <summary>
    ''' Fills DD_GW with the distinct trades used in the project's KABGOZ rows, named from KASGEW
    ''' entries of type "P" and sorted by name, and then preselects GEWERK_NR.
    ''' </summary>
    Private Sub L_HOLE_GW()

        Dim dtx As New DataTable
        Dim cmdGOZ As New OdbcCommand
        Dim row As DataRow

        Try
            cmdGOZ.Connection = cnnPGMKAIBS
            cmdGOZ.CommandText = "SELECT DISTINCT KABGOZ.GEWERK, KASGEW.BEZ1 " &
                     "FROM KABGOZ,KASGEW " &
                     "WHERE KABGOZ.FIRMA = ? " &
                     "AND KASGEW.FIRMA = ? " &
                     "AND KABGOZ.PROJEKT = ? " &
                     "AND KABGOZ.GEWERK = KASGEW.NUMMER " &
                     "AND KASGEW.TYP = ? " &
                     "ORDER BY KASGEW.BEZ1"
            ' ODBC text commands bind "?" placeholders by position, not by name. The first FIRMA
            ' value therefore goes to KABGOZ.FIRMA (PR_FIRMA) and the second to KASGEW.FIRMA
            ' (GW_FIRMA), and the order of these Add calls must match the SQL.
            cmdGOZ.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdGOZ.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
            cmdGOZ.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdGOZ.Parameters.Add("TYP", OdbcType.Char).Value = "P"
            cmdGOZ.CommandType = CommandType.Text
            daKABGOZ.SelectCommand = cmdGOZ
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
            ' With no trades, the message is shown, L_ENDE is called and the method exits before
            ' DD_GW is bound.
            If dtKABGOZ.Rows.Count = 0 Then
                '*** Ausgabe Status ***
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Gewerke im Projekt vorhanden!")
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
                '*** Ausgabe Status ***
                DollarStatus = 0
                ASK()
                L_ENDE()
                Exit Sub
            End If

            dtx.Columns.Add("KEY", GetType(String))
            dtx.Columns.Add("BEZ", GetType(String))
            For Each row In dtKABGOZ.Rows
                dtx.Rows.Add(iBSStr(row("GEWERK")).Trim,
                             iBSStr(row("BEZ1")).Trim)
            Next

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
        Finally
            If Not cmdGOZ Is Nothing Then
                cmdGOZ.Dispose()
            End If
        End Try
        ' dtx is bound even after a caught exception, in which case it may lack columns or rows.
        DD_GW.DataSource = dtx
        DD_GW.DisplayMember = "BEZ"
        DD_GW.ValueMember = "KEY"

        DD_GW.Appearance.ForeColor = FARBE_WIF_V
        DD_GW.Appearance.BackColor = FARBE_WIF_H

        ' The selection matches through ValueMember, which holds the trimmed GEWERK text, so
        ' GEWERK_NR must match that string.
        DD_GW.Value = GEWERK_NR
    End Sub
    ''' <summary>
    ''' Builds BAUAKTE_PROJEKT from the base folder BAUAKTE, the project's BAUAKTE entry in
    ''' KABPRZ.DATEN and the optional BAUAKTE_PR. For example, "A", "1234" and "B" give "A\1234\B",
    ''' or "A\1234" when BAUAKTE_PR is blank.
    ''' </summary>
    Private Sub L_HOLE_BA()
        ' This exit comes before the reset below, so with an empty BAUAKTE the previous
        ' BAUAKTE_PROJEKT is kept.
        If BAUAKTE = "" Then
            Exit Sub
        End If

        BAUAKTE_PROJEKT = ""
        Dim _BA_PR As String = ""

        Dim cmdKABPRZ As New OdbcCommand
        cmdKABPRZ.Parameters.Clear()
        Try
            cmdKABPRZ.Connection = cnnPGMKAIBS
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmdKABPRZ.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPRZ.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABPRZ.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdKABPRZ
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
            If dtKABPRZ.Rows.Count = 0 Then
                Exit Sub
            End If

            _BA_PR = iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "BAUAKTE"))
            ' An entry shorter than 4 characters leaves BAUAKTE_PROJEKT empty.
            If _BA_PR.Length < 4 Then
                Exit Sub
            End If

            If iBSStr(BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAUAKTE & "\" & _BA_PR
            Else
                BAUAKTE_PROJEKT = BAUAKTE & "\" & _BA_PR & "\" & BAUAKTE_PR
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If Not cmdKABPRZ Is Nothing Then
                cmdKABPRZ.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Finds a KABPOA position whose NUMMER equals _part as an integer or whose KURZ equals _part
    ''' as text, and returns "NEP" if the first match has either the NEP or the NURTEXT flag set. If
    ''' there is no match or the query throws, the result stays empty.
    ''' </summary>
    Private Sub L_LESE_PA(ByVal _part As String,
                          ByRef _nep As String)

        _nep = ""
        Dim cmdKABPOA As New OdbcCommand
        Try
            cmdKABPOA.Connection = cnnPGMKAIBS
            cmdKABPOA.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
            cmdKABPOA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPOA.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            ' The same input is bound twice, once converted through iBSInt for NUMMER and once as
            ' text for KURZ, so a single field accepts either form.
            cmdKABPOA.Parameters.Add("NUMMER", OdbcType.Int).Value = iBSInt(_part)
            cmdKABPOA.Parameters.Add("KURZ", OdbcType.Char).Value = _part
            cmdKABPOA.CommandType = CommandType.Text
            daKABPOA.SelectCommand = cmdKABPOA
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)
            If dtKABPOA.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If Not cmdKABPOA Is Nothing Then
                cmdKABPOA.Dispose()
            End If
        End Try
        If iBSBool(dtKABPOA.Rows(0)("NEP")) = True Then
            _nep = "NEP"
        Else
            If iBSBool(dtKABPOA.Rows(0)("NURTEXT")) = True Then
                _nep = "NEP"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills KA_UEB with the project's group "A" cost types, sorted by number. Each key is NUMMER
    ''' and each label is the number plus KBEZ, so NUMMER "10" with KBEZ "Lohn" shows "10 Lohn".
    ''' </summary>
    Private Sub L_HOLE_KA()
        Dim _ka As New DataTable
        _ka.TableName = "ka"
        _ka.Columns.Add("KEY", GetType(String))
        _ka.Columns.Add("BEZ", GetType(String))
        Dim cmdKABKOA As New OdbcCommand
        Try
            cmdKABKOA.Connection = cnnPGMKAIBS
            cmdKABKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
            cmdKABKOA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABKOA.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABKOA.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
            cmdKABKOA.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmdKABKOA
            ' This replaces dtKABKOA and the SelectCommand of daKABKOA, which L_KA_UP also uses;
            ' afterwards the table holds only group "A" rows.
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim f As New Fehlermeldung(st, ex)
        Finally
            If Not cmdKABKOA Is Nothing Then
                cmdKABKOA.Dispose()
            End If
        End Try
        Dim _nr As String = ""
        Dim _bez As String = ""

        ' The loop runs even after a caught query error, over whatever dtKABKOA then holds.
        For i = 0 To dtKABKOA.Rows.Count - 1
            _nr = iBSStr(dtKABKOA.Rows(i)("NUMMER")).Trim
            _bez = iBSStr(dtKABKOA.Rows(i)("KBEZ")).Trim
            _ka.Rows.Add(_nr, _nr & " " & _bez)
        Next
        KA_UEB.DataSource = _ka
        KA_UEB.DisplayMember = "BEZ"
        KA_UEB.ValueMember = "KEY"

        KA_UEB.Appearance.ForeColor = FARBE_ANZ_V
        KA_UEB.Appearance.BackColor = FARBE_ANZ_H

    End Sub


End Class
