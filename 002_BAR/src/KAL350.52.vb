' Builds fixed-width position keys and looks up their print numbering in KABPOS. It also handles
' manual entry and checking of the output PDF path in BA_ANZ, opens the KABSB111, KABKT111 and
' KABAD111 dialogs and reloads form data after each one, and fills the bank dropdown and the
' recipient-bank fields. Confirmations go through ASK: the caller fills ASKText, sets DollarStatus
' to 0, and reads DollarStatus afterwards. daFIBANK/dtFIBANK and daKABPOS_1/dtKABPOS_1 are
' form-level and are replaced by each lookup. L_HOLE_FIBANKEN reads row 0 of dtKABPRO, so the
' project must already be loaded when it runs.
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports System.Data.Odbc
Imports Infragistics.Win
Imports System.Drawing.Printing

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Turns a dotted level string into the colon-separated OZ key used in KABPOS, then returns
    ''' that row's DRUCK_OZ through _doz. _snr selects how many 3-wide columns the levels fill. When
    ''' no row matches, DRUCK_OZ is blank or any error occurs, _doz keeps whatever the caller passed
    ''' in.
    ''' </summary>
    Private Sub L_DRUCK_OZ(_stufe As String, _snr As String, ByRef _doz As String)

        Try

            Dim _oz As String = ""

            ' Each dot-separated part becomes one 3-character column of the key, so "01.020"
            ' yields two parts.
            Dim _stufen() As String = _stufe.Split(".")

            If _snr = "1" Then

                ' In scheme 1 the last part always lands in the fifth column, and the columns to
                ' its left stay blank. One to four parts are accepted.
                If _stufen.Length = 1 Then
                    ' All-zero parts are collapsed to "0" first, because TrimStart would turn
                    ' "000" into an empty string and that would then skip the padding below.
                    If _stufen(0) = "000" Or _stufen(0) = "00" Or _stufen(0) = "0" Then
                        _stufen(0) = "0"
                    Else
                        _stufen(0) = _stufen(0).TrimStart("0")
                    End If
                    ' Right-aligns the part to width 3, so "1" becomes "  1" and "20" becomes "
                    ' 20". Parts of three or more characters are left as they are.
                    If _stufen(0).Length = 1 Then
                        _stufen(0) = "  " & _stufen(0)
                    ElseIf _stufen(0).Length = 2 Then
                        _stufen(0) = " " & _stufen(0)
                    End If
                    _oz = "   :   :   :   :" & _stufen(0) & ":        :   "
                ElseIf _stufen.Length = 2 Then
                    If _stufen(0) = "000" Or _stufen(0) = "00" Or _stufen(0) = "0" Then
                        _stufen(0) = "0"
                    Else
                        _stufen(0) = _stufen(0).TrimStart("0")
                    End If
                    If _stufen(0).Length = 1 Then
                        _stufen(0) = "  " & _stufen(0)
                    ElseIf _stufen(0).Length = 2 Then
                        _stufen(0) = " " & _stufen(0)
                    End If
                    If _stufen(1) = "000" Or _stufen(1) = "00" Or _stufen(1) = "0" Then
                        _stufen(1) = "0"
                    Else
                        _stufen(1) = _stufen(1).TrimStart("0")
                    End If
                    If _stufen(1).Length = 1 Then
                        _stufen(1) = "  " & _stufen(1)
                    ElseIf _stufen(1).Length = 2 Then
                        _stufen(1) = " " & _stufen(1)
                    End If
                    ' Example: "01.020" with _snr "1" gives "   :   :   :  1: 20:        :   ".
                    _oz = "   :   :   :" & _stufen(0) & ":" & _stufen(1) & ":        :   "
                ElseIf _stufen.Length = 3 Then
                    If _stufen(0) = "000" Or _stufen(0) = "00" Or _stufen(0) = "0" Then
                        _stufen(0) = "0"
                    Else
                        _stufen(0) = _stufen(0).TrimStart("0")
                    End If
                    If _stufen(0).Length = 1 Then
                        _stufen(0) = "  " & _stufen(0)
                    ElseIf _stufen(0).Length = 2 Then
                        _stufen(0) = " " & _stufen(0)
                    End If
                    If _stufen(1) = "000" Or _stufen(1) = "00" Or _stufen(1) = "0" Then
                        _stufen(1) = "0"
                    Else
                        _stufen(1) = _stufen(1).TrimStart("0")
                    End If
                    If _stufen(1).Length = 1 Then
                        _stufen(1) = "  " & _stufen(1)
                    ElseIf _stufen(1).Length = 2 Then
                        _stufen(1) = " " & _stufen(1)
                    End If
                    If _stufen(2) = "000" Or _stufen(2) = "00" Or _stufen(2) = "0" Then
                        _stufen(2) = "0"
                    Else
                        _stufen(2) = _stufen(2).TrimStart("0")
                    End If
                    If _stufen(2).Length = 1 Then
                        _stufen(2) = "  " & _stufen(2)
                    ElseIf _stufen(2).Length = 2 Then
                        _stufen(2) = " " & _stufen(2)
                    End If
                    _oz = "   :   :" & _stufen(0) & ":" & _stufen(1) & ":" & _stufen(2) & ":        :   "
                ElseIf _stufen.Length = 4 Then
                    If _stufen(0) = "000" Or _stufen(0) = "00" Or _stufen(0) = "0" Then
                        _stufen(0) = "0"
                    Else
                        _stufen(0) = _stufen(0).TrimStart("0")
                    End If
                    If _stufen(0).Length = 1 Then
                        _stufen(0) = "  " & _stufen(0)
                    ElseIf _stufen(0).Length = 2 Then
                        _stufen(0) = " " & _stufen(0)
                    End If
                    If _stufen(1) = "000" Or _stufen(1) = "00" Or _stufen(1) = "0" Then
                        _stufen(1) = "0"
                    Else
                        _stufen(1) = _stufen(1).TrimStart("0")
                    End If
                    If _stufen(1).Length = 1 Then
                        _stufen(1) = "  " & _stufen(1)
                    ElseIf _stufen(1).Length = 2 Then
                        _stufen(1) = " " & _stufen(1)
                    End If
                    If _stufen(2) = "000" Or _stufen(2) = "00" Or _stufen(2) = "0" Then
                        _stufen(2) = "0"
                    Else
                        _stufen(2) = _stufen(2).TrimStart("0")
                    End If
                    If _stufen(2).Length = 1 Then
                        _stufen(2) = "  " & _stufen(2)
                    ElseIf _stufen(2).Length = 2 Then
                        _stufen(2) = " " & _stufen(2)
                    End If
                    If _stufen(3) = "000" Or _stufen(3) = "00" Or _stufen(3) = "0" Then
                        _stufen(3) = "0"
                    Else
                        _stufen(3) = _stufen(3).TrimStart("0")
                    End If
                    If _stufen(3).Length = 1 Then
                        _stufen(3) = "  " & _stufen(3)
                    ElseIf _stufen(3).Length = 2 Then
                        _stufen(3) = " " & _stufen(3)
                    End If
                    _oz = "   :" & _stufen(0) & ":" & _stufen(1) & ":" & _stufen(2) & ":" & _stufen(3) & ":        :   "
                End If

            ElseIf _snr = "2" Then

                ' In scheme 2 the last part lands in the fourth column and the fifth stays blank.
                ' Only one or two parts are handled here.
                If _stufen.Length = 1 Then
                    If _stufen(0) = "000" Or _stufen(0) = "00" Or _stufen(0) = "0" Then
                        _stufen(0) = "0"
                    Else
                        _stufen(0) = _stufen(0).TrimStart("0")
                    End If
                    If _stufen(0).Length = 1 Then
                        _stufen(0) = "  " & _stufen(0)
                    ElseIf _stufen(0).Length = 2 Then
                        _stufen(0) = " " & _stufen(0)
                    End If
                    _oz = "   :   :   :" & _stufen(0) & ":   :        :   "
                ElseIf _stufen.Length = 2 Then
                    If _stufen(0) = "000" Or _stufen(0) = "00" Or _stufen(0) = "0" Then
                        _stufen(0) = "0"
                    Else
                        _stufen(0) = _stufen(0).TrimStart("0")
                    End If
                    If _stufen(0).Length = 1 Then
                        _stufen(0) = "  " & _stufen(0)
                    ElseIf _stufen(0).Length = 2 Then
                        _stufen(0) = " " & _stufen(0)
                    End If
                    If _stufen(1) = "000" Or _stufen(1) = "00" Or _stufen(1) = "0" Then
                        _stufen(1) = "0"
                    Else
                        _stufen(1) = _stufen(1).TrimStart("0")
                    End If
                    If _stufen(1).Length = 1 Then
                        _stufen(1) = "  " & _stufen(1)
                    ElseIf _stufen(1).Length = 2 Then
                        _stufen(1) = " " & _stufen(1)
                    End If
                    _oz = "   :   :" & _stufen(0) & ":" & _stufen(1) & ":   :        :   "
                End If

            ElseIf _snr = "3" Then

                ' Scheme 3 takes only a single part, placed in the third column.
                If _stufen.Length = 1 Then
                    If _stufen(0) = "000" Or _stufen(0) = "00" Or _stufen(0) = "0" Then
                        _stufen(0) = "0"
                    Else
                        _stufen(0) = _stufen(0).TrimStart("0")
                    End If
                    If _stufen(0).Length = 1 Then
                        _stufen(0) = "  " & _stufen(0)
                    ElseIf _stufen(0).Length = 2 Then
                        _stufen(0) = " " & _stufen(0)
                    End If
                    _oz = "   :   :" & _stufen(0) & ":   :   :        :   "
                End If

            End If

            ' A part count or _snr value not handled above leaves _oz empty, and the query then
            ' runs with an empty OZ.
            Dim cmd As New OdbcCommand

            Try

                cmd.Parameters.Clear()
                cmd.Connection = cnnPGMKAIBS

                cmd.CommandText = "SELECT OZ,DRUCK_OZ FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                ' The key must match KABPOS.OZ character for character, including the blank
                ' columns and the spaces used for padding.
                cmd.Parameters.Add("OZ", OdbcType.Char).Value = _oz

                cmd.CommandType = CommandType.Text

                daKABPOS_1.SelectCommand = cmd

                ' A new table is created each call, so rows from an earlier lookup never reach the
                ' check below.
                dtKABPOS_1 = New DataTable
                daKABPOS_1.Fill(dtKABPOS_1)

                If dtKABPOS_1.Rows.Count > 0 Then
                    ' A blank DRUCK_OZ is ignored, so the caller's default for _doz stays in
                    ' place.
                    If Not iBSStr(dtKABPOS_1.Rows(0)("DRUCK_OZ")).Trim = "" Then
                        _doz = iBSStr(dtKABPOS_1.Rows(0)("DRUCK_OZ")).Trim
                    End If
                End If

            Catch ex As Exception
            Finally
                If Not cmd Is Nothing Then
                    cmd.Dispose()
                End If
            End Try

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Toggles manual editing of the output path in BA_ANZ. Checking the box makes the field
    ''' editable and asks for confirmation. Unchecking it locks the field again and reloads the path
    ''' through L_HOLE_BA.
    ''' </summary>
    Private Sub CB_PFAD_Click(sender As Object, e As EventArgs) Handles CB_PFAD.Click

        If CB_PFAD.Checked Then

            Me.BA_ANZ.ReadOnly = False

            ASKText = ""
            PutItemID(ASKText, "T0", "Sie können jetzt den Dateispeicherort manuell eingeben.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            ' DollarStatus is cleared before ASK so that the value read afterwards comes from this
            ' dialog and not from an earlier one.
            DollarStatus = 0
            ASK()

            ' With DollarStatus 1 the box stays checked and the field stays editable, with focus
            ' placed in it.
            If DollarStatus = 1 Then
                Me.BA_ANZ.Focus()
                Exit Sub
            End If

            ' Any other answer backs out of manual mode: the box is unchecked, the path is
            ' reloaded and the field is locked.
            CB_PFAD.Checked = False

            L_HOLE_BA()

            Me.BA_ANZ.ReadOnly = True

        Else

            Me.BA_ANZ.ReadOnly = True

            L_HOLE_BA()

            Me.BA_ANZ.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Checks the path typed in BA_ANZ when the field loses focus. In manual mode it walks the
    ''' folder chain, offers to create each missing folder, and restores the path through L_HOLE_BA
    ''' if the user declines or creation fails. It then warns when the target .pdf file already
    ''' exists.
    ''' </summary>
    Private Sub BA_ANZ_Leave(sender As Object, e As EventArgs) Handles BA_ANZ.Leave

        Dim ba_path As String = ""
        Dim ba_pdf As String = ""

        Dim _arali As Integer = 0

        If CB_PFAD.Checked Then

            Try

                ' The path is upper-cased before splitting, so the checks and the built path use
                ' that form, not the exact text entered.
                Dim _array() As String = BA_ANZ.Text.ToUpper.Split("\")

                _arali = _array.Length

                ' The last segment is treated as the file name. Example: "C:\OUT\BILLS\R1" gives
                ' ba_pdf "R1" and folders "C:", "C:\OUT" and "C:\OUT\BILLS".
                If _arali > 1 Then
                    ba_pdf = _array(_arali - 1)
                End If

' Jump target used after a folder is created, so the check starts again from the first folder
' level with an empty ba_path.
GET_BA_PFAD:

                ba_path = ""

                ' Rebuilds the path one folder at a time, stopping before the file name, so the
                ' first missing folder in the chain is the one reported.
                For i1 = 0 To _array.Length - 2
                    If ba_path = "" Then
                        ba_path = _array(i1)
                    Else
                        ba_path &= "\" & _array(i1)
                    End If
                    If Not IO.Directory.Exists(ba_path) Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Das Verzeichnis '" & ba_path & "' ist nicht vorhanden!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Verzeichnis anlegen")
                        PutItemID(ASKText, "B1", "Abbruch")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "!")
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 1 Then
                            Try
                                IO.Directory.CreateDirectory(ba_path)
                                ' After a successful create, the loop restarts from the top so the
                                ' rest of the chain is checked again.
                                GoTo GET_BA_PFAD
                            Catch ex As Exception
                                Dim f_err_cmd As Fehlermeldung = New Fehlermeldung(New StackTrace(), ex, False, "")
                            End Try
                        End If
                        ' Reached when creation was declined or failed. The field is reset to the
                        ' stored path and the method returns without the file-exists check.
                        L_HOLE_BA()
                        Exit Sub
                    End If
                Next

                ' ba_path now holds the folders plus the file name, without an extension.
                ba_path &= "\" & ba_pdf

            Catch ex As Exception
                Dim f_err_cmd As Fehlermeldung = New Fehlermeldung(New StackTrace(), ex, False, "")
            End Try

        Else
            ' Without manual mode the field text is used unchanged, without upper-casing or folder
            ' checks.
            ba_path = BA_ANZ.Text
        End If

        ' The field holds the path without ".pdf", so the extension is added here only for the
        ' existence check.
        If IO.File.Exists(ba_path & ".pdf") Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Ausgabedatei:")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", ba_path & ".pdf")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "ist bereits vorhanden!")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            ' With DollarStatus 1, Explorer is started with no arguments. Any other answer reloads
            ' the stored path through L_HOLE_BA.
            If DollarStatus = 1 Then
                Dim _pro As New Process
                Try
                    _pro.StartInfo.FileName = "C:\windows\Explorer.exe"
                    _pro.Start()
                Catch ex As Exception
                    Dim f_err_cmd As Fehlermeldung = New Fehlermeldung(New StackTrace(), ex, False, "")
                End Try
            Else
                L_HOLE_BA()
            End If
        End If

        Me.iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub BA_ANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles BA_ANZ.KeyDown
        Select Case e.KeyValue
            ' KeyValue 13 is Enter, which moves focus straight to F8.
            Case 13
                Me.F8.Focus()
            Case 35
            Case 32
        End Select
    End Sub

    ''' <summary>
    ''' Opens KABSB111 modally with this form disabled. AppVar.FIRMA is saved first and put back
    ''' afterwards, so the value the dialog leaves there does not carry over into this form.
    ''' </summary>
    Private Sub tsm_KABSB111_Click(sender As Object, e As EventArgs) Handles tsm_KABSB111.Click

        Cursor.Current = Cursors.WaitCursor
        Dim _FIRMA As Integer = AppVar.FIRMA

        Dim f_KABSB111 As New KABSB111
        f_KABSB111.ShowInTaskbar = False
        Try
            Enabled = False
            f_KABSB111.ShowDialog()
            f_KABSB111.Dispose()
        Catch ex As Exception
            Dim f_err_cmd As Fehlermeldung = New Fehlermeldung(New StackTrace(), ex, False, "")
            ' On an exception the Finally block still re-enables the form, but this return skips
            ' restoring AppVar.FIRMA.
            Exit Sub
        Finally
            Enabled = True
        End Try

        AppVar.FIRMA = _FIRMA

    End Sub

    Private Sub tsm_KABKT111_Click(sender As Object, e As EventArgs) Handles tsm_KABKT111.Click

        Cursor.Current = Cursors.WaitCursor
        Dim _FIRMA As Integer = AppVar.FIRMA

        Dim f_KABKT111 As New KABKT111
        f_KABKT111.ShowInTaskbar = False
        Try
            Enabled = False
            f_KABKT111.ShowDialog()
            f_KABKT111.Dispose()
        Catch ex As Exception
            Dim f_err_cmd As Fehlermeldung = New Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try

        AppVar.FIRMA = _FIRMA

        ' Reloads the data read by L_HOLE_KT once the dialog has closed.
        L_HOLE_KT()

    End Sub

    ''' <summary>
    ''' Same modal pattern as the KABSB111 handler. Afterwards it reloads the project and the output
    ''' path, then refreshes the recipient-bank fields from the project's bank number.
    ''' </summary>
    Private Sub tsm_KABAD111_Click(sender As Object, e As EventArgs) Handles tsm_KABAD111.Click

        Cursor.Current = Cursors.WaitCursor
        Dim _FIRMA As Integer = AppVar.FIRMA

        Dim f_KABAD111 As New KABAD111
        f_KABAD111.ShowInTaskbar = False
        Try
            Enabled = False
            f_KABAD111.ShowDialog()
            f_KABAD111.Dispose()
        Catch ex As Exception
            Dim f_err_cmd As Fehlermeldung = New Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try

        AppVar.FIRMA = _FIRMA

        L_HOLE_PR()
        L_HOLE_BA()

        Try

            ' A BANR of 0 or less means no bank is linked, so the bank fields keep their current
            ' values. If dtKABPRO has no row, the outer Catch leaves them unchanged as well.
            If iBSInt(dtKABPRO.Rows(0)("BANR")) > 0 Then
                L_LESE_FIBANK(iBSInt(dtKABPRO.Rows(0)("BANR")))
                If DollarStatus = 0 Then
                    Try
                        empfängerbank_bez__ = iBSStr(dtFIBANK.Rows(0)("BEZ1")).Trim
                        empfängerbank_ort__ = iBSStr(dtFIBANK.Rows(0)("ORT")).Trim
                        empfängerbank_iban_ = iBSStr(dtFIBANK.Rows(0)("IBAN")).Trim
                        empfängerbank_swift = iBSStr(dtFIBANK.Rows(0)("SWIFT")).Trim
                    Catch ex As Exception
                    End Try
                Else
                    ' A non-zero DollarStatus from the bank lookup is reset here so later ASK
                    ' callers start from 0.
                    DollarStatus = 0
                End If
            End If
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Fills DD_BANK with one "BANKNR • BEZ1" entry per bank of AppVar.FIRMA, sorted by BANKNR. It
    ''' then selects the entry that matches the project's BANR.
    ''' </summary>
    Private Sub L_HOLE_FIBANKEN()

        Me.DD_BANK.Items.Clear()
        ' The leading empty entry stands for "no bank", which shifts every bank entry down by one
        ' index.
        Me.DD_BANK.Items.Add("")

        Dim zeile As Integer = 0

        Dim CMD_FIBANK As New OdbcCommand

        Try

            CMD_FIBANK.Parameters.Clear()
            CMD_FIBANK.Connection = cnnPGMDBIBS

            CMD_FIBANK.CommandText = "SELECT * FROM FIBANK WHERE FIRMA = ? ORDER BY BANKNR"

            CMD_FIBANK.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA

            CMD_FIBANK.CommandType = CommandType.Text

            daFIBANK.SelectCommand = CMD_FIBANK

            dtFIBANK = New DataTable
            daFIBANK.Fill(dtFIBANK)

            If dtFIBANK.Rows.Count > 0 Then

                For i1 = 0 To dtFIBANK.Rows.Count - 1
                    Me.DD_BANK.Items.Add(iBSStr(dtFIBANK.Rows(i1)("BANKNR")).Trim & " • " & iBSStr(dtFIBANK.Rows(i1)("BEZ1")).Trim)
                    ' Records the table row of the project's bank. If no bank matches a non-zero
                    ' BANR, zeile stays 0 and the first bank is selected.
                    If iBSInt(dtKABPRO.Rows(0)("BANR")) = iBSInt(dtFIBANK.Rows(i1)("BANKNR")) Then
                        zeile = i1
                    End If
                Next

            End If

        Catch ex As Exception
            ' On any error the method leaves with the list as filled so far, and the colours and
            ' selection are not set.
            Exit Sub
        Finally
            If Not CMD_FIBANK Is Nothing Then
                CMD_FIBANK.Dispose()
            End If
        End Try

        Me.DD_BANK.ForeColor = FARBE_ANZ_V
        Me.DD_BANK.BackColor = FARBE_ANZ_H

        Try
            If iBSInt(dtKABPRO.Rows(0)("BANR")) = 0 Then
                Me.DD_BANK.SelectedIndex = 0
            Else
                ' The +1 skips the empty entry. Example: banks 10, 20 and 30 with BANR 20 give
                ' zeile 1 and SelectedIndex 2.
                Me.DD_BANK.SelectedIndex = zeile + 1
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the recipient-bank fields from the bank currently chosen in DD_BANK.
    ''' </summary>
    Private Sub L_LESE_FIBANK()

        ' While DD_KTR holds a value, the method returns before anything is touched, so the bank
        ' fields keep their previous contents.
        If Me.DD_KTR.Value <> "" Then
            Exit Sub
        End If

        ' The fields are cleared first, so an empty selection, an unknown bank or a failed query
        ' leaves them empty.
        empfängerbank_bez__ = ""
        empfängerbank_ort__ = ""
        empfängerbank_iban_ = ""
        empfängerbank_swift = ""

        If Me.DD_BANK.Text = "" Then
            Exit Sub
        End If

        ' The bank number is the text before the "•" separator added by L_HOLE_FIBANKEN.
        Dim array As String() = Me.DD_BANK.Text.Split("•")

        Dim cmd As New OdbcCommand

        Try

            Try

                cmd.Parameters.Clear()
                cmd.Connection = cnnPGMDBIBS

                cmd.CommandText = "SELECT * FROM FIBANK WHERE FIRMA = ? AND BANKNR = ? ORDER BY BANKNR"

                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                cmd.Parameters.Add("BANKNR", OdbcType.Int).Value = iBSInt(array(0))

                cmd.CommandType = CommandType.Text

                ' Rebinds the shared daFIBANK/dtFIBANK, replacing the full bank list that
                ' L_HOLE_FIBANKEN loaded there.
                daFIBANK.SelectCommand = cmd

                dtFIBANK = New DataTable
                daFIBANK.Fill(dtFIBANK)

                If dtFIBANK.Rows.Count > 0 Then

                    empfängerbank_bez__ = iBSStr(dtFIBANK.Rows(0)("BEZ1")).Trim
                    empfängerbank_ort__ = iBSStr(dtFIBANK.Rows(0)("ORT")).Trim
                    empfängerbank_iban_ = iBSStr(dtFIBANK.Rows(0)("IBAN")).Trim
                    empfängerbank_swift = iBSStr(dtFIBANK.Rows(0)("SWIFT")).Trim

                End If

            Catch ex As Exception
                Exit Sub
            Finally
                If Not cmd Is Nothing Then
                    cmd.Dispose()
                End If
            End Try

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Forwards the toolbar button to the menu item, so both run the same handler.
    ''' </summary>
    Private Sub tsb_VONBIS_Click(sender As Object, e As EventArgs) Handles tsb_VONBIS.Click
        tsm_VONBIS.PerformClick()
    End Sub

    ''' <summary>
    ''' Shows a status hint on the XRechnung XML option and highlights the checkbox while it has
    ''' focus.
    ''' </summary>
    Private Sub CB_XRECHNUNG_Enter(sender As Object, e As EventArgs) Handles CB_XRECHNUNG.Enter
        Me.iBS_SetStatusText("Aktiviert: Es wird zusätzlich eine XML Datei mit den Rechnungsdaten im Format 'XRechnung' erzeugt.")
        CB_XRECHNUNG.BackColor = FARBE_AKT_H
    End Sub


End Class
