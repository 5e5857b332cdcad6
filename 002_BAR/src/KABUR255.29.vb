' Reads figures for one position key (OZ) from the project database and sets up the form's hover
' styling and small menu actions. L_KABMED totals a value for an OZ from KABMED rows and uses
' KABKTM only when KABMED gives no rows. L_DRUCK_OZ turns a dotted level string into the padded,
' colon-separated OZ layout and looks up its DRUCK_OZ in KABPOS. L_LESE_MW settles which company
' and group to use for tax data and loads the rate into mwst_satz. All of them share the form's
' adapters, DataTables, connections and the PR_FIRMA and PROJEKT_NR fields, and each replaces the
' DataTable it fills.
Imports GL
Imports GL.DBZugriff
Imports GL.GLModule
Imports GL.UFModule
Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Returns in _lv the sum for OZ _oz. It is reset to 0 first, so the caller's value is never
    ''' added to. KABMED is asked first. Whenever it returns at least one row the method exits with
    ''' that sum, even when every row was skipped and the sum is 0. Only an empty result or an error
    ''' moves on to the KABKTM query.
    ''' </summary>
    Public Sub L_KABMED(ByVal _oz As String, ByRef _lv As Decimal)
        _lv = 0
        Dim cmdIKKABMED As New Odbc.OdbcCommand
        cmdIKKABMED.Parameters.Clear()
        Dim cmdIKKABKTM As New Odbc.OdbcCommand
        cmdIKKABKTM.Parameters.Clear()
        Try
            'KABMED
            cmdIKKABMED.Connection = cnnPGMKAIBS
            ' ODBC binds the ? markers by position, not by name. The parameters below must
            ' therefore be added in the exact order of the markers: FIRMA, PROJEKT for KABMEK,
            ' PROJEKT for KABMED, OZ, AKTIV_KZ, MKZ. This is why PROJEKT is added twice.
            cmdIKKABMED.CommandText = "SELECT DISTINCT KABMED.*, KABMEK.TEXT_01 FROM KABMED, KABMEK WHERE KABMEK.FIRMA = ? AND KABMEK.PROJEKT = ? AND KABMED.PROJEKT = ? AND KABMEK.BLATT = KABMED.BLATT AND KABMED.OZ = ? AND KABMEK.AKTIV_KZ = ? AND KABMED.MKZ = ? ORDER BY KABMED.BLATT ASC, KABMED.ADRESSE ASC"
            cmdIKKABMED.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdIKKABMED.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdIKKABMED.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdIKKABMED.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            ' The helper adds the AKTIV_KZ parameter and must stay fifth, between OZ and MKZ, to
            ' keep the positional binding in step.
            MacheCmdParameterBool(cmdIKKABMED, "AKTIV_KZ", True)
            cmdIKKABMED.Parameters.Add("MKZ", Odbc.OdbcType.Int).Value = 3
            cmdIKKABMED.CommandType = CommandType.Text

            daKABMED.SelectCommand = cmdIKKABMED
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            If dtKABMED.Rows.Count > 0 Then
                For i As Int32 = 0 To dtKABMED.Rows.Count - 1
                    ' Rows whose trimmed KZ is "H" or "*" add nothing. For example, ERG values 10
                    ' (KZ empty), 5 (KZ "H") and 2.5 (KZ empty) give _lv = 12.5.
                    If CStr(iBSStr(dtKABMED.Rows(i)("KZ"))).Trim = "H" Or CStr(iBSStr(dtKABMED.Rows(i)("KZ"))).Trim = "*" Then Continue For
                    _lv = _lv + CDec(iBSDec(dtKABMED.Rows(i)("ERG")))
                Next
                ' Exit Sub here still runs the Finally block below, so the command is disposed
                ' before returning.
                Exit Sub
            End If
        Catch ex As Exception
            ' The error is passed to Fehlermeldung and execution continues to the KABKTM query.
            ' Any partial sum already added to _lv is kept, and the KABKTM values are added on top
            ' of it.
            Dim st As New StackTrace(True)
            Dim FM As New Fehlermeldung(st, ex, False)
        Finally
            If cmdIKKABMED IsNot Nothing Then cmdIKKABMED.Dispose()
            cmdIKKABMED = Nothing
        End Try
        'KABKTM 
        cmdIKKABKTM.Connection = cnnPGMKAIBS
        ' The fallback reads rows for cost bearer KTR "0" only. Every NEU value is added without
        ' any KZ filter.
        cmdIKKABKTM.CommandText = "SELECT * FROM KABKTM WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND OZ = ? ORDER BY BLATT ASC"
        cmdIKKABKTM.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        cmdIKKABKTM.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
        cmdIKKABKTM.Parameters.Add("KTR", Odbc.OdbcType.Char).Value = "0"
        cmdIKKABKTM.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
        cmdIKKABKTM.CommandType = CommandType.Text

        ' The command is set up outside the Try block below, so an error while building it is not
        ' caught here.
        daKABKTM.SelectCommand = cmdIKKABKTM
        dtKABKTM = New DataTable
        Try
            daKABKTM.Fill(dtKABKTM)
            If dtKABKTM.Rows.Count > 0 Then
                For i As Int32 = 0 To dtKABKTM.Rows.Count - 1
                    _lv = _lv + CDec(iBSDec(dtKABKTM.Rows(i)("NEU")))
                Next
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim FM As New Fehlermeldung(st, ex, False)
        Finally
            If cmdIKKABKTM IsNot Nothing Then cmdIKKABKTM.Dispose()
            cmdIKKABKTM = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Hover style shared by the F7, F8, F11, B_OK and B_AB handlers. On enter the control gets
    ''' colour FTAbs, a bold size-8 font from FTAfx, and the focus. On leave it goes back to FTAbi
    ''' and FTAf0.
    ''' </summary>
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub
    Private Sub F11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub

    Private Sub B_OK_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_OK.MouseEnter
        B_OK.ForeColor = FTAbs
        B_OK.Font = New Font(FTAfx, 8, FontStyle.Bold)
        B_OK.Focus()
    End Sub

    Private Sub B_OK_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_OK.MouseLeave
        B_OK.ForeColor = FTAbi
        B_OK.Font = FTAf0
    End Sub

    Private Sub B_AB_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_AB.MouseEnter
        B_AB.ForeColor = FTAbs
        B_AB.Font = New Font(FTAfx, 8, FontStyle.Bold)
        B_AB.Focus()
    End Sub

    Private Sub B_AB_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_AB.MouseLeave
        B_AB.ForeColor = FTAbi
        B_AB.Font = FTAf0
    End Sub
    ''' <summary>
    ''' Calls L_ANZ with the widest bounds used here: an empty lower bound and ten "Z" characters as
    ''' the upper bound.
    ''' </summary>
    Private Sub tsm_ZFAKTOR_Click(sender As Object, e As EventArgs) Handles tsm_ZFAKTOR.Click
        Dim von As String = ""
        Dim bis As String = "ZZZZZZZZZZ"
        L_ANZ(von, bis)
    End Sub

    ''' <summary>
    ''' Builds the stored OZ key from a dotted level string _stufe and returns the matching DRUCK_OZ
    ''' through _doz. _doz is only written when a KABPOS row exists and its DRUCK_OZ is not blank;
    ''' otherwise the caller's value stays. Any error is swallowed and also leaves _doz unchanged.
    ''' </summary>
    Private Sub L_DRUCK_OZ(ByVal _stufe As String, ByVal _snr As String, ByRef _doz As String)
        Dim cmdIKKABPOS_1 As New Odbc.OdbcCommand
        Dim sOZ As String = ""
        Dim rohOZ As String()
        Try
            sOZ = ""
            ' Each dot-separated segment is normalised the same way. A segment of "0", "00" or
            ' "000" becomes "0"; otherwise leading zeros are removed. The result is then
            ' left-padded with spaces to three characters. Segments longer than three characters
            ' are left as they are.
            rohOZ = _stufe.Split(".")
            ' _snr decides which three-character field the last segment lands in. With "1" it is
            ' the fifth field, with "2" the fourth and with "3" the third. Empty "   " fields fill
            ' the space before, and the tail ":        :   " always follows.
            If _snr = "1" Then
                If rohOZ.Length = 1 Then
                    If rohOZ(0) = "000" Or rohOZ(0) = "00" Or rohOZ(0) = "0" Then
                        rohOZ(0) = "0"
                    Else
                        rohOZ(0) = rohOZ(0).TrimStart("0")
                    End If
                    If rohOZ(0).Length = 1 Then
                        rohOZ(0) = "  " & rohOZ(0)
                    ElseIf rohOZ(0).Length = 2 Then
                        rohOZ(0) = " " & rohOZ(0)
                    End If
                    ' Example: _stufe "007" with _snr "1" becomes "  7", giving "   :   :   :   :
                    ' 7:        :   ".
                    sOZ = "   :   :   :   :" & rohOZ(0) & ":        :   "
                ElseIf rohOZ.Length = 2 Then
                    If rohOZ(0) = "000" Or rohOZ(0) = "00" Or rohOZ(0) = "0" Then
                        rohOZ(0) = "0"
                    Else
                        rohOZ(0) = rohOZ(0).TrimStart("0")
                    End If
                    If rohOZ(0).Length = 1 Then
                        rohOZ(0) = "  " & rohOZ(0)
                    ElseIf rohOZ(0).Length = 2 Then
                        rohOZ(0) = " " & rohOZ(0)
                    End If
                    If rohOZ(1) = "000" Or rohOZ(1) = "00" Or rohOZ(1) = "0" Then
                        rohOZ(1) = "0"
                    Else
                        rohOZ(1) = rohOZ(1).TrimStart("0")
                    End If
                    If rohOZ(1).Length = 1 Then
                        rohOZ(1) = "  " & rohOZ(1)
                    ElseIf rohOZ(1).Length = 2 Then
                        rohOZ(1) = " " & rohOZ(1)
                    End If
                    ' Example: _stufe "01.002" with _snr "1" gives "   :   :   :  1:  2:        :
                    ' ".
                    sOZ = "   :   :   :" & rohOZ(0) & ":" & rohOZ(1) & ":        :   "
                ElseIf rohOZ.Length = 3 Then
                    If rohOZ(0) = "000" Or rohOZ(0) = "00" Or rohOZ(0) = "0" Then
                        rohOZ(0) = "0"
                    Else
                        rohOZ(0) = rohOZ(0).TrimStart("0")
                    End If
                    If rohOZ(0).Length = 1 Then
                        rohOZ(0) = "  " & rohOZ(0)
                    ElseIf rohOZ(0).Length = 2 Then
                        rohOZ(0) = " " & rohOZ(0)
                    End If
                    If rohOZ(1) = "000" Or rohOZ(1) = "00" Or rohOZ(1) = "0" Then
                        rohOZ(1) = "0"
                    Else
                        rohOZ(1) = rohOZ(1).TrimStart("0")
                    End If
                    If rohOZ(1).Length = 1 Then
                        rohOZ(1) = "  " & rohOZ(1)
                    ElseIf rohOZ(1).Length = 2 Then
                        rohOZ(1) = " " & rohOZ(1)
                    End If
                    If rohOZ(2) = "000" Or rohOZ(2) = "00" Or rohOZ(2) = "0" Then
                        rohOZ(2) = "0"
                    Else
                        rohOZ(2) = rohOZ(2).TrimStart("0")
                    End If
                    If rohOZ(2).Length = 1 Then
                        rohOZ(2) = "  " & rohOZ(2)
                    ElseIf rohOZ(2).Length = 2 Then
                        rohOZ(2) = " " & rohOZ(2)
                    End If
                    sOZ = "   :   :" & rohOZ(0) & ":" & rohOZ(1) & ":" & rohOZ(2) & ":        :   "
                ElseIf rohOZ.Length = 4 Then
                    If rohOZ(0) = "000" Or rohOZ(0) = "00" Or rohOZ(0) = "0" Then
                        rohOZ(0) = "0"
                    Else
                        rohOZ(0) = rohOZ(0).TrimStart("0")
                    End If
                    If rohOZ(0).Length = 1 Then
                        rohOZ(0) = "  " & rohOZ(0)
                    ElseIf rohOZ(0).Length = 2 Then
                        rohOZ(0) = " " & rohOZ(0)
                    End If
                    If rohOZ(1) = "000" Or rohOZ(1) = "00" Or rohOZ(1) = "0" Then
                        rohOZ(1) = "0"
                    Else
                        rohOZ(1) = rohOZ(1).TrimStart("0")
                    End If
                    If rohOZ(1).Length = 1 Then
                        rohOZ(1) = "  " & rohOZ(1)
                    ElseIf rohOZ(1).Length = 2 Then
                        rohOZ(1) = " " & rohOZ(1)
                    End If
                    If rohOZ(2) = "000" Or rohOZ(2) = "00" Or rohOZ(2) = "0" Then
                        rohOZ(2) = "0"
                    Else
                        rohOZ(2) = rohOZ(2).TrimStart("0")
                    End If
                    If rohOZ(2).Length = 1 Then
                        rohOZ(2) = "  " & rohOZ(2)
                    ElseIf rohOZ(2).Length = 2 Then
                        rohOZ(2) = " " & rohOZ(2)
                    End If
                    If rohOZ(3) = "000" Or rohOZ(3) = "00" Or rohOZ(3) = "0" Then
                        rohOZ(3) = "0"
                    Else
                        rohOZ(3) = rohOZ(3).TrimStart("0")
                    End If
                    If rohOZ(3).Length = 1 Then
                        rohOZ(3) = "  " & rohOZ(3)
                    ElseIf rohOZ(3).Length = 2 Then
                        rohOZ(3) = " " & rohOZ(3)
                    End If
                    ' Four segments fill fields two to five, leaving only the first field blank.
                    sOZ = "   :" & rohOZ(0) & ":" & rohOZ(1) & ":" & rohOZ(2) & ":" & rohOZ(3) & ":        :   "
                End If
            ElseIf _snr = "2" Then
                If rohOZ.Length = 1 Then
                    If rohOZ(0) = "000" Or rohOZ(0) = "00" Or rohOZ(0) = "0" Then
                        rohOZ(0) = "0"
                    Else
                        rohOZ(0) = rohOZ(0).TrimStart("0")
                    End If
                    If rohOZ(0).Length = 1 Then
                        rohOZ(0) = "  " & rohOZ(0)
                    ElseIf rohOZ(0).Length = 2 Then
                        rohOZ(0) = " " & rohOZ(0)
                    End If
                    ' With _snr "2" the segments end one field earlier and an empty "   " field is
                    ' added before the tail. For example, "5" gives "   :   :   :  5:   :        :
                    ' ".
                    sOZ = "   :   :   :" & rohOZ(0) & ":   :        :   "
                ElseIf rohOZ.Length = 2 Then
                    If rohOZ(0) = "000" Or rohOZ(0) = "00" Or rohOZ(0) = "0" Then
                        rohOZ(0) = "0"
                    Else
                        rohOZ(0) = rohOZ(0).TrimStart("0")
                    End If
                    If rohOZ(0).Length = 1 Then
                        rohOZ(0) = "  " & rohOZ(0)
                    ElseIf rohOZ(0).Length = 2 Then
                        rohOZ(0) = " " & rohOZ(0)
                    End If
                    If rohOZ(1) = "000" Or rohOZ(1) = "00" Or rohOZ(1) = "0" Then
                        rohOZ(1) = "0"
                    Else
                        rohOZ(1) = rohOZ(1).TrimStart("0")
                    End If
                    If rohOZ(1).Length = 1 Then
                        rohOZ(1) = "  " & rohOZ(1)
                    ElseIf rohOZ(1).Length = 2 Then
                        rohOZ(1) = " " & rohOZ(1)
                    End If
                    ' For example, "3.12" with _snr "2" gives "   :   :  3: 12:   :        :   ".
                    sOZ = "   :   :" & rohOZ(0) & ":" & rohOZ(1) & ":   :        :   "
                End If
            ElseIf _snr = "3" Then
                If rohOZ.Length = 1 Then
                    If rohOZ(0) = "000" Or rohOZ(0) = "00" Or rohOZ(0) = "0" Then
                        rohOZ(0) = "0"
                    Else
                        rohOZ(0) = rohOZ(0).TrimStart("0")
                    End If
                    If rohOZ(0).Length = 1 Then
                        rohOZ(0) = "  " & rohOZ(0)
                    ElseIf rohOZ(0).Length = 2 Then
                        rohOZ(0) = " " & rohOZ(0)
                    End If
                    ' With _snr "3" only a single-segment level is handled, and it goes in the
                    ' third field.
                    sOZ = "   :   :" & rohOZ(0) & ":   :   :        :   "
                End If
            End If
            ' Segment counts or _snr values not handled above leave sOZ at its initial value, and
            ' the lookup below still runs with it.
            cmdIKKABPOS_1.Parameters.Clear()
            cmdIKKABPOS_1.Connection = cnnPGMKAIBS
            cmdIKKABPOS_1.CommandText = "SELECT OZ,DRUCK_OZ FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdIKKABPOS_1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdIKKABPOS_1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdIKKABPOS_1.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = sOZ
            cmdIKKABPOS_1.CommandType = CommandType.Text
            daKABPOS_1.SelectCommand = cmdIKKABPOS_1
            dtKABPOS_1 = New DataTable
            daKABPOS_1.Fill(dtKABPOS_1)
            If dtKABPOS_1.Rows.Count > 0 Then
                ' Only the first matching row is used.
                If iBSStr(dtKABPOS_1.Rows(0)("DRUCK_OZ")).Trim <> "" Then
                    _doz = iBSStr(dtKABPOS_1.Rows(0)("DRUCK_OZ")).Trim
                End If
            End If
        Catch ex As Exception
        Finally
            If cmdIKKABPOS_1 IsNot Nothing Then cmdIKKABPOS_1.Dispose()
        End Try
    End Sub

    Private Sub tsm_INFO_I_Click(sender As Object, e As EventArgs) Handles tsm_INFO_I.Click
        ' Forwards the click so that the handler of tsm_INFO runs, just as if that item had been
        ' clicked.
        tsm_INFO.PerformClick()
    End Sub

    Private Sub tsm_I_Valnolio_Click(sender As Object, e As EventArgs) Handles tsm_I_Valnolio.Click
        ' Opens the address with the system's default handler for it. The three handlers below do
        ' the same.
        Process.Start("http://www.support-portal.example/")
    End Sub

    Private Sub tsm_I_Miberen_Click(sender As Object, e As EventArgs) Handles tsm_I_Miberen.Click
        Process.Start("http://www.support-portal.example/")
    End Sub

    Private Sub tsm_I_Fenrivia_Click(sender As Object, e As EventArgs) Handles tsm_I_Fenrivia.Click
        Process.Start("http://www.support-portal.example/")
    End Sub

    Private Sub tsm_I_Beck_Click(sender As Object, e As EventArgs) Handles tsm_I_Galdavel.Click
        Process.Start("http://www.support-portal.example/")
    End Sub


    ''' <summary>
    ''' Loads the tax rate for key _ustnr into mwst_satz in two steps. First it reads the company
    ''' parameters to choose the company and group for the lookup. Then it reads the GLSL_UST row
    ''' for that company and group.
    ''' </summary>
    Private Sub L_LESE_MW(ByVal _ustnr As Integer)

        'Lesen der globalen Umsatzsteuerdaten
        Dim ust_global As Boolean = False
        ' ust_firma and ust_grp start as US_FIRMA and "GLOBAL". They only change when the
        ' parameters below mark the tax setup as global with type "G".
        Dim ust_art As String = ""
        Dim ust_firma As Int32 = US_FIRMA
        Dim ust_grp As String = "GLOBAL"
        Dim cmdIKFISTAMM As New Odbc.OdbcCommand
        Try
            cmdIKFISTAMM.Parameters.Clear()
            cmdIKFISTAMM.Connection = cnnPGMDBIBS
            ' Reads the PARA/FIGLOBAL parameter row stored for user "*". Its DATEN field holds
            ' several values that GetItemID reads by key.
            cmdIKFISTAMM.CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
            cmdIKFISTAMM.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ust_firma
            cmdIKFISTAMM.Parameters.Add("IDENT", Odbc.OdbcType.Char).Value = "PARA"
            cmdIKFISTAMM.Parameters.Add("SO_NR", Odbc.OdbcType.Char).Value = "FIGLOBAL"
            cmdIKFISTAMM.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "*"
            cmdIKFISTAMM.CommandType = CommandType.Text
            daFISTAMM.SelectCommand = cmdIKFISTAMM
            dtFISTAMM = New DataTable
            daFISTAMM.Fill(dtFISTAMM)
            If dtFISTAMM.Rows.Count > 0 Then
                Dim fistamm_daten As String = CType(dtFISTAMM.Rows(0)("DATEN"), String)
                If iBSStr(GetItemID(fistamm_daten, "GLOBAL")).Trim = "T" Then
                    ust_global = True
                Else
                    ust_global = False
                End If
                ust_art = iBSStr(GetItemID(fistamm_daten, "SL_UST")).Trim
                ' Both conditions are needed: GLOBAL must be "T" and SL_UST must be "G". The group
                ' then comes from SL_UST_GRP and company 0 is used. For example, GLOBAL "T" with
                ' SL_UST "F" keeps US_FIRMA and "GLOBAL".
                If ust_global And ust_art = "G" Then
                    ust_grp = iBSStr(GetItemID(fistamm_daten, "SL_UST_GRP")).Trim
                    ust_firma = 0
                End If
            End If
        Catch ex As Exception
            ' A failed parameter read exits without a message and without touching mwst_satz.
            Exit Sub
        Finally
            If cmdIKFISTAMM IsNot Nothing Then cmdIKFISTAMM.Dispose()
            cmdIKFISTAMM = Nothing
        End Try
        Dim cmdIKGLSLUST As New Odbc.OdbcCommand
        Try
            cmdIKGLSLUST.Parameters.Clear()
            cmdIKGLSLUST.Connection = cnnPGMDBIBS
            cmdIKGLSLUST.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? AND SL_UST = ?"
            cmdIKGLSLUST.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ust_firma
            cmdIKGLSLUST.Parameters.Add("GRP", Odbc.OdbcType.Char).Value = ust_grp
            cmdIKGLSLUST.Parameters.Add("SL_UST", Odbc.OdbcType.Int).Value = _ustnr
            cmdIKGLSLUST.CommandType = CommandType.Text
            daGLSL_UST.SelectCommand = cmdIKGLSLUST
            dtGLSL_UST = New DataTable
            daGLSL_UST.Fill(dtGLSL_UST)
            ' When no row is found, the user is shown a notice with the key and a single "OK"
            ' button. T0 holds the text and T1 to T5 and B1 to B5 are cleared. BI is set to "W",
            ' and DollarStatus is reset before ASK is called. Execution then continues, so the
            ' rate falls back below.
            If dtGLSL_UST.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Umsatzsteuerdaten mit dem Schlüssel: '" & _ustnr & "' gefunden!")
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
        Catch ex As Exception
            ' A query error is passed to Fehlermeldung and the method exits, leaving mwst_satz
            ' unchanged.
            Dim st1 As New StackTrace(True)
            Dim FM As Fehlermeldung
            FM = New Fehlermeldung(st1, ex, False)
            Exit Sub
        Finally
            If cmdIKGLSLUST IsNot Nothing Then cmdIKGLSLUST.Dispose()
            cmdIKGLSLUST = Nothing
        End Try
        Try
            ' SATZ is read from the first row. When there is no row, or SATZ cannot be converted
            ' to Decimal, the conversion throws and mwst_satz is set to 19 instead.
            mwst_satz = CType(dtGLSL_UST.Rows(0)("SATZ"), Decimal)
        Catch ex As Exception
            mwst_satz = 19
        End Try

    End Sub

End Class
