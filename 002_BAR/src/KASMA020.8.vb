' Reads and applies the material display settings of form KASMA020, loads material rows for a
' grouped grid or a level-based tree, and reacts to the black/white export menu option. L_MA_TREE
' reads the KAVOR settings row for program "STAUF" and user "ALLE", creating it with defaults if
' none exists, and parses level counts and a group flag from its DRVOR item string. If the group
' flag is "T" it calls L_MA_GRU, which binds a two-table group/material hierarchy to XXANZ.
' Otherwise it calls L_MA_EIN to fill dtKASMAT_ALL and, when matre is set, hands off to
' L_MA_TREE1, L_MA_TREE2 or L_MA_TREE3 according to the deepest configured level. The methods
' share form-level adapters and tables, the counter mazae, the mast1 to mast5 levels, the flags
' matre and magru, and the progress bar driven through L_PB_ANZ and UPB.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports GL.GLModule
Imports GL.UFModule
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports BAR.BAR_Konstanten
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid.ExcelExport

Partial Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The message is shown only when the option is checked after the click. ASKText is emptied and
    ''' every text key T0–T5 and button key B0–B5 is written, with only T0 and B0 given content.
    ''' </summary>
    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click

        If tsm_SW.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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
        End If

        ' The options dropdown is reopened whether the option was switched on or off.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Sub L_MA_TREE()

        ' The command is disposed in the Finally block, which runs on every exit path, including
        ' the early Exit Sub statements inside the Try.
        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Dim drKAVOR As DataRow

        Try

            cmdKAVOR.Connection = cnnPGMKAIBS
            ' The settings row is keyed only by program and user. When the query returns several
            ' rows, only the first one is read.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "STAUF"
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

            cmdKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR
            ' dtKAVOR is a form-level table and Fill appends rows, so it is cleared first. Without
            ' this, rows from an earlier call would sit in front of the fresh ones and Rows(0)
            ' could be stale.
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            'ob Datensatz existiert--> nein --> anlegen
            '                     --> ja    --> Wert holen
            'Anlegen DS

            Dim kmdBuilder = New OdbcCommandBuilder(daKAVOR)
            ' The command builder derives the insert, update and delete commands from the select
            ' above. The insert command is needed by the Update call in the create branch. Passing
            ' True makes the parameters use the column names.
            daKAVOR.InsertCommand = kmdBuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = kmdBuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = kmdBuilder.GetDeleteCommand(True)

            Dim drvor As String = ""

            ' For a new settings row every *_GRU flag is "F" and every level count and position is
            ' "0". The row is written to the database at once, so the next call takes the Else
            ' branch.
            If dtKAVOR.Rows.Count = 0 Then

                drKAVOR = dtKAVOR.NewRow

                PutItemID(drvor, "TL_GRU", "F")
                PutItemID(drvor, "MA_GRU", "F")
                PutItemID(drvor, "GE_GRU", "F")
                PutItemID(drvor, "LO_GRU", "F")
                PutItemID(drvor, "TL_ST5", "0")
                PutItemID(drvor, "TL_ST4", "0")
                PutItemID(drvor, "TL_ST3", "0")
                PutItemID(drvor, "TL_ST2", "0")
                PutItemID(drvor, "TL_ST1", "0")
                PutItemID(drvor, "MA_ST5", "0")
                PutItemID(drvor, "MA_ST4", "0")
                PutItemID(drvor, "MA_ST3", "0")
                PutItemID(drvor, "MA_ST2", "0")
                PutItemID(drvor, "MA_ST1", "0")
                PutItemID(drvor, "GE_ST5", "0")
                PutItemID(drvor, "GE_ST4", "0")
                PutItemID(drvor, "GE_ST3", "0")
                PutItemID(drvor, "GE_ST2", "0")
                PutItemID(drvor, "GE_ST1", "0")
                PutItemID(drvor, "LO_ST5", "0")
                PutItemID(drvor, "LO_ST4", "0")
                PutItemID(drvor, "LO_ST3", "0")
                PutItemID(drvor, "LO_ST2", "0")
                PutItemID(drvor, "LO_ST1", "0")
                PutItemID(drvor, "X_POS", "0")
                PutItemID(drvor, "Y_POS", "0")

                drKAVOR("DRVOR") = drvor
                drKAVOR("PROGRAMM") = "STAUF"
                drKAVOR("BENUTZER") = "ALLE"
                dtKAVOR.Rows.Add(drKAVOR)
                daKAVOR.Update(dtKAVOR)

            Else

                ' An existing row's DRVOR item string is used unchanged. Its keys are read back
                ' with GetItemID below.
                drvor = dtKAVOR.Rows(0)("DRVOR")

            End If

            ' Only the MA_ level counts are read here. The TL_, GE_ and LO_ entries are written in
            ' the create branch but not used in this method.
            mast5 = iBSInt(GetItemID(drvor, "MA_ST5"))
            mast4 = iBSInt(GetItemID(drvor, "MA_ST4"))
            mast3 = iBSInt(GetItemID(drvor, "MA_ST3"))
            mast2 = iBSInt(GetItemID(drvor, "MA_ST2"))
            mast1 = iBSInt(GetItemID(drvor, "MA_ST1"))

            ' This local String shadows the form field magru, which L_MA_GRU sets to True.
            ' Assigning magru inside this method changes only the local.
            Dim magru As String = iBSStr(GetItemID(drvor, "MA_GRU"))

            ' A group flag of "T" bypasses the level structure completely. The grouped view is
            ' built, and none of the level checks below run.
            If magru = "T" Then

                L_MA_GRU()

                Exit Sub

            End If

            ' MA_ST1 = 0 means no structure is defined. A freshly created default row always leads
            ' here, because all its levels are "0".
            If mast1 = 0 Then

                matre = False

                ASKText = ""
                PutItemID(ASKText, "T0", "Es ist keine Struktur definiert!")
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

                Exit Sub

            Else

                ' The dispatch uses the highest level greater than zero. For example, MA_ST1=2,
                ' MA_ST2=3 and MA_ST3=0 lead to L_MA_TREE2(2, 3). Levels 5 and 4 only show a
                ' message and return without calling any tree builder. When matre is False after
                ' loading, nothing further happens.
                L_MA_EIN()

                If matre = True Then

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
                        DollarStatus = 0
                        ASK()

                        Exit Sub

                    ElseIf mast4 > 0 Then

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

                    ElseIf mast3 > 0 Then

                        L_MA_TREE3(mast1, mast2, mast3)

                        Exit Sub

                    ElseIf mast2 > 0 Then

                        L_MA_TREE2(mast1, mast2)

                        Exit Sub

                    ElseIf mast1 > 0 Then

                        L_MA_TREE1(mast1)

                        Exit Sub

                    End If

                End If

            End If

        Catch ex As Exception

            ' Errors are reported through GL.Fehlermeldung together with the current stack trace,
            ' and the method then returns.
            Dim st As New StackTrace()
            Dim meldung As New GL.Fehlermeldung(st, ex, False, "")

            Exit Sub

        Finally

            If Not cmdKAVOR Is Nothing Then cmdKAVOR.Dispose()

        End Try


    End Sub

    ''' <summary>
    ''' Builds a data set with a parent table GRU (group number and label) and a child table TL
    ''' (materials), linked on GNR. The data set is bound to XXANZ, and MAANZ is hidden.
    ''' </summary>
    Private Sub L_MA_GRU()

        iBS_SetStatusText("Einlesen Material aktiv...")
        Me.Refresh()

        ' The form field is set here. Note that L_MA_TREE reads the flag into its own local
        ' variable of the same name.
        magru = True

        Dim gnr As String
        Dim tnr As String
        Dim bez As String
        Dim dim1 As String

        Dim dshierarchy As New DataSet
        Dim fehlergrund As Boolean = False

        Dim dtgru As New DataTable
        dtgru.TableName = "GRU"
        dtgru.Columns.Add("GNR", GetType(System.String))
        dtgru.Columns.Add("BEZ", GetType(System.String))
        dshierarchy.Tables.Add(dtgru)

        Dim dttl As New DataTable
        dttl.TableName = "TL"
        dttl.Columns.Add("GNR", GetType(System.String))
        dttl.Columns.Add("TNR", GetType(System.String))
        dttl.Columns.Add("BEZ", GetType(System.String))
        dttl.Columns.Add("DIM", GetType(System.String))
        dshierarchy.Tables.Add(dttl)

        Dim cmdKASGEW As New OdbcCommand
        cmdKASGEW.Parameters.Clear()

        Try

            cmdKASGEW.Connection = cnnPGMKAIBS
            ' Loads the groups of type "W". NUMMER is bound as Char, so "> 0" is evaluated as a
            ' comparison against the text "0".
            cmdKASGEW.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ?  AND NUMMER > ? ORDER BY NUMMER"

            cmdKASGEW.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
            cmdKASGEW.Parameters.Add("TYP", OdbcType.Char).Value = "W"
            cmdKASGEW.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

            cmdKASGEW.CommandType = CommandType.Text

            daKASGEW.SelectCommand = cmdKASGEW
            ' A new table is created on every call, so the Clear that follows acts on an empty
            ' table.
            dtKASGEW = New DataTable
            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)

            ' When no groups exist, the user is warned, mazae is set to 0 and MAANZ is hidden. The
            ' method then returns before anything is bound to XXANZ.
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()

                mazae = 0
                Me.MAANZ.Hide()

                Exit Sub

            End If

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim meldung As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub

        Finally

            If Not cmdKASGEW Is Nothing Then cmdKASGEW.Dispose()

        End Try

        ' Placeholder parent for materials without a group. It must exist before the loop, because
        ' rows with an empty WG are attached to "0".
        dtgru.Rows.Add("0", "Ohne Warengruppe")

        Dim cmdTL As New OdbcCommand
        cmdTL.Parameters.Clear()

        Try

            cmdTL.Connection = cnnPGMKAIBS
            ' The catalog here comes from uk_ma, while L_MA_EIN takes it from DD_KAT. Sorting by
            ' WG keeps each group's materials together.
            cmdTL.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY WG ASC, KBEZ ASC"

            cmdTL.Parameters.Add("FIRMA", OdbcType.Int).Value = MA_FIRMA
            cmdTL.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_ma
            cmdTL.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

            cmdTL.CommandType = CommandType.Text

            daKASMAT_ALL.SelectCommand = cmdTL
            dtKASMAT_ALL = New DataTable()
            dtKASMAT_ALL.Clear()

            daKASMAT_ALL.Fill(dtKASMAT_ALL)

            If dtKASMAT_ALL.Rows.Count = 0 Then

                mazae = 0
                Me.MAANZ.Hide()

                Exit Sub

            Else

                ' mazae becomes the material count, and the progress bar is sized to it. There is
                ' one PerformStep per row.
                mazae = dtKASMAT_ALL.Rows.Count

                L_PB_ANZ("EIN", mazae)

                Dim z As Integer = 0
                Dim z100 As Integer

                For i As Integer = 0 To dtKASMAT_ALL.Rows.Count - 1 Step 1

                    UPB.PerformStep()

                    ' The status text is refreshed on every hundredth row, skipping row 0. For
                    ' example, with 250 rows it updates at rows 100 and 200.
                    z100 = i Mod 100

                    If z100 = 0 And i > 0 Then
                        iBS_SetStatusText("Einlesen Material ['" & i & "' von'" & mazae & "'] aktiv...")
                        Me.Refresh()
                    End If

                    gnr = iBSStr(dtKASMAT_ALL.Rows(i)("WG")).Trim
                    tnr = iBSStr(dtKASMAT_ALL.Rows(i)("NUMMER")).Trim
                    bez = iBSStr(dtKASMAT_ALL.Rows(i)("KBEZ")).Trim
                    dim1 = iBSStr(dtKASMAT_ALL.Rows(i)("ME")).Trim

                    Dim ekpvom As Decimal
                    ' Without a discount the label shows the list price.
                    ekpvom = iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS"))

                    ' An amount discount is subtracted from KPREIS. For example, KPREIS 200 with
                    ' RAB_DM 15 gives 185.00.
                    If iBSDec(dtKASMAT_ALL.Rows(i)("RAB_DM")) <> 0 Then
                        ekpvom = (iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")) - iBSDec(dtKASMAT_ALL.Rows(i)("RAB_DM"))).ToString("###,###,##0.00")
                    End If

                    ' A percent discount is also computed from KPREIS, not from the amount-reduced
                    ' price. When both discounts are set, this result replaces the one above. For
                    ' example, KPREIS 19.99 with RAB_PRO 10 gives 19.99 - 1.999 = 17.991, rounded
                    ' to 17.99. A midpoint such as 10.005 rounds away from zero to 10.01.
                    If iBSDec(dtKASMAT_ALL.Rows(i)("RAB_PRO")) <> 0 Then
                        ekpvom = Math.Round(iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")) - (iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")) * iBSDec(dtKASMAT_ALL.Rows(i)("RAB_PRO"))) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    End If

                    ' The label ends up as "NUMMER [price € vom KPREIS_VOM] KBEZ" after the next
                    ' line prefixes the material number.
                    bez = "[" & ekpvom.ToString("###,###,##0.00") & " € vom " & iBSDate(dtKASMAT_ALL.Rows(i)("KPREIS_VOM")) & "] " & bez

                    bez = tnr & " " & bez

                    ' Materials with an empty WG go under the placeholder group "0", which always
                    ' exists.
                    If gnr = "" Then

                        dttl.Rows.Add("0", tnr, bez, dim1)

                    Else

                        dttl.Rows.Add(gnr, tnr, bez, dim1)

                        fehlergrund = False

                        ' This is a linear search of the groups added so far. Only the first
                        ' material of a group adds the parent row, so each group appears once.
                        For y As Integer = 0 To dtgru.Rows.Count - 1 Step 1

                            If dtgru.Rows(y)("GNR") = gnr Then

                                fehlergrund = True

                                Exit For

                            End If

                        Next

                        If fehlergrund = True Then

                        Else

                            ' If the WG is not found in KASGEW, no parent row is added. The
                            ' relation created further down then fails, and the "missing group"
                            ' message is shown. Reassigning bez here does not alter the material
                            ' label, because that row was already added above.
                            For x As Integer = 0 To dtKASGEW.Rows.Count - 1 Step 1

                                If gnr = iBSStr(dtKASGEW.Rows(x)("NUMMER")).Trim Then

                                    gnr = iBSStr(dtKASGEW.Rows(x)("NUMMER")).Trim
                                    bez = iBSStr(dtKASGEW.Rows(x)("BEZ1")).Trim

                                    bez = gnr & " " & bez

                                    dtgru.Rows.Add(gnr, bez)

                                End If

                            Next

                        End If

                    End If

                Next

                L_PB_ANZ("AUS", 0)

            End If

        Catch ex As Exception

            ' Any error while reading the rows shows this message, logs the exception and returns
            ' without binding.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Struktur der Materialnummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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

            Dim st As New StackTrace()
            Dim meldung As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub

        Finally

            If Not cmdTL Is Nothing Then cmdTL.Dispose()

        End Try

        ' The DataSet looks up table names case-insensitively when only one table matches, so
        ' "gru" and "tl" find GRU and TL.
        Dim colGNR As DataColumn() = New DataColumn() {
            dshierarchy.Tables("gru").Columns("GNR")
            }

        Dim colTNR As DataColumn() = New DataColumn() {
            dshierarchy.Tables("tl").Columns("GNR")
            }

        ' Adding the relation creates constraints. The parent GNR values must be unique, and every
        ' child GNR must exist among them.
        Dim GNR_TNR As New DataRelation("GNR_TNR", colGNR, colTNR)

        Try
            ' If the constraints are violated, the user is warned. The data set is still bound
            ' below, just without the relation.
            dshierarchy.Relations.Add(GNR_TNR)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehlende Warengruppe gefunden!")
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
        End Try

        ' The grouped grid XXANZ replaces MAANZ on screen.
        Me.XXANZ.DataSource = dshierarchy
        Me.XXANZ.Show()

        Me.MAANZ.Hide()

    End Sub

    ''' <summary>
    ''' Loads every material of the catalog selected in DD_KAT into dtKASMAT_ALL. It adds the text
    ''' columns OZ (number), BZ (description) and EK (formatted price), and writes ME back trimmed.
    ''' </summary>
    Private Sub L_MA_EIN()

        iBS_SetStatusText("Einlesen Material aktiv...")
        Me.Refresh()

        ' The grid is detached before dtKASMAT_ALL is replaced by a new table.
        Me.MAANZ.DataSource = Nothing

        Dim cmdKATEILE As New OdbcCommand
        cmdKATEILE.Parameters.Clear()

        Try

            cmdKATEILE.Connection = cnnPGMKAIBS
            cmdKATEILE.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"

            cmdKATEILE.Parameters.Add("FIRMA", OdbcType.Int).Value = MA_FIRMA
            cmdKATEILE.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
            cmdKATEILE.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

            cmdKATEILE.CommandType = CommandType.Text

            daKASMAT_ALL.SelectCommand = cmdKATEILE
            dtKASMAT_ALL = New DataTable
            dtKASMAT_ALL.Clear()
            daKASMAT_ALL.Fill(dtKASMAT_ALL)

            ' With no materials found, mazae is set to 0 and MAANZ is hidden. This method leaves
            ' matre unchanged.
            If dtKASMAT_ALL.Rows.Count = 0 Then

                mazae = 0
                Me.MAANZ.Hide()

                Exit Sub

            Else

                mazae = dtKASMAT_ALL.Rows.Count
                L_PB_ANZ("EIN", mazae)

                Dim drAUF As DataRow
                ' The display columns are added after Fill, so the query's own columns are not
                ' affected. Their values are filled row by row in the loop.
                dtKASMAT_ALL.Columns.Add("OZ", GetType(System.String))
                dtKASMAT_ALL.Columns.Add("BZ", GetType(System.String))
                dtKASMAT_ALL.Columns.Add("EK", GetType(System.String))

                Dim z As Integer = 0
                Dim z100 As Integer

                For i As Integer = 0 To dtKASMAT_ALL.Rows.Count - 1 Step 1

                    UPB.PerformStep()

                    drAUF = dtKASMAT_ALL.Rows(i)

                    Dim noz As Integer = dtKASMAT_ALL.Rows.Count
                    drAUF("OZ") = iBSStr(dtKASMAT_ALL.Rows(i)("NUMMER")).Trim
                    drAUF("BZ") = iBSStr(dtKASMAT_ALL.Rows(i)("KBEZ")).Trim
                    drAUF("ME") = iBSStr(dtKASMAT_ALL.Rows(i)("ME")).Trim
                    ' The price is stored as formatted text, and a zero KPREIS is blanked so it
                    ' shows as an empty cell rather than 0.00.
                    drAUF("EK") = iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")).ToString("###,###,##0.00")
                    If iBSDec(dtKASMAT_ALL.Rows(i)("KPREIS")) = 0 Then
                        drAUF("EK") = ""
                    End If
                Next

                ' The progress bar is switched off once every row has been processed.
                L_PB_ANZ("AUS", 0)

            End If

        Catch ex As Exception

            ' Errors are logged with a stack trace. The method then returns with dtKASMAT_ALL only
            ' partly prepared.
            Dim st As New StackTrace()
            Dim meldung As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub

        Finally

            If Not cmdKATEILE Is Nothing Then cmdKATEILE.Dispose()

        End Try

    End Sub

End Class
