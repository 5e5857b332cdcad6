' Shapes the PART grid's columns and loads the material catalogue from the ODBC tables KASMAT and
' KASGEW into MAANZ. The catalogue appears either grouped by material group, as a flat list, or
' handed to the level-based tree loaders. L_MA_TREE is the entry point: the flags magru and matre
' and the level counts mast1 to mast5 choose the path. L_MA_EIN must run before any tree loader
' because it fills dtKASMAT_ALL, and mazae holds the row count. Prompts go through the shared
' ASKText, DollarStatus and ASK.
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports CYLARIA.ENTW.iBS
Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs whenever the PART grid builds its layout, so every rebind restyles band 0 from scratch.
    ''' Only the four columns named in the Select keep visible, and they then get a fixed
    ''' left-to-right order.
    ''' </summary>
    Private Sub PART_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PART.InitializeLayout

        Try

            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            ' Hot-track colours are set on the whole grid's override, not per band, so they apply
            ' to any band the grid shows.
            PART.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            PART.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            ' Column headers are hidden, so the captions and header colours below only matter if
            ' ColHeadersVisible is later switched back on.
            band.ColHeadersVisible = False
            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns
                column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' The key is lower-cased, so the match ignores the case of the bound column names.
                ' The four visible columns share the same colours and alignment and differ only in
                ' caption and width.
                Select Case column.Key.ToLower
                    Case "nummer"
                        column.Header.Caption = "Format"
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Width = 30
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H
                    Case "bezeichnung"
                        column.Header.Caption = "Beschreibung"
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Width = 150
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H
                    Case "nep"
                        column.Header.Caption = "NEP"
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Width = 20
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H
                    Case "kurz"
                        column.Header.Caption = "KURZ"
                        column.Header.Appearance.BackColor = HeaderFarbe
                        column.Width = 40
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H
                    ' Every column not listed above, such as further fields in the bound table, is
                    ' hidden rather than removed.
                    Case Else
                        column.Hidden = True
                End Select
            Next
            ' Sp starts at -1 and is raised before each use, giving positions 0 to 3: BEZEICHNUNG,
            ' NUMMER, KURZ, NEP, whatever order the Select met them in.
            Dim Sp% = -1
            Sp = Sp + 1
            e.Layout.Bands(0).Columns("BEZEICHNUNG").Header.VisiblePosition = Sp
            Sp = Sp + 1
            e.Layout.Bands(0).Columns("NUMMER").Header.VisiblePosition = Sp
            Sp = Sp + 1
            e.Layout.Bands(0).Columns("KURZ").Header.VisiblePosition = Sp
            Sp = Sp + 1
            e.Layout.Bands(0).Columns("NEP").Header.VisiblePosition = Sp

        Catch ex As Exception
            ' A failed layout step, for example one of the four keys missing from the band, lands
            ' here, so the remaining positions and styles are not applied.
            Dim ff As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses how the material catalogue is shown. Group mode takes precedence, then a flat list
    ''' when there is no first level, and otherwise the deepest filled level decides which tree
    ''' loader gets the level values.
    ''' </summary>
    Public Sub L_MA_TREE()
        If magru = True Then
            L_MA_GRU()
            Exit Sub
        End If
        ' With no first level there is nothing to build a tree from, so matre is cleared and
        ' L_MA_EIN binds the flat table itself.
        If mast1 = 0 Then
            matre = False
        End If
        ' Always loads the catalogue into dtKASMAT_ALL first. It returns no result, so an empty
        ' catalogue still reaches the checks below when matre is True.
        L_MA_EIN()
        If matre = False Then Exit Sub
        ' Four or five levels are not passed on to any tree loader. The user gets an information
        ' prompt and the method returns, leaving whatever L_MA_EIN left in MAANZ.
        If mast5 > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die MA Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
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
            ' DollarStatus is reset before every ASK call in this class, so a value left over from
            ' an earlier prompt is not seen.
            DollarStatus = 0
            ASK()
            Exit Sub
        End If
        If mast4 > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die MA Struktur hat vier Stufen! Es wird eine Liste erzeugt!")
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
            Exit Sub
        End If

        ' The checks run from deepest to shallowest. For example, mast1=2, mast2=3, mast3=0 calls
        ' L_MA_TREE2(2, 3). Only when all of mast1 to mast3 are 0 is nothing called.
        If mast3 > 0 Then
            L_MA_TREE3(mast1, mast2, mast3)
        Else
            If mast2 > 0 Then
                L_MA_TREE2(mast1, mast2)
            Else
                If mast1 > 0 Then
                    L_MA_TREE1(mast1)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds a two-table DataSet for group mode. GRU holds one row per material group and TL holds
    ''' one row per material, keyed by the group number GNR. The two are tied by a DataRelation
    ''' before MAANZ is bound.
    ''' </summary>
    Private Sub L_MA_GRU()
        iBS_SetStatusText("Einlesen Material aktiv...")
        Me.Refresh()
        ' Setting magru here keeps later calls to L_MA_TREE in group mode.
        magru = True
        Dim ds As New DataSet
        Dim rot As Boolean = False
        Dim dtGru As New DataTable
        dtGru.TableName = "GRU"
        dtGru.Columns.Add("GNR", GetType(String))
        dtGru.Columns.Add("BEZ", GetType(String))
        ds.Tables.Add(dtGru)
        Dim dtTl As New DataTable
        dtTl.TableName = "TL"
        dtTl.Columns.Add("GNR", GetType(String))
        dtTl.Columns.Add("TNR", GetType(String))
        dtTl.Columns.Add("BEZ", GetType(String))
        ' In TL, PRE receives the formatted price, DIM the unit ME and VOM the price date.
        dtTl.Columns.Add("PRE", GetType(String))
        dtTl.Columns.Add("DIM", GetType(String))
        dtTl.Columns.Add("VOM", GetType(String))
        ds.Tables.Add(dtTl)
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        'From KASGEW
        Try
            cmd.Connection = cnnPGMKAIBS
            ' KASGEW rows of TYP 'W' for GW_FIRMA are the material groups. They are read into
            ' dtKASGEW only to look up names for the group numbers met in KASMAT.
            cmd.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ?  AND NUMMER > ? ORDER BY NUMMER"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GW_FIRMA
            cmd.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "W"
            ' The lower bound is passed as the text "0", so a KASGEW row numbered exactly '0' is
            ' excluded. That number is free for the synthetic catch-all group added below.
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            cmd.CommandType = System.Data.CommandType.Text
            daKASGEW.SelectCommand = cmd
            dtKASGEW = New DataTable
            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)
            ' Without any material groups the method shows a prompt, hides MAANZ and stops before
            ' reading any material.
            If dtKASGEW.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Warengruppen vorhanden!")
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
                mazae = 0
                MAANZ.Hide()
                Exit Sub
            End If
        Catch ex As Exception
            ' Read errors are reported and the method stops, leaving MAANZ as it was.
            Dim ff As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If
        End Try

        ' Catch-all parent for materials whose WG is empty. Without it their TL rows, stored under
        ' "0", would have no GRU parent and the relation below would fail.
        dtGru.Rows.Add("0", "Ohne Warengruppe")

        'hier wird das Material eingelesen
        Dim cmd1 As New Odbc.OdbcCommand
        cmd1.Parameters.Clear()
        Try
            cmd1.Connection = cnnPGMKAIBS
            ' Sorting by WG first brings each group's materials together. The group list grows in
            ' the order groups first appear here.
            cmd1.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY WG ASC, NUMMER ASC"
            cmd1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
            cmd1.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
            cmd1.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            cmd1.CommandType = System.Data.CommandType.Text
            daKASMAT_ALL.SelectCommand = cmd1
            dtKASMAT_ALL = New DataTable
            dtKASMAT_ALL.Clear()

            daKASMAT_ALL.Fill(dtKASMAT_ALL)

            ' An empty catalogue hides MAANZ with no prompt, unlike L_MA_EIN.
            If dtKASMAT_ALL.Rows.Count = 0 Then
                mazae = 0
                MAANZ.Hide()

                Exit Sub
            End If

            mazae = dtKASMAT_ALL.Rows.Count
            ' L_PB_ANZ("EIN", count) is called before the loop of UPB steps, one step per row, and
            ' L_PB_ANZ("AUS", 0) after it.
            L_PB_ANZ("EIN", mazae)
            Dim wz% = 0
            For rowz As Int32 = 0 To dtKASMAT_ALL.Rows.Count - 1
                UPB.PerformStep()
                ' The status text is refreshed only every 100 rows, at rows 100, 200 and so on,
                ' not at row 0, to limit repaints.
                wz = rowz Mod 100
                If wz = 0 And rowz > 0 Then
                    iBS_SetStatusText("Einlesen Material ['" & rowz & "' von'" & mazae & "'] aktiv...")
                    Me.Refresh()
                End If
                Dim WG As String = iBSStr(dtKASMAT_ALL.Rows(rowz).Item("WG")).Trim
                Dim Num As String = iBSStr(dtKASMAT_ALL.Rows(rowz).Item("NUMMER")).Trim
                Dim Bez As String = iBSStr(dtKASMAT_ALL.Rows(rowz).Item("KBEZ")).Trim
                Dim [ME] As String = iBSStr(dtKASMAT_ALL.Rows(rowz).Item("ME")).Trim
                ' The price date becomes a culture-specific short date string, so TL.VOM is text,
                ' not a date.
                Dim VOM As String = iBSDate(dtKASMAT_ALL.Rows(rowz).Item("KPREIS_VOM")).ToString("d")
                Dim EK As String
                ' MEI sets the decimal scale of the stored KPREIS: 1 divides by 10, 2 by 100, 3 by
                ' 1000, any other value by 1. For example, KPREIS 5 with MEI 3 gives 0.005, which
                ' rounds away from zero to 0.01 and is formatted "0.01".
                If iBSInt(dtKASMAT_ALL.Rows(rowz).Item("MEI")) = 1 Then
                    EK = Math.Round(iBSDec(dtKASMAT_ALL.Rows(rowz).Item("KPREIS")) / 10, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                Else
                    If iBSInt(dtKASMAT_ALL.Rows(rowz).Item("MEI")) = 2 Then
                        EK = Math.Round(iBSDec(dtKASMAT_ALL.Rows(rowz).Item("KPREIS")) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    Else
                        If iBSInt(dtKASMAT_ALL.Rows(rowz).Item("MEI")) = 3 Then
                            EK = Math.Round(iBSDec(dtKASMAT_ALL.Rows(rowz).Item("KPREIS")) / 1000, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        Else
                            EK = Math.Round(iBSDec(dtKASMAT_ALL.Rows(rowz).Item("KPREIS")) / 1, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        End If
                    End If
                End If

                ' Materials without a group go under "0", which already exists in GRU, so no
                ' lookup is needed.
                If WG = "" Then
                    dtTl.Rows.Add("0", Num, Bez, EK, [ME], VOM)
                Else
                    dtTl.Rows.Add(WG, Num, Bez, EK, [ME], VOM)
                    rot = False
                    ' Linear search of the groups collected so far. rot ends True if WG already
                    ' has a GRU row.
                    For zeile As Int32 = 0 To dtGru.Rows.Count - 1
                        If dtGru.Rows(zeile).Item("GNR") = WG Then
                            rot = True
                            Exit For
                        End If
                    Next
                    If rot = False Then
                        'datatable KASGEW durchlaufen und warengruppe besorgen, RV"GRU" hinzufügen
                        For zeile2 As Int32 = 0 To dtKASGEW.Rows.Count - 1
                            If WG = iBSStr(dtKASGEW.Rows(zeile2).Item("NUMMER")).Trim Then
                                WG = iBSStr(dtKASGEW.Rows(zeile2).Item("NUMMER")).Trim
                                Bez = iBSStr(dtKASGEW.Rows(zeile2).Item("BEZ1")).Trim
                                Bez = WG & " " & Bez
                                dtGru.Rows.Add(WG, Bez)
                                rot = True
                            End If
                        Next
                        ' A group number that KASGEW does not know still gets a GRU row, using the
                        ' number as its label, so the child rows keep a parent.
                        If rot = False Then
                            dtGru.Rows.Add(WG, WG)
                        End If
                    End If
                End If

            Next
            L_PB_ANZ("AUS", 0)
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If Not cmd1 Is Nothing Then
                cmd1.Dispose()
                cmd1 = Nothing
            End If
        End Try

        ' Creating the relation checks that every TL.GNR has a GRU parent and that GRU.GNR is
        ' unique. A material group listed twice in KASGEW makes Add fail, and then the grid is not
        ' rebound.
        Dim parentColumn1(0) As DataColumn
        Dim childColumn1(0) As DataColumn
        Dim rel1 As DataRelation
        ' Table names are looked up in lower case. DataSet falls back to a case-insensitive match,
        ' which finds GRU and TL.
        parentColumn1(0) = ds.Tables("gru").Columns("GNR")
        childColumn1(0) = ds.Tables("tl").Columns("GNR")
        rel1 = New DataRelation("GNR_TNR", parentColumn1, childColumn1)
        Try
            ds.Relations.Add(rel1)
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        End Try

        ' The DataSet is bound only after the relation was added, so MAANZ receives GRU and TL
        ' already linked by GNR.
        MAANZ.DataSource = ds
        MAANZ.Show()

    End Sub

    ''' <summary>
    ''' Reads the whole catalogue uk_ma for MA_FIRMA into dtKASMAT_ALL and adds display columns to
    ''' every row. It binds that table to MAANZ only outside tree mode; in tree mode the enriched
    ''' table is just left in dtKASMAT_ALL.
    ''' </summary>
    Private Sub L_MA_EIN()
        iBS_SetStatusText("Einlesen Material aktiv...")
        Me.Refresh()
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
            cmd.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = uk_ma
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            cmd.CommandType = System.Data.CommandType.Text
            daKASMAT_ALL.SelectCommand = cmd
            dtKASMAT_ALL = New DataTable
            dtKASMAT_ALL.Clear()

            daKASMAT_ALL.Fill(dtKASMAT_ALL)

            ' An empty catalogue shows a prompt and leaves MAANZ visible but unbound. mazae is set
            ' to 0 and no display columns are added.
            If dtKASMAT_ALL.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Kein Material im Katalog '" & uk_ma & "' vorhanden!")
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

                mazae = 0
                MAANZ.Show()
                MAANZ.DataSource = Nothing


                Exit Sub
            End If

            mazae = dtKASMAT_ALL.Rows.Count
            L_PB_ANZ("EIN", mazae)
            ' dtKASMAT_ALL is a new table on each call, so adding OZ, BZ and EK after Fill never
            ' meets an existing column of those names.
            dtKASMAT_ALL.Columns.Add("OZ", GetType(String))
            dtKASMAT_ALL.Columns.Add("BZ", GetType(String))
            dtKASMAT_ALL.Columns.Add("EK", GetType(String))
            Dim wz% = 0
            For rowz As Int32 = 0 To dtKASMAT_ALL.Rows.Count - 1
                UPB.PerformStep()
                Dim rowx As DataRow = dtKASMAT_ALL.Rows(rowz)
                Dim max As Integer = dtKASMAT_ALL.Rows.Count
                rowx("OZ") = iBSStr(dtKASMAT_ALL.Rows(rowz).Item("NUMMER")).Trim
                rowx("BZ") = iBSStr(dtKASMAT_ALL.Rows(rowz).Item("KBEZ")).Trim
                ' ME is trimmed in place rather than copied to a new column.
                rowx("ME") = iBSStr(dtKASMAT_ALL.Rows(rowz).Item("ME")).Trim

                ' EK starts from the same MEI scaling and rounding as in L_MA_GRU. The following
                ' checks can then replace it, and the last one that applies wins.
                If iBSInt(dtKASMAT_ALL.Rows(rowz).Item("MEI")) = 1 Then
                    rowx("EK") = Math.Round(iBSDec(dtKASMAT_ALL.Rows(rowz).Item("KPREIS")) / 10, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                Else
                    If iBSInt(dtKASMAT_ALL.Rows(rowz).Item("MEI")) = 2 Then
                        rowx("EK") = Math.Round(iBSDec(dtKASMAT_ALL.Rows(rowz).Item("KPREIS")) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    Else
                        If iBSInt(dtKASMAT_ALL.Rows(rowz).Item("MEI")) = 3 Then
                            rowx("EK") = Math.Round(iBSDec(dtKASMAT_ALL.Rows(rowz).Item("KPREIS")) / 1000, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        Else
                            rowx("EK") = Math.Round(iBSDec(dtKASMAT_ALL.Rows(rowz).Item("KPREIS")) / 1, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        End If
                    End If
                End If

                ' A nonzero amount discount replaces EK with KPREIS minus RAB_DM, without
                ' rounding. For example, KPREIS 50 and RAB_DM 5 give "45.00".
                If iBSDec(dtKASMAT_ALL.Rows(rowz).Item("RAB_DM")) <> 0 Then
                    rowx("EK") = (iBSDec(dtKASMAT_ALL.Rows(rowz).Item("KPREIS")) - iBSDec(dtKASMAT_ALL.Rows(rowz).Item("RAB_DM"))).ToString("###,###,##0.00")
                End If


                ' A nonzero percentage discount replaces EK again, so it takes precedence when
                ' both discounts are set. For example, KPREIS 200 and RAB_PRO 15 give 200 - 30 =
                ' 170, shown as "170.00".
                If iBSDec(dtKASMAT_ALL.Rows(rowz).Item("RAB_PRO")) <> 0 Then
                    rowx("EK") = Math.Round(iBSDec(dtKASMAT_ALL.Rows(rowz).Item("KPREIS")) - ((iBSDec(dtKASMAT_ALL.Rows(rowz).Item("KPREIS")) * iBSDec(dtKASMAT_ALL.Rows(rowz).Item("RAB_PRO"))) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                End If

                ' A zero price clears EK to an empty string whatever the discounts gave, so the
                ' column shows nothing rather than 0.00.
                If iBSDec(dtKASMAT_ALL.Rows(rowz).Item("KPREIS")) = 0 Then
                    rowx("EK") = ""
                End If

            Next
            L_PB_ANZ("AUS", 0)
            ' In tree mode the table is not bound here, so MAANZ keeps its previous data source.
            ' Outside tree mode the flat list is bound directly.
            If matre = True Then
            Else
                MAANZ.DataSource = dtKASMAT_ALL
            End If

        Catch ex As Exception
            Dim ff As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If
        End Try
    End Sub
End Class
