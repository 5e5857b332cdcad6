' Builds two sets of six-entry tables for the KABME310 form from shared class state. L_ME_CHECK
' starts from the KABMED record already loaded in dtKABMED and follows ADRVOR back to the first
' record of the chain. It then follows ADRNAE forward and stores up to six addresses in atab.
' L_ME_SPLIT wraps the TERM text into lines of at most 38 characters in ttab, preferring to break
' after an operator. Both methods reset their table before filling it, so entries from an earlier
' call are cleared.
Imports System.Data.Odbc

Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub L_ME_CHECK()
        atab(0) = ""
        atab(1) = ""
        atab(2) = ""
        atab(3) = ""
        atab(4) = ""
        atab(5) = ""
        ' hilf keeps the starting predecessor address for the error message. This read sits
        ' outside the Try, so an empty dtKABMED on entry throws to the caller.
        Dim hilf As String = GL.iBSStr(dtKABMED.Rows.Item(0).Item("ADRVOR")).Trim
        Dim cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand
        Try
            ' Each pass replaces dtKABMED with the record named by the current ADRVOR and stops at
            ' a record whose ADRVOR is blank. If a predecessor is not found, Rows.Item(0) in this
            ' condition throws and the outer Catch reports it.
            Do While GL.iBSStr(dtKABMED.Rows.Item(0).Item("ADRVOR")).Trim <> ""
                Try
                    With cmd
                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KABMED WHERE " &
                            "FIRMA = ? AND " &
                            "PROJEKT = ? AND " &
                            "ADRESSE = ?"
                        .Parameters.Clear()
                        .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                        .Parameters.Add("ADRESSE", OdbcType.Char).Value = GL.iBSStr(dtKABMED.Rows.Item(0).Item("ADRVOR")).Trim
                        .CommandType = CommandType.Text
                    End With
                    daKABMED.SelectCommand = cmd
                    dtKABMED = New DataTable
                    dtKABMED.Clear()
                    daKABMED.Fill(dtKABMED)
                Catch ex As Exception
                    ' An inner failure is only logged, and the loop condition is then tested again
                    ' against whatever dtKABMED holds.
                    Dim st As StackTrace = New StackTrace
                    Dim f As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
                Finally
                    If cmd IsNot Nothing Then cmd.Dispose()
                End Try
            Loop
        Catch ex As Exception
            ' The message is built as item-ID pairs in ASKText: T0 and T1 carry the text and B0 is
            ' the only labelled button. Exiting here leaves every atab entry empty.
            BAR_Global.ASKText = ""
            GL.PutItemID(BAR_Global.ASKText, "T0", "Beim Prüfen eines Ansatzes mit der Adresse '" & hilf & "' ist ein Fehler aufgetreten!?")
            GL.PutItemID(BAR_Global.ASKText, "T1", "Eventuell ist dieser Ansatz bereits gelöscht worden?")
            GL.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            ASK()
            Exit Sub
        End Try

        ' Forward pass from the chain head. For a chain A→B→C, atab(0)=A, reading A gives
        ' atab(1)=B, reading B gives atab(2)=C, and C's blank ADRNAE ends the method.
        atab(0) = GL.iBSStr(dtKABMED.Rows.Item(0).Item("ADRESSE")).Trim
        For i As Integer = 0 To 5
            Try
                With cmd
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KABMED WHERE " &
                        "FIRMA = ? AND " &
                        "PROJEKT = ? AND " &
                        "ADRESSE = ?"
                    .Parameters.Clear()
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    .Parameters.Add("ADRESSE", OdbcType.Char).Value = atab(i)
                    .CommandType = CommandType.Text
                End With
                daKABMED.SelectCommand = cmd
                dtKABMED = New DataTable
                dtKABMED.Clear()
                daKABMED.Fill(dtKABMED)
                ' A missing record, or a failed query (Catch below), stops the walk and leaves the
                ' later slots empty.
                If dtKABMED.Rows.Count = 0 Then
                    Exit For
                End If

            Catch ex As Exception
                Exit For
            Finally
                If cmd IsNot Nothing Then cmd.Dispose()
            End Try
            ' A blank ADRNAE marks the last record of the chain.
            If GL.iBSStr(dtKABMED.Rows.Item(0).Item("ADRNAE")).Trim = "" Then
                Exit Sub
            Else
                atab(i + 1) = GL.iBSStr(dtKABMED.Rows.Item(0).Item("ADRNAE")).Trim
            End If
        Next i
    End Sub

    Public Sub L_ME_SPLIT()
        ttab(0) = ""
        ttab(1) = ""
        ttab(2) = ""
        ttab(3) = ""
        ttab(4) = ""
        ttab(5) = ""

        ' Text of up to 38 characters fits in one line unchanged.
        If Me.TERM.TextLength < 39 Then
            ttab(0) = Me.TERM.Value
        Else
            Dim temp As String = Me.TERM.Value
            Dim li As Integer = temp.Length
            Dim bu As String = ""
            For i As Integer = 0 To 5
                Do While temp.Length > 38
                    ' Scanning down from index 37 finds the rightmost operator within the first 38
                    ' characters.
                    For j As Integer = 37 To 1 Step -1
                        bu = temp.Substring(j, 1)
                        If bu = "+" Or bu = "-" Or bu = "*" Or bu = "/" Or bu = "^" Or bu = "(" Or bu = ")" Or j = 1 Then
                            ' Without any operator in range, the line is cut at 38 characters.
                            If j = 1 AndAlso "+-*/^()".IndexOf(bu) < 0 Then j = 37
                            ' Adding 1 keeps the operator at the end of the cut line. For example,
                            ' a "+" at index 30 gives a 31-character line, and the rest starts at
                            ' index 31.
                            j = j + 1
                            ' Each cut goes into the first ttab slot that is still empty, so the
                            ' lines stay in text order.
                            If ttab(0) = "" Then
                                ttab(0) = temp.Substring(0, j)
                                ' li holds temp's length before the cut, so li - j is the length
                                ' of the remainder.
                                temp = temp.Substring(j, li - j)
                                GoTo ausgang
                            ElseIf ttab(1) = "" Then
                                ttab(1) = temp.Substring(0, j)
                                temp = temp.Substring(j, li - j)
                                GoTo ausgang
                            ElseIf ttab(2) = "" Then
                                ttab(2) = temp.Substring(0, j)
                                temp = temp.Substring(j, li - j)
                                GoTo ausgang
                            ElseIf ttab(3) = "" Then
                                ttab(3) = temp.Substring(0, j)
                                temp = temp.Substring(j, li - j)
                                GoTo ausgang
                            ElseIf ttab(4) = "" Then
                                ttab(4) = temp.Substring(0, j)
                                temp = temp.Substring(j, li - j)
                                GoTo ausgang
                            Else
                                ttab(5) = temp.Substring(0, j)
                                temp = temp.Substring(j, li - j)
                                GoTo ausgang
                            End If
                        End If
                    Next
                Loop
' The GoTo leaves both inner loops after a single cut. The For ends once the remainder fits, and
' li is then refreshed for the next cut.
ausgang:
                If temp.Length < 39 Then Exit For
                li = temp.Length
            Next
            ' The final remainder, now 38 characters or fewer, goes into the next free slot.
            If ttab(0) = "" Then
                ttab(0) = temp
            ElseIf ttab(1) = "" Then
                ttab(1) = temp
            ElseIf ttab(2) = "" Then
                ttab(2) = temp
            ElseIf ttab(3) = "" Then
                ttab(3) = temp
            ElseIf ttab(4) = "" Then
                ttab(4) = temp
            Else
                ttab(5) = temp
            End If
        End If
    End Sub

End Class
