Imports System.Data.Odbc
Imports System.Text
Imports System.Text.RegularExpressions
Imports GL

Module KAS210

    ''' <summary>
    ''' Supplies the connection string cnnStrgKAIBS for every method here that opens a connection,
    ''' and BEZ_FIRMA, which KAS210_KOPIERE_TL checks before comparing material prices.
    ''' </summary>
    Private AppVar As New AppVariable
    ''' <summary>
    ''' Expression evaluator used only by KAS210_KOPIERE_TL, which creates a fresh instance for each
    ''' sub-item whose factor is scaled and calls Eval on the rebuilt formula.
    ''' </summary>
    Private WithEvents rechner1 As rechnen

    ''' <summary>
    ''' Replaces the variable names in the first space-separated token of _ein by their stored
    ''' KABPOV values for the current project and position _zoz, changing _ein through ByRef. Names
    ''' are first collected into ten slots, POS to POS9, by a character scan and then looked up one
    ''' by one; a missing name opens KABPV215 and the whole scan starts again afterwards.
    ''' DollarStatus ends as -1 when the token has no letter, -2 when the token ends in a name while
    ''' all ten slots are taken, and otherwise as a count raised once per looked-up name.
    ''' </summary>
    Sub FOVAR(ByRef _zoz As String, _oza As String, ByRef _ein As String, _qoz As String)
        DollarStatus = 0

' Restart point after KABPV215 has been shown. Every local with an initializer below is reset, and
' Voran and Counter are set again before use, but DollarStatus is not reset because its reset lies
' above the label, so the count continues from whatever value it holds after the dialog.
fovar0:
        Dim POS As String = ""
        Dim POS1 As String = ""
        Dim POS2 As String = ""
        Dim POS3 As String = ""
        Dim POS4 As String = ""
        Dim POS5 As String = ""
        Dim POS6 As String = ""
        Dim POS7 As String = ""
        Dim POS8 As String = ""
        Dim POS9 As String = ""
        Dim POSA As String = ""
        Dim Var0 As String = ""
        Dim Var1 As String = ""
        Dim Var2 As String = ""
        Dim Var3 As String = ""
        Dim Var4 As String = ""
        Dim Var5 As String = ""
        Dim Var6 As String = ""
        Dim Var7 As String = ""
        Dim Var8 As String = ""
        Dim Var9 As String = ""
        ' VARX collects the characters of the name being read until an operator or the end of the
        ' token stores it in a slot.
        Dim VARX As String = ""
        Dim Voran As Boolean
        Dim Counter As Integer

        Dim sWerte As String()

        ' Only the part before the first space is scanned for names; a leading space leaves
        ' sWerte(0) empty.
        sWerte = _ein.Split(" ")

        ' An empty first token ends the call with DollarStatus still 0 and _ein unchanged.
        If sWerte(0) = "" Then
            Exit Sub
        Else
            ' A token without any letter A–Z or a–z, e.g. "2,5*4", ends the call with DollarStatus
            ' -1 and _ein unchanged.
            If sWerte(0) Like "*[A-Z]*" = False And sWerte(0) Like "*[a-z]*" = False Then
                DollarStatus = -1
                Exit Sub
            End If
        End If

        ' Voran is True while a name is being read. A name starts with a letter and continues
        ' through letters, umlauts, digits and commas until + - * / ends it; any other character,
        ' such as a parenthesis, a colon or '=', is skipped without ending the name. Example:
        ' "L*B+2,5*H1" gives POS = L, POS1 = B and POS2 = H1, while 2,5 is skipped because no
        ' letter precedes it.
        Voran = False

        For Counter = 0 To sWerte(0).Length - 1
            ' Digits and commas belong to a name only after it has begun, so H1 and A2,5 are names
            ' but a bare number is dropped.
            If sWerte(0).Substring(Counter, 1) >= "0" And sWerte(0).Substring(Counter, 1) <= "9" Or sWerte(0).Substring(Counter, 1) = "," Then
                If Voran = True Then
                    VARX = VARX + sWerte(0).Substring(Counter, 1)
                End If

            ElseIf sWerte(0).Substring(Counter, 1) >= "A" And sWerte(0).Substring(Counter, 1) <= "Z" Or
                   sWerte(0).Substring(Counter, 1) >= "a" And sWerte(0).Substring(Counter, 1) <= "z" Then
                ' An ASCII letter starts a name or continues the current one.
                Voran = True
                VARX = VARX + sWerte(0).Substring(Counter, 1)

            ElseIf sWerte(0).Substring(Counter, 1) = "ä" Or sWerte(0).Substring(Counter, 1) = "Ä" Then
                Voran = True
                VARX = VARX + sWerte(0).Substring(Counter, 1)

            ElseIf sWerte(0).Substring(Counter, 1) = "ö" Or sWerte(0).Substring(Counter, 1) = "Ö" Then
                Voran = True
                VARX = VARX + sWerte(0).Substring(Counter, 1)

            ElseIf sWerte(0).Substring(Counter, 1) = "ü" Or sWerte(0).Substring(Counter, 1) = "Ü" Then
                Voran = True
                VARX = VARX + sWerte(0).Substring(Counter, 1)

            ElseIf sWerte(0).Substring(Counter, 1) = "+" Or
                   sWerte(0).Substring(Counter, 1) = "-" Or
                   sWerte(0).Substring(Counter, 1) = "*" Or
                   sWerte(0).Substring(Counter, 1) = "/" Then
                ' An operator closes the open name and stores it in the first empty slot. When all
                ' ten slots are taken the name is dropped without status; an operator with no open
                ' name, as in "*-", changes nothing.
                If Voran = True Then
                    If POS = "" Then
                        POS = VARX
                    ElseIf POS1 = "" Then
                        POS1 = VARX
                    ElseIf POS2 = "" Then
                        POS2 = VARX
                    ElseIf POS3 = "" Then
                        POS3 = VARX
                    ElseIf POS4 = "" Then
                        POS4 = VARX
                    ElseIf POS5 = "" Then
                        POS5 = VARX
                    ElseIf POS6 = "" Then
                        POS6 = VARX
                    ElseIf POS7 = "" Then
                        POS7 = VARX
                    ElseIf POS8 = "" Then
                        POS8 = VARX
                    ElseIf POS9 = "" Then
                        POS9 = VARX
                    End If

                    VARX = ""
                    Voran = False
                End If

            End If
        Next

        ' A name running to the end of the token has no operator to close it and is stored here;
        ' with every slot taken this is the case reported as DollarStatus -2.
        If Voran = True Then
            If POS = "" Then
                POS = VARX
            ElseIf POS1 = "" Then
                POS1 = VARX
            ElseIf POS2 = "" Then
                POS2 = VARX
            ElseIf POS3 = "" Then
                POS3 = VARX
            ElseIf POS4 = "" Then
                POS4 = VARX
            ElseIf POS5 = "" Then
                POS5 = VARX
            ElseIf POS6 = "" Then
                POS6 = VARX
            ElseIf POS7 = "" Then
                POS7 = VARX
            ElseIf POS8 = "" Then
                POS8 = VARX
            ElseIf POS9 = "" Then
                POS9 = VARX
            Else
                DollarStatus = -2
                Exit Sub
            End If
        End If

        ' A new connection is declared on each restart through fovar0 and is closed before each
        ' later exit.
        Dim cnnKABPOV As New OdbcConnection
        Dim cmmKABPOV As OdbcCommand

        Try
            cnnKABPOV.ConnectionString = AppVar.cnnStrgKAIBS
            cnnKABPOV.Open()
        Catch ex As Exception
            ' Errors are reported by constructing Fehlermeldung with the current stack trace and
            ' the exception; here _ein stays unchanged when the connection cannot be opened.
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' Slots are visited in fill order; POSA holds the name of the current slot.
        For Counter = 0 To 9
            Select Case Counter
                Case 0
                    POSA = POS
                Case 1
                    POSA = POS1
                Case 2
                    POSA = POS2
                Case 3
                    POSA = POS3
                Case 4
                    POSA = POS4
                Case 5
                    POSA = POS5
                Case 6
                    POSA = POS6
                Case 7
                    POSA = POS7
                Case 8
                    POSA = POS8
                Case 9
                    POSA = POS9
            End Select

            ' Slots are filled front to back, so the first empty one means every collected name
            ' has been handled and the call is done.
            If POSA = "" Then
                cnnKABPOV.Close()
                Exit Sub
            Else
                ' pi in any letter case is neither looked up nor counted and stays in _ein as
                ' written.
                If POSA.ToLower = "pi" Then
                Else

                    ' Counts each name actually looked up; after a full pass this count is what
                    ' the caller sees.
                    DollarStatus += 1

                    cmmKABPOV = New OdbcCommand

                    Try
                        With cmmKABPOV
                            .Connection = cnnKABPOV
                            ' Looks the name up under company PR_FIRMA, the current project
                            ' PROJEKT_NR and position _zoz.
                            .CommandText = "SELECT * FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NUMMER = ?"
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("OZ", OdbcType.Char).Value = _zoz
                            .Parameters.Add("NUMMER", OdbcType.Char).Value = POSA
                            .CommandType = CommandType.Text
                        End With

                        ' Fills the module-wide daKABPOV and dtKABPOV, so after the call dtKABPOV
                        ' holds the result of the last lookup.
                        daKABPOV.SelectCommand = cmmKABPOV
                        dtKABPOV = New DataTable
                        daKABPOV.Fill(dtKABPOV)

                        ' A missing variable opens KABPV215 with _zoz, the display position _oza
                        ' and all ten slots, empty ones included.
                        If dtKABPOV.Rows.Count = 0 Then
                            Dim frm215 As New KABPV215

                            frm215.OZ_ORG = _zoz
                            frm215.OZ_ANZ = _oza
                            frm215.POV_01 = POS
                            frm215.POV_02 = POS1
                            frm215.POV_03 = POS2
                            frm215.POV_04 = POS3
                            frm215.POV_05 = POS4
                            frm215.POV_06 = POS5
                            frm215.POV_07 = POS6
                            frm215.POV_08 = POS7
                            frm215.POV_09 = POS8
                            frm215.POV_10 = POS9

                            frm215.ShowInTaskbar = False

                            Try
                                ' ShowDialog blocks until the form closes; an error while showing
                                ' it is reported and ends the call with the connection closed.
                                frm215.ShowDialog()
                                frm215.Dispose()
                            Catch ex As Exception
                                Dim st As New StackTrace()
                                Dim fm As New Fehlermeldung(st, ex, False, "")
                                cnnKABPOV.Close()
                                Exit Sub
                            Finally
                            End Try

                            ' Closed here because the restart below declares and opens a new
                            ' connection.
                            cnnKABPOV.Close()

                            ' DollarStatus -9 or -123 after the dialog stops the call without a
                            ' rescan, keeping every replacement made so far in _ein.
                            If DollarStatus = -9 Then Exit Sub
                            If DollarStatus = -123 Then Exit Sub

                            ' Rescans _ein from the start. Names already replaced now read as
                            ' numbers, which the scan skips, so only the remaining names are
                            ' collected and looked up again, the one that was missing included.
                            GoTo fovar0
                        Else
                            If Counter = 0 Then
                                ' WERT is written in the current culture with at least one integer
                                ' digit and exactly three decimals, e.g. 12.5 becomes 12,500 under
                                ' a decimal-comma culture; a negative value brings a minus that
                                ' the next scan reads as an operator.
                                Var0 = iBSDec(dtKABPOV.Rows(0)("WERT")).ToString("########0.000")
                                ' Every occurrence of the whole name in _ein is substituted,
                                ' including text after the first space; the same letters inside
                                ' longer names stay.
                                _ein = KAS210_ERSETZE_NAME(_ein, POSA, Var0)
                            ElseIf Counter = 1 Then
                                Var1 = iBSDec(dtKABPOV.Rows(0)("WERT")).ToString("########0.000")
                                _ein = KAS210_ERSETZE_NAME(_ein, POSA, Var1)
                            ElseIf Counter = 2 Then
                                Var2 = iBSDec(dtKABPOV.Rows(0)("WERT")).ToString("########0.000")
                                _ein = KAS210_ERSETZE_NAME(_ein, POSA, Var2)
                            ElseIf Counter = 3 Then
                                Var3 = iBSDec(dtKABPOV.Rows(0)("WERT")).ToString("########0.000")
                                _ein = KAS210_ERSETZE_NAME(_ein, POSA, Var3)
                            ElseIf Counter = 4 Then
                                Var4 = iBSDec(dtKABPOV.Rows(0)("WERT")).ToString("########0.000")
                                _ein = KAS210_ERSETZE_NAME(_ein, POSA, Var4)
                            ElseIf Counter = 5 Then
                                Var5 = iBSDec(dtKABPOV.Rows(0)("WERT")).ToString("########0.000")
                                _ein = KAS210_ERSETZE_NAME(_ein, POSA, Var5)
                            ElseIf Counter = 6 Then
                                Var6 = iBSDec(dtKABPOV.Rows(0)("WERT")).ToString("########0.000")
                                _ein = KAS210_ERSETZE_NAME(_ein, POSA, Var6)
                            ElseIf Counter = 7 Then
                                Var7 = iBSDec(dtKABPOV.Rows(0)("WERT")).ToString("########0.000")
                                _ein = KAS210_ERSETZE_NAME(_ein, POSA, Var7)
                            ElseIf Counter = 8 Then
                                Var8 = iBSDec(dtKABPOV.Rows(0)("WERT")).ToString("########0.000")
                                _ein = KAS210_ERSETZE_NAME(_ein, POSA, Var8)
                            ElseIf Counter = 9 Then
                                Var9 = iBSDec(dtKABPOV.Rows(0)("WERT")).ToString("########0.000")
                                _ein = KAS210_ERSETZE_NAME(_ein, POSA, Var9)
                            End If
                        End If
                    Catch ex As Exception
                    Finally
                        ' Finally runs on every way out of the Try, the GoTo restart included, so
                        ' each command is disposed before the next is created. An exception inside
                        ' the lookup is swallowed by the empty Catch and the loop moves on to the
                        ' next slot, leaving that name in _ein.
                        If cmmKABPOV IsNot Nothing Then cmmKABPOV.Dispose()
                    End Try
                End If
            End If
        Next
        ' Reached only when all ten slots held names; closes the connection for that case.
        cnnKABPOV.Close()
    End Sub

    ''' <summary>
    ''' Replaces every occurrence of the whole variable name _name in _text by _wert. An occurrence
    ''' that is part of a longer name is left alone.
    ''' </summary>
    Private Function KAS210_ERSETZE_NAME(_text As String, _name As String, _wert As String) As String
        ' The lookbehind rejects a match preceded by a letter and any run of digits or commas, the
        ' lookahead one followed by a letter, digit or comma, so a name counts only where the
        ' FOVAR scan would read it whole. Example: replacing B in "B*AB+B2" changes only the first
        ' B. The MatchEvaluator inserts _wert literally, so a $ in it is not read as a group
        ' reference.
        Return Regex.Replace(_text, "(?<![A-Za-zÄÖÜäöü][0-9,]*)" & Regex.Escape(_name) & "(?![A-Za-zÄÖÜäöü0-9,])", Function(m As Match) _wert)
    End Function

    ''' <summary>
    ''' Copies the KABPOV variable rows named in formula _raf from source project _qpr and position
    ''' _qoz to target project _zpr and position _zoz. Names are collected by the same scan as in
    ''' FOVAR into ten slots, POS1 to POSA, then looked up in order. A name with no source row is
    ''' passed over; DollarStatus is -2 when a trailing name finds every slot taken and otherwise
    ''' stays 0.
    ''' </summary>
    Sub KAS210_KOPIERE_POV(_raf As String, ByRef _qpr As String, ByRef _qoz As String, ByRef _zpr As String, ByRef _zoz As String)
        DollarStatus = 0

        Dim POS1 As String = ""
        Dim POS2 As String = ""
        Dim POS3 As String = ""
        Dim POS4 As String = ""
        Dim POS5 As String = ""
        Dim POS6 As String = ""
        Dim POS7 As String = ""
        Dim POS8 As String = ""
        Dim POS9 As String = ""
        Dim POSA As String = ""
        Dim Var0 As String = ""
        Dim VARX As String = ""
        Dim Voran As Boolean
        Dim Counter As Integer

        Voran = False

        ' Unlike FOVAR there is no split and no letter test: every character of _raf is scanned,
        ' and a space does not end a name, so "L B" reads as LB and names in text after a space
        ' are collected too.
        For Counter = 0 To _raf.Length - 1
            If _raf.Substring(Counter, 1) >= "0" And _raf.Substring(Counter, 1) <= "9" Or _raf.Substring(Counter, 1) = "," Then
                If Voran = True Then
                    VARX = VARX + _raf.Substring(Counter, 1)
                End If

            ElseIf _raf.Substring(Counter, 1) >= "A" And _raf.Substring(Counter, 1) <= "Z" Or
                   _raf.Substring(Counter, 1) >= "a" And _raf.Substring(Counter, 1) <= "z" Then
                Voran = True
                VARX = VARX + _raf.Substring(Counter, 1)

            ElseIf _raf.Substring(Counter, 1) = "ä" Or _raf.Substring(Counter, 1) = "Ä" Then
                Voran = True
                VARX = VARX + _raf.Substring(Counter, 1)

            ElseIf _raf.Substring(Counter, 1) = "ö" Or _raf.Substring(Counter, 1) = "Ö" Then
                Voran = True
                VARX = VARX + _raf.Substring(Counter, 1)

            ElseIf _raf.Substring(Counter, 1) = "ü" Or _raf.Substring(Counter, 1) = "Ü" Then
                Voran = True
                VARX = VARX + _raf.Substring(Counter, 1)

            ElseIf _raf.Substring(Counter, 1) = "+" Or
                   _raf.Substring(Counter, 1) = "-" Or
                   _raf.Substring(Counter, 1) = "*" Or
                   _raf.Substring(Counter, 1) = "/" Then
                If Voran = True Then
                    ' Same slot rules as FOVAR: an operator stores the open name in the first
                    ' empty slot, and names past the tenth are dropped.
                    If POS1 = "" Then
                        POS1 = VARX
                    ElseIf POS2 = "" Then
                        POS2 = VARX
                    ElseIf POS3 = "" Then
                        POS3 = VARX
                    ElseIf POS4 = "" Then
                        POS4 = VARX
                    ElseIf POS5 = "" Then
                        POS5 = VARX
                    ElseIf POS6 = "" Then
                        POS6 = VARX
                    ElseIf POS7 = "" Then
                        POS7 = VARX
                    ElseIf POS8 = "" Then
                        POS8 = VARX
                    ElseIf POS9 = "" Then
                        POS9 = VARX
                    ElseIf POSA = "" Then
                        POSA = VARX
                    End If

                    VARX = ""
                    Voran = False
                End If
            End If
        Next

        ' A trailing name with all ten slots taken ends the call with -2 before any database
        ' access.
        If Voran = True Then
            If POS1 = "" Then
                POS1 = VARX
            ElseIf POS2 = "" Then
                POS2 = VARX
            ElseIf POS3 = "" Then
                POS3 = VARX
            ElseIf POS4 = "" Then
                POS4 = VARX
            ElseIf POS5 = "" Then
                POS5 = VARX
            ElseIf POS6 = "" Then
                POS6 = VARX
            ElseIf POS7 = "" Then
                POS7 = VARX
            ElseIf POS8 = "" Then
                POS8 = VARX
            ElseIf POS9 = "" Then
                POS9 = VARX
            ElseIf POSA = "" Then
                POSA = VARX
            Else
                DollarStatus = -2
                Exit Sub
            End If
        End If

        ' One connection serves the lookups and inserts of all names and is closed on every exit
        ' once it has opened.
        Dim cnnLSPPOV As New OdbcConnection
        Dim cmmLSPPOV As OdbcCommand

        Try
            cnnLSPPOV.ConnectionString = AppVar.cnnStrgKAIBS
            cnnLSPPOV.Open()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' Var0 holds the current name here, not a value.
        For Counter = 0 To 9
            Select Case Counter
                Case 0
                    Var0 = POS1
                Case 1
                    Var0 = POS2
                Case 2
                    Var0 = POS3
                Case 3
                    Var0 = POS4
                Case 4
                    Var0 = POS5
                Case 5
                    Var0 = POS6
                Case 6
                    Var0 = POS7
                Case 7
                    Var0 = POS8
                Case 8
                    Var0 = POS9
                Case 9
                    Var0 = POSA
            End Select

            ' The first empty slot ends the call, as in FOVAR. pi is not skipped here; it is
            ' looked up like any other name.
            If Var0 = "" Then
                cnnLSPPOV.Close()
                Exit Sub
            Else
                cmmLSPPOV = New OdbcCommand

                Try
                    cmmLSPPOV.Parameters.Clear()

                    With cmmLSPPOV
                        .Connection = cnnLSPPOV
                        ' Reads the variable from the source project and position; only the first
                        ' matching row is copied.
                        .CommandText = "SELECT * FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NUMMER = ?"
                        .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", OdbcType.Char).Value = _qpr
                        .Parameters.Add("OZ", OdbcType.Char).Value = _qoz
                        .Parameters.Add("NUMMER", OdbcType.Char).Value = Var0
                        .CommandType = CommandType.Text
                    End With

                    ' Uses the module-wide daKABPOV and dtKABPOV, so their select, update commands
                    ' and contents are replaced by each call.
                    daKABPOV.SelectCommand = cmmLSPPOV
                    dtKABPOV.Clear()

                    dtKABPOV = New DataTable
                    daKABPOV.Fill(dtKABPOV)

                    ' A name with no source row is passed over without status or message.
                    If dtKABPOV.Rows.Count > 0 Then
                        Dim _TARef As OdbcCommandBuilder
                        Dim _drGrund As DataRow
                        Dim _drNew As DataRow

                        Try
                            ' The builder derives the insert command from the select on KABPOV;
                            ' GetInsertCommand(True) names the parameters after the columns.
                            _TARef = New OdbcCommandBuilder(daKABPOV)

                            daKABPOV.InsertCommand = _TARef.GetInsertCommand(True)
                            daKABPOV.UpdateCommand = _TARef.GetUpdateCommand(True)
                            daKABPOV.DeleteCommand = _TARef.GetDeleteCommand(True)

                        Catch ex As Exception
                            Dim st As New StackTrace()
                            Dim fm As New Fehlermeldung(st, ex, False, "")
                            cnnLSPPOV.Close()
                            Exit Sub
                        Finally
                        End Try

                        ' Every column of the source row is copied and then FIRMA, PROJEKT and OZ
                        ' are overwritten, so NUMMER and the stored value stay those of the
                        ' source.
                        _drGrund = dtKABPOV.Rows(0)

                        _drNew = dtKABPOV.NewRow

                        For Each col As DataColumn In dtKABPOV.Columns
                            _drNew(col.ColumnName) = _drGrund(col.ColumnName)
                        Next

                        _drNew("FIRMA") = PR_FIRMA
                        _drNew("PROJEKT") = _zpr
                        _drNew("OZ") = _zoz

                        dtKABPOV.Rows.Add(_drNew)

                        Try
                            ' Update inserts the one added row. A failed insert is swallowed
                            ' without message and the loop goes on with the next name.
                            daKABPOV.Update(dtKABPOV)
                        Catch ex As Exception
                        Finally
                            cmmLSPPOV.Dispose()
                        End Try
                    End If

                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim fm As New Fehlermeldung(st, ex, False, "")
                    cnnLSPPOV.Close()
                    Exit Sub
                Finally
                End Try
            End If

        Next
        cnnLSPPOV.Close()
    End Sub

    ''' <summary>
    ''' Finds cost type _ka in group _gr by a linear search over rows 0 to KABKOA_I of
    ''' dtKABKOA_ALLE, comparing trimmed GRUPPE and NUMMER. On a match _i is left at the row index
    ''' and DollarStatus at 0; with no match DollarStatus is -1 and _i is left past the last row
    ''' searched, so a caller must check DollarStatus before using _i as a row index.
    ''' </summary>
    Sub KAS210_LEKA(_gr As String, _ka As String, ByRef _i As Integer)
        DollarStatus = 0

        For _i = 0 To KABKOA_I
            Try
                ' The table values are trimmed before comparing, so trailing blanks stored in
                ' GRUPPE or NUMMER do not prevent a match; the keys passed in are compared as
                ' given.
                If iBSStr(dtKABKOA_ALLE.Rows(_i)("GRUPPE")).Trim = _gr And
                iBSStr(dtKABKOA_ALLE.Rows(_i)("NUMMER")).Trim = _ka Then
                    Exit Sub
                End If
            Catch ex As Exception
                ' A row that cannot be read, for instance when KABKOA_I lies beyond the loaded
                ' rows, shows this message and sets -1 while the search goes on, so the message
                ' can appear once for each such row.
                MessageBox.Show("Die Kostenart '" & _ka & "' existiert nicht [mehr]!", "", Windows.Forms.MessageBoxButtons.OK,
                                    Windows.Forms.MessageBoxIcon.Error)
                DollarStatus = -1
            End Try
        Next

        ' Falling out of the loop means no row matched.
        DollarStatus = -1
        Exit Sub
    End Sub

    ''' <summary>
    ''' Checks that the master-data kind _sda exists in KASSDA for company SD_FIRMA. A missing entry
    ''' is reported through the ASK dialog and returns DollarStatus -1; an existing one leaves 0 and
    ''' its row in the module-wide dtKASSDA.
    ''' </summary>
    Sub KAS210_KASSDA(ByRef SD_FIRMA As Integer, ByRef _sda As String)
        ' The connection is opened before the Try, so a failure to open reaches the caller instead
        ' of Fehlermeldung; the Finally closes it on every later exit.
        Dim cnnKASSDA As New OdbcConnection
        cnnKASSDA.ConnectionString = AppVar.cnnStrgKAIBS
        cnnKASSDA.Open()

        DollarStatus = 0

        Dim cmmKASSDA As New OdbcCommand

        Try
            cmmKASSDA.Parameters.Clear()

            With cmmKASSDA

                .Connection = cnnKASSDA
                .CommandText = "SELECT * FROM KASSDA WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = SD_FIRMA
                .Parameters.Add("NUMMER", OdbcType.Char).Value = _sda

                .CommandType = CommandType.Text

            End With

            daKASSDA.SelectCommand = cmmKASSDA
            dtKASSDA.Clear()

            dtKASSDA = New DataTable
            daKASSDA.Fill(dtKASSDA)

            ' The dialog is assembled as keyed items in the shared ASKText: T0 to T5 carry the
            ' text lines, B0 to B5 the button captions and BI the icon, with unused items set to
            ' empty.
            If dtKASSDA.Rows.Count = 0 Then
                ' FEHLERTEXT
                ASKText = ""
                PutItemID(ASKText, "T0", "KAS210_KASSDA: Die Stammdatenart '" & _sda & "' existiert nicht [mehr]!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                ' ---------------------------------------------------------------------------------------- BUTTON
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                ' ---------------------------------------------------------------------------------------- ICON
                PutItemID(ASKText, "BI", "F") ' Fehler-Button
                ' =======================================================================================
                DollarStatus = 0
                ' ASK may change DollarStatus, so -1 is set after it; whichever button is pressed,
                ' the caller sees -1.
                ASK() : DollarStatus = -1
                Exit Sub
            End If

        Catch ex As Exception
            ' A query error is reported and leaves DollarStatus at 0, the same value as a found
            ' entry.
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            cmmKASSDA.Dispose()
            cnnKASSDA.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the KABPOA rows of the current company and project into the module-wide dtKABPOA,
    ''' sorted by BEZEICHNUNG, and makes each row findable by two keys: each loaded row gets KEY =
    ''' NUMMER, and a copy with KEY = its trimmed KURZ is appended. The copies exist in memory only;
    ''' nothing is written back. A query error is reported and leaves whatever rows were loaded.
    ''' </summary>
    Sub KAS210_HOLE_PA()

        Dim cnnKABPOA As New OdbcConnection
        cnnKABPOA.ConnectionString = AppVar.cnnStrgKAIBS
        cnnKABPOA.Open()

        Dim CmmKABPOA As New OdbcCommand

        Try

            With CmmKABPOA
                .Connection = cnnKABPOA
                .CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY BEZEICHNUNG"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .CommandType = CommandType.Text
            End With
            daKABPOA.SelectCommand = CmmKABPOA
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)

            ' KEY exists only in the in-memory table; this first pass sets it to NUMMER and trims
            ' BEZEICHNUNG in place.
            dtKABPOA.Columns.Add("KEY", GetType(String))
            For Each dr As DataRow In dtKABPOA.Rows
                dr("KEY") = dr("NUMMER")
                dr("BEZEICHNUNG") = iBSStr(dr("BEZEICHNUNG")).Trim
            Next

            ' The DataView also shows rows added to the table, so the loop runs backwards from the
            ' last loaded row: rows appended meanwhile sit above index D and are never visited,
            ' and each loaded row is copied exactly once. The copies therefore follow the
            ' originals in reverse BEZEICHNUNG order.
            Dim dv As New DataView(dtKABPOA)
            For D = dv.Count - 1 To 0 Step -1
                Dim dvRow As DataRowView = dv(D)

                Dim newrow As DataRow
                newrow = dtKABPOA.NewRow

                For Each col As DataColumn In dtKABPOA.Columns
                    ' KURZ itself is not copied: its trimmed value goes into KEY and the copy's
                    ' KURZ is left unset, while skipping KEY keeps the NUMMER key from being
                    ' carried over.
                    If col.ColumnName = "KURZ" Then
                        newrow("KEY") = iBSStr(dvRow(col.ColumnName)).Trim
                        Continue For
                    ElseIf col.ColumnName = "KEY" Then
                        Continue For
                    Else
                        newrow(col.ColumnName) = dvRow(col.ColumnName)
                    End If
                Next

                dtKABPOA.Rows.Add(newrow)
            Next

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
        Finally
            CmmKABPOA.Dispose()
            cnnKABPOA.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reads a KABEKT row of company _prfi and project _prnr whose ART is _art and STAMM is _mnr,
    ''' and returns its BEZ, ME, KOS and KA through _bez, _dim, _kos and _koa. With no such row
    ''' DollarStatus is -1 and the outputs are untouched. Otherwise DollarStatus is the outcome of
    ''' KAS210_LEKA for the row's KA in group A, while the outputs are filled either way.
    ''' </summary>
    Sub KAS210_PROMA(ByRef _prfi As Integer, ByRef _prnr As String, ByRef _art As String, ByRef _mnr As String, ByRef _bez As String, ByRef _dim As String, ByRef _koa As String, ByRef _kos As Decimal)

        DollarStatus = 0

        Dim cnnKABEKT As New OdbcConnection
        cnnKABEKT.ConnectionString = AppVar.cnnStrgKAIBS
        cnnKABEKT.Open()

        Dim daDetail As New OdbcDataAdapter
        Dim dtDetail As New DataTable
        Dim CommandD As New OdbcCommand

        Try
            With CommandD
                .Connection = cnnKABEKT
                ' All four keys are trimmed first; there is no ORDER BY, so which row comes first
                ' when several match is left to the database.
                .CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND ART = ? AND STAMM = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(_prfi)
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = iBSStr(_prnr).Trim
                .Parameters.Add("ART", OdbcType.Char).Value = iBSStr(_art).Trim
                .Parameters.Add("STAMM", OdbcType.Char).Value = iBSStr(_mnr).Trim
                .CommandType = CommandType.Text
            End With

            daDetail.SelectCommand = CommandD
            dtDetail.Clear()
            dtDetail = New DataTable

            daDetail.Fill(dtDetail)

            If dtDetail.Rows.Count = 0 Then
                DollarStatus = -1
                Exit Sub
            End If

            Dim LEKA As String = iBSStr(dtDetail.Rows(0)("KA")).Trim
            Dim Z As Integer = 0

            ' KAS210_LEKA sets DollarStatus to 0 when KA exists in group A and to -1 otherwise,
            ' and may show its error message.
            KAS210_LEKA("A", LEKA, Z)

            _bez = iBSStr(dtDetail.Rows(0)("BEZ")).Trim
            _dim = iBSStr(dtDetail.Rows(0)("ME")).Trim
            _kos = iBSDec(dtDetail.Rows(0)("KOS"))
            _koa = iBSStr(dtDetail.Rows(0)("KA")).Trim

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            CommandD.Dispose()
            cnnKABEKT.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Totals position _oz of the current project over its KABTL sub-items and their KABEKT
    ''' elements, both in NR order. OZ_STD receives the summed hours, OZ_KOS the costs weighted by
    ''' each cost type's ZFAK, and OZ_EP_ the costs weighted by BFAK. Along the way each sub-item's
    ''' BFAK-weighted cost and hours are written to its KOS and STD when the cost changed. Cost-type
    ''' data comes from dtKABKOA_ALLE through KAS210_LEKA, so that table must be loaded first.
    ''' </summary>
    Sub KAS210_TL_NR(ByRef _oz As String, ByRef OZ_STD As Decimal, ByRef OZ_KOS As Decimal, ByRef OZ_EP_ As Decimal)
        ' The outputs are cleared first, so a position without sub-items or a failed query returns
        ' zeros.
        OZ_STD = 0
        OZ_KOS = 0
        OZ_EP_ = 0

        Dim cnnKABEKT As New OdbcConnection
        cnnKABEKT.ConnectionString = AppVar.cnnStrgKAIBS
        cnnKABEKT.Open()

        Dim Counter As Integer
        Dim OZ_FAK As Decimal
        Dim _OZ_STD As Decimal
        Dim EP_FAK As Decimal
        Dim EP_KOB As Decimal
        Dim EP_KOF As Decimal
        Dim EP_STD As Decimal
        Dim EP_EP_ As Decimal
        Dim POS_TL_sFAK As Decimal
        Dim POS_TL_sKOS As Decimal
        Dim POS_EK_sKOS As Decimal
        Dim POS_EK_sSTD As Decimal
        Dim TL_FAK As Decimal
        Dim TL_KOS As Decimal
        Dim EK_FAK As Decimal
        Dim EK_LEI As Decimal
        Dim MIT_FAK As String = "T"
        Dim MIT_LEI As String = "T"
        Dim LEKA As String = ""
        Dim daDetail As New OdbcDataAdapter
        Dim dtDetail As New DataTable

        Dim daKABEKT As New OdbcDataAdapter
        Dim dtKABEKT As New DataTable

        Dim CommandM As New OdbcCommand
        Dim CommandD As New OdbcCommand

        Try
            With CommandM
                .Connection = cnnKABEKT
                .CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR ASC"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", OdbcType.Char).Value = _oz
                .CommandType = CommandType.Text
            End With

            daDetail.SelectCommand = CommandM
            dtDetail = New DataTable
            daDetail.Fill(dtDetail)

            ' No sub-items: nothing to total and nothing written.
            If dtDetail.Rows.Count = 0 Then cnnKABEKT.Close() : Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            cnnKABEKT.Close()
            Exit Sub
        Finally
        End Try

        ' OZ_FAK and _OZ_STD hold the running cost and hours of the sub-item being processed; they
        ' are written to its row and cleared when the next sub-item starts.
        POS_EK_sSTD = 0
        POS_TL_sKOS = 0
        TL_KOS = 0
        _OZ_STD = 0
        OZ_FAK = 0

        Dim _TARef As OdbcCommandBuilder
        Try

            ' The update command is built from the KABTL select, so daDetail.Update can save the
            ' KOS and STD written into dtDetail below.
            _TARef = New OdbcCommandBuilder(daDetail)

            daDetail.InsertCommand = _TARef.GetInsertCommand(True)
            daDetail.UpdateCommand = _TARef.GetUpdateCommand(True)
            daDetail.DeleteCommand = _TARef.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            cnnKABEKT.Close()
            Exit Sub
        Finally
        End Try

        Counter = 0

        ' Counter follows i so that after the loop it still points at the last sub-item for the
        ' final write-back.
        For i = 0 To dtDetail.Rows.Count - 1
            Counter = i

            ' EINE ZEILE TIEFERGEGANGEN?
            ' -> WERT SCHREIBEN
            ' -> WERTE LÖSCHEN
            If Counter > 0 Then
                ' Before sub-item i is processed, the totals of sub-item i-1 are saved. KOS and
                ' STD are both written only when KOS differs, so new hours with an unchanged cost
                ' are not saved; Update sends only the rows changed in dtDetail.
                If OZ_FAK <> iBSDec(dtDetail.Rows(Counter - 1)("KOS")) Then
                    dtDetail.Rows(Counter - 1)("KOS") = OZ_FAK
                    dtDetail.Rows(Counter - 1)("STD") = _OZ_STD
                    daDetail.Update(dtDetail)
                End If

                _OZ_STD = 0
                OZ_FAK = 0
            End If

            Try
                With CommandD
                    .Parameters.Clear()

                    .Connection = cnnKABEKT
                    .CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR ASC"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = _oz
                    ' Elements belong to a sub-item through TL equal to the sub-item's NR.
                    .Parameters.Add("TL", OdbcType.Int).Value = iBSInt(dtDetail.Rows(Counter)("NR"))
                    .CommandType = CommandType.Text
                End With

                daKABEKT.SelectCommand = CommandD
                dtKABEKT = New DataTable
                daKABEKT.Fill(dtKABEKT)

                If dtKABEKT.Rows.Count > 0 Then
                    For n = 0 To dtKABEKT.Rows.Count - 1
                        ' The sub-item's FAK and LEI are read afresh for each element because the
                        ' MIT_FAK and MIT_LEI rules below may have set them to 1 for the previous
                        ' element; a LEI of 0 counts as 1.
                        POS_TL_sFAK = iBSDec(dtDetail.Rows(Counter)("FAK"))

                        If iBSDec(dtDetail.Rows(Counter)("LEI")) = 0 Then
                            POS_EK_sKOS = 1
                        Else
                            POS_EK_sKOS = iBSDbl(dtDetail.Rows(Counter)("LEI"))
                        End If

                        LEKA = iBSStr(dtKABEKT.Rows(n)("KA")).Trim
                        Dim LEKA0 As Integer = 0

                        KAS210_LEKA("A", LEKA, LEKA0)

                        ' A cost type not found in group A falls back to row index 2 of
                        ' dtKABKOA_ALLE; otherwise LEKA0 is the row found by KAS210_LEKA.
                        If DollarStatus < 0 Then
                            LEKA0 = 2
                            LEKA = "2"
                        End If

                        ' From the cost-type row, ML multiplies the hours, ZFAK weights OZ_KOS and
                        ' BFAK weights OZ_EP_; EP_EP_ is ML times BFAK rounded to two decimals,
                        ' e.g. ML 40 and BFAK 1.25 give 50.00.
                        EP_KOB = iBSDec(dtKABKOA_ALLE.Rows(LEKA0)("ML"))
                        EP_KOF = iBSDec(dtKABKOA_ALLE.Rows(LEKA0)("ZFAK"))
                        EP_STD = iBSDec(dtKABKOA_ALLE.Rows(LEKA0)("BFAK"))
                        EP_EP_ = Math.Round(EP_KOB * EP_STD, 2, MidpointRounding.AwayFromZero)

                        EP_FAK = iBSDec(dtKABEKT.Rows(n)("FAK"))

                        ' An empty KOF counts as 1; the default is set only in the in-memory row,
                        ' and daKABEKT is never updated here, so it is not saved.
                        If iBSStr(dtKABEKT.Rows(n)("KOF")) = "" Then
                            dtKABEKT.Rows(n)("KOF") = "1"
                        End If

                        EK_FAK = iBSDec(dtKABEKT.Rows(n)("KOF"))

                        EK_LEI = iBSDec(dtKABEKT.Rows(n)("LEI"))

                        ' An element LEI of 0 counts as 1, which keeps the divisor of TL_FAK
                        ' non-zero.
                        If EK_LEI = 0 Then
                            EK_LEI = 1
                        End If

                        MIT_FAK = "T"

                        ' When the cost type has MIT_FAK off, both the element FAK and the
                        ' sub-item FAK are replaced by 1, so neither scales this element.
                        If Not iBSBool(dtKABKOA_ALLE.Rows(LEKA0)("MIT_FAK")) Then
                            MIT_FAK = "F"
                        End If

                        If MIT_FAK = "F" Then
                            EP_FAK = 1
                            POS_TL_sFAK = 1
                        End If

                        MIT_LEI = "T"

                        ' When the cost type has MIT_LEI off, both LEI values are replaced by 1,
                        ' so neither divides this element.
                        If Not iBSBool(dtKABKOA_ALLE.Rows(LEKA0)("MIT_LEI")) Then
                            MIT_LEI = "F"
                        End If

                        If MIT_LEI = "F" Then
                            EK_LEI = 1
                            POS_EK_sKOS = 1
                        End If

                        ' Combined factor of the element, rounded to six decimals: sub-item FAK ×
                        ' element FAK × KOF ÷ (sub-item LEI × element LEI). Example: FAK 2 and 3,
                        ' KOF 1 and both LEI 0 (read as 1) give 6.
                        TL_FAK = Math.Round(POS_TL_sFAK * EP_FAK * EK_FAK / (POS_EK_sKOS * EK_LEI), 6, MidpointRounding.AwayFromZero)

                        POS_TL_sFAK = iBSDec(dtDetail.Rows(Counter)("FAK"))

                        If iBSDec(dtDetail.Rows(Counter)("LEI")) = 0 Then
                            POS_EK_sKOS = 1
                        Else
                            POS_EK_sKOS = iBSDec(dtDetail.Rows(Counter)("LEI"))
                        End If

                        ' Hours of the element: its STD times TL_FAK, rounded to four decimals;
                        ' STD 0.5 with TL_FAK 6 gives 3.
                        POS_EK_sSTD = Math.Round(iBSDec(dtKABEKT.Rows(n)("STD")) * TL_FAK, 4, MidpointRounding.AwayFromZero)

                        ' Elements without hours are costed from their KOS, elements with hours
                        ' from hours × ML. Continuing the example with ML 40, ZFAK 1.1 and BFAK
                        ' 1.25: 3 hours give 132.00 toward OZ_KOS and 3 × 50.00 = 150.00 toward
                        ' OZ_EP_, the BFAK part going through the already rounded EP_EP_.
                        If POS_EK_sSTD = 0 Then
                            POS_TL_sKOS = Math.Round(iBSDec(dtKABEKT.Rows(n)("KOS")) * TL_FAK * EP_KOF, 2, MidpointRounding.AwayFromZero)
                            TL_KOS = Math.Round(iBSDec(dtKABEKT.Rows(n)("KOS")) * TL_FAK * EP_STD, 2, MidpointRounding.AwayFromZero)
                        Else
                            POS_TL_sKOS = Math.Round(POS_EK_sSTD * EP_KOB * EP_KOF, 2, MidpointRounding.AwayFromZero)
                            TL_KOS = Math.Round(POS_EK_sSTD * EP_EP_, 2, MidpointRounding.AwayFromZero)
                        End If

                        ' The first three sums run across the whole position; OZ_FAK and _OZ_STD
                        ' run only across the current sub-item and are what gets written back.
                        OZ_STD += POS_EK_sSTD
                        OZ_KOS += POS_TL_sKOS
                        OZ_EP_ += TL_KOS

                        OZ_FAK += TL_KOS
                        _OZ_STD += POS_EK_sSTD
                    Next

                End If

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim fm As New Fehlermeldung(st, ex, False, "")
                cnnKABEKT.Close()
                Exit Sub
            Finally
                CommandD.Dispose()
            End Try
        Next

        Try
            ' The last sub-item has no following row to trigger its write-back, so it is handled
            ' here with the same KOS comparison, Counter being the last index.
            If OZ_FAK = iBSDec(dtDetail.Rows(Counter)("KOS")) Then cnnKABEKT.Close() : Exit Sub
        Catch ex As Exception
            cnnKABEKT.Close()
            Exit Sub
        End Try

        ' As with the Update inside the loop, an error from this Update propagates to the caller.
        dtDetail.Rows(Counter)("KOS") = OZ_FAK
        dtDetail.Rows(Counter)("STD") = _OZ_STD
        daDetail.Update(dtDetail)

        Try
            If CommandM IsNot Nothing Then CommandM.Dispose()
        Catch ex As Exception
        End Try

        cnnKABEKT.Close()


    End Sub

    ''' <summary>
    ''' Next free sub-item number: the highest NR below 999 plus 1, e.g. 1, 2, 5 give 6. Numbers of
    ''' 999 and above are not counted. With no rows or a query error, the result is 1. Without
    ''' _pr the numbers of the current project PROJEKT_NR count.
    ''' </summary>
    Sub KAS210_TL_HNR(ByRef _oz As String, ByRef TL As Integer, Optional _pr As String = Nothing)
        TL = 1

        Dim cnn As New OdbcConnection
        cnn.ConnectionString = AppVar.cnnStrgKAIBS
        ' The connection opens outside the Try, so a failure to open reaches the caller; the
        ' Finally closes it on every later path, the Exit Sub calls included.
        cnn.Open()

        Dim daTipp As New OdbcDataAdapter
        Dim dtTipp As New DataTable

        Dim CommandTipp As New OdbcCommand
        Try

            With CommandTipp

                .Connection = cnn
                .CommandText = "SELECT OZ,NR FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR < ? ORDER BY NR DESC"

                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = If(_pr, PROJEKT_NR)
                .Parameters.Add("OZ", OdbcType.Char).Value = _oz
                .Parameters.Add("NR", OdbcType.Int).Value = 999

                .CommandType = CommandType.Text

            End With

            daTipp.SelectCommand = CommandTipp
            dtTipp = New DataTable

            daTipp.Fill(dtTipp)

            If dtTipp.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            CommandTipp.Dispose()
            cnn.Close()
        End Try

        ' dtTipp keeps its rows after the connection is closed, so its first row, the highest
        ' number below 999, can still be read here.
        TL = iBSInt(dtTipp.Rows(0)("NR")) + 1

    End Sub

    ''' <summary>
    ''' Next free element number within sub-item TL of position _oz in the current project: the
    ''' highest NR below 999 plus 1, e.g. elements 1, 2 and 7 give 8. With no element yet, or on a
    ''' query error, EKT stays 1; TL is only read.
    ''' </summary>
    Sub KAS210_EKT_HNR(ByRef _oz As String, ByRef TL As Integer, ByRef EKT As Integer)
        EKT = 1

        Dim cnn As New OdbcConnection
        cnn.ConnectionString = AppVar.cnnStrgKAIBS
        cnn.Open()

        Dim daTipp As New OdbcDataAdapter
        Dim dtTipp As New DataTable

        Dim CommandTipp As New OdbcCommand
        Try

            With CommandTipp

                .Connection = cnn
                ' Unlike KAS210_TL_HNR this always uses PROJEKT_NR; the descending order puts the
                ' highest number below 999 first.
                .CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? AND NR < ? ORDER BY NR DESC"

                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", OdbcType.Char).Value = _oz
                .Parameters.Add("TL", OdbcType.Int).Value = TL
                .Parameters.Add("NR", OdbcType.Int).Value = 999

                .CommandType = CommandType.Text

            End With

            daTipp.SelectCommand = CommandTipp
            dtTipp = New DataTable

            daTipp.Fill(dtTipp)

            If dtTipp.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            CommandTipp.Dispose()
            cnn.Close()
        End Try

        EKT = iBSInt(dtTipp.Rows(0)("NR")) + 1

    End Sub

    ''' <summary>
    ''' Copies position qoz of project qpr, with its KABTL sub-items, their KABEKT elements and its
    ''' KABPOV variables, to position zoz of project zpr. Existing target sub-items trigger a
    ''' question: Yes deletes them with their elements and variables, No keeps them and the copies
    ''' are numbered after them; _tle True skips the question and keeps them. A fak other than 0 or
    ''' 1 scales each sub-item's factor through its formula, and _sync True leaves KATALOG out of
    ''' the element copies. DollarStatus is -1 when the source has no sub-items; otherwise it holds
    ''' 0 or the answer to the last ASK dialog shown.
    ''' </summary>
    Sub KAS210_KOPIERE_TL(ByRef qpr As String, ByRef qoz As String, ByRef zpr As String, ByRef zoz As String, fak As String, _tle As Boolean, Optional _sync As Boolean = False)
        DollarStatus = 0

        Dim cnn As New OdbcConnection
        cnn.ConnectionString = AppVar.cnnStrgKAIBS
        cnn.Open()

        Dim Counter As Integer

        Dim daKABTL As New OdbcDataAdapter
        Dim daKABEKT As New OdbcDataAdapter
        Dim daKABPOV As New OdbcDataAdapter

        Dim dtKABTL As New DataTable
        Dim dtKABEKT As New DataTable
        Dim dtKABPOV As New DataTable

        Dim cmmKABTL As New OdbcCommand
        Dim cmmKABEKT As New OdbcCommand
        Dim cmmKABPOV As New OdbcCommand

        ' TLPOS. LÖSCHEN AUS ZIELOZ, WENN VORHANDEN
        Try

            cmmKABTL.Parameters.Clear()

            With cmmKABTL
                .Connection = cnn
                .CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                ' The target position is read first only to see whether it already has sub-items.
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = zpr
                .Parameters.Add("OZ", OdbcType.Char).Value = zoz
                .CommandType = CommandType.Text
            End With

            daKABTL.SelectCommand = cmmKABTL
            dtKABTL.Clear()
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)

            ' The question is asked only when the target already has sub-items and _tle is False.
            If dtKABTL.Rows.Count > 0 And _tle = False Then
                ' FEHLERTEXT
                ASKText = ""
                PutItemID(ASKText, "T0", "In der Zielposition sind bereits Teilleistungen vorhanden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Sollen diese vorhandenen Teilleistungen gelöscht werden?")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                ' ---------------------------------------------------------------------------------------- BUTTON
                PutItemID(ASKText, "B0", "Ja")
                PutItemID(ASKText, "B1", "Nein")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                ' ---------------------------------------------------------------------------------------- ICON
                PutItemID(ASKText, "BI", "!") ' Ausrufungszeichen
                ' =======================================================================================
                DollarStatus = 0 : ASK() ' 1 = Ja, 0 = nein
                ' After Yes, the target's elements, sub-items and variables are deleted in that
                ' order, each by its own statement; a failing one is reported and ends the copy
                ' with the earlier deletions already done.
                If DollarStatus = 1 Then
                    Try

                        With cmmKABEKT
                            .Connection = cnn
                            .Parameters.Clear()
                            .CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = zpr
                            .Parameters.Add("OZ", OdbcType.Char).Value = zoz
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With

                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim fm As New Fehlermeldung(st, ex, False, "")
                        cnn.Close()
                        Exit Sub
                    Finally
                    End Try

                    Try

                        With cmmKABTL
                            .Connection = cnn
                            .Parameters.Clear()
                            .CommandText = "DELETE FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = zpr
                            .Parameters.Add("OZ", OdbcType.Char).Value = zoz
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With

                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim fm As New Fehlermeldung(st, ex, False, "")
                        cnn.Close()
                        Exit Sub
                    Finally
                    End Try

                    Try

                        With cmmKABPOV
                            .Connection = cnn
                            .Parameters.Clear()
                            .CommandText = "DELETE FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = zpr
                            .Parameters.Add("OZ", OdbcType.Char).Value = zoz
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With

                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim fm As New Fehlermeldung(st, ex, False, "")
                        cnn.Close()
                        Exit Sub
                    Finally
                    End Try

                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            cnn.Close()
            Exit Sub
        Finally
        End Try

        ' POSITION LESEN
        Try
            ' The same command and adapter are reused for the source select, keeping the
            ' connection set on cmmKABTL above.
            cmmKABTL.Parameters.Clear()

            With cmmKABTL
                .CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NR"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = qpr
                .Parameters.Add("OZ", OdbcType.Char).Value = qoz
                .CommandType = CommandType.Text
            End With

            daKABTL.SelectCommand = cmmKABTL
            dtKABTL.Clear()
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)

            ' No source sub-items: DollarStatus -1. Target rows deleted above stay deleted, and no
            ' variables are copied.
            If dtKABTL.Rows.Count = 0 Then
                DollarStatus = -1
                cnn.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            cnn.Close()
            Exit Sub
        Finally
        End Try

        Dim _TARef As OdbcCommandBuilder

        Try
            ' The builder works from the source select, so the rows added to dtKABTL below are
            ' inserted into KABTL and any changed source row is updated.
            _TARef = New OdbcCommandBuilder(daKABTL)
            daKABTL.InsertCommand = _TARef.GetInsertCommand(True)
            daKABTL.UpdateCommand = _TARef.GetUpdateCommand(True)
            daKABTL.DeleteCommand = _TARef.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            cnn.Close()
            Exit Sub
        Finally
        End Try

        Dim ZPOS As Integer = 0
        Dim Counter1 As Integer

        ' The For bound is fixed when the loop starts, so rows added to dtKABTL while copying are
        ' not visited again.
        Try
            ' POSITION MIT TEILLEISTUNGEN SETZEN
            For Counter = 0 To dtKABTL.Rows.Count - 1

                Try

                    Dim drNew As DataRow
                    ' The new row goes into the same table as the source rows, so the Update below
                    ' handles it together with them.
                    drNew = dtKABTL.NewRow

                    ' STAMMDATEN
                    drNew("FIRMA") = PR_FIRMA
                    drNew("PROJEKT") = zpr
                    drNew("OZ") = zoz
                    ' The next number is looked up under zpr and zoz. Each row is saved before the
                    ' next call, so consecutive copies get consecutive numbers.
                    Call KAS210_TL_HNR(zoz, ZPOS, zpr)
                    drNew("NR") = ZPOS
                    drNew("ART") = ""
                    ' ART is cleared and BA reset to 0; STAMM, BEZ and ME are copied trimmed.
                    drNew("STAMM") = iBSStr(dtKABTL.Rows(Counter)("STAMM").ToString).Trim
                    drNew("BEZ") = iBSStr(dtKABTL.Rows(Counter)("BEZ").ToString).Trim
                    drNew("ME") = iBSStr(dtKABTL.Rows(Counter)("ME").ToString).Trim
                    drNew("BA") = 0

                    ' RECHENANSATZ
                    drNew("RAF") = iBSStr(dtKABTL.Rows(Counter)("RAF")).Trim

                    ' A comma that starts a number after an operator or parenthesis gets a leading
                    ' 0, e.g. "2*,5+(,25)" becomes "2*0,5+(0,25)", and a formula starting with a
                    ' comma gets a 0 in front. The same steps are repeated below for RAL and for
                    ' each element's RAF and RAL.
                    If iBSStr(dtKABTL.Rows(Counter)("RAF")).Trim <> "" Then

                        ' KOMMA VORAN = ,5 -> 0,5
                        If iBSStr(dtKABTL.Rows(Counter)("RAF")).Trim.Substring(0, 1) = "," Then dtKABTL.Rows(Counter)("RAF") = "0" & iBSStr(dtKABTL.Rows(Counter)("RAF")).Trim

                        Dim _sb As New StringBuilder
                        _sb.Append(iBSStr(dtKABTL.Rows(Counter)("RAF")).Trim)

                        _sb.Replace("+,", "+0,")
                        _sb.Replace("-,", "-0,")
                        _sb.Replace("*,", "*0,")
                        _sb.Replace("/,", "/0,")
                        _sb.Replace(":,", ":0,")
                        _sb.Replace("(,", "(0,")
                        _sb.Replace("),", ")0,")

                        drNew("RAF") = _sb.ToString

                    End If

                    ' A fak of 0 or 1 keeps FAK and the normalised RAF as they are; any other fak
                    ' rewrites the formula as fak*(formula) and evaluates it.
                    If iBSDec(fak) = 0 Or iBSDec(fak) = 1 Then
                        drNew("FAK") = iBSDec(dtKABTL.Rows(Counter)("FAK"))
                    Else
                        ' Without a formula, a non-zero FAK becomes one, e.g. FAK 2.5 gives
                        ' "2,500" under a decimal-comma culture, so it can be scaled like a
                        ' formula.
                        If CStr(drNew("RAF")) = "" And iBSDec(dtKABTL.Rows(Counter)("FAK")) <> 0 Then drNew("RAF") = iBSDec(dtKABTL.Rows(Counter)("FAK")).ToString("#####0.000")
                        Dim _drew As String = CStr(drNew("RAF"))
                        '###################################################################################
                        '###    BEGIN    ###################################################################
                        '###################################################################################
                        rechner1 = New rechnen
                        ' Only the text before the first space is evaluated; the second
                        ' space-separated part is kept as a suffix and anything after a second
                        ' space is dropped.
                        Dim wrTeile() As String = _drew.Split(" "c)
                        Try
                            ' A stored result after '=' is cut off so that only the formula is
                            ' scaled; an '=' in the very first position is left in place.
                            Dim _vorIstGL As Integer = wrTeile(0).IndexOf("=")
                            Dim sGL() As String
                            If _vorIstGL > 0 Then
                                sGL = wrTeile(0).Split("="c)
                                wrTeile(0) = sGL(0)
                            End If


                            ' Example: fak 2 and RAF "3*4=12,000 Stk" give the expression
                            ' "2*(3*4)".
                            wrTeile(0) = iBSStr(fak) & "*(" & wrTeile(0) & ")"
                            ' The evaluated result, rounded to four decimals, becomes FAK; 24 for
                            ' the example.
                            drNew("FAK") = Math.Round(rechner1.Eval(wrTeile(0), GRADEINGABEN), 4, MidpointRounding.AwayFromZero)

                            Try
                                ' RAF becomes expression, '=', the four-decimal result and the
                                ' suffix, e.g. "2*(3*4)=24,0000 Stk"; without a suffix the index
                                ' error falls to the Catch and the suffix is left off.
                                drNew("RAF") = wrTeile(0) & "=" & iBSDec(drNew("FAK")).ToString("######0.0000") & " " & wrTeile(1)
                            Catch ex As Exception
                                drNew("RAF") = wrTeile(0) & "=" & iBSDec(drNew("FAK")).ToString("######0.0000")
                            End Try

                        Catch ex As Exception
                            ' If splitting or evaluating fails, the copy takes fak itself as both
                            ' RAF and FAK.
                            drNew("RAF") = fak
                            drNew("FAK") = iBSDec(fak)
                            '###################################################################################
                            '###    END    #####################################################################
                            '###################################################################################

                        End Try
                    End If
                    drNew("RAL") = iBSStr(dtKABTL.Rows(Counter)("RAL").ToString).Trim

                    ' RAL is normalised the same way as RAF but never scaled by fak; its leading-0
                    ' fix also lands in the source row.
                    If iBSStr(dtKABTL.Rows(Counter)("RAL")).Trim <> "" Then

                        ' KOMMA VORAN = ,5 -> 0,5
                        If iBSStr(dtKABTL.Rows(Counter)("RAL")).Trim.Substring(0, 1) = "," Then dtKABTL.Rows(Counter)("RAL") = "0" & iBSStr(dtKABTL.Rows(Counter)("RAL")).Trim

                        Dim _sb As New StringBuilder
                        _sb.Append(iBSStr(dtKABTL.Rows(Counter)("RAL")).Trim)

                        _sb.Replace("+,", "+0,")
                        _sb.Replace("-,", "-0,")
                        _sb.Replace("*,", "*0,")
                        _sb.Replace("/,", "/0,")
                        _sb.Replace(":,", ":0,")
                        _sb.Replace("(,", "(0,")
                        _sb.Replace("),", ")0,")

                        drNew("RAL") = _sb.ToString

                    End If

                    ' LEI, KOS and STD are copied unchanged even when FAK was scaled.
                    drNew("LEI") = iBSDec(dtKABTL.Rows(Counter)("LEI"))
                    drNew("KOS") = iBSDec(dtKABTL.Rows(Counter)("KOS"))
                    drNew("STD") = iBSDec(dtKABTL.Rows(Counter)("STD"))

                    dtKABTL.Rows.Add(drNew)

                    Try
                        ' Each sub-item is saved before its elements are copied. An Update failure
                        ' is reported and ends the copy.
                        daKABTL.Update(dtKABTL)
                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim fm As New Fehlermeldung(st, ex, False, "")
                        cnn.Close()
                        Exit Sub
                    End Try

                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim fm As New Fehlermeldung(st, ex, False, "")
                    cnn.Close()
                    Exit Sub
                Finally
                End Try

                ' Elements are read from the source sub-item by the source row's NR, while the
                ' copies are attached to the new number ZPOS.
                Try

                    cmmKABEKT.Parameters.Clear()
                    With cmmKABEKT
                        .Connection = cnn
                        .CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ?"
                        .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", OdbcType.Char).Value = qpr
                        .Parameters.Add("OZ", OdbcType.Char).Value = qoz
                        .Parameters.Add("TL", OdbcType.Int).Value = iBSInt(dtKABTL.Rows(Counter)("NR"))
                        .CommandType = CommandType.Text
                    End With

                    daKABEKT.SelectCommand = cmmKABEKT
                    dtKABEKT.Clear()
                    dtKABEKT = New DataTable
                    daKABEKT.Fill(dtKABEKT)

                    If dtKABEKT.Rows.Count > 0 Then

                        Dim _TARef0 As OdbcCommandBuilder
                        Try
                            ' Built anew for each sub-item that has elements, because daKABEKT's
                            ' select changes with each sub-item.
                            _TARef0 = New OdbcCommandBuilder(daKABEKT)
                            daKABEKT.InsertCommand = _TARef0.GetInsertCommand(True)
                            daKABEKT.UpdateCommand = _TARef0.GetUpdateCommand(True)
                            daKABEKT.DeleteCommand = _TARef0.GetDeleteCommand(True)
                        Catch ex As Exception
                            Dim st As New StackTrace()
                            Dim fm As New Fehlermeldung(st, ex, False, "")
                            cnn.Close()
                            Exit Sub
                        Finally
                        End Try

                        Try
                            ' EP NOCH EIN LOOP
                            For Counter1 = 0 To dtKABEKT.Rows.Count - 1

                                ' As with sub-items, the loop bound is fixed at the start, so
                                ' elements added to dtKABEKT are not visited; each element is
                                ' saved right after it is added.
                                Dim drNew1 As DataRow
                                drNew1 = dtKABEKT.NewRow

                                ' STAMMDATEN
                                drNew1("FIRMA") = PR_FIRMA
                                drNew1("PROJEKT") = zpr
                                drNew1("OZ") = zoz
                                drNew1("TL") = ZPOS
                                ' Element NR is taken over from the source; FIRMA, PROJEKT, OZ and
                                ' TL are the parts that change.
                                drNew1("NR") = iBSInt(dtKABEKT.Rows(Counter1)("NR"))
                                drNew1("KA") = iBSStr(dtKABEKT.Rows(Counter1)("KA").ToString).Trim
                                drNew1("KOS") = iBSDec(dtKABEKT.Rows(Counter1)("KOS"))
                                drNew1("STD") = iBSDec(dtKABEKT.Rows(Counter1)("STD"))
                                drNew1("ART") = iBSStr(dtKABEKT.Rows(Counter1)("ART").ToString).Trim
                                drNew1("STAMM") = iBSStr(dtKABEKT.Rows(Counter1)("STAMM").ToString).Trim
                                ' With _sync True, KATALOG is not set and the new row keeps the
                                ' column's default.
                                If _sync = False Then drNew1("KATALOG") = iBSStr(dtKABEKT.Rows(Counter1)("KATALOG").ToString).Trim
                                ' BA and LINR are reset to 0 in every copy.
                                drNew1("BA") = 0
                                drNew1("BEZ") = iBSStr(dtKABEKT.Rows(Counter1)("BEZ").ToString).Trim
                                drNew1("LINR") = 0
                                drNew1("ME") = iBSStr(dtKABEKT.Rows(Counter1)("ME").ToString).Trim

                                ' Rechenansatz
                                drNew1("RAF") = iBSStr(dtKABEKT.Rows(Counter1)("RAF").ToString).Trim

                                ' RECHENANSATZ FAKTOR: KOMMA VORAN = ,5 -> 0,5
                                If iBSStr(dtKABEKT.Rows(Counter1)("RAF")).Trim <> "" Then
                                    If iBSStr(dtKABEKT.Rows(Counter1)("RAF")).Trim.Substring(0, 1) = "," Then dtKABEKT.Rows(Counter1)("RAF") = "0" & iBSStr(dtKABEKT.Rows(Counter1)("RAF")).Trim

                                    Dim _sb As New StringBuilder
                                    _sb.Append(iBSStr(dtKABEKT.Rows(Counter1)("RAF")).Trim)

                                    _sb.Replace("+,", "+0,")
                                    _sb.Replace("-,", "-0,")
                                    _sb.Replace("*,", "*0,")
                                    _sb.Replace("/,", "/0,")
                                    _sb.Replace(":,", ":0,")
                                    _sb.Replace("(,", "(0,")
                                    _sb.Replace("),", ")0,")

                                    drNew1("RAF") = _sb.ToString
                                End If

                                ' An empty source formula with a non-zero FAK is replaced by FAK
                                ' written with three decimals; RAL below gets the same treatment
                                ' from LEI.
                                If iBSStr(dtKABEKT.Rows(Counter1)("RAF")).Trim = "" And iBSDec(dtKABEKT.Rows(Counter1)("FAK")) <> 0 Then
                                    drNew1("RAF") = iBSDec(dtKABEKT.Rows(Counter1)("FAK")).ToString("#####0.000")
                                End If

                                ' Rechenansatz Leistung
                                drNew1("RAL") = iBSStr(dtKABEKT.Rows(Counter1)("RAL").ToString).Trim

                                ' RECHENANSATZ LEISTUNG: KOMMA VORAN = ,5 -> 0,5
                                If iBSStr(dtKABEKT.Rows(Counter1)("RAL")).Trim <> "" Then
                                    If iBSStr(dtKABEKT.Rows(Counter1)("RAL")).Trim.Substring(0, 1) = "," Then dtKABEKT.Rows(Counter1)("RAL") = "0" & iBSStr(dtKABEKT.Rows(Counter1)("RAL")).Trim

                                    Dim _sb As New StringBuilder
                                    _sb.Append(iBSStr(dtKABEKT.Rows(Counter1)("RAL")).Trim)

                                    _sb.Replace("+,", "+0,")
                                    _sb.Replace("-,", "-0,")
                                    _sb.Replace("*,", "*0,")
                                    _sb.Replace("/,", "/0,")
                                    _sb.Replace(":,", ":0,")
                                    _sb.Replace("(,", "(0,")
                                    _sb.Replace("),", ")0,")

                                    drNew1("RAL") = _sb.ToString
                                End If

                                If iBSStr(dtKABEKT.Rows(Counter1)("RAL")).Trim = "" And iBSDec(dtKABEKT.Rows(Counter1)("LEI")) <> 0 Then
                                    drNew1("RAL") = iBSDec(dtKABEKT.Rows(Counter1)("LEI")).ToString("#####0.000")
                                End If

                                ' RM_KPREIS
                                ' ------------------------------------------------------------------------------
                                If AppVar.BEZ_FIRMA.ToLower.IndexOf("zenvavio") >= 0 Then
                                    If iBSStr(drNew1("ART")).Trim = "M" And iBSStr(drNew1("STAMM")).Trim <> "" Then
                                        Dim _cmmKASMAT As New OdbcCommand
                                        Try
                                            Dim daKASMAT As New OdbcDataAdapter
                                            Dim dtKASMAT As New DataTable
                                            _cmmKASMAT.Connection = cnn
                                            ' The material is looked up under MA_FIRMA, with the
                                            ' element's ART as KATALOG and STAMM as NUMMER.
                                            _cmmKASMAT.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
                                            _cmmKASMAT.Parameters.Add("FIRMA", OdbcType.Int).Value = MA_FIRMA
                                            _cmmKASMAT.Parameters.Add("KATALOG", OdbcType.Char).Value = iBSStr(drNew1("ART")).Trim
                                            _cmmKASMAT.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(drNew1("STAMM")).Trim
                                            _cmmKASMAT.CommandType = CommandType.Text
                                            daKASMAT.SelectCommand = _cmmKASMAT
                                            dtKASMAT = New DataTable
                                            dtKASMAT.Clear()
                                            daKASMAT.Fill(dtKASMAT)

                                            If dtKASMAT.Rows.Count > 0 Then
                                                ' When the material's KPREIS differs from the copied
                                                ' KOS, the user is asked whether to take KPREIS;
                                                ' both amounts are shown with two decimals and
                                                ' thousands grouping.
                                                If iBSDec(dtKASMAT.Rows(0)("KPREIS")) <> iBSDec(drNew1("KOS")) Then
                                                    ASKText = ""
                                                    PutItemID(ASKText, "T0", "Der im Materialstamm hinterlegte Preis für:" & iBSStr(drNew1("STAMM")).Trim & " / " & iBSStr(drNew1("BEZ")).Trim)
                                                    PutItemID(ASKText, "T1", "beträgt " & iBSDec(dtKASMAT.Rows(0)("KPREIS")).ToString("###,##0.00") & " €")
                                                    PutItemID(ASKText, "T2", "Der in der (Quell)Teilleistung hinterlegte Preis beträgt " & iBSDec(drNew1("KOS")).ToString("###,##0.00") & " €!")
                                                    PutItemID(ASKText, "T3", "")
                                                    PutItemID(ASKText, "T4", "Soll der aktuelle Preis (" & iBSDec(dtKASMAT.Rows(0)("KPREIS")).ToString("###,##0.00") & " €) aus dem Materialstamm übernommen werden?")
                                                    PutItemID(ASKText, "T5", "")
                                                    ' -----------------------------------------------------------------------------------------------------------------------------------
                                                    PutItemID(ASKText, "B0", "Ja")
                                                    PutItemID(ASKText, "B1", "Nein")
                                                    PutItemID(ASKText, "B2", "")
                                                    PutItemID(ASKText, "B3", "")
                                                    PutItemID(ASKText, "B4", "")
                                                    PutItemID(ASKText, "B5", "")
                                                    ' -----------------------------------------------------------------------------------------------------------------------------------
                                                    PutItemID(ASKText, "BI", "?")
                                                    ' ==================================================================================================================================
                                                    DollarStatus = 0 : ASK()
                                                    ' Only Yes (DollarStatus 1) replaces KOS. A lookup
                                                    ' error is reported and the element is still copied
                                                    ' with its source price.
                                                    If DollarStatus = 1 Then
                                                        drNew1("KOS") = iBSDec(dtKASMAT.Rows(0)("KPREIS"))
                                                    End If
                                                End If
                                            End If

                                        Catch ex As Exception
                                            Dim st As New StackTrace()
                                            Dim fm As New Fehlermeldung(st, ex, False, "")
                                        Finally
                                            If _cmmKASMAT IsNot Nothing Then _cmmKASMAT.Dispose()
                                        End Try
                                    End If
                                End If

                                ' FAK, LEI and KOF are copied unchanged; fak scales only the
                                ' sub-item, not its elements.
                                drNew1("FAK") = iBSDec(dtKABEKT.Rows(Counter1)("FAK"))
                                drNew1("LEI") = iBSDec(dtKABEKT.Rows(Counter1)("LEI"))
                                drNew1("KOF") = iBSDec(dtKABEKT.Rows(Counter1)("KOF"))
                                dtKABEKT.Rows.Add(drNew1)

                                ' Update inserts the new element and also saves any leading-0 fix
                                ' made to the source element's formulas. A failure is reported and
                                ' ends the whole copy, keeping the rows saved so far.
                                daKABEKT.Update(dtKABEKT)

                            Next
                        Catch ex As Exception
                            Dim st As New StackTrace()
                            Dim fm As New Fehlermeldung(st, ex, False, "")
                            cnn.Close()
                            Exit Sub
                        Finally
                        End Try
                    End If

                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim fm As New Fehlermeldung(st, ex, False, "")
                    cnn.Close()
                    Exit Sub
                Finally
                End Try
            Next

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            cnn.Close()
            Exit Sub
        Finally
            ' Runs on every exit from the copy block; cmmKABPOV is not disposed here because it is
            ' reused for the variables below.
            If cmmKABTL IsNot Nothing Then cmmKABTL.Dispose()
            If cmmKABEKT IsNot Nothing Then cmmKABEKT.Dispose()
        End Try

        ' VARIABLEN
        ' ---------------------------------------------------------------
        Try
            With cmmKABPOV
                .Parameters.Clear()
                .Connection = cnn
                ' The source variables are read with this method's own daKABPOV and dtKABPOV,
                ' which hide the module-wide ones of the same name that FOVAR and
                ' KAS210_KOPIERE_POV use.
                .CommandText = "SELECT * FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NUMMER"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = qpr
                .Parameters.Add("OZ", OdbcType.Char).Value = qoz
                .CommandType = CommandType.Text
            End With

            daKABPOV.SelectCommand = cmmKABPOV
            dtKABPOV.Clear()
            dtKABPOV = New DataTable
            daKABPOV.Fill(dtKABPOV)

            ' No variables: the copy ends here after the sub-items and elements, with DollarStatus
            ' unchanged.
            If dtKABPOV.Rows.Count = 0 Then cnn.Close() : Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            cnn.Close()
            Exit Sub
        Finally
        End Try

        Dim _TARef1 As OdbcCommandBuilder
        Try

            _TARef1 = New OdbcCommandBuilder(daKABPOV)

            daKABPOV.InsertCommand = _TARef1.GetInsertCommand(True)
            daKABPOV.UpdateCommand = _TARef1.GetUpdateCommand(True)
            daKABPOV.DeleteCommand = _TARef1.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            cnn.Close()
            Exit Sub
        Finally
        End Try

        ' Rows are copied one at a time with the target FIRMA, PROJEKT and OZ, while NUMMER and
        ' the value come from the source.
        For n1 = 0 To dtKABPOV.Rows.Count - 1

            Dim _drGrund As DataRow
            _drGrund = dtKABPOV.Rows(n1)

            Dim _drNew As DataRow
            _drNew = dtKABPOV.NewRow

            For Each col As DataColumn In dtKABPOV.Columns
                _drNew(col.ColumnName) = _drGrund(col.ColumnName)
            Next

            _drNew("FIRMA") = PR_FIRMA
            _drNew("PROJEKT") = zpr
            _drNew("OZ") = zoz

            dtKABPOV.Rows.Add(_drNew)

            Try
                ' A variable whose insert fails, such as one the target already holds, is left
                ' out, and the remaining variables are still copied.
                daKABPOV.Update(dtKABPOV)
            Catch ex As Exception
                ' Removing the failed row keeps the following Update calls from trying to insert
                ' it again.
                dtKABPOV.Rows.Remove(_drNew)
            Finally
                cmmKABPOV.Dispose()
            End Try

        Next

        cnn.Close()

    End Sub

End Module
