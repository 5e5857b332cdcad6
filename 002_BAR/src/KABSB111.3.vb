' Fills a read-only display of the current project. L_ANZ reads the KABPRO row for firm
' BAR_Global.PR_FIRMA and project BAR_Global.PROJEKT_AKT and appends its number and KUBEZ1 to the
' window caption. It then copies ten numbered lines into the matching controls: a description, a
' decimal value, three flags and the single shared NL_MWST choice. Next it reads the KABPRZ record
' for the same firm and project, and fills AA_01 to AA_10 from its DATEN text through
' UFModule.GetItemID. Both queries run on the shared connection cnnPGMKAIBS and fill the class
' fields dtKABPRO and dtKABPRZ through the adapters daKABPRO and daKABPRZ.
Imports GL

Partial Class KABSB111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Any database error in either query is passed to GL.Fehlermeldung and ends the method. A
    ''' failure in the first query leaves the caption and every control unchanged. A failure or
    ''' empty result in the second query leaves the ten line blocks filled but AA_01 to AA_10
    ''' untouched.
    ''' </summary>
    Public Sub L_ANZ()

        ' KABPRO laden
        Dim cmdKABPRO As New Odbc.OdbcCommand

        cmdKABPRO.Parameters.Clear()

        ' The command is created fresh on each call and is disposed in Finally. In Visual Basic,
        ' Finally also runs when the Catch block leaves through Exit Sub.
        Try

            cmdKABPRO.Connection = cnnPGMKAIBS

            ' ODBC binds the ? placeholders by position, not by name. The two Parameters.Add calls
            ' must therefore stay in the same order as FIRMA and NUMMER in the SQL; the parameter
            ' names are only labels.
            cmdKABPRO.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmdKABPRO.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdKABPRO.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_AKT

            cmdKABPRO.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdKABPRO
            ' A new DataTable on every call keeps rows from an earlier call out of the result, so
            ' Rows(0) below is the first row of this query's answer.
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

        Catch ex As Exception
            ' The exception and the current stack trace go to GL.Fehlermeldung, and the method
            ' returns before the caption or any control is touched.
            Dim Err As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmdKABPRO IsNot Nothing Then cmdKABPRO.Dispose()
        End Try

        ' Rows(0) is read without checking the row count, so the method relies on the query
        ' finding the project; if several rows match, only the first is used. The text is appended
        ' to the existing caption. With caption X, NUMMER "120 " and KUBEZ1 "Nord", the result is
        ' "X · 120 · Nord", and a second call would append another such suffix.
        Me.Text = Me.Text & " · " & iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim & " · " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim

        ' --- Daten eintragen NL_BEZ01 / NL_PRO01 / NL_ZWI01 / NL_FRE01 / NL_FAN01 / NL_MWST
        With NL_BEZ01
            ' Every value field is given FARBE_ANZ_V as text colour and FARBE_ANZ_H as background
            ' before its value is set; the check boxes get no colour assignment here.
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            ' iBSStr turns the column value into a string first, so Trim can strip the padding
            ' around the stored text.
            .Value = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ01")).Trim
        End With

        With NL_PRO01
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            ' The numeric column goes through iBSDec before it is assigned to the control.
            .Value = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO01"))
        End With
        ' Both branches assign Checked explicitly, so a box checked by an earlier call is cleared
        ' when the stored flag is false. The same pattern repeats for every ZWI, FRE and FAN flag
        ' in all ten lines.
        If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI01")) = True Then
            NL_ZWI01.Checked = True
        Else
            NL_ZWI01.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE01")) = True Then
            NL_FRE01.Checked = True
        Else
            NL_FRE01.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN01")) = True Then
            NL_FAN01.Checked = True
        Else
            NL_FAN01.Checked = False
        End If
        ' NL_MWST is one column shared by all lines. Each MW box is checked only when that single
        ' value equals the number of its line, so one stored value checks at most one
        ' box.
        If iBSInt(dtKABPRO.Rows(0).Item("NL_MWST")) = 1 Then
            MW01.Checked = True
        Else
            MW01.Checked = False
        End If

        ' --- Daten eintragen NL_BEZ02 / NL_PRO02 / NL_AB02 / NL_ZWI02 / NL_FRE02 / NL_FAN02 / NL_MWST
        With NL_BEZ02
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ02")).Trim
        End With

        With NL_PRO02
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO02"))
        End With
        If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI02")) = True Then
            NL_ZWI02.Checked = True
        Else
            NL_ZWI02.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE02")) = True Then
            NL_FRE02.Checked = True
        Else
            NL_FRE02.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN02")) = True Then
            NL_FAN02.Checked = True
        Else
            NL_FAN02.Checked = False
        End If
        ' For example, NL_MWST = 2 checks MW02 here, while MW01 and MW03 to MW10 are unchecked in
        ' their own blocks. A value outside 1 to 10, such as 0, leaves all ten boxes unchecked.
        If iBSInt(dtKABPRO.Rows(0).Item("NL_MWST")) = 2 Then
            MW02.Checked = True
        Else
            MW02.Checked = False
        End If

        ' NL_AB02 belongs only to the second line; no other block reads an NL_AB column. It is
        ' filled after MW02 rather than beside the other line-two value fields.
        With NL_AB02
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSDec(dtKABPRO.Rows(0).Item("NL_AB02"))
        End With

        ' --- Daten eintragen NL_BEZ03 / NL_PRO03 / NL_ZWI03 / NL_FRE03 / NL_FAN03 / NL_MWST
        With NL_BEZ03
            ' Lines three to ten repeat the pattern of line one with the column suffixes 03 to 10,
            ' and each compares NL_MWST with its own line number.
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ03")).Trim
        End With

        With NL_PRO03
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO03"))
        End With
        If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI03")) = True Then
            NL_ZWI03.Checked = True
        Else
            NL_ZWI03.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE03")) = True Then
            NL_FRE03.Checked = True
        Else
            NL_FRE03.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN03")) = True Then
            NL_FAN03.Checked = True
        Else
            NL_FAN03.Checked = False
        End If
        If iBSInt(dtKABPRO.Rows(0).Item("NL_MWST")) = 3 Then
            MW03.Checked = True
        Else
            MW03.Checked = False
        End If

        ' --- Daten eintragen NL_BEZ04 / NL_PRO04 / NL_ZWI04 / NL_FRE04 / NL_FAN04 / NL_MWST
        With NL_BEZ04
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ04")).Trim
        End With

        With NL_PRO04
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO04"))
        End With
        If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI04")) = True Then
            NL_ZWI04.Checked = True
        Else
            NL_ZWI04.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE04")) = True Then
            NL_FRE04.Checked = True
        Else
            NL_FRE04.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN04")) = True Then
            NL_FAN04.Checked = True
        Else
            NL_FAN04.Checked = False
        End If
        If iBSInt(dtKABPRO.Rows(0).Item("NL_MWST")) = 4 Then
            MW04.Checked = True
        Else
            MW04.Checked = False
        End If

        ' --- Daten eintragen NL_BEZ05 / NL_PRO05 / NL_ZWI05 / NL_FRE05 / NL_FAN05 / NL_MWST
        With NL_BEZ05
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ05")).Trim
        End With

        With NL_PRO05
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO05"))
        End With
        If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI05")) = True Then
            NL_ZWI05.Checked = True
        Else
            NL_ZWI05.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE05")) = True Then
            NL_FRE05.Checked = True
        Else
            NL_FRE05.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN05")) = True Then
            NL_FAN05.Checked = True
        Else
            NL_FAN05.Checked = False
        End If
        If iBSInt(dtKABPRO.Rows(0).Item("NL_MWST")) = 5 Then
            MW05.Checked = True
        Else
            MW05.Checked = False
        End If

        ' --- Daten eintragen NL_BEZ06 / NL_PRO06 / NL_ZWI06 / NL_FRE06 / NL_FAN06 / NL_MWST
        With NL_BEZ06
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ06")).Trim
        End With

        With NL_PRO06
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO06"))
        End With
        If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI06")) = True Then
            NL_ZWI06.Checked = True
        Else
            NL_ZWI06.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE06")) = True Then
            NL_FRE06.Checked = True
        Else
            NL_FRE06.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN06")) = True Then
            NL_FAN06.Checked = True
        Else
            NL_FAN06.Checked = False
        End If
        If iBSInt(dtKABPRO.Rows(0).Item("NL_MWST")) = 6 Then
            MW06.Checked = True
        Else
            MW06.Checked = False
        End If

        ' --- Daten eintragen NL_BEZ07 / NL_PRO07 / NL_ZWI07 / NL_FRE07 / NL_FAN07 / NL_MWST
        With NL_BEZ07
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            ' The description columns are read by name, so each NL_BEZnn column must exist in the
            ' KABPRO result, or the Item lookup fails outside any Try block.
            .Value = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ07")).Trim
        End With

        With NL_PRO07
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO07"))
        End With
        If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI07")) = True Then
            NL_ZWI07.Checked = True
        Else
            NL_ZWI07.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE07")) = True Then
            NL_FRE07.Checked = True
        Else
            NL_FRE07.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN07")) = True Then
            NL_FAN07.Checked = True
        Else
            NL_FAN07.Checked = False
        End If
        If iBSInt(dtKABPRO.Rows(0).Item("NL_MWST")) = 7 Then
            MW07.Checked = True
        Else
            MW07.Checked = False
        End If

        ' --- Daten eintragen NL_BEZ08 / NL_PRO08 / NL_ZWI08 / NL_FRE08 / NL_FAN08 / NL_MWST
        With NL_BEZ08
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ08")).Trim
        End With

        With NL_PRO08
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO08"))
        End With
        If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI08")) = True Then
            NL_ZWI08.Checked = True
        Else
            NL_ZWI08.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE08")) = True Then
            NL_FRE08.Checked = True
        Else
            NL_FRE08.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN08")) = True Then
            NL_FAN08.Checked = True
        Else
            NL_FAN08.Checked = False
        End If
        If iBSInt(dtKABPRO.Rows(0).Item("NL_MWST")) = 8 Then
            MW08.Checked = True
        Else
            MW08.Checked = False
        End If

        ' --- Daten eintragen NL_BEZ09 / NL_PRO09 / NL_ZWI09 / NL_FRE09 / NL_FAN09 / NL_MWST
        With NL_BEZ09
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ09")).Trim
        End With

        With NL_PRO09
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO09"))
        End With
        If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI09")) = True Then
            NL_ZWI09.Checked = True
        Else
            NL_ZWI09.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE09")) = True Then
            NL_FRE09.Checked = True
        Else
            NL_FRE09.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN09")) = True Then
            NL_FAN09.Checked = True
        Else
            NL_FAN09.Checked = False
        End If
        If iBSInt(dtKABPRO.Rows(0).Item("NL_MWST")) = 9 Then
            MW09.Checked = True
        Else
            MW09.Checked = False
        End If

        ' --- Daten eintragen NL_BEZ10 / NL_PRO10 / NL_ZWI10 / NL_FRE10 / NL_FAN10 / NL_MWST
        With NL_BEZ10
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSStr(dtKABPRO.Rows(0).Item("NL_BEZ10")).Trim
        End With

        With NL_PRO10
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSDec(dtKABPRO.Rows(0).Item("NL_PRO10"))
        End With
        If iBSBool(dtKABPRO.Rows(0).Item("NL_ZWI10")) = True Then
            NL_ZWI10.Checked = True
        Else
            NL_ZWI10.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FRE10")) = True Then
            NL_FRE10.Checked = True
        Else
            NL_FRE10.Checked = False
        End If
        If iBSBool(dtKABPRO.Rows(0).Item("NL_FAN10")) = True Then
            NL_FAN10.Checked = True
        Else
            NL_FAN10.Checked = False
        End If
        ' MW10 is checked only for NL_MWST = 10, the highest value any of the ten boxes responds
        ' to.
        If iBSInt(dtKABPRO.Rows(0).Item("NL_MWST")) = 10 Then
            MW10.Checked = True
        Else
            MW10.Checked = False
        End If

        ' daten holds the raw DATEN text of the KABPRZ record, and every AA value below is looked
        ' up in it.
        Dim daten As String

        ' KABPRZ laden
        Dim cmdKABPRZ As New Odbc.OdbcCommand

        cmdKABPRZ.Parameters.Clear()

        Try

            cmdKABPRZ.Connection = cnnPGMKAIBS

            ' The same positional binding rule as in the KABPRO query applies: FIRMA first, then
            ' PROJEKT.
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmdKABPRZ.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdKABPRZ.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_AKT

            cmdKABPRZ.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdKABPRZ
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            ' Fill returns the number of rows it added, and this early exit tests the count
            ' returned by the second Fill call. When that count is 0, the AA controls keep
            ' whatever they showed before, while the caption and line blocks are already updated.
            If daKABPRZ.Fill(dtKABPRZ) = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            ' Unlike a failure in the KABPRO query, an error here comes after the caption and the
            ' ten line blocks were filled, so only the AA fields stay unchanged.
            Dim Err As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' The command is disposed on every path, including the early exit for an empty result,
            ' as with cmdKABPRO.
            If cmdKABPRZ IsNot Nothing Then cmdKABPRZ.Dispose()
        End Try

        ' Only the first KABPRZ row is read. Its DATEN item is assigned to a String variable, so
        ' the column value is converted on assignment.
        daten = dtKABPRZ.Rows(0).Item("DATEN")

        ' --- Daten eintragen
        With AA_01
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            ' Each AA field receives the entry that UFModule.GetItemID returns for daten under a
            ' key equal to the control's own name, turned into an integer by iBSInt. The keys
            ' AA_01 to AA_10 must therefore match the keys stored in DATEN.
            .Value = iBSInt(UFModule.GetItemID(daten, "AA_01"))
        End With

        With AA_02
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSInt(UFModule.GetItemID(daten, "AA_02"))
        End With

        With AA_03
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSInt(UFModule.GetItemID(daten, "AA_03"))
        End With

        With AA_04
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSInt(UFModule.GetItemID(daten, "AA_04"))
        End With

        With AA_05
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSInt(UFModule.GetItemID(daten, "AA_05"))
        End With

        With AA_06
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            ' The colour assignment is repeated for each AA field in the same order as for the
            ' line fields, text colour first and background second, before the value is set.
            .Value = iBSInt(UFModule.GetItemID(daten, "AA_06"))
        End With

        With AA_07
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSInt(UFModule.GetItemID(daten, "AA_07"))
        End With

        With AA_08
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSInt(UFModule.GetItemID(daten, "AA_08"))
        End With

        With AA_09
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            .Value = iBSInt(UFModule.GetItemID(daten, "AA_09"))
        End With

        With AA_10
            .Appearance.ForeColor = FARBE_ANZ_V
            .Appearance.BackColor = FARBE_ANZ_H
            ' AA_10 is the last field filled, and nothing after it reads dtKABPRZ or daten within
            ' this method.
            .Value = iBSInt(UFModule.GetItemID(daten, "AA_10"))
        End With

    End Sub

End Class
