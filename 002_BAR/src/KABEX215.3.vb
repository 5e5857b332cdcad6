' Copies one KABTL sub-item from a source project and position to the current target project and
' position. Its KABEKT rows and the KABPOV variables of the source position are copied with it,
' and the owning form is then refreshed. L_TL_COPY reads each table through a parameterised ODBC
' SELECT into the form's shared adapters and tables, builds insert commands with
' OdbcCommandBuilder, adds new rows keyed to the target and writes them with Update. The three
' copies run in this order because the KABEKT rows need the new sub-item number from the first
' step. Most failures are logged through GL.Fehlermeldung and end the method, leaving rows already
' written in place.
Imports System.Data.Odbc
Imports GL.GLModule
Imports GL.UFModule

Partial Friend Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' _tlnr is the NR of the sub-item to copy, looked up under the source project and the OZ of
    ''' the grid's active row.
    ''' </summary>
    Private Sub L_TL_COPY(_tlnr As Integer)
        Dim _prref As String = ""

        ' The source project comes from the active grid row's PRNR unless P_TRE is set, in which
        ' case PROJEKT_REF is used.
        If P_TRE = False Then
            _prref = iBSStr(ROANZ.ActiveRow.Cells("PRNR").Value).Trim
        Else
            _prref = PROJEKT_REF
        End If

        Try
            ' Only the part before the first '·' is kept, e.g. 'P100·Text' becomes 'P100'; a value
            ' without the separator stays whole.
            Dim teil1 As String() = _prref.Split("·")
            _prref = teil1(0)
        Catch ex As Exception

        End Try

        Dim _PRNR_ALT As String = _prref
        Dim _PRNR_NEU As String = PROJEKT_NR
        ' The source position is read from the grid's active row in both cases, so ROANZ needs an
        ' active row even when P_TRE is set; the target project and position are PROJEKT_NR and
        ' POSITION_REF.
        Dim _OZ_ALT As String = iBSStr(ROANZ.ActiveRow.Cells("OZ").Value)
        Dim _OZ_NEU As String = POSITION_REF

        Dim myCmd1 As New OdbcCommand
        myCmd1.Parameters.Clear()
        Try
            myCmd1.Connection = cnnPGMKAIBS
            myCmd1.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
            ' ODBC parameters are positional, so they are added in the order of the '?' markers.
            myCmd1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            myCmd1.Parameters.Add("PROJEKT", OdbcType.Char).Value = _PRNR_ALT
            myCmd1.Parameters.Add("OZ", OdbcType.Char).Value = _OZ_ALT
            myCmd1.Parameters.Add("NR", OdbcType.Int).Value = _tlnr
            myCmd1.CommandType = CommandType.Text

            ' The adapter keeps this SELECT so the command builder below can derive INSERT, UPDATE
            ' and DELETE from its column list.
            daKABTL.SelectCommand = myCmd1
            dtKABTL.Clear()
            ' A fresh table takes its columns from this query, so NewRow below matches KABTL.
            dtKABTL = New DataTable()
            daKABTL.Fill(dtKABTL)
            ' No source row: a warning with a single OK button is shown and the method stops
            ' before anything is written.
            If dtKABTL.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die TL '" & _tlnr & "' ist nicht vorhanden!")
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


                Exit Sub
            End If
        Catch ex As Exception
            Dim st1 As New StackTrace()
            Dim fehler_log As New GL.Fehlermeldung(st1, ex, False, "")
            Exit Sub
        Finally

        End Try

        Try
            ' If the builder cannot produce the commands, the error is logged and nothing is
            ' copied.
            Dim odCmB As New OdbcCommandBuilder(daKABTL)
            daKABTL.InsertCommand = odCmB.GetInsertCommand(True)
            daKABTL.UpdateCommand = odCmB.GetUpdateCommand(True)
            daKABTL.DeleteCommand = odCmB.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st1 As New StackTrace()
            Dim fehler_log As New GL.Fehlermeldung(st1, ex, False, "")
            Exit Sub
        Finally

        End Try

        Dim _TLNR_NEU As Integer = 0

        Try
            Dim r1 As DataRow
            ' The new row goes into the table that still holds the source row as Rows(0), so
            ' Update inserts the added row and also writes any source row marked modified.
            r1 = dtKABTL.NewRow
            r1.Item("FIRMA") = PR_FIRMA
            r1.Item("PROJEKT") = _PRNR_NEU
            r1.Item("OZ") = _OZ_NEU
            ' _TLNR_NEU starts at 0 and is passed with the target position to KAS210.KAS210_TL_HNR
            ' before it is stored as NR; the same value later becomes TL of every copied KABEKT
            ' row.
            KAS210.KAS210_TL_HNR(_OZ_NEU, _TLNR_NEU)
            r1.Item("NR") = _TLNR_NEU
            r1.Item("ART") = ""
            ' STAMM, BEZ and ME are copied trimmed, while ART is blanked and BA reset to 0.
            r1.Item("STAMM") = iBSStr(dtKABTL.Rows(0).Item("STAMM").ToString).Trim
            r1.Item("BEZ") = iBSStr(dtKABTL.Rows(0).Item("BEZ").ToString).Trim
            r1.Item("ME") = iBSStr(dtKABTL.Rows(0).Item("ME").ToString).Trim
            r1.Item("BA") = 0
            r1.Item("RAF") = iBSStr(dtKABTL.Rows(0).Item("RAF")).Trim
            If iBSStr(dtKABTL.Rows(0).Item("RAF")).Trim <> "" Then
                ' A leading comma is prefixed with 0 in the source row itself, which marks that
                ' row modified, so Update also writes the normalised text back to the original
                ' sub-item.
                If iBSStr(dtKABTL.Rows(0).Item("RAF")).Trim.Substring(0, 1) = "," Then dtKABTL.Rows(0).Item("RAF") = "0" & iBSStr(dtKABTL.Rows(0).Item("RAF")).Trim
                ' Every comma right after an operator or bracket gets a leading 0, e.g.
                ' '0,5*,25+(,1)' becomes '0,5*0,25+(0,1)'.
                Dim sb As New System.Text.StringBuilder
                sb.Append(iBSStr(dtKABTL.Rows(0).Item("RAF")).Trim)
                sb.Replace("+,", "+0,")
                sb.Replace("-,", "-0,")
                sb.Replace("*,", "*0,")
                sb.Replace("/,", "/0,")
                sb.Replace(":,", ":0,")
                sb.Replace("(,", "(0,")
                sb.Replace("),", ")0,")
                r1.Item("RAF") = sb.ToString()
            End If
            ' A factor of 0 or 1 keeps the source FAK; any other TL_FAK value scales the RAF
            ' formula.
            If iBSDec(TL_FAK.Value) = 0 Or iBSDec(TL_FAK.Value) = 1 Then
                r1.Item("FAK") = iBSDec(dtKABTL.Rows(0).Item("FAK"))
            Else
                Dim mske As String = r1.Item("RAF")
                Dim div As Decimal = 1
                rechner1 = New rechnen
                ' The first space-separated token is the formula; the second token, if any, is
                ' carried over behind the new result.
                Dim r1v As String() = mske.Split(" ")
                Try
                    ' A stored result after '=' is dropped, e.g. '2*3=6,0000' keeps '2*3'; an '='
                    ' at index 0 is left in place.
                    Dim pos1 As Integer = r1v(0).IndexOf("=")
                    If pos1 > 0 Then
                        Dim r2v As String() = r1v(0).Split("=")
                        r1v(0) = r2v(0)
                    End If
                    ' With TL_FAK 2 the formula becomes '2*(2*3)'. rechner1 evaluates it with
                    ' GRADEINGABEN and rounds to four places away from zero, giving FAK 12.
                    r1v(0) = iBSStr(TL_FAK.Value) & "*(" & r1v(0) & ")"
                    r1.Item("FAK") = Math.Round(rechner1.Eval(r1v(0), GRADEINGABEN), 4, MidpointRounding.AwayFromZero)
                    Try
                        ' RAF is rebuilt as formula, '=', result with four decimals and the second
                        ' token; without a second token the index error leads to the shorter form.
                        r1.Item("RAF") = r1v(0) & "=" & iBSDec(r1.Item("FAK")).ToString("######0.0000") & " " & r1v(1)
                    Catch ep1 As Exception
                        r1.Item("RAF") = r1v(0) & "=" & iBSDec(r1.Item("FAK")).ToString("######0.0000")
                    End Try
                Catch ex As Exception
                    r1.Item("RAF") = TL_FAK.Value
                    r1.Item("FAK") = iBSDec(TL_FAK.Value)
                End Try
            End If
            ' RAL gets the same comma normalisation as RAF but is not scaled by TL_FAK.
            r1.Item("RAL") = iBSStr(dtKABTL.Rows(0).Item("RAL").ToString).Trim
            If iBSStr(dtKABTL.Rows(0).Item("RAL")).Trim <> "" Then
                If iBSStr(dtKABTL.Rows(0).Item("RAL")).Trim.Substring(0, 1) = "," Then dtKABTL.Rows(0).Item("RAL") = "0" & iBSStr(dtKABTL.Rows(0).Item("RAL")).Trim
                Dim sb As New System.Text.StringBuilder
                sb.Append(iBSStr(dtKABTL.Rows(0).Item("RAL")).Trim)
                sb.Replace("+,", "+0,")
                sb.Replace("-,", "-0,")
                sb.Replace("*,", "*0,")
                sb.Replace("/,", "/0,")
                sb.Replace(":,", ":0,")
                sb.Replace("(,", "(0,")
                sb.Replace("),", ")0,")
                r1.Item("RAL") = sb.ToString()
            End If
            ' LEI, KOS and STD are copied unchanged from the source sub-item.
            r1.Item("LEI") = iBSDec(dtKABTL.Rows(0).Item("LEI"))
            r1.Item("KOS") = iBSDec(dtKABTL.Rows(0).Item("KOS"))
            r1.Item("STD") = iBSDec(dtKABTL.Rows(0).Item("STD"))
            dtKABTL.Rows.Add(r1)
            ' A failed insert ends the method without a log entry, so no KABEKT or KABPOV rows are
            ' copied and the owner is not refreshed.
            Try
                daKABTL.Update(dtKABTL)

            Catch ex As Exception
                Exit Sub
            End Try
        Catch ex As Exception
            Dim st1 As New StackTrace()
            Dim fehler_log As New GL.Fehlermeldung(st1, ex, False, "")
            Exit Sub
        Finally
            If Not myCmd1 Is Nothing Then
                myCmd1.Dispose()
            End If
        End Try


        Dim myCmd2 As New OdbcCommand
        Try
            myCmd2.Parameters.Clear()
            myCmd2.Connection = cnnPGMKAIBS
            ' All KABEKT rows of the source sub-item are selected to be copied under the new
            ' sub-item number.
            myCmd2.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ?"
            myCmd2.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            myCmd2.Parameters.Add("PROJEKT", OdbcType.Char).Value = _PRNR_ALT
            myCmd2.Parameters.Add("OZ", OdbcType.Char).Value = _OZ_ALT
            myCmd2.Parameters.Add("TL", OdbcType.Int).Value = _tlnr
            myCmd2.CommandType = CommandType.Text

            daKABEKT.SelectCommand = myCmd2
            dtKABEKT.Clear()
            dtKABEKT = New DataTable()
            daKABEKT.Fill(dtKABEKT)
            If dtKABEKT.Rows.Count > 0 Then
                Try
                    Dim odCmB As New OdbcCommandBuilder(daKABEKT)
                    daKABEKT.InsertCommand = odCmB.GetInsertCommand(True)
                    daKABEKT.UpdateCommand = odCmB.GetUpdateCommand(True)
                    daKABEKT.DeleteCommand = odCmB.GetDeleteCommand(True)
                Catch ex As Exception
                    Dim st1 As New StackTrace()
                    Dim fehler_log As New GL.Fehlermeldung(st1, ex, False, "")
                    Exit Sub
                Finally

                End Try

                Try
                    ' The loop bound is evaluated once, so rows appended inside the loop are not
                    ' visited again.
                    For zm1 As Integer = 0 To dtKABEKT.Rows.Count - 1
                        Dim r2 As DataRow
                        r2 = dtKABEKT.NewRow
                        r2.Item("FIRMA") = PR_FIRMA
                        r2.Item("PROJEKT") = _PRNR_NEU
                        r2.Item("OZ") = _OZ_NEU
                        r2.Item("TL") = _TLNR_NEU
                        ' NR is kept, so the copied rows keep their numbering within the new
                        ' sub-item.
                        r2.Item("NR") = iBSInt(dtKABEKT.Rows(zm1).Item("NR"))
                        r2.Item("KA") = iBSStr(dtKABEKT.Rows(zm1).Item("KA").ToString).Trim
                        r2.Item("KOS") = iBSDec(dtKABEKT.Rows(zm1).Item("KOS"))
                        r2.Item("STD") = iBSDec(dtKABEKT.Rows(zm1).Item("STD"))
                        r2.Item("ART") = iBSStr(dtKABEKT.Rows(zm1).Item("ART").ToString).Trim
                        r2.Item("STAMM") = iBSStr(dtKABEKT.Rows(zm1).Item("STAMM").ToString).Trim

                        ' When tsm_SYNC is checked, KATALOG is not set and keeps the new row's
                        ' default.
                        If tsm_SYNC.Checked = False Then
                            r2.Item("KATALOG") = iBSStr(dtKABEKT.Rows(zm1).Item("KATALOG").ToString).Trim
                        End If

                        r2.Item("BA") = 0
                        r2.Item("BEZ") = iBSStr(dtKABEKT.Rows(zm1).Item("BEZ").ToString).Trim
                        r2.Item("LINR") = 0
                        r2.Item("ME") = iBSStr(dtKABEKT.Rows(zm1).Item("ME").ToString).Trim
                        r2.Item("RAF") = iBSStr(dtKABEKT.Rows(zm1).Item("RAF").ToString).Trim
                        If iBSStr(dtKABEKT.Rows(zm1).Item("RAF")).Trim <> "" Then
                            If iBSStr(dtKABEKT.Rows(zm1).Item("RAF")).Trim.Substring(0, 1) = "," Then dtKABEKT.Rows(zm1).Item("RAF") = "0" & iBSStr(dtKABEKT.Rows(zm1).Item("RAF")).Trim
                            Dim sb2 As New System.Text.StringBuilder
                            sb2.Append(iBSStr(dtKABEKT.Rows(zm1).Item("RAF")).Trim)
                            sb2.Replace("+,", "+0,")
                            sb2.Replace("-,", "-0,")
                            sb2.Replace("*,", "*0,")
                            sb2.Replace("/,", "/0,")
                            sb2.Replace(":,", ":0,")
                            sb2.Replace("(,", "(0,")
                            sb2.Replace("),", ")0,")
                            r2.Item("RAF") = sb2.ToString()
                        End If
                        ' An empty source RAF with a nonzero FAK is replaced by FAK written with
                        ' three decimals, e.g. FAK 2.5 gives 2.500 in the current culture's
                        ' format.
                        If iBSStr(dtKABEKT.Rows(zm1).Item("RAF")).Trim = "" And iBSDec(dtKABEKT.Rows(zm1).Item("FAK")) <> 0 Then
                            r2.Item("RAF") = iBSDec(dtKABEKT.Rows(zm1).Item("FAK")).ToString("#####0.000")
                        End If
                        r2.Item("RAL") = iBSStr(dtKABEKT.Rows(zm1).Item("RAL").ToString).Trim
                        If iBSStr(dtKABEKT.Rows(zm1).Item("RAL")).Trim <> "" Then
                            If iBSStr(dtKABEKT.Rows(zm1).Item("RAL")).Trim.Substring(0, 1) = "," Then dtKABEKT.Rows(zm1).Item("RAL") = "0" & iBSStr(dtKABEKT.Rows(zm1).Item("RAL")).Trim
                            Dim sb As New System.Text.StringBuilder
                            sb.Append(iBSStr(dtKABEKT.Rows(zm1).Item("RAL")).Trim)
                            sb.Replace("+,", "+0,")
                            sb.Replace("-,", "-0,")
                            sb.Replace("*,", "*0,")
                            sb.Replace("/,", "/0,")
                            sb.Replace(":,", ":0,")
                            sb.Replace("(,", "(0,")
                            sb.Replace("),", ")0,")
                            r2.Item("RAL") = sb.ToString()
                        End If
                        ' In the same way, an empty RAL takes LEI written with three decimals.
                        If iBSStr(dtKABEKT.Rows(zm1).Item("RAL")).Trim = "" And iBSDec(dtKABEKT.Rows(zm1).Item("LEI")) <> 0 Then
                            r2.Item("RAL") = iBSDec(dtKABEKT.Rows(zm1).Item("LEI")).ToString("#####0.000")
                        End If
                        r2.Item("FAK") = iBSDec(dtKABEKT.Rows(zm1).Item("FAK"))
                        r2.Item("LEI") = iBSDec(dtKABEKT.Rows(zm1).Item("LEI"))
                        r2.Item("KOF") = iBSDec(dtKABEKT.Rows(zm1).Item("KOF"))
                        dtKABEKT.Rows.Add(r2)
                        ' Update runs once per row: rows already written are accepted and not
                        ' inserted again, but an exception leaves the rows written so far in the
                        ' database.
                        daKABEKT.Update(dtKABEKT)
                    Next

                Catch ex As Exception
                    Dim st1 As New StackTrace()
                    Dim fehler_log As New GL.Fehlermeldung(st1, ex, False, "")
                    Exit Sub
                Finally
                    myCmd2.Dispose()
                End Try

            End If

        Catch ex As Exception
            Dim st1 As New StackTrace()
            Dim fehler_log As New GL.Fehlermeldung(st1, ex, False, "")
            Exit Sub
        Finally
            If Not myCmd2 Is Nothing Then
                myCmd2.Dispose()
            End If
        End Try

        Dim myCmd3 As New OdbcCommand
        Try
            myCmd3.Parameters.Clear()
            myCmd3.Connection = cnnPGMKAIBS
            ' Variables belong to the whole source position, not to the sub-item, so every
            ' variable of that position is selected, ordered by NUMMER.
            myCmd3.CommandText = "SELECT * FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY NUMMER"
            myCmd3.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            myCmd3.Parameters.Add("PROJEKT", OdbcType.Char).Value = _PRNR_ALT
            myCmd3.Parameters.Add("OZ", OdbcType.Char).Value = _OZ_ALT
            myCmd3.CommandType = CommandType.Text

            daKABPOV.SelectCommand = myCmd3
            dtKABPOV.Clear()
            dtKABPOV = New DataTable()
            daKABPOV.Fill(dtKABPOV)
            ' A source position without variables writes nothing here.
            If dtKABPOV.Rows.Count > 0 Then
                Try
                    Dim odCmB As New OdbcCommandBuilder(daKABPOV)
                    daKABPOV.InsertCommand = odCmB.GetInsertCommand(True)
                    daKABPOV.UpdateCommand = odCmB.GetUpdateCommand(True)
                    daKABPOV.DeleteCommand = odCmB.GetDeleteCommand(True)
                Catch ex As Exception
                    Dim st1 As New StackTrace()
                    Dim fehler_log As New GL.Fehlermeldung(st1, ex, False, "")
                    Exit Sub
                Finally

                End Try

                Try
                    For zm1 As Integer = 0 To dtKABPOV.Rows.Count - 1
                        Dim r3 As DataRow
                        r3 = dtKABPOV.NewRow
                        r3.Item("FIRMA") = PR_FIRMA
                        r3.Item("PROJEKT") = _PRNR_NEU
                        r3.Item("OZ") = _OZ_NEU
                        r3.Item("NUMMER") = iBSStr(dtKABPOV.Rows(zm1).Item("NUMMER"))
                        r3.Item("BEZ") = iBSStr(dtKABPOV.Rows(zm1).Item("BEZ").ToString).Trim
                        r3.Item("WERT") = iBSDec(dtKABPOV.Rows(zm1).Item("WERT"))
                        r3.Item("FORMEL") = iBSStr(dtKABPOV.Rows(zm1).Item("FORMEL").ToString).Trim
                        dtKABPOV.Rows.Add(r3)
                        ' A variable that the target position already holds, e.g. copied with an
                        ' earlier sub-item of the same position, is skipped; the others are copied.
                        Try
                            daKABPOV.Update(dtKABPOV)
                        Catch ex As Exception
                            ' The failed row must be removed, because a row left as Added would be
                            ' retried first by every later Update and would block the remaining
                            ' variables.
                            dtKABPOV.Rows.Remove(r3)
                        End Try
                    Next

                Catch ex As Exception
                    Dim st1 As New StackTrace()
                    Dim fehler_log As New GL.Fehlermeldung(st1, ex, False, "")
                    Exit Sub
                Finally
                    myCmd3.Dispose()
                End Try

            End If

        Catch ex As Exception
            Dim st1 As New StackTrace()
            Dim fehler_log As New GL.Fehlermeldung(st1, ex, False, "")
            Exit Sub
        Finally
            If Not myCmd3 Is Nothing Then
                myCmd3.Dispose()
            End If
        End Try

        '************ KABEX215
        If Me.Owner.Text.IndexOf("215") >= 0 Then
            ' The owning form is chosen by its caption: one containing '215' is refreshed as
            ' KABTK215 and one containing '220' as KABEN220, and a failed cast or refresh is
            ' ignored.
            Try
                CType(Me.Owner, KABTK215).L_KABEX215_ANZ()
            Catch ex As Exception

            End Try
        End If
        If Me.Owner.Text.IndexOf("220") >= 0 Then
            Try
                CType(Me.Owner, KABEN220).L_KABEX215_ANZ()
            Catch ex As Exception

            End Try
        End If

        ' With tsm_NFE checked, the form hands focus back at once through F2.
        If tsm_NFE.Checked = True Then
            F2.PerformClick()
        End If

    End Sub


    ''' <summary>
    ''' Minimizes this form and focuses the default instance of the calling form type rather than
    ''' Me.Owner; any owner caption without '215' is treated as KABEN220.
    ''' </summary>
    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click

        Me.WindowState = FormWindowState.Minimized
        If Me.Owner.Text.IndexOf("215") >= 0 Then
            Try
                KABTK215.Focus()
            Catch ex As Exception

            End Try

        Else
            Try
                ' DollarStatus is set to 123 only on the KABEN220 path; the KABTK215 path leaves
                ' it unchanged.
                DollarStatus = 123
                KABEN220.Focus()
            Catch ex As Exception

            End Try
        End If


    End Sub


End Class
