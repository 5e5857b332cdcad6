' Loads the device catalogue (table KASGER) for the current firm and catalogue into the grid
' GEANZ. It shows the devices as a flat list, as a tree under device groups, or as a tree cut from
' the digit lengths of up to three number levels. L_GE_TREE routes to the group view when gegru is
' set. Otherwise L_GE_EIN fills the shared table dtKASGER_ALL and, while getre is True, leaves
' binding to L_GE_TREE1/2/3, which split each NUMMER into prefixes and link the level tables
' through DataRelations. When a tree builder fails, it reports the failure, clears getre and calls
' L_GE_EIN again, so the flat list is shown instead.
Imports System.Math
Imports System.Data.Odbc
Imports Microsoft.VisualBasic.DateAndTime
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.OleDb
Imports GL

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Entry point for filling GEANZ; the level lengths gest1 to gest5 and the flags gegru and
    ''' getre decide between group view, level tree and flat list.
    ''' </summary>
    Sub L_GE_TREE()
        ' NUR TREE??
        If gegru = True Then
            ' Once gegru is set, the level lengths are ignored and every call ends in the group
            ' view.
            L_GE_GRU()
            Exit Sub
        End If

        ' With no first-level length nothing can be cut, so getre is cleared and the following
        ' L_GE_EIN binds the flat list by itself; the Else branch near the end then just exits.
        If gest1 = 0 Then getre = False

        ' EINLESEN GERÄTE ALLE
        L_GE_EIN()

        ' ANZEIGEN GERÄTE ALLE
        If getre = True Then
            ' Geht nur bis vier Stufen???
            If gest5 > 0 Then
                ' The deepest configured level is checked first. Four or five levels show this
                ' note and then the plain list, since the branches below build trees for one to
                ' three levels.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die GE Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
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
                ' getre has to be cleared before the second L_GE_EIN call: the first call skipped
                ' binding because getre was True, and this reload runs the query again and binds
                ' the flat list.
                getre = False
                L_GE_EIN()
                Exit Sub
            ElseIf gest4 > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die GE Struktur hat vier Stufen! Es wird eine Liste erzeugt!")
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
                getre = False
                L_GE_EIN()
                Exit Sub
            ElseIf gest3 > 0 Then
                ' The deepest nonzero length picks the builder; for example gest1=2, gest2=3,
                ' gest3=0 leads to L_GE_TREE2 with both lengths.
                L_GE_TREE3(gest1, gest2, gest3)
            ElseIf gest2 > 0 Then
                L_GE_TREE2(gest1, gest2)
            ElseIf gest1 > 0 Then
                L_GE_TREE1(gest1)
            Else
                Exit Sub
            End If
        Else
            ' With getre False, the L_GE_EIN call above has already bound the flat list, so there
            ' is nothing left to do.
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Builds a two-level dataset, groups from KASGEW above devices from KASGER, and binds it to
    ''' GEANZ. Setting gegru makes later L_GE_TREE calls come back here.
    ''' </summary>
    Private Sub L_GE_GRU()
        Dim ogr As String
        Dim okz As String
        Dim okzlg As String
        Dim omelg As String
        Dim okatbl As DataSet = New DataSet()
        Dim tbl_gru As DataTable = New DataTable()
        Dim tbl_tl As DataTable = New DataTable()

        iBS_SetStatusText("Einlesen Geräte aktiv...")
        Refresh()

        gegru = True

        tbl_gru.TableName = "GRU"
        tbl_gru.Columns.Add("GNR", GetType(String))
        tbl_gru.Columns.Add("BEZ", GetType(String))
        okatbl.Tables.Add(tbl_gru)

        tbl_tl.TableName = "TL"
        tbl_tl.Columns.Add("GNR", GetType(String))
        tbl_tl.Columns.Add("TNR", GetType(String))
        tbl_tl.Columns.Add("BEZ", GetType(String))
        tbl_tl.Columns.Add("DIM", GetType(String))
        okatbl.Tables.Add(tbl_tl)

        Dim objCOM_KASGEW As OdbcCommand = New OdbcCommand
        objCOM_KASGEW.Parameters.Clear()
        Try
            objCOM_KASGEW.Connection = cnnPGMKAIBS
            objCOM_KASGEW.CommandText =
                "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ?  AND NUMMER > ? ORDER BY NUMMER"
            objCOM_KASGEW.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
            objCOM_KASGEW.Parameters.Add("TYP", OdbcType.Char).Value = "G"
            objCOM_KASGEW.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            objCOM_KASGEW.CommandType = CommandType.Text
            daKASGEW.SelectCommand = objCOM_KASGEW
            dtKASGEW = New DataTable
            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)

            ' Without any group the group view has no parents, so the grid is hidden after the
            ' warning rather than shown empty.
            If dtKASGEW.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Gerätegruppen vorhanden!")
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
                gezae = 0
                GEANZ.Hide()
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim neu_fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If IsNothing(objCOM_KASGEW) = False Then
                objCOM_KASGEW.Dispose()
            End If
        End Try

        ' The pseudo group "0" must exist before the relation is built, because devices with an
        ' empty GRUPPE are filed under "0" below; without this row those devices would break the
        ' foreign key.
        tbl_gru.Rows.Add("0", "Ohne Gruppe")

        For zeile As Integer = 0 To dtKASGEW.Rows.Count - 1
            ogr = iBSStr(dtKASGEW.Rows(zeile).Item("NUMMER")).Trim
            omelg = iBSStr(dtKASGEW.Rows(zeile).Item("BEZ1")).Trim

            omelg = ogr & " " & omelg

            tbl_gru.Rows.Add(ogr, omelg)

        Next

        Dim objCOM_KASGER As OdbcCommand = New OdbcCommand

        objCOM_KASGER.Parameters.Clear()

        Try
            objCOM_KASGER.Connection = cnnPGMKAIBS
            objCOM_KASGER.CommandText = "SELECT * FROM KASGER " & _
                "WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY GRUPPE ASC, NUMMER ASC"
            objCOM_KASGER.Parameters.Add("FIRMA", OdbcType.Int).Value = GE_FIRMA
            objCOM_KASGER.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_ge
            objCOM_KASGER.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

            objCOM_KASGER.CommandType = CommandType.Text
            daKASGER_ALL.SelectCommand = objCOM_KASGER
            dtKASGER_ALL = New DataTable
            dtKASGER_ALL.Clear()
            daKASGER_ALL.Fill(dtKASGER_ALL)

            ' Unlike the empty-group case, no message is shown here; the grid is just hidden.
            If dtKASGER_ALL.Rows.Count = 0 Then
                gezae = 0
                GEANZ.Hide()
                Exit Sub
            End If

            gezae = dtKASGER_ALL.Rows.Count

            L_PB_ANZ("EIN", gezae)

            For zeile As Integer = 0 To dtKASGER_ALL.Rows.Count - 1

                ' Each device row advances UPB by one step between the L_PB_ANZ "EIN" and "AUS"
                ' calls, which are passed the row count.
                UPB.PerformStep()

                ogr = iBSStr(dtKASGER_ALL.Rows(zeile).Item("GRUPPE")).Trim
                okz = iBSStr(dtKASGER_ALL.Rows(zeile).Item("NUMMER")).Trim
                omelg = iBSStr(dtKASGER_ALL.Rows(zeile).Item("BEZ")).Trim
                okzlg = iBSStr(dtKASGER_ALL.Rows(zeile).Item("ME")).Trim

                omelg = okz & " " & omelg

                If ogr = "" Then
                    tbl_tl.Rows.Add("0", okz, omelg, okzlg)
                Else
                    tbl_tl.Rows.Add(ogr, okz, omelg, okzlg)
                End If

            Next

            L_PB_ANZ("AUS", 0)
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim neu_fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If IsNothing(objCOM_KASGER) = False Then
                objCOM_KASGER.Dispose()
            End If
        End Try

        Try
            ' With default constraints the relation requires unique GNR values in GRU and a
            ' matching GRU row for every TL.GNR. The table names "gru" and "tl" resolve
            ' case-insensitively to "GRU" and "TL".
            Dim GNR_TNR As DataRelation = New DataRelation("GNR_TNR", _
                okatbl.Tables("gru").Columns("GNR"), okatbl.Tables("tl").Columns("GNR"))
            okatbl.Relations.Add(GNR_TNR)

        Catch ex As Exception 'Fehlerbehandlung
            ' If a device names a group missing from KASGEW, Add throws; the message is shown, but
            ' the dataset is still bound below, without the relation.
            MessageBox.Show("Die Struktur der Gerätegruppen ist fehlerhaft!", "", MessageBoxButtons.OK, MessageBoxIcon.Question)
        End Try

        GEANZ.DataSource = okatbl
        GEANZ.Show()

        iBS_SetStatusText("")
        Refresh()
        Exit Sub

    End Sub
    ''' <summary>
    ''' Reads all devices of catalogue uk_ge into dtKASGER_ALL, adds the display and price columns,
    ''' and binds the table as a flat list unless getre asks for a tree. The tree builders read
    ''' dtKASGER_ALL afterwards, so this must run before them.
    ''' </summary>
    Private Sub L_GE_EIN()

        iBS_SetStatusText("Einlesen Geräte aktiv...")
        Refresh()

        Dim objCOM_KASGER As OdbcCommand = New OdbcCommand

        objCOM_KASGER.Parameters.Clear()

        Try
            objCOM_KASGER.Connection = cnnPGMKAIBS
            objCOM_KASGER.CommandText = "SELECT * FROM KASGER " & _
                "WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
            objCOM_KASGER.Parameters.Add("FIRMA", OdbcType.Int).Value = GE_FIRMA
            objCOM_KASGER.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_ge
            objCOM_KASGER.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

            objCOM_KASGER.CommandType = CommandType.Text
            daKASGER_ALL.SelectCommand = objCOM_KASGER
            dtKASGER_ALL = New DataTable
            dtKASGER_ALL.Clear()
            ' A new DataTable is created on each call, so tree builders and reloads always see the
            ' latest query result.
            daKASGER_ALL.Fill(dtKASGER_ALL)

            ' An empty catalogue still shows the grid but clears its DataSource, so no earlier
            ' result stays visible; gezae=0 records the empty state.
            If dtKASGER_ALL.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Geräte im Katalog '" & uk_ge & "' vorhanden!")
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

                gezae = 0
                GEANZ.Show()
                GEANZ.DataSource = Nothing
                Exit Sub
            End If

            gezae = dtKASGER_ALL.Rows.Count

            L_PB_ANZ("EIN", gezae)

            '------------- Spalte für Preisermittlung
            dtKASGER_ALL.Columns.Add("OZ", GetType(String))
            ' These columns are added to the filled table on each load. "KA" and "ME" are written
            ' below without being added here, so they have to come from the KASGER result itself.
            dtKASGER_ALL.Columns.Add("BZ", GetType(String))
            dtKASGER_ALL.Columns.Add("EK", GetType(String))
            dtKASGER_ALL.Columns.Add("EP", GetType(String))

            Dim objROW As DataRow
            Dim oaftp As Decimal
            Dim ostd As Decimal
            Dim ofak As Decimal


            '------------- Wenn gefunden dann Preis ermitteln
            For zeile As Integer = 0 To dtKASGER_ALL.Rows.Count - 1

                UPB.PerformStep()

                objROW = dtKASGER_ALL.Rows(zeile)

                ' Hourly rate: AFA times FAKTOR_AFA, rounded to cents, then divided by STD_MON
                ' when that is positive and rounded again. Example: AFA 1234.567 with factor 1.5
                ' gives 1851.8505, rounded 1851.85; with STD_MON 160 this gives 11.574..., rounded
                ' 11.57.
                oaftp = iBSDec(dtKASGER_ALL.Rows(zeile).Item("AFA"))
                ostd = iBSDec(dtKASGER_ALL.Rows(zeile).Item("STD_MON"))
                ofak = iBSDec(dtKASGER_ALL.Rows(zeile).Item("FAKTOR_AFA"))
                ' A missing or zero factor counts as 1, so the AFA value is used unchanged instead
                ' of being zeroed.
                If ofak = 0 Then ofak = 1

                oaftp = Round(oaftp * ofak, 2, MidpointRounding.AwayFromZero)

                ' Without positive monthly hours the value stays a plain rounded amount and is not
                ' divided.
                If ostd > 0 Then
                    oaftp = Round(oaftp / ostd, 2, MidpointRounding.AwayFromZero)
                End If

                objROW("OZ") = iBSStr(dtKASGER_ALL.Rows(zeile).Item("NUMMER")).Trim
                objROW("BZ") = iBSStr(dtKASGER_ALL.Rows(zeile).Item("BEZ")).Trim
                objROW("ME") = iBSStr(dtKASGER_ALL.Rows(zeile).Item("ME")).Trim
                objROW("KA") = ""
                objROW("EK") = ""
                ' EP holds formatted text, not a number; group and decimal separators follow the
                ' current culture, so 1851.85 may show as "1,851.85" or "1.851,85".
                objROW("EP") = oaftp.ToString("###,###,##0.00")

            Next

            L_PB_ANZ("AUS", 0)

            ' In tree mode the tree builder binds the grid; leaving here also skips the status
            ' text reset after the Try.
            If getre = True Then Exit Sub

            GEANZ.DataSource = dtKASGER_ALL

        Catch ex As Exception
            ' Errors are reported through Fehlermeldung, and the status text is still reset below.
            Dim st As StackTrace = New StackTrace
            Dim neu_fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
        Finally
            If IsNothing(objCOM_KASGER) = False Then
                objCOM_KASGER.Dispose()
            End If
        End Try

        iBS_SetStatusText("")
        Refresh()
        Exit Sub

    End Sub
    ''' <summary>
    ''' Builds a one-level tree: the first gest1 characters of NUMMER form the parent key, and
    ''' longer numbers become positions under it. Example with gest1=2: "01" becomes a st1 row, and
    ''' "01005" becomes a pos row with S1 "01" and S0 "005".
    ''' </summary>
    Private Sub L_GE_TREE1(ByVal gest1)
        Dim ot1 As String = ""
        Dim ot2 As String = ""
        Dim oc As Integer = 0

        Try
            Dim tbl_ge1 As DataTable
            Dim tbl_gepos As DataTable
            Dim okatbl As DataSet = New DataSet()
            tbl_ge1 = New DataTable
            tbl_gepos = New DataTable

            tbl_ge1.TableName = "st1"

            tbl_ge1.Columns.Add("S1", GetType(String))
            tbl_ge1.Columns.Add("TX", GetType(String))
            tbl_ge1.Columns.Add("OZ", GetType(String))
            okatbl.Tables.Add(tbl_ge1)

            tbl_gepos.TableName = "pos"

            tbl_gepos.Columns.Add("S1", GetType(String))
            tbl_gepos.Columns.Add("S0", GetType(String))
            tbl_gepos.Columns.Add("TX", GetType(String))
            tbl_gepos.Columns.Add("OZ", GetType(String))
            okatbl.Tables.Add(tbl_gepos)

            Dim t0 As Integer = 0

            Dim oge As String
            Dim omelge As String
            Dim ome As String

            '---------------------------------------------------------------------------------
            ' Zum Ausgeben des Trees
            For zeile As Integer = 0 To dtKASGER_ALL.Rows.Count - 1

                oge = iBSStr(dtKASGER_ALL.Rows(zeile).Item("NUMMER")).Trim
                omelge = iBSStr(dtKASGER_ALL.Rows(zeile).Item("BEZ")).Trim

                omelge = oge & " " & omelge
                ome = iBSStr(dtKASGER_ALL.Rows(zeile).Item("ME")).Trim

                ' Substring throws for a number shorter than gest1; the catch then falls back to
                ' the flat list.
                ot1 = oge.Substring(0, gest1)

                oc = oge.Length
                ot2 = oge.Substring(gest1, oc - gest1)

                ' Any number longer than the prefix is a position; a number of exactly gest1
                ' characters is a level row.
                If ot2 <> "" Then
                    tbl_gepos.Rows.Add(ot1, ot2, omelge, oge)
                    t0 = 0
                Else
                    If ot1 <> "" Then
                        tbl_ge1.Rows.Add(ot1, omelge, oge)
                        t0 = 0
                    End If
                End If

            Next

            ' The relation requires unique st1 prefixes and a st1 row for every position prefix; a
            ' position without its level row makes Add throw and leads to the fallback.
            Dim S1_S0 As DataRelation = New DataRelation("S1_S0", _
                okatbl.Tables("st1").Columns("S1"), okatbl.Tables("pos").Columns("S1"))
            okatbl.Relations.Add(S1_S0)

            GEANZ.DataSource = okatbl

        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der Gerätenummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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
            ' Clearing getre before reloading makes L_GE_EIN bind dtKASGER_ALL as a list instead
            ' of leaving it for a tree.
            getre = False
            L_GE_EIN()
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Builds a two-level tree. The top prefix takes the second argument's length, and the middle
    ''' segment that follows takes the first argument's length.
    ''' </summary>
    Private Sub L_GE_TREE2(ByVal gest1, ByVal gest2)
        Dim ot1 As String = ""
        Dim ot2 As String = ""
        Dim ot3 As String = ""
        Dim oc As Integer = 0

        Try
            Dim tbl_ge2 As DataTable
            Dim tbl_ge1 As DataTable
            Dim tbl_gepos As DataTable
            Dim okatbl As DataSet = New DataSet()

            tbl_ge2 = New DataTable
            tbl_ge1 = New DataTable
            tbl_gepos = New DataTable

            tbl_ge2.TableName = "st2"

            tbl_ge2.Columns.Add("S2", GetType(String))
            tbl_ge2.Columns.Add("TX", GetType(String))
            tbl_ge2.Columns.Add("OZ", GetType(String))
            okatbl.Tables.Add(tbl_ge2)

            tbl_ge1.TableName = "st1"

            tbl_ge1.Columns.Add("S2", GetType(String))
            tbl_ge1.Columns.Add("S1", GetType(String))
            tbl_ge1.Columns.Add("TX", GetType(String))
            tbl_ge1.Columns.Add("OZ", GetType(String))
            okatbl.Tables.Add(tbl_ge1)

            tbl_gepos.TableName = "pos"

            tbl_gepos.Columns.Add("S2", GetType(String))
            tbl_gepos.Columns.Add("S1", GetType(String))
            tbl_gepos.Columns.Add("S0", GetType(String))
            tbl_gepos.Columns.Add("TX", GetType(String))
            tbl_gepos.Columns.Add("OZ", GetType(String))
            okatbl.Tables.Add(tbl_gepos)

            Dim t0 As Integer = 0

            Dim oge As String
            Dim omelge As String
            Dim ome As String
            Dim omelong As String

            '---------------------------------------------------------------------------------
            ' Zum Ausgeben des Trees
            For zeile As Integer = 0 To dtKASGER_ALL.Rows.Count - 1
                oge = iBSStr(dtKASGER_ALL.Rows(zeile).Item("NUMMER")).Trim
                omelge = iBSStr(dtKASGER_ALL.Rows(zeile).Item("BEZ")).Trim
                ome = iBSStr(dtKASGER_ALL.Rows(zeile).Item("ME")).Trim
                omelong = oge & " " & omelge

                ' Example with gest1=2 and gest2=3: "100" gives a top row; "10020" gives top "100"
                ' and middle "20"; "1002007" also gives position "07".
                ot1 = oge.Substring(0, gest2)
                oc = oge.Length

                If oc > gest2 Then
                    ' A number longer than the top prefix but shorter than both lengths together
                    ' makes this Substring throw, which leads to the list fallback.
                    ot2 = oge.Substring(gest2, gest1)
                Else
                    ot2 = ""
                End If

                If oc > gest1 + gest2 Then
                    ot3 = oge.Substring(gest2 + gest1, oc - gest1 - gest2)
                Else
                    ot3 = ""
                End If

                If ot3 <> "" Then
                    ' t0=1 means the previous row was a top-level row. A position that follows
                    ' directly, with no middle row, gets a placeholder middle row marked
                    ' "Fehlstufe", so the composite relation finds a parent. Rows come sorted by
                    ' NUMMER, and later positions of the same middle segment reuse the
                    ' placeholder.
                    If t0 = 1 Then
                        tbl_ge1.Rows.Add(ot1, ot2, ot1 & "." & ot2, "Fehlstufe")
                    End If

                    tbl_gepos.Rows.Add(ot1, ot2, ot3, omelong, oge)
                    t0 = 0
                ElseIf ot2 <> "" Then
                    ' A middle row resets t0, because later positions under it already have their
                    ' parent.
                    tbl_ge1.Rows.Add(ot1, ot2, omelong, oge)
                    t0 = 0
                Else
                    If ot1 <> "" Then
                        tbl_ge2.Rows.Add(ot1, omelong, oge)
                        ' Only a top-level row arms the placeholder rule; a missing middle level
                        ' anywhere else is still left to the relation check.
                        t0 = 1
                    End If
                End If

            Next

            Dim S2_S1 As DataRelation = New DataRelation("S2_S1", _
                okatbl.Tables("st2").Columns("S2"), okatbl.Tables("st1").Columns("S2"))
            okatbl.Relations.Add(S2_S1)

            ' Middle segments can repeat under different top prefixes, so positions are linked to
            ' st1 by the pair S2 and S1, not by S1 alone.
            Dim S1_S0 As DataRelation = New DataRelation("S1_S0", _
                New DataColumn() {okatbl.Tables("st1").Columns("S2"), okatbl.Tables("st1").Columns("S1")}, _
                New DataColumn() {okatbl.Tables("pos").Columns("S2"), okatbl.Tables("pos").Columns("S1")})

            okatbl.Relations.Add(S1_S0)

            GEANZ.DataSource = okatbl

        Catch ex As Exception
            ' Any failure in cutting the numbers or building the relations ends here and shows the
            ' flat list instead.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der Gerätenummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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
            getre = False
            L_GE_EIN()
            Exit Sub
        Finally

        End Try

    End Sub

End Class
