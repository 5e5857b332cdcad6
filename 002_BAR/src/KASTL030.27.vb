' Loads the device master (KASGER) and the device groups (KASGEW) over the form's ODBC connection
' cnnPGMKAIBS and binds them to the GEANZ grid. The result is shown in one of three ways: devices
' nested under their groups, a flat list with a computed rate, or a one- or two-level tree cut out
' of the device number. L_GE_EIN fills the form-level table dtKASGER_ALL, and both tree builders
' read that table, so it must be loaded before they run. When getre is set, L_GE_EIN only loads
' and does not bind. If the number does not fit the given segment lengths, or the relations reject
' the data, both tree builders clear getre and call L_GE_EIN to show a flat list instead.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '#######################################################
    '## Variablen dieses Programms
    '#######################################################

    '#######################################################################################
    '## Unterprogramme
    '#######################################################################################

    Private Sub L_GE_GRU() 'Lesen Gerätegruppen
        ' The status text is set and the form repainted before the blocking queries, so the
        ' message is visible while they run.
        iBS_SetStatusText("Einlesen Geräte aktiv...")
        Me.Refresh()

        ' gegru is set on entry, so it stays True even when the method leaves early because no
        ' groups or devices are found.
        gegru = True

        Dim ha1 As String
        Dim ha2 As String
        Dim ha30 As String
        Dim ha31 As String

        '** Definition Grunddatenbank
        Dim kDS As New DataSet
        ' GRU holds one row per group, keyed by GNR. TL holds the devices and uses GNR as the
        ' group key. The relation added at the end nests TL rows under GRU rows in the grid.
        Dim kDT As New DataTable

        kDT.TableName = "GRU"
        kDT.Columns.Add("GNR", GetType(String))
        kDT.Columns.Add("BEZ", GetType(String))
        kDS.Tables.Add(kDT)

        Dim kTL As New DataTable
        kTL.TableName = "TL"
        kTL.Columns.Add("GNR", GetType(String))
        kTL.Columns.Add("TNR", GetType(String))
        kTL.Columns.Add("BEZ", GetType(String))
        kTL.Columns.Add("DIM", GetType(String))
        kDS.Tables.Add(kTL)

        Dim comPgmLN As New OdbcCommand
        comPgmLN.Parameters.Clear()
        Try
            comPgmLN.Connection = cnnPGMKAIBS
            ' ODBC uses positional "?" markers, so the parameters must be added in the order
            ' FIRMA, TYP, NUMMER. NUMMER is bound as Char, so the "> '0'" test compares text, not
            ' numbers.
            comPgmLN.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ?  AND NUMMER > ? ORDER BY NUMMER"
            comPgmLN.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
            comPgmLN.Parameters.Add("TYP", OdbcType.Char).Value = "G"
            comPgmLN.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            comPgmLN.CommandType = CommandType.Text

            ' The adapter and dtKASGER-style tables are form fields. Each call replaces dtKASGEW
            ' with a fresh table instead of appending to the old one.
            daKASGEW.SelectCommand = comPgmLN

            dtKASGEW = New DataTable
            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)

            ' With no groups, a one-button notice is shown through ASK, gezae is set to 0 and the
            ' grid is hidden. Devices are not read at all in this case.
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                gezae = 0
                GEANZ.Hide()
                Exit Sub
            End If
        Catch ex As Exception
            ' Errors are reported through Fehlermeldung and the method returns. The grid keeps
            ' whatever data source it had before.
            Dim st = New StackTrace()
            Dim FMELD As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not comPgmLN Is Nothing Then
                comPgmLN.Dispose()
            End If
        End Try

        ' The catch-all parent "0" is added first so that devices with an empty GRUPPE, which are
        ' mapped to "0" below, still have a parent. Example: NUMMER "12" with BEZ1 "Bagger"
        ' becomes the row ("12", "12 Bagger").
        kDT.Rows.Add("0", "Ohne Gruppe")
        For aa As Integer = 0 To dtKASGEW.Rows.Count - 1
            ha1 = iBSStr(dtKASGEW.Rows(aa).Item("NUMMER")).Trim
            ha2 = iBSStr(dtKASGEW.Rows(aa).Item("BEZ1")).Trim
            ha2 = ha1 & " " & ha2
            kDT.Rows.Add(ha1, ha2)
        Next

        Dim comPgmKK As New OdbcCommand
        comPgmKK.Parameters.Clear()
        Try
            comPgmKK.Connection = cnnPGMKAIBS
            ' Sorting by group and then by description keeps each group's devices together and
            ' alphabetical.
            comPgmKK.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY GRUPPE ASC, BEZ ASC"
            comPgmKK.Parameters.Add("FIRMA", OdbcType.Int).Value = GE_FIRMA
            comPgmKK.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_ge
            comPgmKK.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            comPgmKK.CommandType = CommandType.Text

            daKASGER_ALL.SelectCommand = comPgmKK

            dtKASGER_ALL = New DataTable
            dtKASGER_ALL.Clear()
            daKASGER_ALL.Fill(dtKASGER_ALL)

            ' If no devices are found, the grid is hidden even though groups were read.
            If dtKASGER_ALL.Rows.Count = 0 Then
                gezae = 0
                GEANZ.Hide()
                Exit Sub
            End If

            gezae = dtKASGER_ALL.Rows.Count

            For aa As Integer = 0 To dtKASGER_ALL.Rows.Count - 1
                ha1 = iBSStr(dtKASGER_ALL.Rows(aa).Item("GRUPPE")).Trim
                ha2 = iBSStr(dtKASGER_ALL.Rows(aa).Item("NUMMER")).Trim
                ha30 = iBSStr(dtKASGER_ALL.Rows(aa).Item("BEZ")).Trim
                ha31 = iBSStr(dtKASGER_ALL.Rows(aa).Item("ME")).Trim
                ha30 = ha2 & " " & ha30
                ' An empty GRUPPE is stored as "0", so the device appears under "Ohne Gruppe". The
                ' unit ME goes into the DIM column.
                If ha1 = "" Then
                    kTL.Rows.Add("0", ha2, ha30, ha31)
                Else
                    kTL.Rows.Add(ha1, ha2, ha30, ha31)
                End If
            Next

        Catch ex As Exception
            Dim st = New StackTrace()
            Dim FMELD As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not comPgmKK Is Nothing Then
                comPgmKK.Dispose()
            End If
        End Try

        '** Grunddatenbank mit Relation belegen
        Try
            ' By default, creating this relation adds a unique constraint on GRU.GNR and a foreign
            ' key on TL.GNR. Add therefore throws if a device names a group number that is not in
            ' GRU, or if a group number repeats. The lowercase names still find GRU and TL because
            ' table lookup falls back to a case-insensitive match. On failure, only the message
            ' appears, and both tables are still bound without nesting.
            Dim KK(0) As DataColumn
            Dim FA(0) As DataColumn
            KK(0) = kDS.Tables("gru").Columns("GNR")
            FA(0) = kDS.Tables("tl").Columns("GNR")
            Dim DRel As DataRelation
            DRel = New DataRelation("GNR_TNR", KK, FA)
            kDS.Relations.Add(DRel)
        Catch ex As Exception

            MessageBox.Show("Die Struktur der Gerätegruppen ist fehlerhaft!", "", MessageBoxButtons.OK, MessageBoxIcon.Question)
        End Try

        GEANZ.DataSource = kDS
        GEANZ.Show()

        iBS_SetStatusText("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.")
        Me.Refresh()

    End Sub

    '****** Lesen Gerätestamm ******************************

    Private Sub L_GE_EIN()


        iBS_SetStatusText("Einlesen Geräte aktiv...")
        Me.Refresh()

        Dim comPgmKASGER As New OdbcCommand
        comPgmKASGER.Parameters.Clear()
        Try
            comPgmKASGER.Connection = cnnPGMKAIBS
            ' This is the same device query as in L_GE_GRU, but ordered by NUMMER. L_GE_TREE2
            ' depends on that order when it decides to insert a "Fehlstufe" row.
            comPgmKASGER.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
            comPgmKASGER.Parameters.Add("FIRMA", OdbcType.Int).Value = GE_FIRMA
            comPgmKASGER.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_ge
            comPgmKASGER.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            comPgmKASGER.CommandType = CommandType.Text

            daKASGER_ALL.SelectCommand = comPgmKASGER

            dtKASGER_ALL = New DataTable
            dtKASGER_ALL.Clear()
            daKASGER_ALL.Fill(dtKASGER_ALL)

            ' The count is checked before the display columns are added, so an empty result leaves
            ' the grid hidden and gezae at 0.
            If dtKASGER_ALL.Rows.Count = 0 Then
                gezae = 0
                GEANZ.Hide()
                Exit Sub
            End If

            gezae = dtKASGER_ALL.Rows.Count

            ' The display columns are added to the fetched table itself. Each call creates a new
            ' table first, so the columns are never added twice.
            dtKASGER_ALL.Columns.Add("OZ", GetType(String))
            dtKASGER_ALL.Columns.Add("BZ", GetType(String))
            dtKASGER_ALL.Columns.Add("EK", GetType(String))
            dtKASGER_ALL.Columns.Add("EP", GetType(String))


            Dim afa As Decimal
            Dim mon As Decimal
            Dim fak As Decimal

            For aa As Integer = 0 To dtKASGER_ALL.Rows.Count - 1
                Dim kDR As DataRow
                kDR = dtKASGER_ALL.Rows(aa)
                afa = iBSDec(dtKASGER_ALL.Rows(aa).Item("AFA"))
                mon = iBSDec(dtKASGER_ALL.Rows(aa).Item("STD_MON"))
                fak = iBSDec(dtKASGER_ALL.Rows(aa).Item("FAKTOR_AFA"))
                ' A factor of 0 is treated as 1, so AFA passes through unchanged.
                If fak = 0 Then
                    fak = 1
                End If
                ' Rounding happens twice, each time half away from zero. Example: AFA 1200 with
                ' factor 0 (used as 1) gives 1200.00, and STD_MON 160 then gives 7.50. With factor
                ' 1.5 the same AFA gives 1800.00, then 11.25.
                afa = Math.Round(afa * fak, 2, MidpointRounding.AwayFromZero)
                ' If STD_MON is 0 or negative, no division takes place, and EP shows the factored
                ' AFA value.
                If mon > 0 Then afa = Math.Round(afa / mon, 2, MidpointRounding.AwayFromZero)

                kDR.Item("OZ") = iBSStr(dtKASGER_ALL.Rows(aa).Item("NUMMER")).Trim
                kDR.Item("BZ") = iBSStr(dtKASGER_ALL.Rows(aa).Item("BEZ")).Trim
                kDR.Item("ME") = iBSStr(dtKASGER_ALL.Rows(aa).Item("ME")).Trim
                kDR.Item("KA") = ""
                kDR.Item("EK") = ""
                ' EP is stored as text. Its group and decimal separators come from the current
                ' culture.
                kDR.Item("EP") = afa.ToString("###,###,##0.00")
            Next

            ' With getre set, the rows are loaded and computed but not bound. Exit Sub inside the
            ' Try still runs the Finally block, so the command is disposed.
            If getre Then Exit Sub

            GEANZ.DataSource = dtKASGER_ALL

        Catch ex As Exception
            Dim st = New StackTrace()
            Dim FMELD As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not comPgmKASGER Is Nothing Then
                comPgmKASGER.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' gest1 has no declared type, so it is late-bound. It is the length of the parent prefix of
    ''' the device number. The method reads dtKASGER_ALL as already loaded and does not query the
    ''' database.
    ''' </summary>
    Private Sub L_GE_TREE1(ByVal gest1)

        Dim ha1 As String = ""
        Dim ha2 As String = ""
        Dim ha3 As Integer = 0
        Dim ha4 As String = ""

        Try
            '************************************************************************************************************
            Dim KLIS As New DataSet

            Dim pDO As New DataTable
            pDO.TableName = "st1"
            pDO.Columns.Add("S1", GetType(String))
            pDO.Columns.Add("TX", GetType(String))
            pDO.Columns.Add("OZ", GetType(String))
            KLIS.Tables.Add(pDO)

            Dim KOEP As New DataTable
            KOEP.TableName = "pos"
            KOEP.Columns.Add("S1", GetType(String))
            KOEP.Columns.Add("S0", GetType(String))
            KOEP.Columns.Add("TX", GetType(String))
            KOEP.Columns.Add("OZ", GetType(String))
            KLIS.Tables.Add(KOEP)

            Dim int4 As Integer = 0

            Dim ha30 As String
            Dim ha31 As String

            ' Example with gest1 = 2: "1203" splits into prefix "12" and rest "03" and becomes a
            ' pos row ("12", "03", "1203 Bez", "1203"). "12" has an empty rest and becomes an st1
            ' row.
            For ip As Integer = 0 To dtKASGER_ALL.Rows.Count - 1
                ha1 = iBSStr(dtKASGER_ALL.Rows(ip).Item("NUMMER")).Trim
                ha30 = iBSStr(dtKASGER_ALL.Rows(ip).Item("BEZ")).Trim
                ha30 = ha1 & " " & ha30
                ha31 = iBSStr(dtKASGER_ALL.Rows(ip).Item("ME")).Trim
                ' Substring throws when a number is shorter than gest1. The Catch then replaces
                ' the tree with the flat list.
                ha2 = ha1.Substring(0, gest1)
                ha3 = ha1.Length
                ha4 = ha1.Substring(gest1, ha3 - gest1)

                ' A row whose prefix and rest are both empty is added to neither table.
                If Not ha4 = "" Then
                    KOEP.Rows.Add(ha2, ha4, ha30, ha1)
                    int4 = 0
                Else
                    If Not ha2 = "" Then
                        pDO.Rows.Add(ha2, ha30, ha1)
                        int4 = 0
                    End If
                End If
            Next

            '** Relationen erstellen
            Dim K0(0) As DataColumn
            ' The relation needs each prefix to appear at most once in st1, and every pos prefix
            ' to have a matching st1 row. If either rule is broken, Add throws and the code falls
            ' back to the list.
            Dim P0(0) As DataColumn
            K0(0) = KLIS.Tables("st1").Columns("S1")
            P0(0) = KLIS.Tables("pos").Columns("S1")
            Dim Rel0 As DataRelation
            Rel0 = New DataRelation("S1_S0", K0, P0)
            KLIS.Relations.Add(Rel0)

            GEANZ.DataSource = KLIS


        Catch ex As Exception

            ' The user is told the number structure does not fit before the flat list is built.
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

            ' getre is cleared so that L_GE_EIN binds its result. L_GE_EIN queries the database
            ' again and replaces dtKASGER_ALL.
            getre = False
            L_GE_EIN()

        Finally
        End Try

    End Sub

    ''' <summary>
    ''' gest2 is the length of the top segment, and gest1 is the length of the middle segment that
    ''' follows it.
    ''' </summary>
    Private Sub L_GE_TREE2(ByVal gest1, ByVal gest2)

        Dim ha1 As String = ""
        Dim ha2 As String = ""
        Dim ha3 As String = ""
        Dim ha4 As String = ""
        Dim len As Integer

        Try
            '************************************************************************************************************
            Dim KLIS As New DataSet

            Dim pKO As New DataTable
            pKO.TableName = "st2"
            pKO.Columns.Add("S2", GetType(String))
            pKO.Columns.Add("TX", GetType(String))
            pKO.Columns.Add("OZ", GetType(String))
            KLIS.Tables.Add(pKO)

            Dim pDO As New DataTable
            pDO.TableName = "st1"
            pDO.Columns.Add("S2", GetType(String))
            pDO.Columns.Add("S1", GetType(String))
            pDO.Columns.Add("TX", GetType(String))
            pDO.Columns.Add("OZ", GetType(String))
            KLIS.Tables.Add(pDO)

            Dim KOEP As New DataTable
            KOEP.TableName = "pos"
            KOEP.Columns.Add("S2", GetType(String))
            KOEP.Columns.Add("S1", GetType(String))
            KOEP.Columns.Add("S0", GetType(String))
            KOEP.Columns.Add("TX", GetType(String))
            KOEP.Columns.Add("OZ", GetType(String))
            KLIS.Tables.Add(KOEP)

            Dim int4 As Integer = 0

            Dim ha30 As String
            Dim ha31 As String


            For ip As Integer = 0 To dtKASGER_ALL.Rows.Count - 1
                ha1 = iBSStr(dtKASGER_ALL.Rows(ip).Item("NUMMER")).Trim
                ha2 = iBSStr(dtKASGER_ALL.Rows(ip).Item("BEZ")).Trim
                ha30 = iBSStr(dtKASGER_ALL.Rows(ip).Item("ME")).Trim
                ' ha31 is built before ha2 is reused for the middle segment, so the display text
                ' keeps the description.
                ha31 = ha1 & " " & ha2
                ' Example with gest2 = 2 and gest1 = 2: "12" becomes st2, "1203" becomes st1
                ' ("12", "03"), and "120301" becomes pos ("12", "03", "01").
                ha3 = ha1.Substring(0, gest2)
                len = ha1.Length
                If len > gest2 Then
                    ' Substring(gest2, gest1) throws when the length is greater than gest2 but
                    ' less than gest1 + gest2, for example "123" here. That sends the code to the
                    ' list fallback.
                    ha2 = ha1.Substring(gest2, gest1)
                Else
                    ha2 = ""
                End If
                If len > gest1 + gest2 Then
                    ha4 = ha1.Substring(gest2 + gest1, len - gest1 - gest2)
                Else
                    ha4 = ""
                End If

                If Not ha4 = "" Then
                    ' int4 is 1 only right after a top-level row. A position that follows
                    ' directly, such as "120301" after "12" with no "1203", gets a placeholder
                    ' middle row "12.03" marked "Fehlstufe" so that it has a parent.
                    If int4 = 1 Then
                        pDO.Rows.Add(ha3, ha2, ha3 & "." & ha2, "Fehlstufe")
                    End If

                    KOEP.Rows.Add(ha3, ha2, ha4, ha31, ha1)
                    int4 = 0
                Else
                    If Not ha2 = "" Then
                        pDO.Rows.Add(ha3, ha2, ha31, ha1)
                        int4 = 0
                    Else
                        If Not ha3 = "" Then
                            pKO.Rows.Add(ha3, ha31, ha1)
                            ' This marks that the next position may need a placeholder middle
                            ' level. Any other row resets int4 to 0.
                            int4 = 1
                        End If
                    End If
                End If
            Next

            '** Relationen erstellen
            Dim K0(0) As DataColumn
            ' Rel0 requires each st1 row's S2 to exist exactly once in st2.
            Dim P0(0) As DataColumn
            K0(0) = KLIS.Tables("st2").Columns("S2")
            P0(0) = KLIS.Tables("st1").Columns("S2")
            Dim Rel0 As DataRelation
            Rel0 = New DataRelation("S2_S1", K0, P0)
            KLIS.Relations.Add(Rel0)

            ' Middle-level rows are identified only by the pair (S2, S1), so the relation to pos
            ' uses both columns as its key.
            Dim Q0(1) As DataColumn
            Dim Q1(1) As DataColumn
            Q0(0) = KLIS.Tables("st1").Columns("S2")
            Q0(1) = KLIS.Tables("st1").Columns("S1")
            Q1(0) = KLIS.Tables("pos").Columns("S2")
            Q1(1) = KLIS.Tables("pos").Columns("S1")

            Dim Rel1 As DataRelation
            Rel1 = New DataRelation("S1_S0", Q0, Q1)
            KLIS.Relations.Add(Rel1)

            GEANZ.DataSource = KLIS


        Catch ex As Exception

            ' The same fallback as in L_GE_TREE1: a notice, then a flat list with getre cleared.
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

        Finally
        End Try
    End Sub


End Class
