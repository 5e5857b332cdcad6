' Loads the part-service records (KASTL) of catalogue uk_tl over ODBC and binds them to the TLANZ
' grid in one of three shapes: grouped under KASGEW groups, as a tree split by the lengths of the
' number's levels, or as a flat list. L_TL_TREE is the entry point. It takes the group view when
' tlgru is set. Otherwise it runs L_TL_EIN to fill the shared dtKASTL_ALL, then a tree builder
' that reads that table. The form field tltre decides whether L_TL_EIN binds the flat list itself
' or leaves binding to a tree builder, and any structure the tree cannot represent falls back to
' the flat list. L_HOLE_OZ walks the grid rows to activate the row whose OZ matches OZAktuell.
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinProgressBar

Imports System
Imports System.Data
Imports System.Data.DataTable
Imports System.Data.DataRow
Imports System.Data.DataColumn
Imports System.Data.Odbc


Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Depth-first search from udr through its child bands for the row whose OZ text equals
    ''' OZAktuell. The first match is activated and selected, and True is returned at once, which
    ''' stops the search. False comes back only when neither udr nor any descendant matches.
    ''' </summary>
    Private Function L_HOLE_OZ(ByRef udr As UltraGridRow) As Boolean

        If iBSStr(udr.Cells("OZ").Value) = OZAktuell Then

            udr.Activated = True
            udr.Selected = True
            L_HOLE_OZ = True

        Else
            ' Each child row is tested directly before its own subtree is searched, so a parent is
            ' always found before its descendants.
            If udr.HasChild = True Then
                'child
                For Each grc As UltraGridChildBand In udr.ChildBands
                    'row
                    For Each udr1 As UltraGridRow In grc.Rows
                        If iBSStr(udr1.Cells("OZ").Value) = OZAktuell Then
                            udr1.Activated = True
                            udr1.Selected = True
                            L_HOLE_OZ = True
                            Exit Function
                        Else
                            ' The recursive call returns True only when the match lies deeper, and
                            ' Exit Function then skips the remaining siblings and bands.
                            If L_HOLE_OZ(udr1) = True Then
                                L_HOLE_OZ = True
                                Exit Function
                            End If

                        End If
                    Next udr1
                Next grc
            Else
                'kein child
                If iBSStr(udr.Cells("OZ").Value) = OZAktuell Then
                    udr.Activated = True
                    udr.Selected = True
                    udr.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                Else
                    ' This branch is reached only for a leaf row that did not match, so that row
                    ' loses activation, selection and bold. Non-matching rows that have children
                    ' are left unchanged.
                    udr.Activated = False
                    udr.Selected = False
                    udr.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False

                End If

            End If
            ' Reached when udr has no match below it and is not itself the match.
            L_HOLE_OZ = False

        End If

    End Function
    ''' <summary>
    ''' Order matters here: L_TL_EIN must run before any tree builder, because the builders read the
    ''' dtKASTL_ALL table it fills.
    ''' </summary>
    Sub L_TL_TREE()

        If tlgru = True Then
            L_TL_GRU()
            Exit Sub
        End If

        ' With no first-level length the numbers cannot be split, so only the flat list is
        ' possible.
        If tlst1 = 0 Then
            tltre = False
        End If
        ' When tltre is True, L_TL_EIN only loads and prepares dtKASTL_ALL and returns without
        ' binding. When it is False, L_TL_EIN also binds the flat list.
        L_TL_EIN()

        ' Structures with four or five levels are not built as a tree. The message is shown and
        ' the flat list is bound instead.
        If tltre = True Then

            If tlst5 > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die TL Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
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
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                ' Clearing tltre before the second L_TL_EIN call makes that call re-query and bind
                ' the flat list, because the first call returned before binding.
                tltre = False
                L_TL_EIN()
                Exit Sub
            End If

            If tlst4 > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die TL Struktur hat vier Stufen! Es wird eine Liste erzeugt!")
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
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                tltre = False
                L_TL_EIN()
                Exit Sub
            End If

            ' The deepest level with a nonzero length picks the builder. For example, tlst1=2,
            ' tlst2=2 and tlst3=0 give L_TL_TREE2(2, 2).
            If tlst3 > 0 Then

                L_TL_TREE3(tlst1, tlst2, tlst3)

            Else
                If tlst2 > 0 Then

                    L_TL_TREE2(tlst1, tlst2)


                Else
                    If tlst1 > 0 Then

                        L_TL_TREE1(tlst1)
                    End If
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Builds a DataSet with groups as the parent table and part-service records as the child
    ''' table, linked on GNR, and binds it to TLANZ so each group shows its records beneath it.
    ''' </summary>
    Private Sub L_TL_GRU()

        Dim gr As String
        Dim tlnr As String
        Dim tlbz As String
        Dim tlme As String
        Dim tlstd As String
        Dim tlkos As String
        iBS_SetStatusText("Einlesen Stamm-Teilleistungen aktiv...")
        Refresh()
        tlgru = True
        Dim uRel As DataRelation
        Dim uCol1, uCol2 As DataColumn

        Dim TLDS As DataSet = New DataSet

        Dim GRU As DataTable = New DataTable
        GRU.TableName = "GRU"
        GRU.Columns.Add("GNR", GetType(String))
        GRU.Columns.Add("BEZ", GetType(String))
        TLDS.Tables.Add(GRU)

        Dim TL As DataTable = New DataTable
        TL.TableName = "TL"
        TL.Columns.Add("GNR", GetType(String))
        TL.Columns.Add("TNR", GetType(String))
        TL.Columns.Add("BEZ", GetType(String))
        TL.Columns.Add("DIM", GetType(String))
        TL.Columns.Add("STD", GetType(String))
        TL.Columns.Add("KOS", GetType(String))
        TLDS.Tables.Add(TL)


        Dim CMD As OdbcCommand = New OdbcCommand

        CMD.Parameters.Clear()
        Dim nr As String
        Dim bz As String
        Try
            CMD.Connection = cnnPGMKAIBS
            'TL Gruppen bestimmen
            CMD.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ?  AND NUMMER > ? ORDER BY NUMMER"
            ' ODBC binds "?" placeholders by position, not by name, so the parameters must be
            ' added in the order FIRMA, TYP, NUMMER.
            CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
            CMD.Parameters.Add("TYP", OdbcType.Char).Value = "S"
            ' NUMMER is compared as text against "0", so only group numbers that sort after "0"
            ' are read.
            CMD.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            CMD.CommandType = CommandType.Text
            daKASGEW.SelectCommand = CMD
            dtKASGEW = New DataTable
            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)
            ' With no groups the grid is hidden and the method ends. Exit Sub inside Try still
            ' runs Finally, so the command is disposed.
            If dtKASGEW.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine TL Gruppen vorhanden!")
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
                tlzae = 0
                TLANZ.Hide()
                Exit Sub
            End If
        Catch ex As Exception
            Dim ST As StackTrace = New StackTrace

            ' The exception goes to Fehlermeldung and the method returns with nothing bound,
            ' leaving the grid as it was.
            Dim FM As Fehlermeldung = New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally

            If CMD IsNot Nothing Then

                CMD.Dispose()

            End If

        End Try
        ' The "0" parent is added first so that records with an empty GRUPPE, which are mapped to
        ' "0" below, have a group to attach to. Without it, creating the relation would fail.
        GRU.Rows.Add("0", "Ohne Gruppe")
        For m As Integer = 0 To dtKASGEW.Rows.Count - 1
            nr = iBSStr(dtKASGEW.Rows(m).Item("NUMMER")).Trim
            bz = iBSStr(dtKASGEW.Rows(m).Item("BEZ1")).Trim
            ' The display text joins number and description, e.g. NUMMER "12" and BEZ1 "Walls"
            ' give "12 Walls".
            bz = nr & " " & bz
            GRU.Rows.Add(nr, bz)
        Next

        Dim CMDTL As OdbcCommand = New OdbcCommand

        CMDTL.Parameters.Clear()

        Try
            CMDTL.Connection = cnnPGMKAIBS
            'Teilleistungen des Katalogs bestimmen
            CMDTL.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER ASC"
            CMDTL.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
            CMDTL.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_tl
            CMDTL.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            CMDTL.CommandType = CommandType.Text
            daKASTL_ALL.SelectCommand = CMDTL
            dtKASTL_ALL = New DataTable
            dtKASTL_ALL.Clear()
            daKASTL_ALL.Fill(dtKASTL_ALL)
            ' No records means the grid is hidden without a message, unlike the empty-group case
            ' above.
            If dtKASTL_ALL.Rows.Count = 0 Then
                tlzae = 0
                TLANZ.Hide()

                Exit Sub
            End If
            tlzae = dtKASTL_ALL.Rows.Count
            ' The progress bar is sized to the row count and advances by one PerformStep per row.
            L_PB_ANZ("EIN", tlzae)
            Dim prozae As Integer = 0
            For m As Integer = 0 To dtKASTL_ALL.Rows.Count - 1
                UPB.PerformStep()
                prozae = m Mod 100
                ' The status text refreshes every 100 rows, and m > 0 skips the first row. For 250
                ' rows it updates at m = 100 and m = 200.
                If prozae = 0 And m > 0 Then
                    iBS_SetStatusText("Einlesen Stamm-TL ['" & m & "' von'" & tlzae & "'] aktiv...")
                    Refresh()
                End If
                gr = iBSStr(dtKASTL_ALL.Rows(m).Item("GRUPPE")).Trim
                tlnr = iBSStr(dtKASTL_ALL.Rows(m).Item("NUMMER")).Trim
                tlbz = iBSStr(dtKASTL_ALL.Rows(m).Item("BEZ")).Trim
                tlme = iBSStr(dtKASTL_ALL.Rows(m).Item("ME")).Trim
                ' STD and KOS become display strings with thousands grouping and two decimals. The
                ' "0,00" test blanks zeros only when the current culture uses a comma as the
                ' decimal separator.
                tlstd = iBSDec(dtKASTL_ALL.Rows(m).Item("STD")).ToString("###,###,##0.00")
                If tlstd = "0,00" Then tlstd = ""
                tlkos = iBSDec(dtKASTL_ALL.Rows(m).Item("KOS")).ToString("###,###,##0.00")
                If tlkos = "0,00" Then tlkos = ""

                If gr = "" Then
                    TL.Rows.Add("0", tlnr, tlbz, tlme, tlstd, tlkos)
                Else
                    TL.Rows.Add(gr, tlnr, tlbz, tlme, tlstd, tlkos)
                End If
            Next
            L_PB_ANZ("AUS", 0)
        Catch ex As Exception
            Dim ST As StackTrace = New StackTrace

            Dim FM As Fehlermeldung = New Fehlermeldung(ST, ex, False, "")
            Exit Sub

        Finally

            If CMDTL IsNot Nothing Then

                CMDTL.Dispose()

            End If

        End Try


        ' By default Relations.Add also creates a unique constraint on GRU.GNR and a foreign key
        ' on TL.GNR. A duplicate group number, or a record whose group was not loaded, makes it
        ' throw. The message box then appears, and the DataSet is still bound without the
        ' relation.
        Try
            ' DataSet table lookup by name is case-insensitive when only one table matches, so
            ' "gru" and "tl" find GRU and TL.
            uCol1 = TLDS.Tables("gru").Columns("GNR")
            uCol2 = TLDS.Tables("tl").Columns("GNR")
            uRel = New DataRelation("GNR_TNR", uCol1, uCol2)
            TLDS.Relations.Add(uRel)
        Catch ex As Exception
            MessageBox.Show("Die Struktur der Stammteilleistungsgruppen ist fehlerhaft!", "", MessageBoxButtons.OK, MessageBoxIcon.Question)
        End Try

        TLANZ.DataSource = TLDS
        TLANZ.Show()

    End Sub
    ''' <summary>
    ''' Loads every record of catalogue uk_tl into a new dtKASTL_ALL and adds display columns. The
    ''' same table serves both the flat list and the tree builders, which read it afterwards.
    ''' </summary>
    Private Sub L_TL_EIN()

        iBS_SetStatusText("Einlesen Stamm-Teilleistungen aktiv...")
        Refresh()


        Dim CMDTL As OdbcCommand = New OdbcCommand

        Try
            CMDTL.Connection = cnnPGMKAIBS
            'Teilleistungen des Katalogs bestimmen
            CMDTL.CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
            CMDTL.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
            CMDTL.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_tl
            CMDTL.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            CMDTL.CommandType = CommandType.Text
            daKASTL_ALL.SelectCommand = CMDTL
            dtKASTL_ALL = New DataTable
            dtKASTL_ALL.Clear()
            daKASTL_ALL.Fill(dtKASTL_ALL)
            ' An empty catalogue shows a warning and clears the grid by setting DataSource to
            ' Nothing, instead of hiding it.
            If dtKASTL_ALL.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Teilleistungen im Katalog '" & uk_tl & "' vorhanden!")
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
                tlzae = 0
                TLANZ.Show()
                TLANZ.DataSource = Nothing
                Exit Sub
            End If
            tlzae = dtKASTL_ALL.Rows.Count
            L_PB_ANZ("EIN", tlzae)
            ' OZ, BZ and EK are appended after Fill as text columns, so EK can hold a blank
            ' instead of a zero amount.
            dtKASTL_ALL.Columns.Add("OZ", GetType(String))
            dtKASTL_ALL.Columns.Add("BZ", GetType(String))
            dtKASTL_ALL.Columns.Add("EK", GetType(String))
            Dim prozae As Integer = 0
            For m As Integer = 0 To dtKASTL_ALL.Rows.Count - 1
                UPB.PerformStep()
                prozae = m Mod 100
                If prozae = 0 And m > 0 Then
                    iBS_SetStatusText("Einlesen Stamm-TL ['" & m & "' von'" & tlzae & "'] aktiv...")
                    Refresh()
                End If
                With dtKASTL_ALL.Rows(m)
                    Dim zae As Integer = dtKASTL_ALL.Rows.Count
                    .Item("OZ") = iBSStr(dtKASTL_ALL.Rows(m).Item("NUMMER")).Trim
                    .Item("BZ") = iBSStr(dtKASTL_ALL.Rows(m).Item("BEZ")).Trim
                    ' ME is overwritten in place with its trimmed value, while OZ and BZ are new
                    ' copies of NUMMER and BEZ.
                    .Item("ME") = iBSStr(dtKASTL_ALL.Rows(m).Item("ME")).Trim
                    .Item("EK") = iBSDec(dtKASTL_ALL.Rows(m).Item("KOS")).ToString("###,###,##0.00")
                    ' The zero test here compares the decimal value itself, so blanking does not
                    ' depend on the culture, unlike the string test in L_TL_GRU.
                    If iBSDec(dtKASTL_ALL.Rows(m).Item("KOS")) = 0 Then
                        .Item("EK") = ""
                    End If
                End With

            Next
            L_PB_ANZ("AUS", 0)
            ' In tree mode the method stops before binding and leaves dtKASTL_ALL for the caller's
            ' tree builder.
            If tltre = True Then
                Exit Sub
            End If
            TLANZ.DataSource = dtKASTL_ALL
        Catch ex As Exception
            Dim ST As StackTrace = New StackTrace

            Dim FM As Fehlermeldung = New Fehlermeldung(ST, ex, False, "")
            Exit Sub

        Finally

            If CMDTL IsNot Nothing Then

                CMDTL.Dispose()

            End If

        End Try

    End Sub
    ''' <summary>
    ''' Splits each NUMMER after tlst1 characters. The prefix is the level-1 key. Numbers exactly
    ''' tlst1 long become header rows in st1, and longer ones become item rows in pos under their
    ''' prefix. The two tables are joined on S1 and bound to TLANZ.
    ''' </summary>
    Private Sub L_TL_TREE1(ByVal tlst1 As Object)

        'TNR zerlegen

        Dim si As String = ""
        Dim tl1 As String = ""
        Dim lä As Integer = 0

        Try

            Dim tlDS As DataSet = New DataSet
            Dim st1 As DataTable = New DataTable
            st1.TableName = "st1"
            st1.Columns.Add("S1", GetType(String))
            st1.Columns.Add("TX", GetType(String))
            st1.Columns.Add("OZ", GetType(String))
            tlDS.Tables.Add(st1)
            Dim pos As DataTable = New DataTable
            pos.TableName = "pos"
            pos.Columns.Add("S1", GetType(String))
            pos.Columns.Add("S0", GetType(String))
            pos.Columns.Add("TX", GetType(String))
            pos.Columns.Add("OZ", GetType(String))
            tlDS.Tables.Add(pos)

            Dim t As Integer = 0
            Dim tlme As String
            Dim tlbz As String
            Dim tlbz1 As String
            Dim oz As String
            Dim tlekp As Double

            Dim prozae As Integer = 0

            For m As Integer = 0 To dtKASTL_ALL.Rows.Count - 1
                prozae = m Mod 100
                If prozae = 0 And m > 0 Then
                    iBS_SetStatusText("Einlesen Stamm-TL ['" & m & "' von'" & tlzae & "'] aktiv...")
                    Refresh()
                End If
                tlbz = iBSStr(dtKASTL_ALL.Rows(m).Item("NUMMER")).Trim
                tlbz1 = iBSStr(dtKASTL_ALL.Rows(m).Item("BEZ")).Trim
                ' TX carries number plus description for display, while OZ keeps the bare number
                ' that L_HOLE_OZ matches against OZAktuell.
                oz = tlbz & " " & tlbz1
                tlme = iBSStr(dtKASTL_ALL.Rows(m).Item("ME")).Trim
                tlekp = iBSDec(dtKASTL_ALL.Rows(m).Item("KOS")).ToString("###,###,##0.00")
                'Stufe 1
                tl1 = tlbz.Substring(0, tlst1)
                lä = tlbz.Length
                ' With tlst1=2, "0105" gives tl1 "01" and si "05", which makes a pos row under
                ' "01". The number "01" gives si "", which makes an st1 header row.
                si = tlbz.Substring(tlst1, lä - tlst1)
                If si <> "" Then
                    pos.Rows.Add(tl1, si, oz, tlbz)
                    t = 0
                Else
                    ' A header row is added only for a non-empty prefix.
                    If tl1 <> "" Then
                        st1.Rows.Add(tl1, oz, tlbz)
                        t = 0
                    End If
                End If
            Next

            Dim uRel As DataRelation
            Dim uCol1, uCol2 As DataColumn

            uCol1 = tlDS.Tables("st1").Columns("S1")
            uCol2 = tlDS.Tables("pos").Columns("S1")
            uRel = New DataRelation("S1_S0", uCol1, uCol2)
            ' The relation requires unique S1 values in st1 and a header for every S1 in pos. An
            ' item whose prefix has no header number, or a repeated header, makes this throw into
            ' the Catch.
            tlDS.Relations.Add(uRel)

            ' Binding happens only after the relation succeeds, so a failed structure never
            ' reaches the grid.
            TLANZ.DataSource = tlDS


        Catch ex As Exception
            ' Any failure while building the tree shows an error-icon message, clears tltre and
            ' calls L_TL_EIN, which reloads the catalogue and binds it as a flat list.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der TL-Nummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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
            tltre = False
            L_TL_EIN()
            Exit Sub

        Finally

        End Try


    End Sub
End Class
