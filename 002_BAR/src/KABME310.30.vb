' Handlers of the KABME310 form that open helper windows and bring the form up to date after they
' close. Windows opened without a modal dialog are kept in the fields X_POSUCH, X_KABEX310 and
' X_KABFO310, which are owned by this form. Each of them is reused while it works and is set to
' Nothing so it can be rebuilt when it fails. Modal dialogs are built new on each call. Values go
' into them through their properties before ShowDialog, and the code reads results from shared
' state such as POSUCH_OZ, VerbindungsOffizier or the dialog's own properties. Afterwards it calls
' this form's reload routines, such as L_ME_ANZ, L_HOLE_BL and L_ADR_PLUS.
Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The tsm_POSUCH_PA check picks the mode: a modeless search window that stays open and is
    ''' reused, or a modal dialog after which the form jumps to the chosen position. f_POSUCH is
    ''' built either way; in the modeless mode it is disposed without ever being shown.
    ''' </summary>
    Private Sub tsb_POSUCH_Click(sender As Object, e As System.EventArgs) Handles tsb_POSUCH.Click
        Dim f_POSUCH As POSUCH = New POSUCH()
        Me.AddOwnedForm(f_POSUCH)
        f_POSUCH.dtKABPOA = dtKABPOA
        f_POSUCH.ShowInTaskbar = False

        Try
            ' If X_POSUCH is Nothing, reading its Owner throws, and the catch clears it. A window
            ' whose owner gives an empty string is also dropped. Either way a new window is
            ' created further down.
            If iBSStr(X_POSUCH.Owner).Trim = Nothing Then
                X_POSUCH = Nothing
            End If
        Catch ex As Exception
            X_POSUCH = Nothing
        End Try

        If tsm_POSUCH_PA.Checked Then
            f_POSUCH.Dispose()
            ' A search window that is still usable is only restored from minimized and the method
            ' returns. It is not shown or activated again.
            If X_POSUCH Is Nothing Then
                X_POSUCH = New POSUCH()
                Me.AddOwnedForm(X_POSUCH)
                X_POSUCH.ShowInTaskbar = False
            Else
                X_POSUCH.WindowState = FormWindowState.Normal
                Exit Sub
            End If

            Try
                X_POSUCH.Show()
                X_POSUCH.Activate()
            Catch ex As Exception
                ' Creating GL.Fehlermeldung is all the error handling here; the object is not used
                ' afterwards.
                Dim KM As New GL.Fehlermeldung(New Diagnostics.StackTrace(), ex, False, "")
            Finally
            End Try
        Else

            Try
                ' The form stays disabled while the modal search runs. Finally enables it again
                ' even when the dialog throws.
                Me.Enabled = False

                f_POSUCH.ShowDialog()
                f_POSUCH.Dispose()

            Catch ex As Exception
                Dim KM As New GL.Fehlermeldung(New Diagnostics.StackTrace(), ex, False, "")
            Finally
                Me.Enabled = True
            End Try
            tsb_POSUCH.Checked = False

            ' POSUCH_OZ is read after the dialog closes. When it is empty nothing was picked, so
            ' the position display stays as it was.
            If POSUCH_OZ = "" Then
                Exit Sub
            End If

            LEPO = POSUCH_OZ

            ' L_HOLE_OZ is tried on the OZANZ rows in order. The loop stops at the first row for
            ' which it returns True, and L_ANZ_OZ then shows OZAktuell.
            For Each Z As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                If L_HOLE_OZ(Z) Then
                    Exit For
                End If
            Next

            OZAktuell = POSUCH_OZ
            L_ANZ_OZ()

        End If
    End Sub

    Private Sub F1_Click(sender As Object, e As System.EventArgs) Handles F1.Click
        H_POS.Focus()
    End Sub

    ''' <summary>
    ''' Ziel_MKZ comes from the first KABMEK row of the current sheet. The flags are checked in the
    ''' order LV, VA, FA, GS, giving 1, 2, 3 or 9. If there is no row, no flag is set, or the query
    ''' throws, the result is 3. For example, a row with both VA_MENGE and FA_MENGE true gives 2,
    ''' because VA is checked first.
    ''' </summary>
    Private Sub F2_Click(sender As Object, e As System.EventArgs) Handles F2.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim anzloop As Integer = 0

        Try
            Dim odbcCommand As New Odbc.OdbcCommand

            odbcCommand.Parameters.Clear()
            odbcCommand.Connection = cnnPGMKAIBS
            odbcCommand.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"

            odbcCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            odbcCommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            odbcCommand.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = iBSStr(BLATT.Value).Trim

            odbcCommand.CommandType = CommandType.Text
            daKABMEK.SelectCommand = odbcCommand

            ' A new table on each call means rows from a sheet read earlier never stay in
            ' dtKABMEK.
            dtKABMEK = New DataTable()
            dtKABMEK.Clear()

            daKABMEK.Fill(dtKABMEK)
            If dtKABMEK.Rows.Count = 0 Then
                BAR_Global.Ziel_MKZ = 3
            Else
                If iBSBool(dtKABMEK.Rows(0)("LV_MENGE")) Then
                    BAR_Global.Ziel_MKZ = 1
                ElseIf iBSBool(dtKABMEK.Rows(0)("VA_MENGE")) Then
                    BAR_Global.Ziel_MKZ = 2
                ElseIf iBSBool(dtKABMEK.Rows(0)("FA_MENGE")) Then
                    BAR_Global.Ziel_MKZ = 3
                ElseIf iBSBool(dtKABMEK.Rows(0)("GS_MENGE")) Then
                    BAR_Global.Ziel_MKZ = 9
                Else
                    BAR_Global.Ziel_MKZ = 3
                End If
            End If
        Catch ex As Exception
            BAR_Global.Ziel_MKZ = 3
        End Try

        ' This is a retry loop. When Show or Activate throws, the reference is dropped and a new
        ' window is built. A failure is retried while anzloop is 0 to 5. On the seventh failed
        ' attempt the loop ends and no message is shown.
        Do
            If X_KABEX310 Is Nothing Then
                ' Only a new window gets address, index, address range, sheet and cost-carrier
                ' values. A reused one only gets the current sheet and is restored.
                X_KABEX310 = New KABEX310()
                Me.AddOwnedForm(X_KABEX310)
                X_KABEX310.ShowInTaskbar = False

                X_KABEX310.AdrUeb = ADRESSE.Value
                X_KABEX310.IndUeb = iBSInt(tst_IX.Text)

                X_KABEX310.AdrBer = AdressBereich
                X_KABEX310.BlattUeb = BLATT.Value


                Try
                    Dim Name() As String

                    ' The part of the dropdown text before the first "·" is taken as the key, so
                    ' "A12 · Text" gives "A12". If splitting throws, the whole trimmed text is
                    ' used.
                    Name = DD_KTR.Text.Split("·")
                    X_KABEX310.KtrUeb = iBSStr(Name(0)).Trim
                Catch ex As Exception
                    X_KABEX310.KtrUeb = iBSStr(DD_KTR.Text).Trim
                End Try
            Else
                X_KABEX310.BlattUeb = BLATT.Value

                X_KABEX310.WindowState = FormWindowState.Normal

            End If

            Try
                X_KABEX310.Show()
                X_KABEX310.Activate()

            Catch ex As Exception
                If anzloop > 5 Then
                    Exit Do
                End If

                anzloop = anzloop + 1
                X_KABEX310 = Nothing
                Continue Do
            Finally

                ' Finally puts the cursor back after every attempt, failed ones included.
                System.Windows.Forms.Cursor.Current = Cursors.Default

            End Try

            Exit Do

        Loop While True

    End Sub

    Public Sub L_KABEX310_ANZ_ADR()
        ' The address is appended to the text already in TERM, so repeated calls add up.
        ' X_KABEX310 must be set when this is called.
        TERM.Value = TERM.Value & X_KABEX310.AdrUeb
        TERM.Focus()
    End Sub
    Public Sub L_KABEX310_ANZ()
        ' OZAktuell and the H_ fields go to KAS113_RSHIFT. The entry list is then reloaded, and
        ' L_ADR_PLUS runs only when dtKABMED has rows.
        KAS113_RSHIFT(OZAktuell, "", H_ST5.Value, H_ST4.Value, H_ST3.Value, H_ST2.Value, H_ST1.Value, H_POS.Value, H_IND.Value)
        L_ME_ANZ()

        L_ADR_HOCH()
        If dtKABMED.Rows.Count > 0 Then
            L_ADR_PLUS()
        End If
    End Sub

    Public Sub L_KABEX310_BLA()
        L_HOLE_BL()
    End Sub

    Public Sub L_KABEX310_POS()

        L_OZ_TREE()
    End Sub

    Private Sub F3_Click(sender As Object, e As System.EventArgs) Handles F3.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' The sheet is saved before the modal sheet dialog, so it can be put back once the lists
        ' have been reloaded.
        Dim AktBlatt As String = BLATT.Value

        Dim F_KABBL310 As KABBL310 = New KABBL310()
        F_KABBL310.ShowInTaskbar = False

        Try
            Me.Enabled = False

            F_KABBL310.ShowDialog()
            F_KABBL310.Dispose()

        Catch ex As Exception
            Dim KM As New GL.Fehlermeldung(New Diagnostics.StackTrace(), ex, False, "")
        Finally
            Me.Enabled = True
        End Try

        L_HOLE_BL()
        F11.PerformClick()
        L_HOLE_KT()

        ' VerbindungsOffizier carries the dialog's outcome. It holds the sheet number in its first
        ' ten characters and a "blatt_neu" or "blatt_del" marker after them, so the code expects
        ' at least ten characters. After either case is handled it is reset to empty.
        If VerbindungsOffizier.ToLower.IndexOf("blatt_neu") >= 0 Then
            BLATT.Value = iBSStr(VerbindungsOffizier.Substring(0, 10)).Trim

            AktBlatt = BLATT.Value

            VerbindungsOffizier = ""
        ElseIf VerbindungsOffizier.ToLower.IndexOf("blatt_del") >= 0 Then
            ' A deleted sheet matters only if it was the current one. Then the last BLANZ row is
            ' chosen when tsm_BLATT_SORT is checked, otherwise the first row. If BLANZ has no
            ' rows, the catch leaves an empty sheet.
            If AktBlatt = iBSStr(VerbindungsOffizier.Substring(0, 10)).Trim Then
                Try
                    If tsm_BLATT_SORT.Checked Then
                        BLATT.Value = iBSStr(BLANZ.Rows(BLANZ.Rows.Count - 1).Cells("BNR").Value).Trim
                    Else
                        BLATT.Value = iBSStr(BLANZ.Rows(0).Cells("BNR").Value).Trim
                    End If
                Catch ex As Exception
                    BLATT.Value = ""
                End Try

                AktBlatt = BLATT.Value

                VerbindungsOffizier = ""
            End If
        End If

        L_ME_ANZ()

        ' Every row is deselected first, so at most one row, the one whose BNR equals BLATT, ends
        ' up selected.
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In BLANZ.Rows
            row.Activated = False
            row.Selected = False
        Next

        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In BLANZ.Rows
            If iBSStr(row.Cells("BNR").Value) = BLATT.Value Then
                row.Activated = True
                row.Selected = True
                Exit For
            End If
        Next
        ' Putting AktBlatt back undoes any change that the reload calls made to BLATT. After a new
        ' or deleted sheet, AktBlatt already holds the new value.
        BLATT.Value = AktBlatt
        BLATT.Focus()
    End Sub

    Private Sub L_KAB21310(ByVal _fnr As Integer, ByVal _adr As String)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim F_KAB21310 As KAB21310 = New KAB21310()
        F_KAB21310.ShowInTaskbar = False

        F_KAB21310.KABME310_ADR = _adr

        ' With no address given, the dialog is seeded with AdressePlus1 as its starting address.
        ' With a given address that seed is left empty.
        If _adr = "" Then
            F_KAB21310.KABME310_AAB = AdressePlus1
        Else
            F_KAB21310.KABME310_AAB = ""
        End If

        F_KAB21310.KABME310_FNR = _fnr
        F_KAB21310.KABME310_NAK = nako
        F_KAB21310.KABME310_BNR = BLATT.Value
        F_KAB21310.KABME310_TEX = KURZ.Value
        F_KAB21310.KABME310_OZ_ = OZAktuell

        F_KAB21310.KABME310_ADB = AdressBereich


        F_KAB21310.KABME310_IX = tst_IX.Text

        F_KAB21310.KABME310_REB = REB2009
        F_KAB21310.KABME310_LAD = ADRESSE.Value

        F_KAB21310.KABME310_SME = SchmeOK

        ' The cost carrier is passed only when its menu item is checked and the dropdown is
        ' visible. In every other case it is an empty string.
        If tsm_KTR.Checked And DD_KTR.Visible Then
            Try
                Dim Name() As String

                Name = DD_KTR.Text.Split("·")
                F_KAB21310.KABME310_KTR = iBSStr(Name(0)).Trim
            Catch ex As Exception
                F_KAB21310.KABME310_KTR = ""
            End Try
        Else
            F_KAB21310.KABME310_KTR = ""
        End If

        F_KAB21310.KABME310_K09 = KOM_9.Value
        F_KAB21310.KABME310_FAK = FAKTOR.Value
        F_KAB21310.KABME310_KZ = KZ.Value

        ' The five input values and their R counterparts go to the dialog only for _fnr 0 and only
        ' when all of E01 to E05 are filled. L_EIN_INI runs after they have been copied.
        If _fnr = 0 And
           E01.Value <> "" And
           E02.Value <> "" And
           E03.Value <> "" And
           E04.Value <> "" And
           E05.Value <> "" Then
            F_KAB21310.KABME310_K09 = KOM_9.Value
            F_KAB21310.KABME310_FAK = FAKTOR.Value

            F_KAB21310.KABME310_WE1 = E01.Value
            F_KAB21310.KABME310_WE2 = E02.Value
            F_KAB21310.KABME310_WE3 = E03.Value
            F_KAB21310.KABME310_WE4 = E04.Value
            F_KAB21310.KABME310_WE5 = E05.Value

            F_KAB21310.KABME310_RZ1 = R01.Value
            F_KAB21310.KABME310_RZ2 = R02.Value
            F_KAB21310.KABME310_RZ3 = R03.Value
            F_KAB21310.KABME310_RZ4 = R04.Value
            F_KAB21310.KABME310_RZ5 = R05.Value

            L_EIN_INI()

        End If

        Try
            F_KAB21310.ShowDialog()
            F_KAB21310.Dispose()

        Catch ex As Exception
            Dim KM As New GL.Fehlermeldung(New Diagnostics.StackTrace(), ex, False, "")
        Finally
        End Try

        ' After the dialog closes, the entries are reloaded. The row whose ADR equals the dialog's
        ' KABME310_LAD is then selected and scrolled into view.
        FNR.Value = ""

        L_ME_ANZ()

        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In MEANZ.Rows
            If iBSStr(row.Cells("ADR").Value) = F_KAB21310.KABME310_LAD Then
                row.Activated = True
                row.Selected = True
                MEANZ.ActiveRowScrollRegion.ScrollRowIntoView(MEANZ.ActiveRow)
                Exit For
            End If
        Next

        L_HOLE_BP()

        L_AUF_MIT()

        ' When BglA is set or the address label differs from LB_Adresse, that same address becomes
        ' AdressePlus1 for L_ADR_PLUS. Otherwise F11's handler runs.
        If BglA Or B_ADRESSE.Text <> LB_Adresse Then
            AdressePlus1 = F_KAB21310.KABME310_LAD
            L_ADR_PLUS()
        Else
            F11.PerformClick()
        End If


    End Sub

    ''' <summary>
    ''' This uses the same retry limit of seven attempts as F2_Click. The values are set both before
    ''' and after Show, so a reused window also gets the current position, sheet and address. An
    ''' exception while setting them after Show also leads to a rebuild.
    ''' </summary>
    Private Sub F4_Click(sender As Object, e As System.EventArgs) Handles F4.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim anzloop As Integer = 0

        Do
            If X_KABFO310 Is Nothing Then
                X_KABFO310 = New KABFO310()
                Me.AddOwnedForm(X_KABFO310)
                X_KABFO310.ShowInTaskbar = False

                X_KABFO310.Text = G_DROZ & " " & KURZ.Value

                X_KABFO310.KABME310_OZ = OZAktuell
                X_KABFO310.KABME310_BLATT = BLATT.Value
                ' KZ and TERM are cleared only when a new window is built and after each
                ' successful Show. The reuse branch leaves them alone until then.
                X_KABFO310.KABME310_KZ = ""
                X_KABFO310.KABME310_TERM = ""
                X_KABFO310.KABME310_NAKO = nako

                X_KABFO310.KABME310_ADRBER = AdressBereich

                X_KABFO310.KABME310_ADRESSE = ADRESSE.Value
                X_KABFO310.KABME310_IX = tst_IX.Text

                X_KABFO310.KABME310_SME = SchmeOK


                If tsm_KTR.Checked And DD_KTR.Visible Then
                    Try
                        Dim Name() As String

                        Name = DD_KTR.Text.Split("·")
                        X_KABFO310.KABME310_KTR = iBSStr(Name(0)).Trim
                    Catch ex As Exception
                        X_KABFO310.KABME310_KTR = ""
                    End Try
                Else
                    X_KABFO310.KABME310_KTR = ""
                End If

            Else
                X_KABFO310.Text = G_DROZ & " " & KURZ.Value

                X_KABFO310.KABME310_OZ = OZAktuell
                X_KABFO310.KABME310_BLATT = BLATT.Value
                X_KABFO310.KABME310_NAKO = nako

                X_KABFO310.KABME310_ADRBER = AdressBereich

                X_KABFO310.KABME310_ADRESSE = ADRESSE.Value
                X_KABFO310.KABME310_IX = tst_IX.Text

                X_KABFO310.KABME310_SME = SchmeOK

                X_KABFO310.WindowState = FormWindowState.Normal

                If tsm_KTR.Checked And DD_KTR.Visible Then
                    Try
                        Dim Name() As String

                        Name = DD_KTR.Text.Split("·")
                        X_KABFO310.KABME310_KTR = iBSStr(Name(0)).Trim
                    Catch ex As Exception
                        X_KABFO310.KABME310_KTR = ""
                    End Try
                Else
                    X_KABFO310.KABME310_KTR = ""
                End If

            End If

            Try
                X_KABFO310.Show()
                X_KABFO310.Activate()

                X_KABFO310.KABME310_OZ = OZAktuell
                X_KABFO310.KABME310_BLATT = BLATT.Value
                X_KABFO310.KABME310_KZ = ""
                X_KABFO310.KABME310_TERM = ""
                X_KABFO310.KABME310_NAKO = nako

                X_KABFO310.KABME310_ADRBER = AdressBereich

                X_KABFO310.KABME310_ADRESSE = ADRESSE.Value
                X_KABFO310.KABME310_IX = tst_IX.Text

                X_KABFO310.KABME310_SME = SchmeOK


                If tsm_KTR.Checked And DD_KTR.Visible Then
                    Try
                        Dim Name() As String

                        Name = DD_KTR.Text.Split("·")
                        X_KABFO310.KABME310_KTR = iBSStr(Name(0)).Trim
                    Catch ex As Exception
                        X_KABFO310.KABME310_KTR = ""
                    End Try
                Else
                    X_KABFO310.KABME310_KTR = ""
                End If

            Catch ex As Exception
                If anzloop > 5 Then
                    Exit Do
                End If

                anzloop = anzloop + 1
                X_KABFO310 = Nothing
                Continue Do
            Finally

                System.Windows.Forms.Cursor.Current = Cursors.Default

            End Try

            Exit Do

        Loop While True

    End Sub




End Class
