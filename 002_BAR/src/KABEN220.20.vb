' Builds the position view of this form as either a flat list or a two-level tree in the OZANZ
' grid, and in both cases fills a parallel detail table dtPOS that is bound to FIANZ through
' dvPOS. L_OZ_TREE is the entry point: it calls L_OZ_LIST when P_TREE is False, otherwise it reads
' the positions and picks a tree builder from the deepest non-zero G_OZST level. When no level is
' set, it falls back to the list. Each position's OZ is passed through KAS113_LSHIFT, and the
' shared G_ variables read afterwards supply the printable OZ and level parts. L_LESE_PA looks up
' a project position type in KABPOA to tag positions. Shared form state such as dtKABPOS,
' OZAktuell, P_SORT and P_TREE carries results between these methods.
#Region "Imports"

Imports iBSWindowsControls2
Imports System.Data.Odbc
Imports GL
Imports iBSGLModule

#End Region

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Dekleration"

#End Region

#Region "LISTE"

    ''' <summary>
    ''' Reads the positions, appends display columns to dtKABPOS, fills them row by row, builds
    ''' dtPOS and binds both grids. If L_OZ_LESEN leaves DollarStatus negative, nothing is built.
    ''' </summary>
    Private Sub L_OZ_LIST()

        L_OZ_LESEN()

        If DollarStatus < 0 Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        ' The display columns are derived in the loop below. KURZ holds the short text with
        ' prefixes, the trailing-underscore columns hold formatted quantity, unit and prices, and
        ' PART holds the position-type marker.
        dtKABPOS.Columns.Add("DROZ", GetType(System.String))
        dtKABPOS.Columns.Add("LVM_", GetType(System.String))
        dtKABPOS.Columns.Add("DIM_", GetType(System.String))
        dtKABPOS.Columns.Add("KURZ", GetType(System.String))
        dtKABPOS.Columns.Add("PART", GetType(System.String))
        dtKABPOS.Columns.Add("EP__", GetType(System.String))
        dtKABPOS.Columns.Add("GP__", GetType(System.String))


        ' dtPOS is recreated on every call, so FIANZ only ever shows the positions of the current
        ' build.
        dtPOS = New DataTable()
        dtPOS.Columns.Add("DOZ", GetType(System.String))
        dtPOS.Columns.Add("OZ_", GetType(System.String))
        dtPOS.Columns.Add("TEX", GetType(System.String))
        dtPOS.Columns.Add("MEN", GetType(System.String))
        dtPOS.Columns.Add("ME_", GetType(System.String))
        dtPOS.Columns.Add("ALL", GetType(System.String))

        Dim _restPB As Integer = 0
        Dim _PASS As String = ""

        '+++++++++++++++++++++++++++++++++++++++++++++++
        iBS_SetStatusText("Aufbereiten der Positionen aktiv...")
        Refresh()
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

        ' The progress step interval grows with the row count. For example, 750 rows use i Mod
        ' 100, so the bar steps at i = 100, 200 … 700, which is seven steps. Below 50 rows _restPB
        ' is always 0, so every row after the first steps.
        For i = 0 To dtKABPOS.Rows.Count - 1
            'Progress....
            If dtKABPOS.Rows.Count < 50 Then
                _restPB = 0
            ElseIf dtKABPOS.Rows.Count < 100 Then
                _restPB = i Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then
                _restPB = i Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                _restPB = i Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                _restPB = i Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                _restPB = i Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                _restPB = i Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                _restPB = i Mod 500
            Else
                _restPB = i Mod 1000
            End If

            'ProgressBar...
            If _restPB = 0 And i > 0 Then
                Me.UPB.PerformStep()
                iBS_SetStatusText("Aufbereiten der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Refresh()
            End If

            ' Called with this row's OZ and the shared G_ variables. G_DROZ, read just below, is
            ' the value current after this call.
            Call KAS113.KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"),
                                      G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                                      G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            ' Any exception while building the detail row is swallowed, so that position is
            ' missing from FIANZ while its list columns are still filled below.
            Try
                drPOS = dtPOS.NewRow()
                drPOS("DOZ") = G_DROZ
                drPOS("OZ_") = dtKABPOS.Rows(i).Item("OZ")
                drPOS("TEX") = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim & vbCr & iBSStr(dtKABPOS.Rows(i).Item("LANG")).Trim
                drPOS("MEN") = iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000")
                ' A zero quantity formats to the text "0,000", which is replaced by an empty cell.
                If drPOS("MEN") = "0,000" Then drPOS("MEN") = ""
                drPOS("ME_") = iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim()


                ' ALL holds text, quantity and unit in one string.
                drPOS("ALL") = drPOS("TEX") & drPOS("MEN") & drPOS("ME_")


                dtPOS.Rows.Add(drPOS)
            Catch e As Exception
            End Try

            With dtKABPOS.Rows(i)
                .Item("DROZ") = G_DROZ
                .Item("KURZ") = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim

                ' The EFB tag is added before the DRUCK_OZ tag, so a row with both reads "[D1]
                ' [EFB]·Text".
                If iBSBool(dtKABPOS.Rows(i).Item("KZ_WIEVOR")) = True Then
                    .Item("KURZ") = "[EFB]·" & .Item("KURZ")
                End If

                If iBSStr(dtKABPOS.Rows(i).Item("DRUCK_OZ")).Trim <> "" Then
                    .Item("KURZ") = "[" & iBSStr(dtKABPOS.Rows(i).Item("DRUCK_OZ")).Trim & "] " & .Item("KURZ")
                End If

                ' Level rows (KZ_STUFE) get blank quantity, unit and unit price. PART and GP__ are
                ' not set for them.
                If iBSBool(dtKABPOS.Rows(i).Item("KZ_STUFE")) = True Then
                    .Item("LVM_") = ""
                    .Item("DIM_") = ""
                    .Item("EP__") = ""
                Else
                    Dim _ppart As String = ""

                    ' POSART "N", or a POSART that converts to 1, skips the lookup, leaving PART
                    ' empty. Any other value is looked up through L_LESE_PA, which returns
                    ' "[Text]", "[NEP]", an empty string or "???".
                    If iBSStr(dtKABPOS.Rows(i).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(i).Item("POSART")) = 1 Then
                    Else
                        Dim _part As String = iBSStr(dtKABPOS.Rows(i).Item("POSART")).Trim
                        Dim _bpa As String = ""
                        L_LESE_PA(_part, _ppart, _bpa)
                    End If
                    .Item("PART") = _ppart

                    .Item("LVM_") = iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000")
                    .Item("DIM_") = iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim
                    ' A non-zero target unit price EP_ZIEL takes precedence over the calculated
                    ' EP_KAL. Either one is blanked when it formats to zero.
                    If iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL")) = 0 Then
                        .Item("EP__") = iBSDec(dtKABPOS.Rows(i).Item("EP_KAL")).ToString("###,###,##0.00")
                        If .Item("EP__") = "0,00" Then .Item("EP__") = ""
                    Else
                        .Item("EP__") = iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL")).ToString("###,###,##0.00")
                        If .Item("EP__") = "0,00" Then .Item("EP__") = ""
                    End If
                    .Item("GP__") = iBSDec(dtKABPOS.Rows(i).Item("GP_KAL")).ToString("###,###,##0.00")
                    If .Item("GP__") = "0,00" Then .Item("GP__") = ""

                End If

                ' OZAktuell keeps the first non-level OZ only when it is still empty, so an
                ' existing selection survives a rebuild.
                If OZAktuell = "" And iBSBool(dtKABPOS.Rows(i).Item("KZ_STUFE")) = False Then
                    OZAktuell = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                End If
            End With
        Next
        ' Clearing P_TREE makes the next L_OZ_TREE call build the list again unless P_TREE is set
        ' anew.
        P_TREE = False

        '+++++++++++++++++++++++++
        '++ Sortierung Liste  ++++
        '+++++++++++++++++++++++++
        If P_SORT = "GP_KAL" Then
            dtKABPOS.DefaultView.Sort = "GP_KAL DESC"
            OZANZ.DataSource = dtKABPOS.DefaultView
        ElseIf P_SORT = "EP_KAL" Then
            dtKABPOS.DefaultView.Sort = "EP_KAL DESC"
            OZANZ.DataSource = dtKABPOS.DefaultView
        ElseIf P_SORT = "LV_MEN" Then
            dtKABPOS.DefaultView.Sort = "LV_MENGE DESC"
            OZANZ.DataSource = dtKABPOS.DefaultView
        Else

            OZANZ.DataSource = dtKABPOS.DefaultView
        End If

        dvPOS = New DataView(dtPOS)
        FIANZ.DataSource = dvPOS


        iBS_SetStatusText("Fertig")
        Me.Refresh()

        ' P_SORT is cleared after use, so a chosen sort order applies to one build only.
        P_SORT = ""

        OZANZ.Focus()

        Cursor.Current = Cursors.Arrow
        Call L_PB_ANZ("AUS", 0)
        Exit Sub


    End Sub


    ''' <summary>
    ''' Looks up position type _part for the current firm and project, matching either the numeric
    ''' NUMMER or the text KURZ. It returns a marker in _nep and the type's name in _bpa. Both
    ''' outputs start empty, and they stay empty if the query throws.
    ''' </summary>
    Private Sub L_LESE_PA(ByVal _part As String, ByRef _nep As String, ByRef _bpa As String)

        _nep = ""
        _bpa = ""

        Using cmd As New OdbcCommand
            Try
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"

                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                ' The same input is bound twice, once converted to an integer for NUMMER and once
                ' as text for KURZ, so either key can match.
                cmd.Parameters.Add("NUMMER", OdbcType.Int).Value = iBSInt(_part)
                cmd.Parameters.Add("KURZ", OdbcType.Char).Value = _part

                cmd.CommandType = CommandType.Text
                daKABPOA1.SelectCommand = cmd
                dtKABPOA1 = New DataTable()
                daKABPOA1.Fill(dtKABPOA1)

                ' An unknown type shows a warning naming the current G_DROZ. The outputs "???" and
                ' "????" then mark it, so the type's marker shows "???" in the list or tree.
                If dtKABPOA1.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Bei der Position '" & G_DROZ & "' ist die Projektpositionsart '" & _part & "' nicht definiert!")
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
                    Call ASK()
                    _bpa = "????"
                    _nep = "???"
                    Exit Sub
                End If

            Catch ex As Exception
                ' The error is handed to Fehlermeldung with the current stack trace. The method
                ' then returns with the outputs empty.
                Dim ST As New StackTrace
                Dim FM As New Fehlermeldung(ST, ex)
                Exit Sub
            End Try
        End Using

        ' Only the first matching row is used. NURTEXT wins over NEP, and a type with neither flag
        ' yields an empty marker.
        If iBSBool(dtKABPOA1.Rows(0).Item("NURTEXT")) Then
            _nep = "[Text]"
        ElseIf iBSBool(dtKABPOA1.Rows(0).Item("NEP")) Then
            _nep = "[NEP]"
        End If
        _bpa = iBSStr(dtKABPOA1.Rows(0).Item("BEZEICHNUNG")).Trim

    End Sub
#End Region

#Region "BAUM"
    ''' <summary>
    ''' Chooses between list and tree, builds the view, then optionally expands all rows and
    ''' positions the grid on OZAktuell through L_HOLE_OZ.
    ''' </summary>
    Private Sub L_OZ_TREE()

        If P_TREE = False Then
            L_OZ_LIST()
            AKT_FELD = ""
        Else

            L_OZ_LESEN()
            ' A DollarStatus of -1 after the read triggers one more read with P_SORT cleared.
            If DollarStatus = -1 Then
                P_SORT = ""
                L_OZ_LESEN()

            End If

            '++++++++++++++++++++++++++++++++++
            AKT_FELD = ""
            ' Only the deepest non-zero level is used. For example, G_OZST3 > 0 with G_OZST5 and
            ' G_OZST4 at 0 calls L_OZ_TREE3.
            If G_OZST5 > 0 Then
                L_OZ_TREE5()
            ElseIf G_OZST4 > 0 Then
                L_OZ_TREE4()
            ElseIf G_OZST3 > 0 Then
                L_OZ_TREE3()
            ElseIf G_OZST2 > 0 Then
                L_OZ_TREE2()
            ElseIf G_OZST1 > 0 Then
                L_OZ_TREE1()
            Else

                L_OZ_LIST()

            End If
            L_PB_ANZ("AUS", 0)
            ' StartMerker is True only for the duration of ExpandAll.
            If tsb_EXPAND.CheckState = CheckState.Checked Then
                StartMerker = True
                OZANZ.Rows.ExpandAll(True)
                tsb_EXPAND.Image = My.Resources.up_16
                Refresh()
                StartMerker = False
            End If
            Dim i As Integer

            ' The fallback scans at most rows 0 to 10 for the first non-level OZ. An index error
            ' on a shorter table is swallowed, leaving OZAktuell empty.
            If OZAktuell = vbNullString Then
                Try
                    For i = 0 To 10
                        If iBSBool(dtKABPOS.Rows(i).Item("KZ_STUFE")) = False Then
                            OZAktuell = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                            Exit For
                        End If
                    Next

                Catch ex As Exception
                End Try
            End If

            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

            ' The grid rows are walked until L_HOLE_OZ reports a match, and that row stops the
            ' loop.
            For Each row In OZANZ.Rows
                If L_HOLE_OZ(row) = True Then
                    Exit For
                End If
            Next

        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Builds a two-level tree. Heading rows go into table "st1" keyed by S1, and positions go into
    ''' table "pos" pointing at their heading through S1. A relation joins the two tables before
    ''' binding. Any exception falls back to the flat list.
    ''' </summary>
    Private Sub L_OZ_TREE1()

        Try

            Dim dtX As New DataSet

            Dim dtHead As New DataTable()
            dtHead.TableName = "st1"
            dtHead.Columns.Add("S1", GetType(String))
            dtHead.Columns.Add("TX", GetType(String))
            dtHead.Columns.Add("OZ", GetType(String))
            dtX.Tables.Add(dtHead)


            ' In a position row, S0 is the position part of the OZ plus an optional index, TX is
            ' the display text and OZ is the raw OZ.
            Dim dtPosition As New DataTable()
            dtPosition.TableName = "pos"
            dtPosition.Columns.Add("S1", GetType(String))
            dtPosition.Columns.Add("S0", GetType(String))
            dtPosition.Columns.Add("TX", GetType(String))
            dtPosition.Columns.Add("OZ", GetType(String))
            dtX.Tables.Add(dtPosition)

            Dim _restPB As Integer

            Dim _firmast As Integer = 0

            '++++++++++++++++++++++++++++
            dtPOS = New DataTable()
            dtPOS.Columns.Add("DOZ", GetType(System.String))
            dtPOS.Columns.Add("OZ_", GetType(System.String))
            dtPOS.Columns.Add("TEX", GetType(System.String))
            dtPOS.Columns.Add("MEN", GetType(System.String))
            dtPOS.Columns.Add("ME_", GetType(System.String))
            dtPOS.Columns.Add("ALL", GetType(System.String))
            '++++++++++++++++++++++++++

            '+++++++++++++++++++++++++++++++++++++++++++++++
            iBS_SetStatusText("Aufbereiten der Positionen aktiv...")
            Refresh()
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            For i = 0 To dtKABPOS.Rows.Count - 1
                'Progress....
                If dtKABPOS.Rows.Count < 50 Then
                    _restPB = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    _restPB = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    _restPB = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    _restPB = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    _restPB = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    _restPB = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    _restPB = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    _restPB = i Mod 500
                Else
                    _restPB = i Mod 1000
                End If

                'ProgressBar...
                If _restPB = 0 And i > 0 Then
                    Me.UPB.PerformStep()
                    iBS_SetStatusText("Aufbereiten der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                End If


                'TEXT AUFBEREITUNG
                Dim _ozt1 As String = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                ' Line breaks in the short text become spaces so the tree label stays on one line.
                Dim _texo As String = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                '+++++++++++++++++++++++++++
                ' POSITIONEN
                '++++++++++++++++++++++++++
                '------------------------
                Try
                    drPOS = dtPOS.NewRow()
                    ' This first call feeds the detail row. It runs inside the try, so a failure
                    ' here only loses that detail row.
                    Call KAS113.KAS113_LSHIFT(_ozt1,
                                          G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                                          G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    drPOS("DOZ") = G_DROZ
                    drPOS("OZ_") = dtKABPOS.Rows(i).Item("OZ")
                    drPOS("TEX") = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim & vbCr & iBSStr(dtKABPOS.Rows(i).Item("LANG")).Trim
                    drPOS("MEN") = iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000")
                    If drPOS("MEN") = "0,000" Then drPOS("MEN") = ""
                    drPOS("ME_") = iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim

                    drPOS("ALL") = drPOS("TEX") & drPOS("MEN") & drPOS("ME_")

                    dtPOS.Rows.Add(drPOS)
                Catch e As Exception
                End Try
                '-------------------------

                If iBSStr(dtKABPOS.Rows(i).Item("DRUCK_OZ")).Trim <> "" Then
                    _texo = "[" & iBSStr(dtKABPOS.Rows(i).Item("DRUCK_OZ")).Trim & "] " & _texo
                End If

                If iBSBool(dtKABPOS.Rows(i).Item("KZ_WIEVOR")) = True Then
                    _texo = "[EFB]·" & _texo
                End If

                'Welche Stufe??
                Call KAS113.KAS113_LSHIFT(_ozt1,
                                          G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                                          G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                Dim _text As String
                ' An empty G_POS marks a heading, whose label is the printable OZ, a space and the
                ' text.
                If G_POS = "" Then
                    _text = G_DROZ & " " & _texo
                Else
                    _text = Nothing

                    '+++++++++++++++++++++++++++++++++++++++
                    ' POSITIONEN
                    '+++++++++++++++++++++++++++++++++++++++
                    Dim _meng As String
                    ' A quantity of zero produces no quantity part. Otherwise the part is the
                    ' formatted quantity and unit in brackets.
                    If iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")) = 0 Then
                        _meng = ""
                    Else
                        _meng = "[" & iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim & "]"
                    End If

                    Dim _ep As String
                    ' EP_ZIEL is used when it is non-zero, otherwise EP_KAL when that is non-zero.
                    ' With both at zero there is no price part.
                    If iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL")) <> 0 Then
                        _ep = "[" & iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    ElseIf iBSDec(dtKABPOS.Rows(i).Item("EP_KAL")) <> 0 Then
                        _ep = "[" & iBSDec(dtKABPOS.Rows(i).Item("EP_KAL")).ToString("###,###,##0.00") & " €]"
                    Else
                        _ep = ""
                    End If

                    Dim _nep As String
                    Dim _bpa As String
                    _nep = ""
                    If iBSStr(dtKABPOS.Rows(i).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(i).Item("POSART")) = 1 Then
                    Else
                        Dim _part As String = iBSStr(dtKABPOS.Rows(i).Item("POSART")).Trim
                        _bpa = ""
                        L_LESE_PA(_part, _nep, _bpa)
                        ' The type marker is placed before the quantity, for example "[NEP]" plus
                        ' "[… m]", or it stands alone when there is no quantity.
                        If _nep = "" Then
                        ElseIf _meng = "" Then
                            _meng = _nep
                        Else
                            _meng = _nep & _meng
                        End If
                    End If

                    ' The label joins the non-empty parts with " · " in the order OZ, quantity,
                    ' price, text. For example, with no price it reads "DROZ · [NEP][… m] · Text".
                    If _ep <> "" And _meng <> "" Then
                        _text = G_DROZ & " · " & _meng & " · " & _ep & " · " & _texo
                    ElseIf _ep <> "" Then
                        _text = G_DROZ & " · " & _ep & " · " & _texo
                    ElseIf _meng <> "" Then
                        _text = G_DROZ & " · " & _meng & " · " & _texo
                    Else
                        _text = G_DROZ & " · " & _texo
                    End If
                End If

                '------------------------------------------------------
                If G_POS <> "" Then
                    ' For a String, a comparison with Nothing is also True for "", so an empty
                    ' index gives S0 = G_POS. A set index gives, for example, "0010_A".
                    If G_IND = Nothing Then
                        dtPosition.Rows.Add(G_ST1, G_POS, _text, _ozt1)
                    Else
                        dtPosition.Rows.Add(G_ST1, G_POS & "_" & G_IND, _text, _ozt1)
                    End If
                    _firmast = 0
                ElseIf G_ST1 <> "" Then
                    dtHead.Rows.Add(G_ST1, _text, _ozt1)
                    _firmast = 0
                End If
                '--------------------------------------------------------
                If OZAktuell = "" And iBSBool(dtKABPOS.Rows(i).Item("KZ_STUFE")) = False Then
                    OZAktuell = iBSStr(dtKABPOS.Rows(i).Item("OZ"))
                End If
                '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

            Next
            '------------------------------------------------------------------------------------
            Dim c1 As DataColumn() = New DataColumn() {dtX.Tables("st1").Columns("S1")}
            Dim c2 As DataColumn() = New DataColumn() {dtX.Tables("pos").Columns("S1")}
            Dim relS1_S0 As DataRelation = New DataRelation("S1_S0", c1, c2)
            dtX.Relations.Add(relS1_S0)

            OZANZ.DataSource = dtX

            dvPOS = New DataView(dtPOS)
            FIANZ.DataSource = dvPOS

        Catch ex As Exception

            ' The fallback calls L_OZ_LIST, which re-reads the positions and rebuilds the list
            ' from scratch.
            L_OZ_LIST()
        Finally

        End Try
        ' The status text is cleared on both the tree path and the fallback path.
        iBS_SetStatusText("")

        Me.Refresh()

    End Sub

#End Region


End Class
