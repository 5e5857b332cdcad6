' Code-behind for the KABPO113 form. It sums a position's unit price from its part lines and the
' project's cost types. It also colours rows in the OZANZ grid, validates the graphics path and
' rotation fields, and registers the current user per project in KAVOR under the program key
' "210START". It also collects and writes a trace protocol and handles several menu commands. With
' Option Strict Off, members such as IndexOf can be called on the untyped grid cell values, and
' these calls are resolved only at run time.
Option Strict Off
Option Explicit On

Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Adds the unit price of position _oz to _epo and never resets it, so the caller sets the
    ''' start value. Every query error is caught; an error in a part line is reported and ends the
    ''' summing, so a failure leaves _epo with whatever was summed up to that point.
    ''' </summary>
    Private Sub L_EP_OZ(ByRef _epm As Decimal, ByRef _epo As Decimal, ByVal _oz As String)
        ' First query: it loads every cost-type row of group "A" for the current company and
        ' project into dtKABKOA, sorted by NUMMER. Any error here is swallowed, and the code goes
        ' on with whatever dtKABKOA then holds.
        Dim RF_KABKOA As Odbc.OdbcCommand = New Odbc.OdbcCommand
        Try

            RF_KABKOA.Parameters.Clear()
            RF_KABKOA.Connection = cnnPGMKAIBS
            RF_KABKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
            RF_KABKOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            RF_KABKOA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            RF_KABKOA.Parameters.Add("GRUPPR", Odbc.OdbcType.Char).Value = "A"
            RF_KABKOA.CommandType = CommandType.Text
            daKABKOA.SelectCommand = RF_KABKOA
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

        Catch ex As Exception
        Finally
            If (Not RF_KABKOA Is Nothing) Then
                RF_KABKOA.Dispose()
            End If
        End Try
        ' Element lines are priced only when their KA matches a cost type, so an empty cost-type
        ' table means nothing can add to _epo.
        If dtKABKOA.Rows.Count = 0 Then
            Exit Sub
        End If
        ' These are working factors; each match below overwrites the ones it uses.
        Dim _e, _m, _o, _k, _z, _ef, _zf, _ofak, _oleh, _okof As Decimal
        _e = 0
        _m = 0
        _o = 0
        _k = 0
        _z = 0
        _ef = 0
        _zf = 0
        _ofak = 0
        _oleh = 0
        _okof = 0
        ' Second query: it loads the part lines (KABTL) of position _oz in NR order. Each part
        ' line's NR then keys the element query inside the loop.
        Dim RF_KABTL As Odbc.OdbcCommand = New Odbc.OdbcCommand
        Try
            RF_KABTL.Connection = cnnPGMKAIBS
            RF_KABTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR ASC"
            RF_KABTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            RF_KABTL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            RF_KABTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            RF_KABTL.CommandType = CommandType.Text
            daKABTL.SelectCommand = RF_KABTL
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
            ' Exit Sub inside the Try still runs the Finally block, so RF_KABTL is disposed.
            If dtKABTL.Rows.Count = 0 Then
                Exit Sub
            End If
            For II = 0 To dtKABTL.Rows.Count - 1
                ' Each part line gets its own command, which is disposed in the inner Finally even
                ' when the inner Catch rethrows.
                Dim RF_KABEKT As Odbc.OdbcCommand = New Odbc.OdbcCommand
                Try
                    RF_KABEKT.Parameters.Clear()
                    RF_KABEKT.Connection = cnnPGMKAIBS
                    RF_KABEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR ASC"
                    RF_KABEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    RF_KABEKT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    RF_KABEKT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
                    RF_KABEKT.Parameters.Add("TL", Odbc.OdbcType.Int).Value = (GL.iBSInt(dtKABTL.Rows(II).Item("NR")))
                    RF_KABEKT.CommandType = CommandType.Text
                    daKABEKT.SelectCommand = RF_KABEKT
                    dtKABEKT = New DataTable
                    daKABEKT.Fill(dtKABEKT)
                    If dtKABEKT.Rows.Count > 0 Then
                        For III = 0 To dtKABEKT.Rows.Count - 1
                            ' Each element is compared against every cost type. If several KABKOA
                            ' rows share the same trimmed NUMMER, the element adds its price once
                            ' per matching row.
                            For IV = 0 To dtKABKOA.Rows.Count - 1
                                If GL.iBSStr(dtKABEKT.Rows(III).Item("KA")).Trim = GL.iBSStr(dtKABKOA.Rows(IV).Item("NUMMER")).Trim Then
                                    _m = GL.iBSDec(dtKABKOA.Rows(IV).Item("ML"))
                                    _k = GL.iBSDec(dtKABKOA.Rows(IV).Item("KFAK"))
                                    _z = GL.iBSDec(dtKABKOA.Rows(IV).Item("ZFAK"))
                                    _ef = GL.iBSDec(dtKABTL.Rows(II).Item("FAK"))
                                    ' When the cost type has MIT_FAK or MIT_LEI switched off, the
                                    ' part line's FAK or LEI factor is forced to 1, so it has no
                                    ' effect.
                                    If GL.iBSBool(dtKABKOA.Rows(IV).Item("MIT_FAK")) = False Then _ef = 1
                                    _oleh = GL.iBSDec(dtKABTL.Rows(II).Item("LEI"))
                                    If GL.iBSBool(dtKABKOA.Rows(IV).Item("MIT_LEI")) = False Then _oleh = 1
                                    ' A zero factor or divisor is treated as 1. This keeps _oleh *
                                    ' _okof from ever being zero and stops an empty FAK from
                                    ' wiping out the product.
                                    If _ef = 0 Then _ef = 1
                                    If _oleh = 0 Then _oleh = 1

                                    _zf = GL.iBSDec(dtKABEKT.Rows(III).Item("FAK"))
                                    If GL.iBSBool(dtKABKOA.Rows(IV).Item("MIT_FAK")) = False Then _zf = 1
                                    _okof = GL.iBSDec(dtKABEKT.Rows(III).Item("LEI"))
                                    If GL.iBSBool(dtKABKOA.Rows(IV).Item("MIT_LEI")) = False Then _okof = 1
                                    If _zf = 0 Then _zf = 1
                                    If _okof = 0 Then _okof = 1
                                    ' KOF is not defaulted to 1, so an element whose KOF is 0
                                    ' contributes 0.
                                    _ofak = GL.iBSDec(dtKABEKT.Rows(III).Item("KOF"))
                                    ' ART "S" prices by hours times the ML rate. Example: STD 2,
                                    ' ML 50, KFAK 1, ZFAK 1.1, all FAK/LEI at 1 and KOF 1 gives
                                    ' 2*50*1.1 = 110.00. Each term is rounded to cents with halves
                                    ' away from zero before it is added, so 12.345 becomes 12.35.
                                    If GL.iBSStr(dtKABKOA.Rows(IV).Item("ART")).Trim = "S" Then
                                        _e = GL.iBSDec(dtKABEKT.Rows(III).Item("STD"))
                                        _epo = _epo + Math.Round(((_e * _m * _k * _z * _ef * _zf * _ofak) / (_oleh * _okof)), 2, MidpointRounding.AwayFromZero)
                                    Else
                                        ' All other types price by the KOS amount without ML.
                                        ' Example: KOS 100, KFAK 1.2, ZFAK 1, KOF 0.5 and a
                                        ' part-line LEI of 4 gives 100*1.2*0.5/4 = 15.00.
                                        _o = GL.iBSDec(dtKABEKT.Rows(III).Item("KOS"))
                                        _epo = _epo + Math.Round(((_o * _k * _z * _ef * _zf * _ofak) / (_oleh * _okof)), 2, MidpointRounding.AwayFromZero)
                                    End If
                                End If
                            Next
                        Next
                    End If
                Catch ex As Exception
                    ' The error is reported through Fehlermeldung and then rethrown, which leaves
                    ' the part-line loop. The outer Catch swallows the error, so the caller never
                    ' sees an exception.
                    Dim st As New StackTrace()
                    Dim fm As New Fehlermeldung(st, ex, False, "")
                    Throw
                Finally
                    If (Not RF_KABEKT Is Nothing) Then
                        RF_KABEKT.Dispose()
                    End If
                End Try
            Next II

        Catch ex As Exception
        Finally
            If (Not RF_KABTL Is Nothing) Then
                RF_KABTL.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' The toolbar button only forwards to the F11 button, so both share one handler.
    ''' </summary>
    Private Sub tsb_KAL113_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_KAL113.Click
        F11.PerformClick()
    End Sub


    Private Sub OZANZ_InitializeRow(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles OZANZ.InitializeRow

        Try
            ' Rows are coloured only after P_TREE has been set, as tsm_NUSTU_Click does.
            If P_TREE Then
                ' Any TX text containing "[NEP]" or "(NEP)" turns pink. "(Text)" is checked
                ' afterwards, so a text matching both ends up yellow.
                If e.Row.Cells("TX").Value.IndexOf("[NEP]") >= 0 Or e.Row.Cells("TX").Value.IndexOf("(NEP)") >= 0 Then
                    e.Row.Cells("TX").Appearance.BackColor = Color.LightPink
                End If
                ' An empty or non-string TX value makes the late-bound IndexOf throw. The empty
                ' Catch then leaves the row uncoloured.
                If e.Row.Cells("TX").Value.IndexOf("(Text)") >= 0 Then
                    e.Row.Cells("TX").Appearance.BackColor = Color.LightGoldenrodYellow
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' The owner form is disabled while KABNL113 runs modally, and Finally always re-enables it.
    ''' </summary>
    Private Sub tsm_KABNL113_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABNL113.Click
        Dim f As New KABNL113
        f.ShowInTaskbar = False
        Try
            Me.Enabled = False
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            ' After an error the tree is not reloaded, and the dialog form is not disposed.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' The position tree is rebuilt so that changes made in KABNL113 appear.
        Call L_OZ_TREE()
    End Sub

    Private Sub L_310_220()
        ' aktualisiert die Anzeige in den Aufrufprogrammen KABME310 und KABEN220
        Try
            ' DirectCast throws when the owner is another form type or Nothing, and each empty
            ' Catch absorbs that. As a result, only an owner of the matching type gets its L_OZANZ
            ' refreshed.
            DirectCast(Me.Owner, KABME310).L_OZANZ()
        Catch ex As Exception
        End Try

        Try
            DirectCast(Me.Owner, KABEN220).L_OZANZ()
        Catch ex As Exception
        End Try

    End Sub


    Private Sub GRAFIK_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRAFIK.Enter
        ' Both statements after Then belong to the single-line If, so L_SCHALTEN runs only when
        ' ebene changes from 1 to 2. The same pattern appears in the other Enter and click
        ' handlers.
        If ebene = 1 Then ebene = 2 : L_SCHALTEN()
        AKT_FELD = "GRAFIK"
        iBS_SetStatusText("Pfadname der Grafikdatei dieser Position.")
        Me.Refresh()
        GRAFIK.Appearance.ForeColor = FARBE_AKT_V
        GRAFIK.Appearance.BackColor = FARBE_AKT_H
    End Sub
    Private Sub GRAFIK_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GRAFIK.KeyDown
        ' Up, Down and Enter move focus along DD_GR, GRAFIK and GRAFIK_GRAD. F16 triggers F7, and
        ' the other listed keys do nothing.
        Select Case e.KeyValue
            Case Keys.Up
                DD_GR.Focus()
            Case Keys.Down
                GRAFIK_GRAD.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                GRAFIK_GRAD.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub GRAFIK_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRAFIK.Leave
        ' An empty path is accepted. A non-empty path must name an existing file.
        If iBSStr(GRAFIK.Value).Trim <> "" Then
            If Not System.IO.File.Exists(iBSStr(GRAFIK.Value).Trim) Then
                ' ASKText is built as a keyed item string: T0–T5 hold text lines, B0–B5 hold
                ' button captions and BI holds the icon. ASK shows it and reports the choice in
                ' DollarStatus.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & iBSStr(GRAFIK.Value).Trim & "' existiert nicht!")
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
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                Call ASK()
                ' The bad path is cleared and focus returns to the field. Exit Sub then skips the
                ' colour reset below, so the field keeps its active colours.
                GRAFIK.Value = ""
                GRAFIK.Focus()
                Exit Sub
            End If
        End If

        GRAFIK.Appearance.ForeColor = FARBE_ANZ_V
        GRAFIK.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    Private Sub GRAFIK_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRAFIK.TextChanged
        ' The 255-character limit matches the check in B_GRAFIK_Click. The subtraction is
        ' evaluated before the & concatenation: 40 characters typed gives "Es können noch 215 …".
        iBS_SetStatusText("Es können noch " & 255 - GRAFIK.TextLength & " Zeichen eingegeben werden [" & GRAFIK.TextLength & " Zeichen bisher].")

    End Sub
    Private Sub B_GRAFIK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_GRAFIK.Click
        ' hier die Grafik suchen
        If ebene = 1 Then ebene = 2 : L_SCHALTEN()
        OFD.Filter = "Alle(*.*)|*.*"
        ' The dialog opens on the current path, and CheckFileExists means only existing files can
        ' be chosen.
        OFD.FileName = GRAFIK.Value
        OFD.RestoreDirectory = True
        OFD.CheckFileExists = True
        If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' A path longer than 255 characters is rejected with a message, and GRAFIK keeps its
            ' previous value.
            If OFD.FileName.Length > 255 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Dateiname der Grafikdatei übersteigt die maximal mögliche Länge von '255' Stellen!")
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
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                Call ASK()
                Exit Sub
            Else
                GRAFIK.Value = OFD.FileName
            End If
        End If

    End Sub
    Private Sub GRAFIK_GRAD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRAFIK_GRAD.Enter
        If ebene = 1 Then ebene = 2 : L_SCHALTEN()
        AKT_FELD = "GRAFIK_GRAD"
        iBS_SetStatusText("Drehung dieser Grafik beim Druck (0...360).")
        Me.Refresh()
        GRAFIK_GRAD.Appearance.ForeColor = FARBE_AKT_V
        GRAFIK_GRAD.Appearance.BackColor = FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up goes back to GRAFIK, while Down and Enter go on to NOTIZ. This continues the focus chain
    ''' from GRAFIK_KeyDown.
    ''' </summary>
    Private Sub GRAFIK_GRAD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GRAFIK_GRAD.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                GRAFIK.Focus()
            Case Keys.Down
                NOTIZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                NOTIZ.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select
    End Sub
    Private Sub GRAFIK_GRAD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRAFIK_GRAD.Leave
        GRAFIK_GRAD.Appearance.ForeColor = FARBE_ANZ_V
        GRAFIK_GRAD.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' KAVOR rows with PROGRAMM "210START" record which user works in which project. The project
    ''' number is stored as a keyed item inside DRVOR.
    ''' </summary>
    Private Sub L_ANMELDEN()
        DollarStatus = 0
        Dim wBENUTZER As String = ""
        Dim RF_KAVOR As Odbc.OdbcCommand = New Odbc.OdbcCommand
        RF_KAVOR.Parameters.Clear()
        Try
            RF_KAVOR.Connection = cnnPGMKAIBS
            RF_KAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? ORDER BY BENUTZER"
            RF_KAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"
            RF_KAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = RF_KAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The check uses the row count returned by Fill. Only the first other user found in
            ' the same project is reported, because Exit For stops the loop.
            If daKAVOR.Fill(dtKAVOR) > 0 Then
                For iI = 0 To dtKAVOR.Rows.Count - 1
                    wBENUTZER = dtKAVOR.Rows(iI).Item("DRVOR")
                    If PROJEKT_NR = iBSStr(GetItemID(wBENUTZER, "PROJEKT_NR")).Trim And AppVar.BENUTZER <> iBSStr(dtKAVOR.Rows(iI).Item("BENUTZER")).Trim Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "In diesem Programm arbeitet der Anwender:")
                        PutItemID(ASKText, "T1", "'" & iBSStr(dtKAVOR.Rows(iI).Item("BENUTZER")).Trim & "'")
                        PutItemID(ASKText, "T2", "ebenfalls in diesem Projekt [" & PROJEKT_NR & "]!")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "Benutzer '" & iBSStr(dtKAVOR.Rows(iI).Item("BENUTZER")).Trim & "' abmelden.")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        Call ASK()
                        ' A DollarStatus of 2 after ASK removes that user's "210START" rows
                        ' through L_ABMELDEN.
                        If DollarStatus = 2 Then
                            Call L_ABMELDEN(iBSStr(dtKAVOR.Rows(iI).Item("BENUTZER")).Trim)
                        End If
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
        Finally
        End Try
        ' Second step: the current user's own row is looked up. The command builder supplies the
        ' insert, update and delete commands that daKAVOR.Update needs.
        RF_KAVOR.Parameters.Clear()
        Try
            RF_KAVOR.Connection = cnnPGMKAIBS
            RF_KAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            RF_KAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"
            RF_KAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            Dim KAVORCB As Odbc.OdbcCommandBuilder
            RF_KAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = RF_KAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            KAVORCB = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = KAVORCB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = KAVORCB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = KAVORCB.GetDeleteCommand(True)
            ' A row is inserted only when the user has none. An existing row keeps its stored
            ' project number. Errors in either step are swallowed.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim r310 As DataRow = dtKAVOR.NewRow
                wBENUTZER = ""
                PutItemID(wBENUTZER, "PROJEKT_NR", PROJEKT_NR)
                r310.Item("DRVOR") = wBENUTZER
                r310.Item("PROGRAMM") = "210START"
                r310.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(r310)
                daKAVOR.Update(dtKAVOR)
            End If

        Catch ex As Exception
        Finally
        End Try
    End Sub
    Private Sub L_ABMELDEN(ByVal _user As String)
        Dim RF_KAVOR As New Odbc.OdbcCommand
        Try

            RF_KAVOR.Connection = cnnPGMKAIBS
            RF_KAVOR.Parameters.Clear()
            ' All of the user's "210START" rows are deleted, whatever project their DRVOR names.
            RF_KAVOR.CommandText = "DELETE FROM KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
            RF_KAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = _user
            RF_KAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"
            RF_KAVOR.CommandType = CommandType.Text
            RF_KAVOR.ExecuteNonQuery()
        Catch ex As Exception

        Finally
            If (Not RF_KAVOR Is Nothing) Then
                RF_KAVOR.Dispose()
            End If
        End Try
    End Sub

    Private Sub tsm_TRACE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TRACE.Click
        ' Checking the option starts a new, empty protocol table, discarding earlier entries. The
        ' dropdown is reopened so the menu stays visible.
        If tsm_TRACE.Checked = True Then
            Trace_Ein = True
            dtPROTO = New DataTable("PROTO")
            dtPROTO.Columns.Add("TEXT", GetType(System.String))
            tsm_OPTIONEN.ShowDropDown()
        Else
            Trace_Ein = False
            ' Unchecking the option writes every collected line to a per-user file in TMPDIR,
            ' overwriting any earlier file, and opens it in Notepad.
            Dim Ausgabepfad As String = TMPDIR & "\Trace_" & AppVar.BENUTZER & ".txt"
            Dim sw As IO.StreamWriter = IO.File.CreateText(Ausgabepfad)
            sw.Write("Protokoll: Kopieren aus Referenz vom " & System.DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine & vbNewLine)
            For Each r As DataRow In dtPROTO.Rows
                sw.Write(r.Item("TEXT") & vbNewLine)
            Next
            sw.Close()
            Call Process.Start("notepad.exe", Ausgabepfad)
            tsm_OPTIONEN.ShowDropDown()
        End If
    End Sub
    Private Sub tsm_NUSTU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NUSTU.Click
        ' Setting P_TREE turns on the row colouring in OZANZ_InitializeRow for the tree rebuilt
        ' below.
        P_TREE = True
        Cursor.Current = Cursors.WaitCursor
        ' Checking this option clears tsm_NAKT and tsm_EXAUS, so at most one of the three options
        ' stays checked.
        If tsm_NUSTU.Checked = True Then
            tsm_NAKT.Checked = False
            tsm_EXAUS.Checked = False
        End If
        Call L_OZ_TREE()
    End Sub
End Class
