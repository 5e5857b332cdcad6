' Adds the performance-level logic of the KABAZ111 form. L_LEISTUNG gets an amount through the
' KABNR310 dialog and adds tax at the rate that L_LESE_MW reads. B_LSTAND_Click sums measured
' quantities per OZ, prices each run through L_OZ, and writes the total into LSTAND and the KABPRA
' table. State is shared through form fields: VerbindungsOffizier carries the dialog result,
' mwst_satz links the rate lookup to the tax calculation, and each query reuses a form-level
' adapter and table. The remaining handlers style the F-key buttons on hover and manage focus,
' colours and formatting of the LSTAND field.
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Deklarationen"

#End Region

#Region "Programmierte (nicht generierte) Ereignisprozeduren"

    ''' <summary>
    ''' Computes SUM_L, the performance amount with tax added, from a figure obtained through the
    ''' KABNR310 dialog. A key is put into VerbindungsOffizier before the dialog and a decimal is
    ''' read from it afterwards, so this shared field carries the dialog's result back. It is
    ''' emptied at the end so no later code picks up a stale value.
    ''' </summary>
    Private Sub L_LEISTUNG()

        Cursor.Current = Cursors.WaitCursor

        VerbindungsOffizier = "Leistungsstand_AZ111"
        Dim Aufrufer As New KABNR310()
        Aufrufer.ShowInTaskbar = False
        Try
            ' The form is disabled while the modal dialog runs, and the Finally re-enables it even
            ' when opening the dialog fails.
            Me.Enabled = False
            Aufrufer.ShowDialog()
            Aufrufer.Dispose()
        Catch ex As Exception
            Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
        Finally
            Me.Enabled = True
        End Try

        Dim cmdDB As New OdbcCommand
        cmdDB.Parameters.Clear()
        Try
            'Wieviel haben wir erbracht?
            cmdDB.Connection = cnnPGMKAIBS
            ' Only the first KABPRZ row for the firm and current project is used; its DATEN field
            ' holds keyed items read with GetItemID.
            cmdDB.CommandText = "SELECT * FROM KABPRZ WHERE " & _
                                "FIRMA = ? AND " & _
                                "PROJEKT = ?"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            cmdDB.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdDB
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            ' With no KABPRZ row, the fixed factor 1.19 is used instead of mwst_satz and the
            ' result is not rounded, so 1000 becomes 1190.
            If dtKABPRZ.Rows.Count = 0 Then
                SUM_L = iBSDec(VerbindungsOffizier) * 1.19
            Else
                ' P13 equal to "T" takes the amount as it is, with no tax added.
                If iBSStr(GetItemID(CStr(dtKABPRZ.Rows(0).Item("DATEN")), "P13")).Trim = "T" Then
                    SUM_L = iBSDec(VerbindungsOffizier)
                Else
                    ' Otherwise tax at whatever mwst_satz L_LESE_MW last set is added and rounded
                    ' to cents: 1234.56 at 19 gives 1469.1264, stored as 1469.13.
                    SUM_L = iBSDec(VerbindungsOffizier)
                    SUM_L *= (1 + (mwst_satz / 100))
                    SUM_L = Math.Round(SUM_L, 2)
                End If
            End If

        Catch ex As Exception
            ' A failure before SUM_L is assigned leaves its previous value in place.
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            If cmdDB IsNot Nothing Then cmdDB.Dispose()
        End Try

        VerbindungsOffizier = ""
    End Sub

    ''' <summary>
    ''' The check state toggles the performance display: checking recomputes SUM_L and shows the
    ''' label and A_TOTAL, while unchecking only hides them and leaves SUM_L as it is.
    ''' </summary>
    Private Sub tsm_LEISTUNG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_LEISTUNG.Click
        If tsm_LEISTUNG.Checked Then
            L_LEISTUNG()
            IBSLabel10.Visible = True
            A_TOTAL.Visible = True
        Else
            IBSLabel10.Visible = False
            A_TOTAL.Visible = False
        End If
        ' Reopening the options drop-down keeps the menu visible after the click.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The F5, F6, F7, F8 and F12 buttons share this hover pattern. On enter a button takes colour
    ''' FTAbs, a bold 8-point font built from FTAfx, and the focus; on leave FTAbi and FTAf0 restore
    ''' it. A new Font object is built on every enter.
    ''' </summary>
    Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New Drawing.Font(FTAfx, 8, Drawing.FontStyle.Bold)
        ' Moving the focus on hover sends keyboard activation to the button under the mouse.
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    Private Sub F6_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseEnter
        F6.ForeColor = FTAbs
        F6.Font = New Drawing.Font(FTAfx, 8, Drawing.FontStyle.Bold)
        F6.Focus()
    End Sub

    Private Sub F6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.MouseLeave
        F6.ForeColor = FTAbi
        F6.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Drawing.Font(FTAfx, 8, Drawing.FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Drawing.Font(FTAfx, 8, Drawing.FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    Private Sub F12_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = New Drawing.Font(FTAfx, 8, Drawing.FontStyle.Bold)
        F12.Focus()
    End Sub

    Private Sub F12_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Sets mwst_satz for tax key _ustnr in two steps: FISTAMM parameters decide which firm and
    ''' rate group to search, then GLSL_UST supplies the rate in column SATZ. The defaults are firm
    ''' US_FIRMA and group "GLOBAL".
    ''' </summary>
    Private Sub L_LESE_MW(ByVal _ustnr As Integer)
        'Das Land suchen, ob die Mehrwertsteuer getrennt bilanziert wird:
        '-----------------------------------------------------------------
        Dim FI_Global As Boolean = False
        Dim SL_UST As String = ""
        Dim Finanzfirma As Integer = US_FIRMA
        Dim SL_UST_GRP As String = "GLOBAL"

        Dim cmdDBSL_UST As New OdbcCommand
        Try
            cmdDBSL_UST.Parameters.Clear()
            cmdDBSL_UST.Connection = cnnPGMDBIBS
            cmdDBSL_UST.CommandText = "SELECT * FROM FISTAMM " & _
                                "WHERE FIRMA = ? AND " & _
                                "IDENT = ? AND " & _
                                "SO_NR = ? AND " & _
                                "BENUTZER = ?"
            cmdDBSL_UST.Parameters.Add("FIRMA", OdbcType.Int).Value = Finanzfirma
            cmdDBSL_UST.Parameters.Add("IDENT", OdbcType.Char).Value = "PARA"
            cmdDBSL_UST.Parameters.Add("SO_NR", OdbcType.Char).Value = "FIGLOBAL"
            cmdDBSL_UST.Parameters.Add("BENUTZER", OdbcType.Char).Value = "*"
            cmdDBSL_UST.CommandType = CommandType.Text
            daFISTAMM.SelectCommand = cmdDBSL_UST
            dtFISTAMM = New DataTable
            daFISTAMM.Fill(dtFISTAMM)

            ' Only when GLOBAL is "T" and SL_UST is "G" does the search switch to group SL_UST_GRP
            ' under firm 0. Any other combination, a missing row, or an error in this query keeps
            ' the firm's own number and group "GLOBAL".
            If dtFISTAMM.Rows.Count > 0 Then
                Dim DATEN As String = CStr(dtFISTAMM.Rows(0).Item("DATEN"))
                If iBSStr(GetItemID(DATEN, "GLOBAL")).Trim = "T" Then
                    FI_Global = True
                Else
                    FI_Global = False
                End If

                SL_UST = iBSStr(GetItemID(DATEN, "SL_UST")).Trim
                If ((FI_Global = True) And (SL_UST = "G")) Then
                    SL_UST_GRP = iBSStr(GetItemID(DATEN, "SL_UST_GRP")).Trim
                    Finanzfirma = 0
                End If
            End If

        Catch ex As Exception
        Finally
            If cmdDBSL_UST IsNot Nothing Then cmdDBSL_UST.Dispose()
        End Try

        'Den Satz der Mehrwertsteuer lesen:
        '-----------------------------------
        Dim cmdDBSATZ As New OdbcCommand
        Try

            cmdDBSATZ.Parameters.Clear()
            cmdDBSATZ.Connection = cnnPGMDBIBS
            cmdDBSATZ.CommandText = "SELECT * FROM GLSL_UST " & _
                                    "WHERE FIRMA = ? AND " & _
                                    "GRP = ? AND " & _
                                    "SL_UST = ?"
            cmdDBSATZ.Parameters.Add("FIRMA", OdbcType.Int).Value = Finanzfirma
            cmdDBSATZ.Parameters.Add("GRP", OdbcType.Char).Value = SL_UST_GRP
            cmdDBSATZ.Parameters.Add("SL_UST", OdbcType.Int).Value = _ustnr
            cmdDBSATZ.CommandType = CommandType.Text
            daGLSL_UST.SelectCommand = cmdDBSATZ
            dtGLSL_UST = New DataTable
            daGLSL_UST.Fill(dtGLSL_UST)

            ' When nothing matches firm, group and key, the search widens to the key alone in any
            ' firm or group, and the first match wins.
            If dtGLSL_UST.Rows.Count = 0 Then
                Try
                    cmdDBSATZ.Parameters.Clear()
                    cmdDBSATZ.Connection = cnnPGMDBIBS
                    cmdDBSATZ.CommandText = "SELECT * FROM GLSL_UST " & _
                                            "WHERE SL_UST = ?"
                    cmdDBSATZ.Parameters.Add("SL_UST", OdbcType.Int).Value = _ustnr
                    cmdDBSATZ.CommandType = CommandType.Text
                    daGLSL_UST.SelectCommand = cmdDBSATZ
                    dtGLSL_UST = New DataTable
                    daGLSL_UST.Fill(dtGLSL_UST)

                    ' When both searches come back empty, the user only gets an OK message here.
                    ' Execution then reaches the SATZ read, which fails on the empty table and
                    ' leads into the 19/16 choice below.
                    If dtGLSL_UST.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Umsatzsteuerdaten mit dem Schlüssel: '" & CStr(_ustnr) & "' gefunden!")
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
                        PutItemID(ASKText, "BI", "F") 'icon for Fragezeichen
                        DollarStatus = 0 'defaultbutton - no return-value
                        ASK()

                    End If
                Catch ex As Exception
                    ' An exception in the widened search sets 19 and returns without asking.
                    mwst_satz = 19
                    Exit Sub
                Finally
                    If cmdDBSATZ IsNot Nothing Then cmdDBSATZ.Dispose()
                End Try
            End If

        Catch ex As Exception
            ' An error in the first rate query is reported, and mwst_satz keeps its previous
            ' value.
            Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub
        Finally
            If cmdDBSATZ IsNot Nothing Then cmdDBSATZ.Dispose()
        End Try

        Try
            ' The SATZ of the first row found becomes the rate.
            mwst_satz = iBSDec(dtGLSL_UST.Rows(0).Item("SATZ"))
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Der Mehrwertsteuersatz '" + CStr(_ustnr) + "' in der Tabelle 'GLSL_UST' wurde nicht gefunden!?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Mehrwertsteuersatz = 19 %")
            PutItemID(ASKText, "B1", "Mehrwertsteuersatz = 16 %")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I") 'icon for information
            DollarStatus = 0 'defaultbutton - no return-value
            ASK()
            ' DollarStatus 1 is taken as the 19 % button; any other value, including the preset 0,
            ' gives 16.
            If DollarStatus = 1 Then
                mwst_satz = 19
            Else
                mwst_satz = 16
            End If
        End Try
    End Sub

    ''' <summary>
    ''' On entering, the form moves from ebene 1 to 2 through L_SCHALTEN before the field is
    ''' highlighted with the active colours; AKT_FELD records LSTAND as the current field.
    ''' </summary>
    Private Sub LSTAND_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles LSTAND.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "LSTAND"
        LSTAND.Appearance.ForeColor = FARBE_AKT_V
        LSTAND.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Summe aller Positionen im definierten Aufmaßblattbereich Von/Bis].")
        Refresh()
    End Sub

    Private Sub LSTAND_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles LSTAND.KeyDown
        ' Up goes to ZVOM_5, Down and Return go to KZ_STORNO, and key value 127 clicks F7; the
        ' other listed keys are caught but do nothing.
        Select Case e.KeyValue
            Case vbKeyUp
                ZVOM_5.Focus()
            Case vbKeyDown
                KZ_STORNO.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn
                KZ_STORNO.Focus()
            Case 127
                F7.PerformClick()
            Case vbKeyEnd
        End Select
    End Sub

    Private Sub LSTAND_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles LSTAND.Leave
        ' Reformats the value with digit grouping and two decimals; 1234567.5 shows as
        ' 1,234,567.50 under a culture with comma grouping and a decimal point.
        LSTAND.Value = iBSDec(LSTAND.Value).ToString("###,###,##0.00")
        LSTAND.Appearance.ForeColor = FARBE_ANZ_V
        LSTAND.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Recomputes the performance level for the sheet range in BLVONBIS. Every KABMED row with MKZ
    ''' 3 is summed per OZ, each sum is priced by L_OZ, and the grand total goes into LSTAND and
    ''' into KABPRA for the current KTR and NUMMER. An empty range does nothing.
    ''' </summary>
    Private Sub B_LSTAND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_LSTAND.Click

        If iBSStr(BLVONBIS.Value).Trim = "" Then Exit Sub

        Dim OZ As String = ""
        Dim p_nr As String = ""
        Dim teil_sum As Decimal = 0
        Dim g_summe As Decimal = 0
        Dim sum_400 As Decimal = 0

        Try
            ' BLVONBIS holds "from|to". A value without "|" makes MA(1) fail; the error is
            ' reported and the stored level stays as it was.
            Dim MA As String() = BLVONBIS.Value.Split("|")
            Dim cmdDB400 As New OdbcCommand
            cmdDB400.Parameters.Clear()
            Try

                'Alle Positionen die mit "Erm.Stand durch AN" = "ja" abgerechnet werden, holen.
                '--------------------------------------------------------------------------------
                cmdDB400.Connection = cnnPGMKAIBS
                ' Sorting by BLATT before OZ means an OZ that appears on several sheets forms
                ' several runs, each priced and rounded separately.
                cmdDB400.CommandText = "SELECT * FROM KABMED " & _
                                    "WHERE FIRMA = ? AND " & _
                                    "PROJEKT = ? AND " & _
                                    "BLATT >= ? AND " & _
                                    "BLATT <= ? AND " & _
                                    "MKZ = ? " & _
                                    "ORDER BY BLATT ASC, OZ ASC"

                cmdDB400.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdDB400.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                ' ODBC binds ? placeholders by position, so the two parameters both named BLATT
                ' still map to the lower and upper sheet bound in order.
                cmdDB400.Parameters.Add("BLATT", OdbcType.Int).Value = iBSStr(MA(0)).Trim
                cmdDB400.Parameters.Add("BLATT", OdbcType.Int).Value = iBSStr(MA(1)).Trim
                cmdDB400.Parameters.Add("MKZ", OdbcType.Int).Value = 3
                cmdDB400.CommandType = CommandType.Text
                daKABMED.SelectCommand = cmdDB400
                dtKABMED = New DataTable
                daKABMED.Fill(dtKABMED)

                ' Exit Sub here still runs the Finally below, which prices an empty OZ; whether
                ' that fails or yields nothing, the stored level is not written.
                If dtKABMED.Rows.Count = 0 Then Exit Sub
                ' The run starts with the first row's OZ and a teil_sum of 0, so the first loop
                ' pass adds that row's ERG to the same run.
                OZ = CStr(dtKABMED.Rows(0).Item("OZ"))
                p_nr = iBSStr(dtKABMED.Rows(0).Item("BLATT")).Trim
                iBS_SetStatusText("Leistungsstandermittlung (" & p_nr & ") aktiv...")
                Refresh()

                ' Control break on OZ: rows of the current OZ add their ERG, and rows marked KZ
                ' "H" add nothing. Example: OZ A with ERG 2, 3 and an H row of 5, then OZ B with
                ' 4, at EP_FAK 10 and 2.5, give quantities 5 and 4, priced 50.00 and 10.00, for a
                ' total of 60.00.
                For I As Integer = 0 To dtKABMED.Rows.Count - 1
                    'Für jede neue Blattnummer Feedback geben:
                    '-----------------------------------------
                    If (p_nr <> iBSStr(dtKABMED.Rows(I).Item("BLATT")).Trim) Then
                        p_nr = iBSStr(dtKABMED.Rows(I).Item("BLATT")).Trim
                        iBS_SetStatusText("Leistungsstandermittlung (" & p_nr & ") aktiv...")
                        Refresh()
                    End If

                    If OZ = dtKABMED.Rows(I).Item("OZ") Then
                        If iBSStr(dtKABMED.Rows(I).Item("KZ")).Trim <> "H" Then
                            teil_sum += iBSDec(dtKABMED.Rows(I).Item("ERG"))
                        End If
                    Else
                        'Den Einzelpreis ermitteln:
                        '--------------------------
                        L_OZ(OZ, sum_400, teil_sum)
                        g_summe += sum_400
                        If iBSStr(dtKABMED.Rows(I).Item("KZ")).Trim <> "H" Then
                            teil_sum = iBSDec(dtKABMED.Rows(I).Item("ERG"))
                        Else
                            teil_sum = 0
                        End If
                        OZ = dtKABMED.Rows(I).Item("OZ")
                    End If
                Next I
            Catch ex As Exception
                Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Finally
                If cmdDB400 IsNot Nothing Then cmdDB400.Dispose()
                ' This Finally prices the last OZ run, which the loop never closes itself. It also
                ' runs after an error; an OZ without a price row then fails here as well.
                L_OZ(OZ, sum_400, teil_sum)
                g_summe += sum_400
            End Try
        Catch ex As Exception
            ' A failed run leaves the stored level as it was instead of writing a partial sum.
            Exit Sub
        End Try

        ' Reached only when all pricing succeeded; the raw decimal is set here, and formatting
        ' applies only when the field is left.
        LSTAND.Value = g_summe

        'Ich habe die Summe aller abgerechneten Positionen, also die Voraussetzungen
        'für alles weitere ist demnach gegeben:
        '-------------------------------------------------------------------------
        Dim cmdDB30 As New OdbcCommand()
        ' The update targets the KABPRA row for firm, project, KTR and AZNR. Any error is ignored,
        ' so LSTAND can show a sum that was not stored.
        Try
            cmdDB30.Connection = cnnPGMKAIBS
            cmdDB30.Parameters.Clear()
            cmdDB30.CommandText = "UPDATE KABPRA " &
                                  "SET LSTAND = ? " &
                                  "WHERE FIRMA = ? AND " &
                                   "PROJEKT = ? AND " &
                                   "KTR = ? AND " &
                                   "AZNR = ?"

            cmdDB30.Parameters.Add("LSTAND", OdbcType.Decimal).Value = iBSDec(LSTAND.Value)
            cmdDB30.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB30.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDB30.Parameters.Add("KTR", OdbcType.Char).Value = DD_KTR.Value
            cmdDB30.Parameters.Add("AZNR", OdbcType.Int).Value = iBSInt(NUMMER.Value)

            cmdDB30.CommandType = CommandType.Text
            cmdDB30.ExecuteNonQuery()

        Catch ex As Exception
        Finally
            If cmdDB30 IsNot Nothing Then cmdDB30.Dispose()
        End Try

        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Prices one run: _sm is the quantity, and _gs receives _sm times EP_FAK of the first KABPOS
    ''' row for OZ _oz, rounded to two places. _gs is reset to 0 first, so a failure leaves no old
    ''' price in it.
    ''' </summary>
    Sub L_OZ(ByRef _oz As String, ByRef _gs As Decimal, ByRef _sm As Decimal)
        '_sm = Summe im Block, 
        '_gs = Gesamtsumme (_sm * Einheitspreis)

        _gs = 0
        Dim cmdDB As New OdbcCommand()
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.Parameters.Clear()
            cmdDB.CommandText = "SELECT OZ,EP_FAK FROM KABPOS " & _
                                    "WHERE FIRMA = ? AND " & _
                                    "PROJEKT = ? AND " & _
                                    "OZ = ?"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDB.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            cmdDB.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdDB
            dtKABPOS = New DataTable
            ' Query errors are swallowed here. With no row, the Rows(0) read below throws to the
            ' caller, where B_LSTAND_Click's handlers catch it.
            daKABPOS.Fill(dtKABPOS)
        Catch ex As Exception
        Finally
            If cmdDB IsNot Nothing Then cmdDB.Dispose()
        End Try

        ' Math.Round uses banker's rounding by default: 12.5 × 0.01 = 0.125 rounds to 0.12, while
        ' 12.5 × 3.333 = 41.6625 becomes 41.66.
        _gs = Math.Round(_sm * iBSDec(dtKABPOS.Rows(0).Item("EP_FAK")), 2)

    End Sub

#End Region

End Class
