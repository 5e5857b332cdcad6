' Provides the KABME310 form logic for a project's positions: it highlights placeholder texts in
' the OZANZ tree grid, opens a single owned KABPO113 window, saves an edited short text and
' locates the current position in OZANZ. Its largest part, L_ZMA, builds a quantity matrix. It
' reads the project's sheets (KABMEK) to create two columns per sheet, reads the positions
' (KABPOS) to create one row each, then sums each position's measurement rows (KABMED) per sheet.
' The result is bound to DRANZ and exported to Excel. AKT_FELD is shared between KURZ_Enter and
' L_UP_OZ, and X_KABPO113 keeps the one KABPO113 instance between clicks.
Option Strict Off
Option Explicit On

Imports GL
Imports iBS
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports Infragistics.Documents.Excel

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' In tree mode only, marks the TX cell light pink when its text contains any of the three
    ''' placeholder markers. Any exception, such as a row without a TX cell, is swallowed so grid
    ''' initialization carries on.
    ''' </summary>
    Private Sub OZANZ_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles OZANZ.InitializeRow
        If e.ReInitialize = True Then
        End If

        Try
            If P_TREE = True Then
                ' Or does not short-circuit, so all three IndexOf calls run for every row.
                If (e.Row.Cells("TX").Value.IndexOf("[NEP]") >= 0 Or e.Row.Cells("TX").Value.IndexOf("[Text]") >= 0 Or e.Row.Cells("TX").Value.IndexOf("[???]") >= 0) Then
                    e.Row.Cells("TX").Appearance.BackColor = Color.LightPink
                End If
            End If

            Exit Sub
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Keeps at most one KABPO113 window in X_KABPO113. A second click maximizes the existing
    ''' window instead of opening another.
    ''' </summary>
    Private Sub tsm_KABPO113P_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KABPO113P.Click

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        '**********************************************************************************************

        Dim frmL_KABPO113 As New KABPO113

        AddOwnedForm(frmL_KABPO113)
        RemoveOwnedForm(frmL_KABPO113)
        frmL_KABPO113.Dispose()

        '**********************************************************************************************

        Try
            ' On the first click X_KABPO113 is Nothing, so reading Owner throws and the Catch
            ' resets it. A blank owner is also treated as a closed window, which forces a new
            ' instance.
            If GLModule.iBSStr(X_KABPO113.Owner).Trim = "" Then
                '*** Beenden

                X_KABPO113 = Nothing

            End If
        Catch ex As Exception
            X_KABPO113 = Nothing
        End Try

        If X_KABPO113 Is Nothing Then
            X_KABPO113 = New KABPO113

            AddOwnedForm(X_KABPO113)

            ' The window is owned by this form and kept off the taskbar.
            X_KABPO113.ShowInTaskbar = False
        Else
            ' An existing window is only maximized; Exit Sub skips Show and Activate.
            X_KABPO113.WindowState = FormWindowState.Maximized
            Exit Sub
        End If

        '**********************************************************************************************

        Try
            ' The window is shown modeless, and errors from Show or Activate are swallowed.
            X_KABPO113.Show()

            X_KABPO113.Activate()
        Catch ex As Exception

        Finally
        End Try

    End Sub

    Private Sub KURZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KURZ.Enter

        ' L_UP_OZ saves only while this marker is "KURZ". KURZ_Leave clears the status text but
        ' leaves the marker set.
        AKT_FELD = "KURZ"

        iBS_SetStatusText("Kurztext der Position. Ggf. Text ändern und mit F8 speichern!")

        Me.Refresh()

    End Sub

    Private Sub KURZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KURZ.Leave
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Writes the trimmed KURZ text into the first row of dtKABPOS1 and pushes it through
    ''' daKABPOS1, then moves focus to H_POS. When the last entered field was not KURZ, it returns
    ''' without saving or moving focus.
    ''' </summary>
    Sub L_UP_OZ()

        If AKT_FELD = "KURZ" Then
            Try
                ' A failed assignment, such as on an empty table, is ignored, and Update still
                ' runs.
                dtKABPOS1.Rows(0).Item("TEXT") = GLModule.iBSStr(KURZ.Value).Trim()
            Catch ex As Exception

            End Try

            Try
                ' Database errors are reported through Fehlermeldung and are not rethrown, so
                ' focus still moves to H_POS.
                daKABPOS1.Update(dtKABPOS1)
            Catch ex As Exception
                Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
            End Try
        Else
            Exit Sub
        End If

        '**********************************************************************************************

        H_POS.Focus()

    End Sub

    ''' <summary>
    ''' Passes two empty strings to KAS113_RSHIFT with the H_ fields and rebuilds the tree with
    ''' L_OZ_TREE. Whatever the local LEPO holds afterwards is copied to the form field, then the
    ''' grid is scanned until the first row for which L_HOLE_OZ returns True.
    ''' </summary>
    Sub L_OZANZ()

        Dim LEPO As String = ""
        Dim RDOZ As String = ""

        KAS113.KAS113_RSHIFT(LEPO, RDOZ, H_ST5.Value, H_ST4.Value, H_ST3.Value, H_ST2.Value, H_ST1.Value, H_POS.Value, H_IND.Value)

        L_OZ_TREE()

        ' Me. is needed because the local variable shadows the field of the same name.
        Me.LEPO = LEPO

        Dim rRow As UltraGridRow
        For Each rRow In OZANZ.Rows
            If L_HOLE_OZ(rRow) = True Then
                Exit For
            End If
        Next

    End Sub

    Private Sub tsm_ZMA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ZMA.Click

        ' The menu is closed before the long-running matrix build starts.
        tsm_FUNKTIONEN.HideDropDown()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        L_ZMA()

    End Sub

    Private Sub tsm_ZMA_TEXT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ZMA_TEXT.Click
        ' Reopens both drop-downs after a click on the text option, so the menu stays visible and
        ' the user can go on to tsm_ZMA.
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_ZMA.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Runs in three passes: sheet columns from KABMEK, one row per position from KABPOS, then
    ''' per-sheet quantities from KABMED. The finished dtZMA is bound to DRANZ and exported.
    ''' </summary>
    Private Sub L_ZMA()

        '******************************************************
        dtZMA = New DataTable
        dtZMA.Columns.Add("OZ", GetType(String))
        dtZMA.Columns.Add("DOZ", GetType(String))
        dtZMA.Columns.Add("BEZ", GetType(String))

        dtZMA.Columns.Add("LV Menge", GetType(Decimal))
        dtZMA.Columns.Add("Istmenge", GetType(Decimal))
        dtZMA.Columns.Add("LV-Istmenge", GetType(Decimal))
        dtZMA.Columns.Add("ME", GetType(String))
        dtZMA.Columns.Add("STD_VOR", GetType(Decimal))
        dtZMA.Columns.Add("STD_GES", GetType(Decimal))

        Dim cmdKABMEK As New OdbcCommand()

        Try
            cmdKABMEK.Connection = cnnPGMKAIBS

            ' Every sheet of the project becomes a pair of columns below, in BLATT order.
            cmdKABMEK.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? ORDER BY BLATT ASC"

            cmdKABMEK.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABMEK.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABMEK.CommandType = CommandType.Text

            daKABMEK.SelectCommand = cmdKABMEK

            dtKABMEK = New DataTable

            daKABMEK.Fill(dtKABMEK)

            ' With no sheets the method leaves here, so nothing is displayed or exported.
            If dtKABMEK.Rows.Count = 0 Then
                Exit Sub

            End If

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim aFehler As New Fehlermeldung(st, ex, False)

        Finally
            If Not cmdKABMEK Is Nothing Then
                cmdKABMEK.Dispose()
            End If
        End Try

        Dim iBlaetter As Integer
        ' Each sheet adds a Decimal quantity column and a string "(h)" hours column. For BLATT
        ' "01" with TEXT_01 "Keller" and the text option on, the columns are "01 • Keller" and
        ' "01(h)". BLATT values must be distinct, because Columns.Add rejects a duplicate name.
        For iBlaetter = 0 To dtKABMEK.Rows.Count - 1
            If tsm_ZMA_TEXT.Checked = True Then
                dtZMA.Columns.Add(GLModule.iBSStr(dtKABMEK.Rows(iBlaetter).Item("BLATT")).Trim + " • " + GLModule.iBSStr(dtKABMEK.Rows(iBlaetter).Item("TEXT_01")).Trim, GetType(Decimal))

                dtZMA.Columns.Add(GLModule.iBSStr(dtKABMEK.Rows(iBlaetter).Item("BLATT")).Trim + "(h)", GetType(String))

            Else
                dtZMA.Columns.Add(GLModule.iBSStr(dtKABMEK.Rows(iBlaetter).Item("BLATT")).Trim, GetType(Decimal))

                dtZMA.Columns.Add(GLModule.iBSStr(dtKABMEK.Rows(iBlaetter).Item("BLATT")).Trim + "(h)", GetType(String))
            End If
        Next

        cmdKABMEK.Parameters.Clear()

        Try
            cmdKABMEK.Connection = cnnPGMKAIBS

            ' Loads only positions whose KZ_STUFE is false and whose OZ sorts after the fixed
            ' comparison string, in OZ order.
            cmdKABMEK.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? AND OZ > ? ORDER BY OZ ASC"

            cmdKABMEK.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABMEK.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            GL.DBZugriff.MacheCmdParameterBool(cmdKABMEK, "KZ_STUFE", False)

            cmdKABMEK.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"


            cmdKABMEK.CommandType = CommandType.Text

            daKABPOS.SelectCommand = cmdKABMEK

            dtKABPOS = New DataTable

            daKABPOS.Fill(dtKABPOS)

            ' With no positions, a one-button message is shown and the form closes before any grid
            ' is built.
            If dtKABPOS.Rows.Count = 0 Then
                '*** Keine Datensätze vorhanden

                ASKText = ""

                ' Only T0 and B0 carry content; the other text and button slots are set empty.
                PutItemID(ASKText, "T0", "Es sind keine Positionen im Projekt vorhanden!")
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

                ' DollarStatus is set to 0 only for the duration of the ASK dialog.
                DollarStatus = 0

                ASK()

                DollarStatus = -1

                Me.Close()

                Exit Sub
            End If

            ' Opens the progress display sized to the number of positions.
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim aFehler As New Fehlermeldung(st, ex, False)

        Finally
            If Not cmdKABMEK Is Nothing Then
                cmdKABMEK.Dispose()
            End If
        End Try

        iBS_SetStatusText("Einlesen der Positionen 1...")

        Me.Refresh()

        '*** Datensätze in der KLR übertragen

        Dim drNeu As DataRow

        drNeu = dtZMA.NewRow

        Dim i_zm As Integer = 0
        Dim iPos As Integer

        For iPos = 0 To dtKABPOS.Rows.Count - 1
            ' Picks the interval between progress updates from the row count. With 750 positions
            ' i_zm = iPos Mod 100, so the status refreshes at 100, 200 … 700. Under 50 rows i_zm
            ' stays 0, so every row after the first refreshes.
            If dtKABPOS.Rows.Count < 50 Then
                i_zm = 0
            Else
                If dtKABPOS.Rows.Count < 100 Then
                    i_zm = iPos Mod 10
                Else
                    If dtKABPOS.Rows.Count < 500 Then
                        i_zm = iPos Mod 50
                    Else
                        If dtKABPOS.Rows.Count < 1000 Then
                            i_zm = iPos Mod 100
                        Else
                            If dtKABPOS.Rows.Count < 2000 Then
                                i_zm = iPos Mod 200
                            Else
                                If dtKABPOS.Rows.Count < 3000 Then
                                    i_zm = iPos Mod 300
                                Else
                                    If dtKABPOS.Rows.Count < 4000 Then
                                        i_zm = iPos Mod 400
                                    Else
                                        If dtKABPOS.Rows.Count < 5000 Then
                                            i_zm = iPos Mod 500
                                        Else
                                            i_zm = iPos Mod 1000
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            If i_zm = 0 And iPos > 0 Then
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & iPos & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Me.Refresh()
            End If

            drNeu = dtZMA.NewRow
            drNeu("OZ") = dtKABPOS.Rows(iPos).Item("OZ")

            ' KAS113_LSHIFT receives the position's OZ together with the G_ fields. The value of
            ' G_DROZ after the call becomes the displayed DOZ.
            KAS113.KAS113_LSHIFT(dtKABPOS.Rows(iPos).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            drNeu("DOZ") = G_DROZ

            ' Line breaks are replaced so the description fits on one grid line.
            drNeu("BEZ") = GLModule.iBSStr(dtKABPOS.Rows(iPos).Item("TEXT")).Replace(vbCrLf, " ").Trim

            ' The LV quantity is stored as a formatted string in a Decimal column. The grouping
            ' separators must parse back under the current culture.
            drNeu("LV Menge") = GLModule.iBSDec(dtKABPOS.Rows(iPos).Item("LV_MENGE")).ToString("###,###,##0.000")

            drNeu("ME") = dtKABPOS.Rows(iPos).Item("DIM")
            drNeu("STD_VOR") = GLModule.iBSDec(dtKABPOS.Rows(iPos).Item("STD_VOR"))

            dtZMA.Rows.Add(drNeu)
        Next

        ' Restarts the progress display for the second pass, which advances one step per matrix
        ' row.
        L_PB_ANZ("AUS", 0)

        L_PB_ANZ("EIN", dtZMA.Rows.Count)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        iBS_SetStatusText("Mengenzuordnung...")

        Me.Refresh()

        For iPos = 0 To dtZMA.Rows.Count - 1
            UPB.PerformStep()

            cmdKABMEK.Parameters.Clear()

            Try
                cmdKABMEK.Connection = cnnPGMKAIBS

                ' Reads the measurement rows for this OZ. BLATT ordering is required by the
                ' grouping loop below.
                cmdKABMEK.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY BLATT ASC"

                cmdKABMEK.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABMEK.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

                cmdKABMEK.Parameters.Add("OZ", OdbcType.Char).Value = GLModule.iBSStr(dtZMA.Rows(iPos).Item("OZ"))


                cmdKABMEK.CommandType = CommandType.Text

                daKABME1.SelectCommand = cmdKABMEK

                dtKABME1 = New DataTable
                dtKABME1.Clear()

                daKABME1.Fill(dtKABME1)

                If dtKABME1.Rows.Count > 0 Then
                    Dim sBlatt As String
                    Dim sBlatt1 As String
                    Dim sBezeichnung As String

                    sBlatt = GLModule.iBSStr(dtKABME1.Rows(0).Item("BLATT")).Trim
                    sBlatt1 = GLModule.iBSStr(dtKABME1.Rows(0).Item("BLATT")).Trim
                    sBezeichnung = GLModule.iBSStr(dtKABMEK.Rows(0).Item("TEXT_01")).Trim

                    ' With the text option on, sBlatt gets the " • TEXT_01" suffix so it matches
                    ' the column name created earlier, while sBlatt1 keeps the bare BLATT for
                    ' comparisons.
                    If tsm_ZMA_TEXT.Checked = True Then
                        For iBlaetter = 0 To dtKABMEK.Rows.Count - 1
                            If GLModule.iBSStr(dtKABMEK.Rows(iBlaetter).Item("BLATT")).Trim = sBlatt Then
                                sBlatt = sBlatt & " • " & GLModule.iBSStr(dtKABMEK.Rows(iBlaetter).Item("TEXT_01")).Trim

                                sBezeichnung = GLModule.iBSStr(dtKABMEK.Rows(iBlaetter).Item("TEXT_01")).Trim

                                sBlatt1 = GLModule.iBSStr(dtKABMEK.Rows(iBlaetter).Item("BLATT")).Trim

                                Exit For
                            End If
                        Next
                    End If

                    Dim iMenge As Decimal
                    Dim iSum As Decimal
                    Dim sBlattStd As String

                    iMenge = 0.0
                    iSum = 0.0
                    sBlattStd = ""

                    For i1 = 0 To dtKABME1.Rows.Count - 1
                        '*** Löschvermerken berücksichtigen
                        If GLModule.iBSStr(dtKABME1.Rows(i1).Item("KZ")).Trim = "K" Or GLModule.iBSStr(dtKABME1.Rows(i1).Item("KZ")).Trim = "*" Then
                            Continue For
                        End If

                        ' iSum totals ERG over all non-skipped rows of every sheet and later feeds
                        ' Istmenge and STD_GES.
                        iSum += GLModule.iBSDec(dtKABME1.Rows(i1).Item("ERG"))

                        ' Rows arrive sorted by BLATT, so the rows of one sheet are consecutive.
                        ' iMenge collects the current sheet until BLATT changes, and only then is
                        ' the finished sheet written. sBlatt may carry " • TEXT_01", which is why
                        ' the bare sBlatt1 is compared instead.
                        If sBlatt1 = GLModule.iBSStr(dtKABME1.Rows(i1).Item("BLATT")).Trim() Then
                            iMenge += GLModule.iBSDec(dtKABME1.Rows(i1).Item("ERG"))
                        Else
                            ' Writes the finished sheet before switching. Example with STD_VOR 0.5
                            ' and rows (01, 2), (01, 3), (02, 4): when 02 appears, "01" gets 5.000
                            ' and "01(h)" gets 2.500.
                            dtZMA.Rows(iPos).Item(sBlatt) = GLModule.iBSDec(iMenge).ToString("###,###,##0.000")
                            sBlattStd = sBlatt1 & "(h)"

                            ' Sheet hours are STD_VOR times the sheet quantity, rounded to three
                            ' places away from zero.
                            dtZMA.Rows(iPos).Item(sBlattStd) = Math.Round(GLModule.iBSDec(dtZMA.Rows(iPos).Item("STD_VOR")) * iMenge, 3, MidpointRounding.AwayFromZero).ToString("###,###,##0.000")

                            ' Switches to the new sheet and re-derives its display column name the
                            ' same way as above.
                            sBlatt = GLModule.iBSStr(dtKABME1.Rows(i1).Item("BLATT")).Trim
                            sBlatt1 = sBlatt

                            If tsm_ZMA_TEXT.Checked = True Then
                                For iBlaetter = 0 To dtKABMEK.Rows.Count - 1
                                    If GLModule.iBSStr(dtKABMEK.Rows(iBlaetter).Item("BLATT")).Trim = sBlatt Then
                                        sBlatt = sBlatt & " • " & GLModule.iBSStr(dtKABMEK.Rows(iBlaetter).Item("TEXT_01")).Trim

                                        sBlatt1 = GLModule.iBSStr(dtKABMEK.Rows(iBlaetter).Item("BLATT")).Trim

                                        Exit For
                                    End If
                                Next
                            End If

                            ' The new subtotal starts from this row's ERG, because this row was
                            ' not added in the branch above.
                            iMenge = GLModule.iBSDec(dtKABME1.Rows(i1).Item("ERG"))
                        End If
                    Next

                    ' Continuing the example with LV Menge 10: Istmenge is 9.000, LV-Istmenge is
                    ' 1.000 and STD_GES is 4.5.
                    dtZMA.Rows(iPos).Item("Istmenge") = GLModule.iBSDec(iSum).ToString("###,###,##0.000")
                    dtZMA.Rows(iPos).Item("LV-Istmenge") = (GLModule.iBSDec(dtZMA.Rows(iPos).Item("LV Menge")) - GLModule.iBSDec(dtZMA.Rows(iPos).Item("Istmenge"))).ToString("###,###,##0.000")
                    dtZMA.Rows(iPos).Item("STD_GES") = Math.Round(GLModule.iBSDec(dtZMA.Rows(iPos).Item("STD_VOR")) * iSum, 3, MidpointRounding.AwayFromZero)

                    ' The last sheet is never written inside the loop, so it is written here. A
                    ' zero subtotal leaves its cells empty, and zero hours are blanked to an empty
                    ' string.
                    If iMenge <> 0 And sBlatt <> "" Then
                        dtZMA.Rows(iPos).Item(sBlatt) = GLModule.iBSDec(iMenge).ToString("###,###,##0.000")
                        sBlattStd = sBlatt1 & "(h)"
                        dtZMA.Rows(iPos).Item(sBlattStd) = Math.Round(GLModule.iBSDec(dtZMA.Rows(iPos).Item("STD_VOR")) * iMenge, 3, MidpointRounding.AwayFromZero).ToString("###,###,##0.000")

                        If GLModule.iBSDec(dtZMA.Rows(iPos).Item(sBlattStd)) = 0 Then
                            dtZMA.Rows(iPos).Item(sBlattStd) = ""
                        End If
                    End If
                End If
            Catch ex As Exception
                Dim st As New StackTrace(True)
                ' An error is reported for this position only, and the loop continues with the
                ' next one.
                Dim aFehler As New Fehlermeldung(st, ex, False)

            Finally
                If Not cmdKABMEK Is Nothing Then
                    cmdKABMEK.Dispose()
                End If
            End Try
        Next

        '***20.08.2015 Anzeige mit Nullen vermeiden 
        Try
            For iPos = 0 To dtZMA.Rows.Count - 1
                ' Zero values become DBNull so the grid shows blank cells. "LV MENGE" still finds
                ' the "LV Menge" column, because DataTable column lookup falls back to a
                ' case-insensitive match.
                If GLModule.iBSDec(dtZMA.Rows(iPos).Item("LV MENGE")) = 0 Then
                    dtZMA.Rows(iPos).Item("LV MENGE") = DBNull.Value
                End If
                If GLModule.iBSDec(dtZMA.Rows(iPos).Item("STD_VOR")) = 0 Then
                    dtZMA.Rows(iPos).Item("STD_VOR") = DBNull.Value
                End If
                If GLModule.iBSDec(dtZMA.Rows(iPos).Item("STD_GES")) = 0 Then
                    dtZMA.Rows(iPos).Item("STD_GES") = DBNull.Value
                End If
                If GLModule.iBSDec(dtZMA.Rows(iPos).Item("LV-Istmenge")) = 0 Then
                    dtZMA.Rows(iPos).Item("LV-Istmenge") = DBNull.Value
                End If
            Next
        Catch ex As Exception

        End Try


        L_PB_ANZ("AUS", 0)

        ' The export reads DRANZ, so the table must be bound first.
        DRANZ.DataSource = dtZMA

        Dim sExcelDatei As String
        Dim sExcelDatei1 As String

        ' The file name is the temp directory plus the user name plus ".xls", so each user always
        ' writes the same file.
        sExcelDatei = TMPDIR + AppVar.BENUTZER
        sExcelDatei1 = ""
        sExcelDatei1 = sExcelDatei + ".xls"

        Try
            iBS_SetStatusText("Starten von Excel aktiv...[-->" & sExcelDatei1 & "]")

            Me.Refresh()

            ' The file is opened in Excel right after export. Any failure in export or launch is
            ' swallowed without a message.
            UltraGridExcelExporter.Export(DRANZ, sExcelDatei1)

            System.Diagnostics.Process.Start("excel.exe", sExcelDatei1)

        Catch ex As Exception

        Finally

        End Try

    End Sub

End Class
