' Turns the rows of dtKABPOS into a five-level outline tree (st4, st3, st2, st1 and pos tables
' joined by relations) and a flat position list. The tree is bound to OZANZ and the flat list,
' through dvPOS, to FIANZ. For each row, KAS113_LSHIFT splits the OZ into the shared G_ fields,
' and those fields decide which level table receives the row. The iLS counter carries state from
' one row to the next so that placeholder "Fehlstufe" rows can be added for skipped levels. If
' anything fails outside the per-row Try, L_OZ_LIST is called instead.
Option Strict Off
Option Explicit On

Imports iBS.Appl.iBS_Application
Imports iBS.Base.BaseApplication
Imports iBS
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Partial Class KABEN220
    Inherits iBSForm

    '****************************************************************************************
    Private Sub L_OZ_TREE4()

        Try
            ' Each deeper table repeats all of its parents' key columns, so the relations added
            ' after the loop can match on composite keys; TX holds the display text, and OZ holds
            ' either the source OZ or the marker "Fehlstufe".
            Dim dsOZY As New DataSet
            Dim dtOZySt4 As DataTable
            Dim dtOZySt3 As DataTable
            Dim dtOZySt2 As DataTable
            Dim dtOZySt1 As DataTable
            Dim dtOZyPos As DataTable
            ' ozyst4 is the row text with its prefixes, ozyst3 the finished tree label, and ozYpos
            ' the raw OZ that is stored in the OZ column.
            Dim ozyst4 As String
            Dim ozyst3 As String
            Dim ozYpos As String

            dtOZySt4 = New DataTable
            dtOZySt4.TableName = "st4"
            dtOZySt4.Columns.Add("S4", GetType(String))
            dtOZySt4.Columns.Add("TX", GetType(String))
            dtOZySt4.Columns.Add("OZ", GetType(String))
            dsOZY.Tables.Add(dtOZySt4)

            dtOZySt3 = New DataTable
            dtOZySt3.TableName = "st3"
            dtOZySt3.Columns.Add("S4", GetType(String))
            dtOZySt3.Columns.Add("S3", GetType(String))
            dtOZySt3.Columns.Add("TX", GetType(String))
            dtOZySt3.Columns.Add("OZ", GetType(String))
            dsOZY.Tables.Add(dtOZySt3)

            dtOZySt2 = New DataTable
            dtOZySt2.TableName = "st2"
            dtOZySt2.Columns.Add("S4", GetType(String))
            dtOZySt2.Columns.Add("S3", GetType(String))
            dtOZySt2.Columns.Add("S2", GetType(String))
            dtOZySt2.Columns.Add("TX", GetType(String))
            dtOZySt2.Columns.Add("OZ", GetType(String))
            dsOZY.Tables.Add(dtOZySt2)

            dtOZySt1 = New DataTable
            dtOZySt1.TableName = "st1"
            dtOZySt1.Columns.Add("S4", GetType(String))
            dtOZySt1.Columns.Add("S3", GetType(String))
            dtOZySt1.Columns.Add("S2", GetType(String))
            dtOZySt1.Columns.Add("S1", GetType(String))
            dtOZySt1.Columns.Add("TX", GetType(String))
            dtOZySt1.Columns.Add("OZ", GetType(String))
            dsOZY.Tables.Add(dtOZySt1)

            dtOZyPos = New DataTable
            dtOZyPos.TableName = "pos"
            dtOZyPos.Columns.Add("S4", GetType(String))
            dtOZyPos.Columns.Add("S3", GetType(String))
            dtOZyPos.Columns.Add("S2", GetType(String))
            dtOZyPos.Columns.Add("S1", GetType(String))
            dtOZyPos.Columns.Add("S0", GetType(String))
            dtOZyPos.Columns.Add("TX", GetType(String))
            dtOZyPos.Columns.Add("OZ", GetType(String))
            dsOZY.Tables.Add(dtOZyPos)

            Dim i As Integer
            Dim zci As Integer
            ' iLS counts the levels still open below the last heading row: 3 after an st4 heading,
            ' 2 after st3, 1 after st2, and 0 after an st1 heading or a position.
            Dim iLS As Integer = 0

            ' dtPOS is rebuilt on every call and holds one row per source row that converts
            ' without error, independent of the tree.
            dtPOS = New DataTable
            dtPOS.Columns.Add("DOZ", GetType(String))    'Gekürzte OZ
            dtPOS.Columns.Add("OZ_", GetType(String))    'OZ-String
            dtPOS.Columns.Add("TEX", GetType(String))    'TEXT
            dtPOS.Columns.Add("MEN", GetType(String))
            dtPOS.Columns.Add("ME_", GetType(String))
            dtPOS.Columns.Add("ALL", GetType(String))

            'Upgrade Statusleiste
            Call iBS_SetStatusText("Aufbereiten der Positionen aktiv...")
            Me.Refresh()


            Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            For zci = 0 To dtKABPOS.Rows.Count - 1
                ' The step interval grows with the row count; with 750 rows, i is zci Mod 100, so
                ' the step fires at zci 100, 200 … 700, which is seven times. Below 50 rows i is
                ' always 0, so the step fires on every row after the first.
                If dtKABPOS.Rows.Count < 50 Then
                    i = 0
                Else
                    If dtKABPOS.Rows.Count < 100 Then
                        i = zci Mod 10
                    Else
                        If dtKABPOS.Rows.Count < 500 Then
                            i = zci Mod 50
                        Else
                            If dtKABPOS.Rows.Count < 1000 Then
                                i = zci Mod 100
                            Else
                                If dtKABPOS.Rows.Count < 2000 Then
                                    i = zci Mod 200
                                Else
                                    If dtKABPOS.Rows.Count < 3000 Then
                                        i = zci Mod 300
                                    Else
                                        If dtKABPOS.Rows.Count < 4000 Then
                                            i = zci Mod 400
                                        Else
                                            If dtKABPOS.Rows.Count < 5000 Then
                                                i = zci Mod 500
                                            Else
                                                i = zci Mod 1000
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                If i = 0 And zci > 0 Then
                    ' The zci > 0 check keeps the first row from stepping, and the status text
                    ' shows the zero-based index zci against the total.
                    UPB.PerformStep()
                    'Upgrade Statusleiste
                    Call iBS_SetStatusText("Aufbereiten der Positionen ['" & zci & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If


                ozYpos = GL.GLModule.iBSStr(dtKABPOS.Rows(zci)("OZ"))
                ' Line breaks in TEXT become spaces so the tree label stays on one line.
                ozyst4 = Trim(GL.GLModule.iBSStr(dtKABPOS.Rows(zci)("TEXT"))).Replace(vbCrLf, " ")
                '*******************************************************************************************************
                Try


                    ' Errors here are swallowed, so a row that fails is left out of dtPOS but is
                    ' still placed in the tree below; drPOS is a form-level field that is replaced
                    ' on each iteration.
                    drPOS = dtPOS.NewRow
                    ' KAS113_LSHIFT fills the shared G_ fields from ozYpos; only G_DROZ is read
                    ' from them here.
                    Call KAS113_LSHIFT(ozYpos, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    drPOS("DOZ") = G_DROZ
                    drPOS("OZ_") = dtKABPOS.Rows(zci)("OZ")
                    ' TEX joins the short text and the long text with a carriage return.
                    drPOS("TEX") = Trim(GL.GLModule.iBSStr(dtKABPOS.Rows(zci)("TEXT"))) & Chr(13) & GL.GLModule.iBSStr(dtKABPOS.Rows(zci)("LANG")).Trim
                    drPOS("MEN") = GL.GLModule.iBSDec(dtKABPOS.Rows(zci)("LV_MENGE")).ToString("###,###,##0.000")
                    ' The check compares formatted text, so it blanks a zero quantity only where
                    ' the culture formats zero as "0,000".
                    If drPOS("MEN") = "0,000" Then drPOS("MEN") = ""
                    drPOS("ME_") = Trim(GL.GLModule.iBSStr(dtKABPOS.Rows(zci)("DIM")))
                    ' ALL concatenates text, quantity and unit into a single column.
                    drPOS("ALL") = drPOS("TEX") & drPOS("MEN") & drPOS("ME_")
                    dtPOS.Rows.Add(drPOS)
                    '*******************************************************************************************************
                Catch ex As Exception

                End Try

                If Not GL.GLModule.iBSStr(dtKABPOS.Rows(zci)("DRUCK_OZ")).Trim = "" Then
                    ' The DRUCK_OZ prefix is added before the EFB marker, so a row with both reads
                    ' "[EFB]·[x] text".
                    ozyst4 = "[" & GL.GLModule.iBSStr(dtKABPOS.Rows(zci)("DRUCK_OZ")).Trim & "] " & ozyst4
                End If

                If GL.GLModule.iBSBool(dtKABPOS.Rows(zci)("KZ_WIEVOR")) Then
                    ozyst4 = "[EFB]" & Chr(183) & ozyst4
                End If

                ' This call sets G_DROZ, G_POS, G_IND and G_ST1 to G_ST4, which the label building
                ' and the level routing below read.
                Call KAS113_LSHIFT(ozYpos, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ozyst3 = G_DROZ & " " & ozyst4
                If G_POS = "" Then
                    ozyst3 = G_DROZ & " " & ozyst4
                Else
                    ' The label of a position row is the shortened OZ followed by the non-empty
                    ' parts among quantity and price, each separated by Chr(183), and ends with
                    ' the text.
                    ozyst3 = Nothing
                    Dim LVME As String
                    Dim EPPR As String
                    Dim POAR As String
                    'Menge
                    If GL.GLModule.iBSDec(dtKABPOS.Rows(zci)("LV_MENGE")) = 0 Then
                        LVME = ""
                    Else
                        LVME = "[" & GL.GLModule.iBSDec(dtKABPOS.Rows(zci)("LV_MENGE")).ToString("###,###,##0.000") & " " & Trim(GL.GLModule.iBSStr(dtKABPOS.Rows(zci)("DIM"))) & "]"
                    End If
                    'Einheitspreis
                    If GL.GLModule.iBSDec(dtKABPOS.Rows(zci)("EP_ZIEL")) <> 0 Then        '-Preis
                        ' EP_ZIEL is used whenever it is non-zero; EP_KAL is only the fallback,
                        ' and when both are zero there is no price part.
                        EPPR = "[" & GL.GLModule.iBSDec(dtKABPOS.Rows(zci)("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    Else
                        If GL.GLModule.iBSDec(dtKABPOS.Rows(zci)("EP_KAL")) <> 0 Then    '-Preis
                            EPPR = "[" & GL.GLModule.iBSDec(dtKABPOS.Rows(zci)("EP_KAL")).ToString("###,###,##0.00") & " €]"
                        Else
                            EPPR = ""
                        End If
                    End If
                    POAR = ""
                    ' Position type "N", or a value converting to 1, gets no type label.
                    If (Trim(GL.GLModule.iBSStr(dtKABPOS.Rows(zci)("POSART"))) = "N" Or GL.GLModule.iBSInt(dtKABPOS.Rows(zci)("POSART")) = 1) Then

                    Else
                        ' When POAR is non-empty after this call, it is placed directly in front
                        ' of the quantity part, or becomes the quantity part if there is no
                        ' quantity.
                        Call L_LESE_PA(Trim(GL.GLModule.iBSStr(dtKABPOS.Rows(zci)("POSART"))), POAR, "")
                        If POAR = "" Then

                        Else
                            If LVME = "" Then
                                LVME = (POAR)
                            Else
                                LVME = POAR & LVME
                            End If
                            'Art
                        End If
                    End If
                    'zusammenbauen
                    If EPPR <> "" And LVME <> "" Then
                        ' For example, G_DROZ "01.02.0010" with both parts gives "01.02.0010 ·
                        ' [qty unit] · [price €] · text".
                        ozyst3 = G_DROZ & " " & Chr(183) & " " & LVME & " " & Chr(183) & " " & EPPR & " " & Chr(183) & " " & ozyst4
                    ElseIf EPPR <> "" Then
                        ozyst3 = G_DROZ & " " & Chr(183) & " " & EPPR & " " & Chr(183) & " " & ozyst4
                    ElseIf LVME <> "" Then
                        ozyst3 = G_DROZ & " " & Chr(183) & " " & LVME & " " & Chr(183) & " " & ozyst4
                    Else
                        ozyst3 = G_DROZ & " " & Chr(183) & " " & ozyst4
                    End If

                End If

                ' Rows with a position go into pos; all other rows go into the table of their
                ' deepest non-empty level.
                If G_POS <> "" Then
                    ' Placeholder rows are added for every level between the last heading and this
                    ' position, so each relation finds a parent: after an st4 heading (iLS 3),
                    ' placeholders are added in st3, st2 and st1.
                    If iLS = 3 Then
                        dtOZySt3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        dtOZySt2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dtOZySt1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If iLS = 2 Then
                        dtOZySt2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        dtOZySt1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    If iLS = 1 Then
                        dtOZySt1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_ST4 & "." & G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe")
                    End If
                    ' Comparing a String to Nothing with = is also true for an empty string, so an
                    ' empty G_IND gives a plain G_POS key.
                    If G_IND = Nothing Then
                        dtOZyPos.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS, ozyst3, ozYpos)
                    Else
                        dtOZyPos.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, ozyst3, ozYpos)
                    End If
                    ' A position closes the open levels, so later positions under the same st1
                    ' need no further placeholders.
                    iLS = 0
                Else
                    If G_ST1 <> "" Then
                        If iLS = 3 Then
                            dtOZySt3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                        End If
                        If iLS = 2 Or iLS = 3 Then
                            dtOZySt2.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST4 & "." & G_ST3 & "." & G_ST2, "Fehlstufe")
                        End If
                        ' Missing st3 and st2 levels are filled here.
                        dtOZySt1.Rows.Add(G_ST4, G_ST3, G_ST2, G_ST1, ozyst3, ozYpos)
                        ' iLS is reset to 0 after an st1 heading, so positions that follow add no
                        ' placeholders.
                        iLS = 0
                    Else
                        If G_ST2 <> "" Then
                            If iLS = 3 Then
                                dtOZySt3.Rows.Add(G_ST4, G_ST3, G_ST4 & "." & G_ST3, "Fehlstufe")
                            End If
                            dtOZySt2.Rows.Add(G_ST4, G_ST3, G_ST2, ozyst3, ozYpos)
                            ' After an st2 heading, iLS 1 makes a following position add one st1
                            ' placeholder.
                            iLS = 1
                        Else
                            If G_ST3 <> "" Then
                                dtOZySt3.Rows.Add(G_ST4, G_ST3, ozyst3, ozYpos)
                                iLS = 2
                            Else
                                ' A row with all levels empty and no position is added to no table
                                ' and leaves iLS unchanged.
                                If G_ST4 <> "" Then
                                    dtOZySt4.Rows.Add(G_ST4, ozyst3, ozYpos)
                                    iLS = 3
                                End If
                            End If
                        End If
                    End If

                End If

                ' OZAktuell takes the OZ of the first row whose KZ_STUFE is false, and only while
                ' it is still empty.
                If OZAktuell = "" And Not GL.GLModule.iBSBool(dtKABPOS.Rows(zci)("KZ_STUFE")) Then
                    OZAktuell = GL.GLModule.iBSStr(dtKABPOS.Rows(zci)("OZ"))
                End If

            Next zci

            ' With the DataRelation constructor's default constraints, each relation requires
            ' unique parent keys and a matching parent for every non-null child key, so duplicates
            ' or orphans throw and end in the catch below.
            Dim dcOZY4() As DataColumn = {dsOZY.Tables("st4").Columns("S4")}
            Dim dcOZY3() As DataColumn = {dsOZY.Tables("st3").Columns("S4")}
            Dim drOZY43 As DataRelation = New DataRelation("S4_S3", dcOZY4, dcOZY3)
            dsOZY.Relations.Add(drOZY43)

            Dim dcOZY32() As DataColumn = {dsOZY.Tables("st3").Columns("S4"), dsOZY.Tables("st3").Columns("S3")}
            Dim dcOZY2() As DataColumn = {dsOZY.Tables("st2").Columns("S4"), dsOZY.Tables("st2").Columns("S3")}
            Dim drOZY32 As DataRelation = New DataRelation("S3_S2", dcOZY32, dcOZY2)
            dsOZY.Relations.Add(drOZY32)

            Dim dcOZY21() As DataColumn = {dsOZY.Tables("st2").Columns("S4"), dsOZY.Tables("st2").Columns("S3"), dsOZY.Tables("st2").Columns("S2")}
            Dim dcOZY1() As DataColumn = {dsOZY.Tables("st1").Columns("S4"), dsOZY.Tables("st1").Columns("S3"), dsOZY.Tables("st1").Columns("S2")}
            Dim drOZY21 As DataRelation = New DataRelation("S2_S1", dcOZY21, dcOZY1)
            dsOZY.Relations.Add(drOZY21)

            Dim dcOZY10() As DataColumn = {dsOZY.Tables("st1").Columns("S4"), dsOZY.Tables("st1").Columns("S3"), dsOZY.Tables("st1").Columns("S2"), dsOZY.Tables("st1").Columns("S1")}
            Dim dcOZYp() As DataColumn = {dsOZY.Tables("pos").Columns("S4"), dsOZY.Tables("pos").Columns("S3"), dsOZY.Tables("pos").Columns("S2"), dsOZY.Tables("pos").Columns("S1")}
            Dim drOZY0p As DataRelation = New DataRelation("S1_S0", dcOZY10, dcOZYp)
            dsOZY.Relations.Add(drOZY0p)

            ' Binding the DataSet with its relations lets OZANZ show the levels as nested bands.
            OZANZ.DataSource = dsOZY

            dvPOS = New DataView(dtPOS)
            FIANZ.DataSource = dvPOS

        Catch ex As Exception

            ' Any failure in building or binding the tree falls back to L_OZ_LIST.
            Call L_OZ_LIST()

        Finally

        End Try

        'Upgrade Statusleiste
        Call iBS_SetStatusText("")
        ' The status text is cleared after both success and failure.
        Me.Refresh()

    End Sub
End Class
