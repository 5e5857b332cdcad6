' Reads the current project's settings from the ODBC databases into the form's shared fields and
' tables, and writes user choices back. L_HOLE_PR loads the project row by PR_FIRMA and
' PROJEKT_NR, sets the caption, the outline digit counts and ASUMME, and warns on a protected
' status. It then fills Firmenname through L_LESE_AD (an address) or L_LESE_FI (the own company).
' L_HOLE_EF and L_SETZE_EF read and write the LO, MA, GE and NU values kept in one shared KAVOR
' row, L_HOLE_BA builds the BAUAKTE_PROJEKT path, and L_PRUEF_KA makes the user assign a type to
' each unassigned cost type. Dialogs are built as keyed items in ASKText and shown by ASK, whose
' result is read from DollarStatus, which L_LESE_AD also uses for its own result; every method
' disposes its commands in Finally and hands exceptions from its Try blocks to Fehlermeldung
' before returning early.
Imports System
Imports System.Data.Odbc
Imports System.Drawing.Printing

Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports BIT = GL.GLModule
Imports r3 = Infragistics.Win.DefaultableBoolean
Imports UI = Infragistics.Win
Imports UE = Infragistics.Win.UltraWinEditors
Imports UG = Infragistics.Win.UltraWinGrid
Imports UGE = Infragistics.Win.UltraWinGrid.ExcelExport

Partial Public Class KAL266
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Private Deklarationen"

#End Region

#Region "Sub L_PRUEF_KA"

    ''' <summary>
    ''' Runs only when CB_2008 is checked. It loads the project's group 'A' cost types and, for each
    ''' whose KAART is none of L, G, M, D or B, asks the user to pick one. Each answer is saved at
    ''' once, so an abort keeps every assignment made before it.
    ''' </summary>
    Private Sub L_PRUEF_KA()

        ' Cleared first, so a skipped check, or a project with no unassigned cost type, leaves 0
        ' behind; otherwise DollarStatus ends with the last dialog result.
        DollarStatus = 0

        If CB_2008.Checked = False Then
            Exit Sub
        End If

        Dim _cmd As New OdbcCommand

        _cmd.Parameters.Clear()

        Try
            _cmd.Connection = cnnPGMKAIBS

            ' Only group 'A' rows are checked, and ORDER BY NUMMER makes the dialogs come up in
            ' cost type number order.
            _cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"

            _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            _cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            _cmd.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"

            _cmd.CommandType = CommandType.Text

            daKABKOA.SelectCommand = _cmd

            ' A new table on each call, so rows from an earlier call do not remain.
            dtKABKOA = New DataTable

            daKABKOA.Fill(dtKABKOA)

            '******************************************************************************************
            '* Kostenarten enthalten ????? *
            '******************************************************************************************

            For i As Integer = 0 To dtKABKOA.Rows.Count - 1

                ' Rows already carrying one of the five accepted codes are skipped; 'B' is
                ' accepted here although the dialog never offers it as a choice.
                If iBSStr(dtKABKOA.Rows(i).Item("KAART")).Trim = "L" Then
                    Continue For
                End If

                If iBSStr(dtKABKOA.Rows(i).Item("KAART")).Trim = "G" Then
                    Continue For
                End If

                If iBSStr(dtKABKOA.Rows(i).Item("KAART")).Trim = "M" Then
                    Continue For
                End If

                If iBSStr(dtKABKOA.Rows(i).Item("KAART")).Trim = "D" Then
                    Continue For
                End If

                If iBSStr(dtKABKOA.Rows(i).Item("KAART")).Trim = "B" Then
                    Continue For
                End If

                ASKText = ""
                ' T0 and T1 hold the two message lines naming the cost type by NUMMER and KBEZ;
                ' the empty T2 to T5 and B5 leave the unused text lines and button blank.
                PutItemID(ASKText, "T0", "Die Kostenart '" & iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim & "' [" & iBSStr(dtKABKOA.Rows(i).Item("KBEZ")).Trim & "]")
                PutItemID(ASKText, "T1", "ist weder 'Lohn', 'Stoff', 'Gerät' noch 'Sonstiges' zugeordnet!")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "'Lohn' zuordnen")
                PutItemID(ASKText, "B1", "'Stoff' zuordnen")
                PutItemID(ASKText, "B2", "'Gerät' zuordnen")
                PutItemID(ASKText, "B3", "'Sonstiges' zuordnen")
                PutItemID(ASKText, "B4", "Abbruch")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")

                ' Reset before ASK so a value left from an earlier row cannot be read as this
                ' row's choice.
                DollarStatus = 0

                ASK()

                ' The code maps 1 to 'L', 2 to 'M', 3 to 'G' and 4 to 'D', the same order as the
                ' labels of B0 to B3, so 'Stoff' is stored as 'M' and 'Sonstiges' as 'D'.
                If DollarStatus = 1 Then
                    dtKABKOA.Rows(i).Item("KAART") = "L"
                ElseIf DollarStatus = 2 Then
                    dtKABKOA.Rows(i).Item("KAART") = "M"
                ElseIf DollarStatus = 3 Then
                    dtKABKOA.Rows(i).Item("KAART") = "G"
                ElseIf DollarStatus = 4 Then
                    dtKABKOA.Rows(i).Item("KAART") = "D"
                Else
                    ' Any other value, such as the one for Abbruch, ends the whole check: later
                    ' rows stay unassigned and DollarStatus keeps that value for the caller.
                    Exit Sub
                End If
                ' Saved inside the loop, one update per answered row, so answers given before an
                ' abort or an exception are already in the database.
                daKABKOA.Update(dtKABKOA)
            Next

        Catch ex As Exception
            ' The exception goes with the current stack trace to Fehlermeldung, and the method
            ' then just returns; the other methods handle errors the same way.
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If _cmd IsNot Nothing Then _cmd.Dispose()
        End Try

    End Sub

#End Region

#Region "Sub L_HOLE_BA"

    ''' <summary>
    ''' Builds BAUAKTE_PROJEKT from the base path BAUAKTE, the BAUAKTE item stored in the DATEN
    ''' field of the project's first KABPRZ row, and BAUAKTE_PR when that is set.
    ''' </summary>
    Private Sub L_HOLE_BA()

        ' With no base path the method returns before the reset below, so BAUAKTE_PROJEKT keeps
        ' whatever it held before.
        If BAUAKTE = "" Then
            Exit Sub
        End If

        ' Cleared before any lookup, so every later early exit (no KABPRZ row, a short item, an
        ' exception) leaves it empty.
        BAUAKTE_PROJEKT = ""

        Dim _1_Zeilentext_aus_KABPRZ As String = ""
        Dim _cmd As New OdbcCommand

        _cmd.Parameters.Clear()

        Try
            _cmd.Connection = cnnPGMKAIBS

            _cmd.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"

            _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            _cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

            _cmd.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = _cmd

            dtKABPRZ = New DataTable

            daKABPRZ.Fill(dtKABPRZ)

            '******************************************************************************************
            '* Bauakten-Verzeichnis des Projektes zusammensetzen *
            '******************************************************************************************
            If dtKABPRZ.Rows.Count = 0 Then
                Exit Sub
            End If

            ' DATEN holds keyed items read through GetItemID; only the first row is used.
            _1_Zeilentext_aus_KABPRZ = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE"))

            ' Values shorter than 4 characters count as missing: 'P01' (3 characters) gives no
            ' path, while 'P001' (4) is used.
            If _1_Zeilentext_aus_KABPRZ.Length < 4 Then
                Exit Sub
            End If

            ' Example: BAUAKTE 'Basis', item 'P001' and blank BAUAKTE_PR give 'Basis\P001'; with
            ' BAUAKTE_PR 'Los2' the result is 'Basis\P001\Los2'.
            If iBSStr(BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAUAKTE & "\" & _1_Zeilentext_aus_KABPRZ
            Else
                BAUAKTE_PROJEKT = BAUAKTE & "\" & _1_Zeilentext_aus_KABPRZ & "\" & BAUAKTE_PR
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If _cmd IsNot Nothing Then _cmd.Dispose()
        End Try

    End Sub

#End Region

#Region "Sub L_HOLE_EF"

    ''' <summary>
    ''' Loads the KAVOR row whose PROGRAMM and BENUTZER are both 'EFB', creating it with all four
    ''' values at 0 if absent, shows its LO, MA, GE and NU items in H_LO, H_MA, H_GE and H_NU, then
    ''' their total in H_SUM.
    ''' </summary>
    Private Sub L_HOLE_EF()

        Dim _cmd As New OdbcCommand

        _cmd.Parameters.Clear()

        Dim _KAVOR As String

        Try
            _cmd.Connection = cnnPGMKAIBS

            _cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            ' The key depends on no form field, so every call reads the same single row.
            _cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "EFB"
            _cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "EFB"

            _cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = _cmd

            ' dtKAVOR is reused rather than replaced, so it is emptied before Fill to keep rows
            ' from earlier calls from stacking up.
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete commands from the SELECT, with True
            ' naming their parameters after the columns; the Update calls on dtKAVOR here and in
            ' L_SETZE_EF rely on them.
            Dim _odbcCmBuilder As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = _odbcCmBuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = _odbcCmBuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = _odbcCmBuilder.GetDeleteCommand(True)

            _KAVOR = ""

            ' On first use a row with LO, MA, GE and NU all '0' is created and written at once, so
            ' L_SETZE_EF later finds a row to change.
            If dtKAVOR.Rows.Count = 0 Then

                Dim dt_row As DataRow

                dt_row = dtKAVOR.NewRow

                PutItemID(_KAVOR, "LO", "0")
                PutItemID(_KAVOR, "MA", "0")
                PutItemID(_KAVOR, "GE", "0")
                PutItemID(_KAVOR, "NU", "0")

                dt_row.Item("DRVOR") = _KAVOR

                dt_row.Item("PROGRAMM") = "EFB"
                dt_row.Item("BENUTZER") = "EFB"

                dtKAVOR.Rows.Add(dt_row)

                daKAVOR.Update(dtKAVOR)
            Else
                ' DRVOR holds the four values as keyed items, read back below through GetItemID
                ' and iBSInt.
                _KAVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            H_LO.Value = iBSInt(GetItemID(_KAVOR, "LO"))
            H_MA.Value = iBSInt(GetItemID(_KAVOR, "MA"))
            H_GE.Value = iBSInt(GetItemID(_KAVOR, "GE"))
            H_NU.Value = iBSInt(GetItemID(_KAVOR, "NU"))

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If _cmd IsNot Nothing Then _cmd.Dispose()
        End Try

        '******************************************************************
        H_SUM.Value = H_LO.Value + H_MA.Value + H_GE.Value + H_NU.Value

    End Sub

#End Region

#Region "Sub L_SETZE_EF"

    ''' <summary>
    ''' Writes H_LO, H_MA, H_GE and H_NU back into the DRVOR items of the shared 'EFB' KAVOR row. It
    ''' re-reads the row first and expects it to exist, as L_HOLE_EF ensures; with no row, Rows(0)
    ''' throws, the Catch reports it and nothing is saved. H_SUM is not stored.
    ''' </summary>
    Private Sub L_SETZE_EF()

        Dim _cmd As New OdbcCommand

        _cmd.Parameters.Clear()

        Dim _KAVOR As String = ""

        Dim dt_einschub_row As DataRow

        Try
            _cmd.Connection = cnnPGMKAIBS

            _cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            _cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "EFB"
            _cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "EFB"

            _cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = _cmd

            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            Dim _odbcCmBuilder As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = _odbcCmBuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = _odbcCmBuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = _odbcCmBuilder.GetDeleteCommand(True)

            _KAVOR = ""
            ' Starts from the stored DRVOR text, which PutItemID then updates for the four keys.
            _KAVOR = dtKAVOR.Rows(0).Item("DRVOR")
            dt_einschub_row = dtKAVOR.Rows(0)

            PutItemID(_KAVOR, "LO", iBSInt(H_LO.Value))
            PutItemID(_KAVOR, "MA", iBSInt(H_MA.Value))
            PutItemID(_KAVOR, "GE", iBSInt(H_GE.Value))
            PutItemID(_KAVOR, "NU", iBSInt(H_NU.Value))

            dt_einschub_row.Item("DRVOR") = _KAVOR
            ' PROGRAMM and BENUTZER get the values the row was selected by, so its key stays the
            ' same.
            dt_einschub_row.Item("PROGRAMM") = "EFB"
            dt_einschub_row.Item("BENUTZER") = "EFB"
            ' Uses the update command just built from this fresh select.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If _cmd IsNot Nothing Then _cmd.Dispose()
        End Try

    End Sub

#End Region

#Region "Sub L_HOLE_PR"

    ''' <summary>
    ''' Loads the project row for PR_FIRMA and PROJEKT_NR into form fields, closing the form when
    ''' the project is missing or loading fails. Afterwards BIETER chooses the source of Firmenname:
    ''' above 0 the address with that IDENT, 0 the own company, and a negative value neither.
    ''' </summary>
    Private Sub L_HOLE_PR()

        Dim _cmd As New OdbcCommand

        _cmd.Parameters.Clear()

        Try

            Dim _Projekt As String
            Dim _BezeichnungZeile_1 As String
            Dim _BezeichnungZeile_2 As String
            Dim _BezeichnungZeile_3 As String

            '******************************************************************
            _cmd.Connection = cnnPGMKAIBS

            _cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

            _cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            _cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR

            _cmd.CommandType = CommandType.Text

            daKABPRO.SelectCommand = _cmd

            dtKABPRO.Clear()

            daKABPRO.Fill(dtKABPRO)

            '******************************************************************************************
            '* Projekt enthalten ????? *
            '******************************************************************************************
            If dtKABPRO.Rows.Count = 0 Then
                ' Project not found: the message names the project from dtKAUSER rather than
                ' PROJEKT_NR. The form is then closed and the method returns, so the code after
                ' the Try never reads the empty table.
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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

                Me.Close()
                Exit Sub
            End If
            '******************************************************************************************
            _Projekt = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            _BezeichnungZeile_1 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            _BezeichnungZeile_2 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            _BezeichnungZeile_3 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

            ' Caption example: Me_Text 'Kalkulation', project '4711' and first line 'Schule' give
            ' 'Kalkulation [4711 / Schule]'.
            Me.Text = Me_Text & " [" & _Projekt & " / " & _BezeichnungZeile_1 & "]"

            '******************************************************************
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            ' Like G_OZST5 above, these copy the digit counts of the remaining outline levels, the
            ' position and the index into shared fields.
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

            ASUMME = iBSDec(dtKABPRO.Rows(0).Item("KALKULIERT"))

            '******************************************************************************************
            '* Erfassungs- und Mengensperre *
            '******************************************************************************************
            If iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim <> "" Then
                ' A non-blank STATUS is looked up in KASPST for ST_FIRMA; when no KASPST row
                ' matches, no warning is shown.
                Dim _cmdST As New OdbcCommand

                Try
                    _cmdST.Parameters.Clear()

                    _cmdST.Connection = cnnPGMKAIBS

                    _cmdST.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"

                    _cmdST.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
                    _cmdST.Parameters.Add("STATUS", OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim

                    _cmdST.CommandType = CommandType.Text

                    daKASPST.SelectCommand = _cmdST

                    dtKASPST = New DataTable

                    daKASPST.Fill(dtKASPST)

                    If dtKASPST.Rows.Count > 0 Then
                        ' ARCHIV 'T' only brings up a warning; the method then goes on loading as
                        ' usual.
                        If iBSStr(dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Die Zuschläge und Kosten dieses Projektes sind geschützt [-->Projektstatus]!")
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
                    End If

                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim neu As New Fehlermeldung(st, ex, False, "")
                    ' An error in the status lookup ends the whole method, so the Firmenname
                    ' lookup below is skipped; unlike the outer handler it leaves the form open,
                    ' and the outer Finally still disposes _cmd.
                    Exit Sub
                Finally
                    If _cmdST IsNot Nothing Then _cmdST.Dispose()
                End Try
            End If
            '******************************************************************************************

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            ' Any other loading error closes the form.
            Me.Close()
            Exit Sub
        Finally
            If _cmd IsNot Nothing Then _cmd.Dispose()
        End Try

        '******************************************************************************************
        If iBSInt(dtKABPRO.Rows(0).Item("BIETER")) > 0 Then
            '******************************************************************************************
            '* Firmenname aus der Adress-Stamm holen *
            '******************************************************************************************
            L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BIETER")))
        End If

        '******************************************************************************************
        '* Eigene Firmenanschrift holen *
        '******************************************************************************************
        If iBSInt(dtKABPRO.Rows(0).Item("BIETER")) = 0 Then
            ' The own company's name is used for BIETER 0. DollarStatus from L_LESE_AD is not
            ' checked above, so an unknown address leaves Firmenname unchanged.
            L_LESE_FI()
        End If

    End Sub

#End Region

#Region "Sub L_LESE_AD"

    ''' <summary>
    ''' Reads the GLADRES address with IDENT _ident over cnnPGMDBIBS and puts its trimmed NAME1 into
    ''' Firmenname. DollarStatus is 0 on success and -1 when no address exists, which leaves
    ''' Firmenname unchanged; after an exception it also stays 0.
    ''' </summary>
    Private Sub L_LESE_AD(ByVal _ident As Integer)
        '******************************************************************************************

        DollarStatus = 0

        Dim _cmdAD As New OdbcCommand

        Try
            '******************************************************************************************
            '* Firmenname aus Address-Stamm *
            '******************************************************************************************
            _cmdAD.Parameters.Clear()

            _cmdAD.Connection = cnnPGMDBIBS

            _cmdAD.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"

            _cmdAD.Parameters.Add("IDENT", OdbcType.Int).Value = _ident

            _cmdAD.CommandType = CommandType.Text

            daGLADRES.SelectCommand = _cmdAD

            dtGLADRES = New DataTable

            daGLADRES.Fill(dtGLADRES)

            '******************************************************************************************
            '* Firmenname enthalten ????? *
            '******************************************************************************************
            If dtGLADRES.Rows.Count = 0 Then
                DollarStatus = -1
                Exit Sub
            End If
            '******************************************************************************************

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If _cmdAD IsNot Nothing Then _cmdAD.Dispose()
        End Try
        '******************************************************************************************

        Firmenname = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim

    End Sub

#End Region

#Region "Sub L_LESE_FI"

    ''' <summary>
    ''' Takes Firmenname from BEZ1 of the GLFIRMA row for FA_FIRMA. With no row, or on an exception,
    ''' Firmenname is left unchanged, and unlike L_LESE_AD no status is reported.
    ''' </summary>
    Private Sub L_LESE_FI()
        '******************************************************************************************

        Dim _cmdFI As New OdbcCommand

        Try
            '******************************************************************************************
            '* Firmenanschrift holen *
            '******************************************************************************************
            _cmdFI.Parameters.Clear()

            _cmdFI.Connection = cnnPGMDBIBS

            _cmdFI.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"

            _cmdFI.Parameters.Add("FIRMA", OdbcType.Int).Value = FA_FIRMA

            _cmdFI.CommandType = CommandType.Text

            daGLFIRMA.SelectCommand = _cmdFI

            dtGLFIRMA = New DataTable

            daGLFIRMA.Fill(dtGLFIRMA)

            '******************************************************************************************
            '* Firmenanschrift enthalten ????? *
            '******************************************************************************************
            If dtGLFIRMA.Rows.Count = 0 Then
                Exit Sub
            End If
            '******************************************************************************************

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim neu As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If _cmdFI IsNot Nothing Then _cmdFI.Dispose()
        End Try
        '******************************************************************************************

        Firmenname = iBSStr(dtGLFIRMA.Rows(0).Item("BEZ1")).Trim

    End Sub

#End Region

End Class
