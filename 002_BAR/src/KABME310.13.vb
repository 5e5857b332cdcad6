' Loads the position rows held in dtKABPOS into two grids, either as a flat list or as a two-level
' tree. L_OZ_TREE is the dispatcher: it runs L_OZ_LIST when P_TREE is False. Otherwise it rereads
' through L_OZ_LESEN and picks a tree builder by the first of G_OZST5 down to G_OZST1 that is
' above zero. Each builder walks dtKABPOS, splits each OZ with KAS113_LSHIFT into the shared G_
' globals, and asks L_LESE_PA for a position-type tag. Each also fills dtPOS for FIANZ, while
' OZANZ gets the list or tree. LEPO is shared state holding the first OZ that is not a stage row.
Imports GL
Imports GL.GLModule

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds the flat view: adds display columns to dtKABPOS, fills them row by row and binds
    ''' OZANZ and FIANZ to views over the two tables.
    ''' </summary>
    Private Sub L_OZ_LIST()


        Call L_OZ_LESEN()


        ' A negative DollarStatus after reading stops here, before any columns are added or grids
        ' rebound.
        If DollarStatus < 0 Then : Exit Sub : End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Columns.Add throws on a duplicate name, so dtKABPOS must not already hold these display
        ' columns when this runs.
        dtKABPOS.Columns.Add("DROZ", GetType(String))
        dtKABPOS.Columns.Add("LVM_", GetType(String))
        dtKABPOS.Columns.Add("DIM_", GetType(String))
        dtKABPOS.Columns.Add("KURZ", GetType(String))
        dtKABPOS.Columns.Add("PART", GetType(String))
        dtKABPOS.Columns.Add("EP__", GetType(String))
        dtKABPOS.Columns.Add("GP__", GetType(String))

        Dim i As Integer = 0
        Dim nep As String = ""
        ' dtPOS is rebuilt on every call, so FIANZ never shows rows left from an earlier load.
        dtPOS = New DataTable
        dtPOS.Columns.Add("DOZ", GetType(String))
        dtPOS.Columns.Add("OZ_", GetType(String))
        dtPOS.Columns.Add("TEX", GetType(String))
        dtPOS.Columns.Add("MEN", GetType(String))
        dtPOS.Columns.Add("ME_", GetType(String))
        dtPOS.Columns.Add("ALL", GetType(String))

        ' The progress bar is sized to the row count, and each pass below steps it at an interval
        ' that grows with the table size.
        Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        ' Each pass indexes dtKABPOS.Rows(ii), so HITS must not exceed the row count.
        For ii = 0 To HITS - 1
            ' Under 50 rows, i stays 0, so the bar steps on every row after the first. For 250
            ' rows the Mod 50 branch applies, and it steps at rows 50, 100, 150 and 200.
            If dtKABPOS.Rows.Count < 50 Then
                i = 0
            ElseIf dtKABPOS.Rows.Count < 100 Then
                i = ii Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then
                i = ii Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                i = ii Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                i = ii Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                i = ii Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                i = ii Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                i = ii Mod 500
            Else
                i = ii Mod 1000
            End If

            If i = 0 And ii > 0 Then
                UPB.PerformStep()
                Call iBS_SetStatusText("Einlesen der Positionen ['" & ii & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Me.Refresh()
            End If

            Dim row As Integer = dtKABPOS.Rows.Count

            ' Fills the G_ globals from this row's OZ. Only G_DROZ is used afterwards in this
            ' method.
            Call KAS113_LSHIFT(dtKABPOS.Rows(ii).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            Try
                drPOS = dtPOS.NewRow
                drPOS.Item("DOZ") = G_DROZ
                drPOS.Item("OZ_") = dtKABPOS.Rows(ii).Item("OZ")
                ' TEX joins short and long text with a carriage return, and ALL concatenates TEX,
                ' quantity and unit into one string.
                drPOS.Item("TEX") = iBSStr(dtKABPOS.Rows(ii).Item("TEXT")).Trim & vbCr & iBSStr(dtKABPOS.Rows(ii).Item("LANG")).Trim
                drPOS.Item("MEN") = iBSDec(dtKABPOS.Rows(ii).Item("LV_MENGE")).ToString("###,###,##0.000")
                ' The comparison matches only a comma-decimal formatting, so a zero quantity is
                ' blanked only under such a culture.
                If drPOS.Item("MEN") = "0,000" Then : drPOS.Item("MEN") = "" : End If
                drPOS.Item("ME_") = iBSStr(dtKABPOS.Rows(ii).Item("DIM")).Trim
                drPOS.Item("ALL") = drPOS.Item("TEX") & drPOS.Item("MEN") & drPOS.Item("ME_")
                dtPOS.Rows.Add(drPOS)
            Catch ex As Exception

            End Try

            With dtKABPOS.Rows(ii)
                .Item("DROZ") = G_DROZ

                .Item("KURZ") = iBSStr(dtKABPOS.Rows(ii).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                ' Stage rows get blank quantity, unit and price. PART and GP__ are not assigned
                ' for them, so they stay DBNull.
                If iBSBool(dtKABPOS.Rows(ii).Item("KZ_STUFE")) Then
                    .Item("LVM_") = ""
                    .Item("DIM_") = ""
                    .Item("EP__") = ""
                Else

                    nep = ""

                    ' POSART "N", or a value that converts to 1, gets no tag. Any other value is
                    ' looked up in KABPOA.
                    If iBSStr(dtKABPOS.Rows(ii).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(ii).Item("POSART")) = 1 Then
                    Else
                        Call L_LESE_PA(iBSStr(dtKABPOS.Rows(ii).Item("POSART")).Trim, nep)
                    End If

                    .Item("PART") = nep

                    .Item("LVM_") = iBSDec(dtKABPOS.Rows(ii).Item("LV_MENGE")).ToString("###,###,##0.000")
                    .Item("DIM_") = iBSStr(dtKABPOS.Rows(ii).Item("DIM")).Trim
                    .Item("EP__") = iBSDec(dtKABPOS.Rows(ii).Item("EP_FAK")).ToString("###,###,##0.00")
                    If .Item("EP__") = "0,00" Then : .Item("EP__") = "" : End If
                    ' The total is rounded half away from zero before formatting. For example,
                    ' EP_FAK 1.25 × LV_MENGE 0.5 = 0.625 gives 0.63 rather than the banker's 0.62.
                    .Item("GP__") = Math.Round((iBSDec(dtKABPOS.Rows(ii).Item("EP_FAK")) * iBSDec(dtKABPOS.Rows(ii).Item("LV_MENGE"))), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                End If
            End With

            ' LEPO keeps the OZ of the first non-stage row and is only set while still empty.
            If LEPO = "" And iBSBool(dtKABPOS.Rows(ii).Item("KZ_STUFE")) = False Then
                LEPO = iBSStr(dtKABPOS.Rows(ii).Item("OZ"))
            End If


        Next
        ' Clearing P_TREE makes later L_OZ_TREE calls go straight to this list view.
        P_TREE = False

        dvKABPOS = New DataView(dtKABPOS)
        dvKABPOS.RowFilter = ""

        OZANZ.DataSource = dvKABPOS


        dvPOS = New DataView(dtPOS)
        FIANZ.DataSource = dvPOS

        Call iBS_SetStatusText("Fertig")
        Me.Refresh()
        OZANZ.Focus()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow

        Call L_PB_ANZ("AUS", 0)


    End Sub


    ''' <summary>
    ''' Returns in _nep a tag for a position type: "[???]" when no KABPOA row matches, "[Text]" when
    ''' NURTEXT is set, "[NEP]" when NEP is set, and "" otherwise or on error.
    ''' </summary>
    Private Sub L_LESE_PA(ByVal _part As String, ByRef _nep As String)

        Dim ocmKABPOA As Odbc.OdbcCommand

        _nep = ""
        ocmKABPOA = New Odbc.OdbcCommand

        Try


            ocmKABPOA.Connection = cnnPGMKAIBS

            ' ODBC binds ? placeholders by position, so the four Parameters.Add calls must keep
            ' this order.
            ocmKABPOA.CommandText = "SELECT * FROM KABPOA WHERE " & _
                "FIRMA = ? AND " & _
                "PROJEKT = ? AND " & _
                "(NUMMER = ? OR KURZ = ?)"


            ocmKABPOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            ocmKABPOA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' The same input is tried both as a number and as a short code, so either form finds
            ' the row.
            ocmKABPOA.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(_part)
            ocmKABPOA.Parameters.Add("KURZ", Odbc.OdbcType.Char).Value = _part

            ocmKABPOA.CommandType = CommandType.Text

            Me.daKABPOA1.SelectCommand = ocmKABPOA
            dtKABPOA1 = New DataTable

            Me.daKABPOA1.Fill(dtKABPOA1)

            ' Exiting inside the Try still runs the Finally block, so the command is disposed on
            ' every path.
            If dtKABPOA1.Rows.Count = 0 Then
                _nep = "[???]"
                Exit Sub
            End If

        Catch ex As Exception

            Dim stack As New System.Diagnostics.StackTrace
            ' On failure the error is reported through Fehlermeldung, and _nep stays "" because it
            ' was cleared at entry.
            Dim fm As New Fehlermeldung(stack, ex)
            Exit Sub
        Finally
            If Not IsNothing(ocmKABPOA) Then ocmKABPOA.Dispose()
        End Try

        ' Only the first matching row is read. NURTEXT takes precedence over NEP when both are
        ' set.
        If iBSBool(dtKABPOA1.Rows(0).Item("NURTEXT")) Then
            _nep = "[Text]"
        ElseIf iBSBool(dtKABPOA1.Rows(0).Item("NEP")) Then
            _nep = "[NEP]"
        End If

    End Sub
    ''' <summary>
    ''' Entry point that shows positions as a tree when P_TREE is True, and otherwise as the flat
    ''' list.
    ''' </summary>
    Private Sub L_OZ_TREE()

        If P_TREE = False Then
            Call L_OZ_LIST()
            Exit Sub
        End If


        Call L_OZ_LESEN()


        If DollarStatus < 0 Then : Exit Sub : End If

        ' The deepest populated level chooses the builder. With no level above zero, the flat list
        ' is used.
        If G_OZST5 > 0 Then
            Call L_OZ_TREE5()
        ElseIf G_OZST4 > 0 Then
            Call L_OZ_TREE4()
        ElseIf G_OZST3 > 0 Then
            Call L_OZ_TREE3()
        ElseIf G_OZST2 > 0 Then
            Call L_OZ_TREE2()
        ElseIf G_OZST1 > 0 Then
            Call L_OZ_TREE1()
        Else
            Call L_OZ_LIST()
        End If


        Call L_PB_ANZ("AUS", 0)

        ' The toolbar toggle decides whether the freshly bound tree opens fully expanded.
        If tsb_EXPAND.CheckState = CheckState.Checked Then

            Me.OZANZ.Rows.ExpandAll(True)
            tsb_EXPAND.Image = My.Resources.up_16
            Me.Refresh()

        End If

        ' For a String, comparing with Nothing is also true for "", so an empty LEPO triggers this
        ' scan.
        If LEPO = Nothing Then
            ' Only indexes 0 to 10 are scanned. With 5 rows the range is 0 to 4, and with an empty
            ' table Math.Min gives -1, so the loop is skipped.
            For index As Integer = 0 To Math.Min(10, dtKABPOS.Rows.Count - 1)
                If iBSBool(dtKABPOS.Rows(index).Item("KZ_STUFE")) = False Then
                    LEPO = iBSStr(dtKABPOS.Rows(index).Item("OZ"))
                    Exit For
                End If
            Next
        End If

        ' Visits the top-level grid rows and stops at the first one for which L_HOLE_OZ returns
        ' True.
        For Each _row As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows

            If L_HOLE_OZ(_row) = True Then
                Exit Sub
            End If

        Next
    End Sub
    ''' <summary>
    ''' Builds a one-level tree: stage rows go to table st1 and positions to table pos. The two are
    ''' linked on S1, so OZANZ shows positions under their stage.
    ''' </summary>
    Private Sub L_OZ_TREE1()

        Try

            Dim dsSourceData As New DataSet
            Dim dtSourceTable1 As New DataTable
            dtSourceTable1.TableName = "st1"
            dtSourceTable1.Columns.Add("S1", GetType(String))
            dtSourceTable1.Columns.Add("TX", GetType(String))
            dtSourceTable1.Columns.Add("OZ", GetType(String))
            dsSourceData.Tables.Add(dtSourceTable1)

            Dim dtSourceTable2 As New DataTable
            dtSourceTable2.TableName = "pos"
            dtSourceTable2.Columns.Add("S1", GetType(String))
            dtSourceTable2.Columns.Add("S0", GetType(String))
            dtSourceTable2.Columns.Add("TX", GetType(String))
            dtSourceTable2.Columns.Add("OZ", GetType(String))
            dsSourceData.Tables.Add(dtSourceTable2)
            Dim i As Integer
            Dim iSTFEHLER As Integer = 0

            dtPOS = New DataTable
            dtPOS.Columns.Add("DOZ", GetType(String))
            dtPOS.Columns.Add("OZ_", GetType(String))
            dtPOS.Columns.Add("TEX", GetType(String))
            dtPOS.Columns.Add("MEN", GetType(String))
            dtPOS.Columns.Add("ME_", GetType(String))
            dtPOS.Columns.Add("ALL", GetType(String))
            ' Progress stepping and the dtPOS rows follow the same rules as in L_OZ_LIST.
            Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
            For ii = 0 To (dtKABPOS.Rows.Count - 1)
                If dtKABPOS.Rows.Count < 50 Then
                    i = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    i = ii Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    i = ii Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    i = ii Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    i = ii Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    i = ii Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    i = ii Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    i = ii Mod 500
                Else
                    i = ii Mod 1000
                End If

                If i = 0 And ii > 0 Then
                    UPB.PerformStep()
                    Call iBS_SetStatusText("Einlesen der Positionen ['" & ii & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If
                Dim s_stft As String = iBSStr(dtKABPOS.Rows(ii).Item("OZ"))
                Try


                    drPOS = dtPOS.NewRow
                    Call KAS113_LSHIFT(s_stft, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    drPOS.Item("DOZ") = G_DROZ
                    drPOS.Item("OZ_") = dtKABPOS.Rows(ii).Item("OZ")
                    drPOS.Item("TEX") = iBSStr(dtKABPOS.Rows(ii).Item("TEXT")).Trim & vbCr & iBSStr(dtKABPOS.Rows(ii).Item("LANG")).Trim
                    drPOS.Item("MEN") = iBSDec(dtKABPOS.Rows(ii).Item("LV_MENGE")).ToString("###,###,##0.000")
                    If drPOS.Item("MEN") = "0,000" Then : drPOS.Item("MEN") = "" : End If
                    drPOS.Item("ME_") = iBSStr(dtKABPOS.Rows(ii).Item("DIM")).Trim
                    drPOS.Item("ALL") = drPOS.Item("TEX") & drPOS.Item("MEN") & drPOS.Item("ME_")
                    dtPOS.Rows.Add(drPOS)
                Catch ex As Exception

                End Try


                Dim ss As String

                ' Builds the grid label ss. Stage rows show their text only; positions are
                ' prefixed with [unit] when DIM is set and with a price block when EP_FAK is not
                ' zero.
                If iBSBool(dtKABPOS.Rows(ii).Item("KZ_STUFE")) Then
                    ss = iBSStr(dtKABPOS.Rows(ii).Item("TEXT")).Trim.Replace(vbCrLf, " ")

                Else

                    If iBSStr(dtKABPOS.Rows(ii).Item("DIM")).Trim = "" Then
                        ss = iBSStr(dtKABPOS.Rows(ii).Item("TEXT")).Trim.Replace(vbCrLf, " ")

                    Else
                        ss = "[" & iBSStr(dtKABPOS.Rows(ii).Item("DIM")).Trim & "] · " & iBSStr(dtKABPOS.Rows(ii).Item("TEXT")).Trim.Replace(vbCrLf, " ")

                    End If

                    If iBSDec(dtKABPOS.Rows(ii).Item("EP_FAK")) <> 0 Then
                        If iBSDec(dtKABPOS.Rows(ii).Item("PROZENT")) = 0 Then
                            ' For example, with DIM "m2", TEXT "Estrich" and EP_FAK 12.5 at
                            ' PROZENT 0, ss becomes "[12,50 €] · [m2] · Estrich" under a
                            ' comma-decimal culture.
                            ss = "[" & iBSDec(dtKABPOS.Rows(ii).Item("EP_FAK")).ToString("###,###,##0.00") & " €] · " & ss
                        Else
                            ss = "[" & iBSDec(dtKABPOS.Rows(ii).Item("EP_FAK")).ToString("###,###,##0.00") & " €]" & "[" & iBSDec(dtKABPOS.Rows(ii).Item("PROZENT")).ToString("##0.00") & " %] · " & ss
                        End If
                    End If


                End If

                Call KAS113_LSHIFT(s_stft, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                Dim par As String = ""
                Dim nep As String

                ' Only rows that split into a position part get a type tag; a non-empty tag is put
                ' in front of the label.
                If Not G_POS = "" Then
                    If iBSStr(dtKABPOS.Rows(ii).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(ii).Item("POSART")) = 1 Then
                    Else
                        Call L_LESE_PA(iBSStr(dtKABPOS.Rows(ii).Item("POSART")).Trim, par)
                        If par <> "" Then
                            ss = par & " · " & ss
                        End If

                    End If
                End If

                nep = G_DROZ & " · " & ss

                ' A position is keyed by G_ST1 for its parent and by G_POS, plus "_" and G_IND
                ' when an index exists. Rows with neither G_POS nor G_ST1 are left out of the
                ' tree.
                If G_POS <> "" Then
                    If G_IND = Nothing Then
                        dtSourceTable2.Rows.Add(G_ST1, G_POS, nep, s_stft)
                    Else
                        dtSourceTable2.Rows.Add(G_ST1, G_POS & "_" & G_IND, nep, s_stft)
                    End If
                    iSTFEHLER = 0
                ElseIf G_ST1 <> "" Then
                    dtSourceTable1.Rows.Add(G_ST1, nep, s_stft)
                    iSTFEHLER = 0

                End If


                If LEPO = "" And G_POS <> "" Then
                    LEPO = iBSStr(dtKABPOS.Rows(ii).Item("OZ"))
                End If


            Next
            Call iBS_SetStatusText("Positionen aufbereiten aktiv...")


            ' Adding the relation creates a unique constraint on st1.S1 and a foreign key on
            ' pos.S1. A duplicate stage or a position without a stage then throws, and the Catch
            ' below shows the flat list instead.
            Dim parentColumn1 As DataColumn() = {dsSourceData.Tables("st1").Columns("S1")}
            Dim childColumn1 As DataColumn() = {dsSourceData.Tables("pos").Columns("S1")}
            Dim relationS1S0 As New DataRelation("S1_S0", parentColumn1, childColumn1)
            dsSourceData.Relations.Add(relationS1S0)

            OZANZ.DataSource = dsSourceData


            dvPOS = New DataView(dtPOS)
            FIANZ.DataSource = dvPOS
        Catch ex As Exception
            ' Any failure while building or binding the tree falls back to the flat list, which
            ' reads the data again through L_OZ_LESEN.
            Call L_OZ_LIST()
        Finally

        End Try
        Call L_PB_ANZ("AUS", 0)



    End Sub


End Class
