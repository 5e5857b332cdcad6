' Part of the KAL250 form that loads a VAT rate, totals weighted costs for one OZ, and lets the
' user pick an address ID. L_LESE_MW reads a FISTAMM parameter row to choose the company and group
' key, then reads the rate from GLSL_UST into mwst_satz. L_LESE_TL walks the KABTL rows of an OZ
' and the KABEKT rows under each one, and adds each weighted cost into epauf_kos, epauf_vsu and
' epauf_stunde. It relies on dtKABPRO row 0 and dtKABKOA_ALLE, and reloads the project through
' L_HOLE_PR when dtKABPRO cannot be read. L_GLADRES returns an address ID through its ByRef
' argument from one of two search dialogs. Every query here replaces the form-level DataTable it
' fills.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win
Imports GL
Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declarations Adapter"

#End Region

#Region "Varianten-Sub"

    ''' <summary>
    ''' Sets mwst_satz for the key _ustnr. With GLOBAL = "T" and SL_UST = "G" in the FIGLOBAL
    ''' parameter row, the rate is read for company 0 and the group named in SL_UST_GRP. Otherwise
    ''' it is read for US_FIRMA and group "GLOBAL". If no rate row exists, the user is told, and the
    ''' rate falls back to 19.
    ''' </summary>
    Private Sub L_LESE_MW(ByVal _ustnr As Integer)
        Dim L_BOOL_GLOBAL As Boolean = False
        Dim l_sl_ust As String = ""
        ' These two start at the per-company key and are changed only when the shared-table switch
        ' is found, so a missing parameter row keeps them.
        Dim hl_firma As Integer = US_FIRMA
        Dim hl_grp As String = "GLOBAL"
        Dim cmdDB As New OdbcCommand
        Try
            cmdDB.Parameters.Clear()
            cmdDB.Connection = cnnPGMDBIBS
            cmdDB.CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = hl_firma
            cmdDB.Parameters.Add("IDENT", OdbcType.Char).Value = "PARA"
            cmdDB.Parameters.Add("SO_NR", OdbcType.Char).Value = "FIGLOBAL"
            cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = "*"

            cmdDB.CommandType = CommandType.Text
            daFISTAMM.SelectCommand = cmdDB
            dtFISTAMM = New DataTable
            daFISTAMM.Fill(dtFISTAMM)
            ' GetItemID pulls the named entries out of the DATEN string of the parameter row.
            If dtFISTAMM.Rows.Count > 0 Then
                Dim [GLOBAL] As String = CStr(dtFISTAMM.Rows(0).Item("DATEN"))
                If iBSStr(GetItemID([GLOBAL], "GLOBAL")).Trim = "T" Then
                    L_BOOL_GLOBAL = True
                Else
                    L_BOOL_GLOBAL = False
                End If
                l_sl_ust = iBSStr(GetItemID([GLOBAL], "SL_UST")).Trim
                ' Both conditions must hold. For example, GLOBAL = "T" with SL_UST = "" still uses
                ' US_FIRMA and "GLOBAL".
                If L_BOOL_GLOBAL And l_sl_ust = "G" Then
                    hl_grp = iBSStr(GetItemID([GLOBAL], "SL_UST_GRP")).Trim
                    hl_firma = 0
                End If
            End If

        Catch ex As Exception

        Finally
            cmdDB.Dispose()
        End Try

        Dim cmdMW As New OdbcCommand
        Try
            cmdMW.Parameters.Clear()
            cmdMW.Connection = cnnPGMDBIBS
            cmdMW.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? AND SL_UST = ?"
            cmdMW.Parameters.Add("FIRMA", OdbcType.Int).Value = hl_firma
            cmdMW.Parameters.Add("GRP", OdbcType.Char).Value = hl_grp
            cmdMW.Parameters.Add("SL_UST", OdbcType.Int).Value = _ustnr

            cmdMW.CommandType = CommandType.Text
            daGLSL_UST.SelectCommand = cmdMW
            dtGLSL_UST = New DataTable
            daGLSL_UST.Fill(dtGLSL_UST)
            ' An empty result only shows a message and does not leave the method, so the Rows(0)
            ' read below fails and the 19 fallback applies.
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
                PutItemID(ASKText, "BI", "W")
                ' DollarStatus is cleared before ASK so the dialog's result is not mixed with an
                ' earlier status.
                DollarStatus = 0
                ASK()
            End If
        Catch ex As Exception
            Dim FE As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            cmdMW.Dispose()
        End Try

        ' A missing or unreadable SATZ value gives mwst_satz = 19 rather than leaving the previous
        ' rate in place.
        Try
            mwst_satz = iBSDec(dtGLSL_UST.Rows(0).Item("SATZ"))
        Catch EX As Exception
            mwst_satz = 19
            Exit Sub
        End Try

    End Sub

#End Region

#Region "Aufwand Leistungstafel"

    ''' <summary>
    ''' Adds the costs of every KABEKT line under OZ _oz into the form-level totals, looking each
    ''' cost type up for group _gr. For each line, the weight is FAK(TL) × FAK(line) × KOF /
    ''' (LEI(TL) × LEI(line)), rounded to 6 places. The dtKABKOA_ALLE flags MIT_FAK and MIT_LEI can
    ''' turn factors off.
    ''' </summary>
    Private Sub L_LESE_TL(ByVal _oz As String,
                          ByVal _gr As String)

        ' The checkbox state is saved before the possible reload below and restored afterwards, so
        ' the user's choice survives L_HOLE_PR.
        Dim CB_EPAUF_CHECKED As Boolean = CB_EPAUF.Checked

        Dim hl_fakp As Decimal
        Dim hl_leip As Decimal
        Dim hl_anp As Decimal

        Dim hl_faki As Decimal
        Dim hl_leii As Decimal
        Dim hl_koff As Decimal

        Dim hl_marge As Decimal
        Dim hl_kos As Decimal

        Dim hl_kosta As Integer

        Dim cmdDB As OdbcCommand
        Dim i As Integer
        Dim i1 As Integer

        ' This read only tests whether dtKABPRO row 0 with EPAUF_KA1 is available. If it is not,
        ' the project is reloaded and the DD_ART selection is put back.
        Try
            Dim hl_ka As String = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA1")).Trim
        Catch ex As Exception
            Dim Bezeichnung As String = CStr(DD_ART.Value)
            L_HOLE_PR()
            DD_ART.Value = Bezeichnung
        End Try

        CB_EPAUF.Checked = CB_EPAUF_CHECKED

        hl_fakp = 0
        hl_leip = 0
        hl_anp = 0

        hl_faki = 0
        hl_leii = 0
        hl_koff = 0

        hl_marge = 0
        hl_kos = 0

        ' Only epauf_stunde is reset here. epauf_kos and epauf_vsu keep adding across calls, so
        ' the caller must zero them first.
        epauf_stunde = 0

        cmdDB = New OdbcCommand

        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR ASC"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDB.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            cmdDB.CommandType = CommandType.Text
            daKABTL.SelectCommand = cmdDB
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
            ' With no KABTL rows for the OZ, nothing is added and the totals keep their previous
            ' values.
            If dtKABTL.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim FE As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            cmdDB.Dispose()
        End Try
        hl_kosta = 0
        For i = 0 To dtKABTL.Rows.Count - 1
            hl_fakp = iBSDec(dtKABTL.Rows(i).Item("FAK"))
            ' Zero FAK or LEI counts as 1. This keeps the weight neutral and the divisor in the
            ' weight formula nonzero.
            If hl_fakp = 0 Then hl_fakp = 1
            hl_leip = iBSDec(dtKABTL.Rows(i).Item("LEI"))
            If hl_leip = 0 Then hl_leip = 1

            ' hl_anp keeps the TL row's LEI so it can be restored after MIT_LEI overrides it for
            ' one line.
            hl_anp = hl_leip

            Dim cmdDB1 As New OdbcCommand
            Try
                cmdDB1.Parameters.Clear()
                cmdDB1.Connection = cnnPGMKAIBS
                cmdDB1.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR ASC"
                cmdDB1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdDB1.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdDB1.Parameters.Add("OZ", OdbcType.Char).Value = _oz
                cmdDB1.Parameters.Add("TL", OdbcType.Int).Value = iBSInt(dtKABTL.Rows(i).Item("NR"))
                cmdDB1.CommandType = CommandType.Text
                daKABEKT.SelectCommand = cmdDB1
                dtKABEKT = New DataTable
                daKABEKT.Fill(dtKABEKT)
                If dtKABEKT.Rows.Count = 0 Then
                    ' A TL row without KABEKT rows is skipped, and later TL rows are still
                    ' added.
                    Continue For
                End If
            Catch ex As Exception
                Dim FE As New Fehlermeldung(New StackTrace, ex)
                ' A query error stops the whole TL loop, so later TL rows add nothing.
                Exit For
            Finally
                cmdDB1.Dispose()
            End Try

            For i1 = 0 To dtKABEKT.Rows.Count - 1

                ' hl_kosta is used after the call as the row index into dtKABKOA_ALLE. A negative
                ' DollarStatus is treated as the cost type not being found.
                Call KAS210.KAS210_LEKA(_gr, iBSStr(dtKABEKT.Rows(i1).Item("KA")).Trim, hl_kosta)
                If DollarStatus < 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Kostenart '" & iBSStr(dtKABEKT.Rows(i1).Item("KA")).Trim & "' ist nicht vorhanden!")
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
                    ' This leaves only the inner loop, so the remaining lines of this TL row are
                    ' dropped and the next TL row is still processed.
                    Exit For
                End If

                hl_faki = iBSDec(dtKABEKT.Rows(i1).Item("FAK"))
                If hl_faki = 0 Then hl_faki = 1
                hl_leii = iBSDec(dtKABEKT.Rows(i1).Item("LEI"))
                If hl_leii = 0 Then hl_leii = 1
                ' KOF is not defaulted to 1. A zero KOF makes the weight, and therefore the line's
                ' cost, zero.
                hl_koff = iBSDec(dtKABEKT.Rows(i1).Item("KOF"))

                ' With MIT_FAK off, both factors become 1. With MIT_LEI off, only the TL's LEI
                ' becomes 1, and the line's own LEI still divides.
                If Not iBSBool(dtKABKOA_ALLE.Rows(hl_kosta).Item("MIT_FAK")) Then hl_fakp = 1
                If Not iBSBool(dtKABKOA_ALLE.Rows(hl_kosta).Item("MIT_FAK")) Then hl_faki = 1
                If Not iBSBool(dtKABKOA_ALLE.Rows(hl_kosta).Item("MIT_LEI")) Then hl_leip = 1

                ' Example: TL FAK 1.1, line FAK 1.2, KOF 10, TL LEI 2, line LEI 1 gives 1.1 × 1.2
                ' × 10 / 2 = 6.6. With MIT_FAK off, it gives 10 / 2 = 5.
                hl_marge = hl_fakp * hl_faki * hl_koff / (hl_leip * hl_leii)
                hl_marge = Math.Round(hl_marge, 6, MidpointRounding.AwayFromZero)

                ' Restores the TL row's own LEI and FAK after the MIT_LEI and MIT_FAK overrides
                ' above, so the next KABEKT row starts from the stored values again.
                hl_leip = hl_anp
                hl_fakp = iBSDec(dtKABTL.Rows(i).Item("FAK"))
                If hl_fakp = 0 Then hl_fakp = 1
                ' For ART "S", cost is hours × BFAK × ML × weight, and the weighted hours also go
                ' into epauf_stunde. For example, STD 3, BFAK 1, ML 40 and weight 6.6 give 792.00
                ' cost and 19.8 hours.
                If (iBSStr(dtKABKOA_ALLE.Rows(hl_kosta).Item("ART")).Trim = "S") Then
                    hl_kos = Math.Round(iBSDec(dtKABEKT.Rows(i1).Item("STD")) * iBSDec(dtKABKOA_ALLE.Rows(hl_kosta).Item("BFAK")) * iBSDec(dtKABKOA_ALLE.Rows(hl_kosta).Item("ML")) * hl_marge, 2, MidpointRounding.AwayFromZero)
                    epauf_stunde = epauf_stunde + Math.Round(iBSDec(dtKABEKT.Rows(i1).Item("STD")) * hl_marge, 4, MidpointRounding.AwayFromZero)
                Else
                    ' Other cost types use the stored KOS amount × BFAK × weight, rounded to 2
                    ' places, and add no hours.
                    hl_kos = Math.Round(iBSDec(dtKABEKT.Rows(i1).Item("KOS")) * iBSDec(dtKABKOA_ALLE.Rows(hl_kosta).Item("BFAK")) * hl_marge, 2, MidpointRounding.AwayFromZero)
                End If

                ' With a KA_SUM set, the cost goes to the first of EPAUF_KA1 to EPAUF_KA6 that
                ' equals it. If none matches, it goes to epauf_vsu, not to a slot.
                If iBSStr(dtKABKOA_ALLE.Rows(hl_kosta).Item("KA_SUM")).Trim <> "" Then
                    If iBSStr(dtKABKOA_ALLE.Rows(hl_kosta).Item("KA_SUM")).Trim = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA1")).Trim Then
                        epauf_kos(0) = epauf_kos(0) + hl_kos
                    ElseIf iBSStr(dtKABKOA_ALLE.Rows(hl_kosta).Item("KA_SUM")).Trim = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA2")).Trim Then
                        epauf_kos(1) = epauf_kos(1) + hl_kos
                    ElseIf iBSStr(dtKABKOA_ALLE.Rows(hl_kosta).Item("KA_SUM")).Trim = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA3")).Trim Then
                        epauf_kos(2) = epauf_kos(2) + hl_kos
                    ElseIf iBSStr(dtKABKOA_ALLE.Rows(hl_kosta).Item("KA_SUM")).Trim = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA4")).Trim Then
                        epauf_kos(3) = epauf_kos(3) + hl_kos
                    ElseIf iBSStr(dtKABKOA_ALLE.Rows(hl_kosta).Item("KA_SUM")).Trim = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA5")).Trim Then
                        epauf_kos(4) = epauf_kos(4) + hl_kos
                    ElseIf iBSStr(dtKABKOA_ALLE.Rows(hl_kosta).Item("KA_SUM")).Trim = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA6")).Trim Then
                        epauf_kos(5) = epauf_kos(5) + hl_kos
                    Else
                        epauf_vsu = epauf_vsu + hl_kos
                    End If
                End If

                ' Without a KA_SUM, the line's own KA is matched against EPAUF_KA1 to EPAUF_KA6
                ' instead.
                If iBSStr(dtKABKOA_ALLE.Rows(hl_kosta).Item("KA_SUM")).Trim = "" Then
                    If iBSStr(dtKABEKT.Rows(i1).Item("KA")).Trim = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA1")).Trim Then
                        epauf_kos(0) = epauf_kos(0) + hl_kos
                    ElseIf iBSStr(dtKABEKT.Rows(i1).Item("KA")).Trim = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA2")).Trim Then
                        epauf_kos(1) = epauf_kos(1) + hl_kos
                    ElseIf iBSStr(dtKABEKT.Rows(i1).Item("KA")).Trim = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA3")).Trim Then
                        epauf_kos(2) = epauf_kos(2) + hl_kos
                    ElseIf iBSStr(dtKABEKT.Rows(i1).Item("KA")).Trim = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA4")).Trim Then
                        epauf_kos(3) = epauf_kos(3) + hl_kos
                    ElseIf iBSStr(dtKABEKT.Rows(i1).Item("KA")).Trim = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA5")).Trim Then
                        epauf_kos(4) = epauf_kos(4) + hl_kos
                    ElseIf iBSStr(dtKABEKT.Rows(i1).Item("KA")).Trim = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA6")).Trim Then
                        epauf_kos(5) = epauf_kos(5) + hl_kos
                    Else
                        ' An unmatched KA goes to the first slot whose epauf_knr equals epauf_ver,
                        ' else to slot 0. For example, if epauf_knr(2) = epauf_ver, the cost is
                        ' added to epauf_kos(2).
                        If epauf_knr(0) = epauf_ver Then
                            epauf_kos(0) = epauf_kos(0) + hl_kos
                        ElseIf epauf_knr(1) = epauf_ver Then
                            epauf_kos(1) = epauf_kos(1) + hl_kos
                        ElseIf epauf_knr(2) = epauf_ver Then
                            epauf_kos(2) = epauf_kos(2) + hl_kos
                        ElseIf epauf_knr(3) = epauf_ver Then
                            epauf_kos(3) = epauf_kos(3) + hl_kos
                        ElseIf epauf_knr(4) = epauf_ver Then
                            epauf_kos(4) = epauf_kos(4) + hl_kos
                        ElseIf epauf_knr(5) = epauf_ver Then
                            epauf_kos(5) = epauf_kos(5) + hl_kos
                        Else
                            If epauf_ver = "" Then
                                epauf_kos(0) = epauf_kos(0) + hl_kos
                            Else
                                epauf_kos(0) = epauf_kos(0) + hl_kos
                            End If
                        End If
                    End If
                End If
            Next
        Next
    End Sub

#End Region

#Region "Gemeinsame Adressen suchen"
    ''' <summary>
    ''' Sets _ident to an address ID chosen by the user. If variant "002" is not in
    ''' VerboteneVarianten, the GL address dialog is used. Otherwise PASUCH is used, which reports
    ''' its result through DollarStatus.
    ''' </summary>
    Private Sub L_GLADRES(ByRef _ident As Integer)
        If VerboteneVarianten.IndexOf("002") < 0 Then
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim NG2 As GL.GLADRESSEN = Nothing
            Try
                NG2 = New GL.GLADRESSEN
                NG2.EinMitRueckgabe = True
                NG2.EinReiter = ""
                NG2.EinMehrfachRueckgabe = True
                ' On cancel, _ident keeps the value it had on entry.
                If NG2.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The dialog returns IDs separated by ";", and only the first is used. For
                    ' example, "123;456" gives 123.
                    AdressAuswahl = NG2.RueckIDENTmehrfach.Split(";"c)
                    Try
                        _ident = iBSInt(AdressAuswahl(0))
                    Catch ex As Exception
                        ' A first entry that cannot be converted gives 0.
                        _ident = 0
                    End Try
                End If
            Catch ex As Exception
                Dim FE As New GL.Fehlermeldung(New StackTrace, ex)
            Finally
                If NG2 IsNot Nothing Then
                    NG2.Close()
                    NG2.Dispose()
                End If
            End Try
        Else
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim NG1 = New PASUCH
            NG1.ShowInTaskbar = False
            Try
                ' The form is disabled while PASUCH is open and re-enabled in Finally, even after
                ' an error.
                Me.Enabled = False
                NG1.ShowDialog()
                NG1.Dispose()
            Catch ex As Exception
                Dim FE As New GL.Fehlermeldung(New StackTrace, ex)
                ' After an error, _ident is left unchanged, and DollarStatus is neither read nor
                ' cleared.
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
            ' DollarStatus is read as the result and then reset to 0, so later checks of it do not
            ' see this ID.
            _ident = DollarStatus
            DollarStatus = 0
        End If
    End Sub

#End Region

End Class
