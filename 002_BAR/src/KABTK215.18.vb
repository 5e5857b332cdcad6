' Turns the rows of dtKABPOS into two views of the same positions. One is a flat list in dtPOS,
' shown through dvPOS in FIANZ. The other is a five-table DataSet for OZANZ, in which headings of
' levels st4 to st1 and the positions are chained by DataRelations. Each row's OZ is split by
' KAS113.KAS113_LSHIFT into the shared G_ fields, whose values decide which table the row lands in
' and what label it gets. A Fehlstufe counter records how many levels below the last heading still
' have no row, so placeholder rows can be added before a deeper row needs a parent. If anything in
' the build throws, L_OZ_LIST is called instead.
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports GL
Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Laufzeitvariable"
#End Region


    ''' <summary>
    ''' Reads dtKABPOS strictly in row order, so a heading must come before the rows under it; the
    ''' gap filling only knows the most recent heading seen.
    ''' </summary>
    Private Sub L_OZ_TREE4()
        Try
            Dim ds As New DataSet
            ' Each level table repeats the keys of every level above it, so the relations built
            ' after the loop can join on composite keys; TX is the label shown and OZ the raw
            ' ordinal number.
            Dim dt4 As New DataTable : dt4.TableName = "st4"
            dt4.Columns.Add("S4", GetType(String))
            dt4.Columns.Add("TX", GetType(String))
            dt4.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt4)
            Dim dt3 As New DataTable : dt3.TableName = "st3"
            dt3.Columns.Add("S4", GetType(String))
            dt3.Columns.Add("S3", GetType(String))
            dt3.Columns.Add("TX", GetType(String))
            dt3.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt3)
            Dim dt2 As New DataTable : dt2.TableName = "st2"
            dt2.Columns.Add("S4", GetType(String))
            dt2.Columns.Add("S3", GetType(String))
            dt2.Columns.Add("S2", GetType(String))
            dt2.Columns.Add("TX", GetType(String))
            dt2.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt2)
            Dim dt1 As New DataTable : dt1.TableName = "st1"
            dt1.Columns.Add("S4", GetType(String))
            dt1.Columns.Add("S3", GetType(String))
            dt1.Columns.Add("S2", GetType(String))
            dt1.Columns.Add("S1", GetType(String))
            dt1.Columns.Add("TX", GetType(String))
            dt1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dt1)
            Dim dtPositionen As New DataTable : dtPositionen.TableName = "pos"
            dtPositionen.Columns.Add("S4", GetType(String))
            dtPositionen.Columns.Add("S3", GetType(String))
            dtPositionen.Columns.Add("S2", GetType(String))
            dtPositionen.Columns.Add("S1", GetType(String))
            dtPositionen.Columns.Add("S0", GetType(String))
            dtPositionen.Columns.Add("TX", GetType(String))
            dtPositionen.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtPositionen)

            Dim I As Integer
            ' Holds 3 after an st4 heading, 2 after st3, 1 after st2 and 0 after st1 or a
            ' position, i.e. the number of levels still missing below the last heading.
            Dim Fehlstufe As Integer = 0

            ' dtPOS is rebuilt on every call; ALL joins text, quantity and unit into one string
            ' per row.
            dtPOS = New DataTable
            dtPOS.Columns.Add("DOZ", GetType(String))
            dtPOS.Columns.Add("OZ_", GetType(String))
            dtPOS.Columns.Add("TEX", GetType(String))
            dtPOS.Columns.Add("MEN", GetType(String))
            dtPOS.Columns.Add("ME_", GetType(String))
            dtPOS.Columns.Add("ALL", GetType(String))

            For az As Integer = 0 To dtKABPOS.Rows.Count - 1
                ' The step interval grows with the row count, e.g. 80 rows step at 10, 20 … 70 and
                ' 250 rows at 50, 100, 150, 200; az > 0 skips the first row, where the remainder
                ' is also 0.
                If dtKABPOS.Rows.Count < 100 Then
                    I = az Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    I = az Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    I = az Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    I = az Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    I = az Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    I = az Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    I = az Mod 500
                Else
                    I = az Mod 1000
                End If
                If I = 0 And az > 0 Then UPB.PerformStep() : iBS_SetStatusText("Einlesen der Positionen ['" & az & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...") : Me.Refresh()

                Dim OZ As String = GLModule.iBSStr(dtKABPOS.Rows(az).Item("OZ"))
                Dim TX As String = GLModule.iBSStr(dtKABPOS.Rows(az).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                ' A failure while building the flat row only leaves that row out of dtPOS; the
                ' tree part below still runs for it.
                Try
                    drPOS = dtPOS.NewRow
                    ' Fills the G_ fields from OZ through its by-reference arguments; G_DROZ
                    ' becomes the displayed ordinal number.
                    KAS113.KAS113_LSHIFT(OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    drPOS.Item("DOZ") = G_DROZ
                    drPOS.Item("OZ_") = dtKABPOS.Rows(az).Item("OZ")
                    drPOS.Item("TEX") = GLModule.iBSStr(dtKABPOS.Rows(az).Item("TEXT")).Trim() & Chr(13) & GLModule.iBSStr(dtKABPOS.Rows(az).Item("LANG")).Trim()
                    drPOS.Item("MEN") = GLModule.iBSDec(dtKABPOS.Rows(az).Item("LV_MENGE")).ToString("###,###,##0.000")
                    ' The compared text has a comma decimal separator, so under a culture that
                    ' formats zero as 0,000 a zero quantity shows as empty instead.
                    If drPOS.Item("MEN") = "0,000" Then drPOS.Item("MEN") = ""
                    drPOS.Item("ME_") = GLModule.iBSStr(dtKABPOS.Rows(az).Item("DIM")).Trim
                    drPOS.Item("ALL") = drPOS.Item("TEX") & drPOS.Item("MEN") & drPOS.Item("ME_")
                    dtPOS.Rows.Add(drPOS)
                Catch ex As Exception

                End Try
                ' The DRUCK_OZ prefix is added only after the flat row is built, so it appears in
                ' the tree label alone.
                If GLModule.iBSStr(dtKABPOS.Rows(az).Item("DRUCK_OZ")).Trim <> "" Then TX = "[" & GLModule.iBSStr(dtKABPOS.Rows(az).Item("DRUCK_OZ")).Trim & "] " & TX
                KAS113.KAS113_LSHIFT(OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                Dim tx4 As String
                ' An empty G_POS marks a heading row, which is labelled with just the ordinal
                ' number and text.
                If G_POS = "" Then
                    tx4 = G_DROZ & " " & TX
                Else
                    tx4 = Nothing
                    Dim LV As String
                    If GLModule.iBSDec(dtKABPOS.Rows(az).Item("LV_MENGE")) = 0 Then
                        LV = ""
                    Else
                        LV = ("[" & GLModule.iBSDec(dtKABPOS.Rows(az).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & GLModule.iBSStr(dtKABPOS.Rows(az).Item("DIM")).Trim & "]")
                    End If
                    Dim EP As String
                    ' EP_ZIEL wins over EP_KAL; a price only appears when one of them is nonzero.
                    If GLModule.iBSDec(dtKABPOS.Rows(az).Item("EP_ZIEL")) <> 0 Then
                        EP = ("[" & GLModule.iBSDec(dtKABPOS.Rows(az).Item("EP_ZIEL")).ToString("###,###,##0.00") & " €]")
                    ElseIf GLModule.iBSDec(dtKABPOS.Rows(az).Item("EP_KAL")) <> 0 Then
                        EP = ("[" & GLModule.iBSDec(dtKABPOS.Rows(az).Item("EP_KAL")).ToString("###,###,##0.00") & " €]")
                    Else
                        EP = ""
                    End If
                    Dim PA As String = ""
                    ' Kind "N" or 1 gets no marker; for any other kind the text from L_LESE_PA, if
                    ' non-empty, is put in front of the quantity part.
                    If GLModule.iBSStr(dtKABPOS.Rows(az).Item("POSART")).Trim = "N" Or GLModule.iBSInt(dtKABPOS.Rows(az).Item("POSART")) = 1 Then
                    Else
                        L_LESE_PA(GLModule.iBSStr(dtKABPOS.Rows(az).Item("POSART")).Trim, PA)
                        If PA = "" Then
                        Else
                            If LV = "" Then
                                LV = PA
                            Else
                                LV = PA & LV
                            End If
                        End If
                    End If
                    ' Empty parts are left out with their separators, e.g. quantity 12.5 m and
                    ' EP_KAL 3.2 with no EP_ZIEL give "DROZ · [12,500 m] · [3,20 €] · TX" under a
                    ' comma culture.
                    If EP <> "" And LV <> "" Then
                        tx4 = G_DROZ & " · " & LV & " · " & EP & " · " & TX
                    ElseIf EP <> "" Then
                        tx4 = G_DROZ & " · " & EP & " · " & TX
                    ElseIf LV <> "" Then
                        tx4 = G_DROZ & " · " & LV & " · " & TX
                    Else
                        tx4 = G_DROZ & " · " & TX
                    End If
                End If
                If G_POS <> "" Then
                    If Fehlstufe = 3 Then
                        dt3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        dt2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If Fehlstufe = 2 Then
                        dt2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dt1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If Fehlstufe = 1 Then
                        dt1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    ' In VB a String compared with Nothing is also equal when empty, so only a
                    ' non-empty index is appended as POS_IND.
                    If G_IND = Nothing Then
                        dtPositionen.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS, tx4, OZ)
                    Else
                        dtPositionen.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, tx4, OZ)
                    End If

                    ' The position closes any gap, so a following position under the same st1 adds
                    ' no more placeholders.
                    Fehlstufe = 0
                ElseIf G_ST1 <> "" Then
                    ' A missing st2, or a missing st3 and st2 after a bare st4 heading, is
                    ' filled here.
                    If Fehlstufe = 3 Then dt3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                    ' Fehlstufe 1 needs nothing here, because this st1 row itself is the missing
                    ' level.
                    If Fehlstufe >= 2 Then dt2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                    dt1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, tx4, OZ)
                    Fehlstufe = 0
                ElseIf G_ST2 <> "" Then
                    If Fehlstufe = 3 Then dt3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                    ' Leaves one level open, since st1 is still missing below this st2 heading.
                    dt2.Rows.Add(G_ST4, G_ST3, G_ST2, tx4, OZ)
                    Fehlstufe = 1
                ElseIf G_ST3 <> "" Then
                    dt3.Rows.Add(G_ST4, G_ST3, tx4, OZ)
                    Fehlstufe = 2
                ElseIf G_ST4 <> "" Then
                    dt4.Rows.Add(G_ST4, tx4, OZ)
                    Fehlstufe = 3
                End If
                ' Keeps the OZ of the first row that is not flagged as a level heading; once set
                ' it is not overwritten within this call.
                If LEPO = "" And GLModule.iBSBool(dtKABPOS.Rows(az).Item("KZ_STUFE")) = False Then LEPO = GLModule.iBSStr(dtKABPOS.Rows(az).Item("OZ"))
            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            ' These relations create constraints by default, so adding them throws when a parent
            ' key is duplicated or a child row has no parent; the outer Catch then switches to
            ' L_OZ_LIST.
            Dim rel4 As New DataRelation("S4_S3", New DataColumn() {ds.Tables("st4").Columns("S4")}, New DataColumn() {ds.Tables("st3").Columns("S4")})
            ds.Relations.Add(rel4)
            Dim rel3 As New DataRelation("S3_S2", New DataColumn() {ds.Tables("st3").Columns("S4"), ds.Tables("st3").Columns("S3")}, New DataColumn() {ds.Tables("st2").Columns("S4"), ds.Tables("st2").Columns("S3")})
            ds.Relations.Add(rel3)
            Dim rel2 As New DataRelation("S2_S1", New DataColumn() {ds.Tables("st2").Columns("S4"), ds.Tables("st2").Columns("S3"), ds.Tables("st2").Columns("S2")}, New DataColumn() {ds.Tables("st1").Columns("S4"), ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2")})
            ds.Relations.Add(rel2)
            Dim rel As New DataRelation("S1_S0", New DataColumn() {ds.Tables("st1").Columns("S4"), ds.Tables("st1").Columns("S3"), ds.Tables("st1").Columns("S2"), ds.Tables("st1").Columns("S1")}, New DataColumn() {ds.Tables("pos").Columns("S4"), ds.Tables("pos").Columns("S3"), ds.Tables("pos").Columns("S2"), ds.Tables("pos").Columns("S1")})
            ds.Relations.Add(rel)

            ' Binding the whole DataSet hands over all five tables together with their relations.
            OZANZ.DataSource = ds
            'Anzeigen Positionen
            dvPOS = New DataView(dtPOS)
            ' FIANZ gets a DataView over dtPOS, so filtering and sorting act on dvPOS without
            ' changing dtPOS.
            FIANZ.DataSource = dvPOS

        Catch ex As Exception
            ' Any failure, including a relation rejected by its constraints, ends the tree build
            ' and falls back to L_OZ_LIST.
            L_OZ_LIST()
        Finally
        End Try
    End Sub

End Class
