' Looks up a formula by number in the KASFOR table and sets up the form from its first row. If the
' row's P01 field is "K", the BEZ text goes into TERM, KZ is marked, KOM_9 and FAKTOR are cleared,
' and F8 is clicked at once. Otherwise the input is reset, TERM gets HFOR, and a label and entry
' field are shown for each non-blank VAR01–VAR05. An unknown number brings up a warning dialog
' instead. Only the non-"K" path reaches the end, where F8 is disabled and E01 gets focus.
Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_FO_EFO(ByVal _fnr As String)
        ' The count starts at zero on each call, so it reflects only this record; on the "K" path
        ' and when nothing is found it stays 0.
        AnzahlVariable = 0
        Dim cmdBase As System.Data.Odbc.OdbcCommand = New System.Data.Odbc.OdbcCommand
        cmdBase.Parameters.Clear()
        Try
            With Me
                cmdBase.Connection = cnnPGMKAIBS
                cmdBase.CommandText = "SELECT * FROM KASFOR WHERE NUMMER = ?"

                ' The formula number is bound as an ODBC parameter rather than pasted into the SQL
                ' text.
                cmdBase.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _fnr
                cmdBase.CommandType = System.Data.CommandType.Text
                daKASFOR.SelectCommand = cmdBase
                ' A new DataTable replaces the previous one, so rows from an earlier lookup are
                ' never kept in dtKASFOR.
                dtKASFOR = New System.Data.DataTable
                dtKASFOR.Clear()
                daKASFOR.Fill(dtKASFOR)
                If Not dtKASFOR.Rows.Count = 0 Then
                    If iBSStr(dtKASFOR.Rows(0).Item("P01")).Trim = "K" Then
                        TERM.Value = iBSStr(dtKASFOR.Rows(0).Item("BEZ")).Trim
                        Me.KZ.Value = "*"
                        Me.KOM_9.Value = ""
                        Me.FAKTOR.Value = ""
                        ' Exit Sub skips the final F8 and focus steps, but the Finally block still
                        ' disposes the command.
                        F8.PerformClick()
                        Exit Sub
                    Else
                        L_EIN_INI()
                        CB_FOWI.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
                        Me.KeineTrigger = True
                        Me.TERM.Value = iBSStr(dtKASFOR.Rows(0).Item("HFOR")).Trim
                        Me.KeineTrigger = False
                        ' VAR01 to VAR05 are handled alike: a non-blank name becomes the label
                        ' text, the matching E field is shown empty, and the count goes up by one.
                        ' For example, only VAR01 and VAR03 filled gives AnzahlVariable = 2. Blank
                        ' slots leave their controls as they were.
                        If Not iBSStr(dtKASFOR.Rows(0).Item("VAR01")).Trim = "" Then
                            Me.B_V01.Visible = True
                            Me.B_V01.Text = iBSStr(dtKASFOR.Rows(0).Item("VAR01")).Trim
                            Me.E01.Visible = True
                            Me.E01.Value = ""
                            AnzahlVariable = AnzahlVariable + 1
                        End If
                        If Not iBSStr(dtKASFOR.Rows(0).Item("VAR02")).Trim = "" Then
                            Me.B_V02.Visible = True
                            Me.B_V02.Text = iBSStr(dtKASFOR.Rows(0).Item("VAR02")).Trim
                            Me.E02.Visible = True
                            Me.E02.Value = ""
                            AnzahlVariable = AnzahlVariable + 1
                        End If
                        If Not iBSStr(dtKASFOR.Rows(0).Item("VAR03")).Trim = "" Then
                            Me.B_V03.Visible = True
                            Me.B_V03.Text = iBSStr(dtKASFOR.Rows(0).Item("VAR03")).Trim
                            Me.E03.Visible = True
                            Me.E03.Value = ""
                            AnzahlVariable = AnzahlVariable + 1
                        End If
                        If Not iBSStr(dtKASFOR.Rows(0).Item("VAR04")).Trim = "" Then
                            Me.B_V04.Visible = True
                            Me.B_V04.Text = iBSStr(dtKASFOR.Rows(0).Item("VAR04")).Trim
                            Me.E04.Visible = True
                            Me.E04.Value = ""
                            AnzahlVariable = AnzahlVariable + 1
                        End If
                        If Not iBSStr(dtKASFOR.Rows(0).Item("VAR05")).Trim = "" Then
                            Me.B_V05.Visible = True
                            Me.B_V05.Text = iBSStr(dtKASFOR.Rows(0).Item("VAR05")).Trim
                            Me.E05.Visible = True
                            Me.E05.Value = ""
                            AnzahlVariable = AnzahlVariable + 1
                        End If
                        Me.FNR.Value = "91"
                    End If
                Else
                    ' ASKText is emptied first and then rebuilt slot by slot; only T0, B0 and BI
                    ' get content.
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Die Formel '" & _fnr & "' ist nicht vorhanden!")
                    PutItemID(BAR_Global.ASKText, "T1", "")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "W")
                    ' DollarStatus is zeroed before ASK is shown.
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    Exit Sub
                End If
            End With

        Catch ex As Exception
            ' Any exception goes with the current stack trace to GL.Fehlermeldung, and the method
            ' returns without the final steps.
            Dim st As New StackTrace
            Dim NeuerFehler As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdBase Is Nothing Then
                cmdBase.Dispose()
            End If
        End Try
        ' Reached only after the non-"K" path has set up the variable fields.
        F8.Enabled = False
        E01.Focus()
    End Sub
End Class
