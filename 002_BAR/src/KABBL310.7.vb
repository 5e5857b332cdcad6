' Builds the sheet list for a project from KABMEK, optionally with a money total and an hours
' total per sheet, binds it to the BLANZ grid and fills the from/to dropdowns. L_HOLE_BL drives
' the flow. For each sheet it calls L_HOLE_BS, which reads one row per position (OZ) from KABMED
' joined with KABPOS and calls L_KABMED to add up that position's quantity on the sheet. The
' totals are shown as formatted strings in the grid. L_HOLE_AK then reads those grid cells back to
' build the active and inactive totals, so it must run after the grid is bound.
Imports GL

Partial Friend Class KABBL310
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declarations"
#End Region

#Region "Subs"
#Region "L_HOLE_BL"
    ''' <summary>
    ''' Runs two ordered reads of the same sheets. The descending read feeds the grid and records
    ''' its first sheet in blatt_1. The ascending read fills both dropdowns and preselects that same
    ''' sheet.
    ''' </summary>
    Private Sub L_HOLE_BL()
        Dim DbComm As Odbc.OdbcCommand
        Dim BLATT As String
        Dim TEX As String = ""
        Dim T02 As String = ""
        Dim T03 As String = ""
        Dim SUM As String = ""
        Dim dSUM As Decimal = 0
        Dim dALL As Decimal = 0
        Dim ALL As String = ""
        Dim OHNE_BS As Boolean = False
        Dim dSTD As Decimal = 0
        Dim STD As String = ""
        Dim AKT As Boolean
        Dim BKZ As String
        Dim ix As Integer
        Dim MM As Integer

        Cursor.Current = Cursors.WaitCursor
        ' Unbinds the grid and empties both dropdowns before reloading, so no list from an earlier
        ' project stays visible if the method exits early.
        BLANZ.DataSource = Nothing
        DD_VON.Items.Clear()
        DD_BIS.Items.Clear()

        'SPALTEN ZUWEISEN
        dtMEK = New DataTable()
        ' The order of these columns must match the argument order of dtMEK.Rows.Add further down,
        ' because rows are added positionally.
        dtMEK.Columns.Add("BNR", GetType(String))
        dtMEK.Columns.Add("TEX", GetType(String))
        dtMEK.Columns.Add("AKT", GetType(Boolean))
        dtMEK.Columns.Add("T02", GetType(String))
        dtMEK.Columns.Add("T03", GetType(String))
        dtMEK.Columns.Add("SUM", GetType(String))
        dtMEK.Columns.Add("ALL", GetType(String))
        dtMEK.Columns.Add("BKZ", GetType(String))
        dtMEK.Columns.Add("STD", GetType(String))

        DbComm = New Odbc.OdbcCommand()
        Try

            DbComm.Connection = cnnPGMKAIBS
            ' The ODBC "?" markers are positional, so the parameters must be added in the order
            ' FIRMA, then PROJEKT.
            DbComm.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? ORDER BY BLATT DESC"
            DbComm.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            DbComm.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DbComm.CommandType = CommandType.Text
            daKABMEK.SelectCommand = DbComm
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)
            ' With no sheets, the grid is bound to the empty dtMEK so its columns still appear.
            ' Both dropdowns stay empty and the method returns before the progress, dialog and
            ' totals steps.
            If dtKABMEK.Rows.Count = 0 Then
                BLANZ.Show()
                BLANZ.DataSource = dtMEK
                Exit Sub
            End If
        Catch ex As Exception
            Dim STrace As StackTrace = New StackTrace(True)
            Dim Fehler As Fehlermeldung = New Fehlermeldung(STrace, ex, False, "")
        Finally
            ' Disposes the command only when it is not owned by a component container.
            If Not IsNothing(DbComm) AndAlso IsNothing(DbComm.Container) Then
                DbComm.Dispose()
            End If
        End Try

        ' Passed the sheet count; UPB is stepped once per sheet in the loop below.
        L_PB_ANZ("EIN", dtKABMEK.Rows.Count)

        ' Shown only when per-sheet summing is still enabled and StartMerker is set. It warns that
        ' summing every sheet can take a while.
        If tsm_KSUMME.Checked = False And StartMerker = True Then
            ASKText = ""
            GL.UFModule.PutItemID(ASKText, "T0", "Es wird jetzt die Gesamtsumme aller Aufmaßblätter ermittelt!")
            GL.UFModule.PutItemID(ASKText, "T1", "Das kann -bei großen Projekten- etwas dauern!")
            GL.UFModule.PutItemID(ASKText, "T2", "")
            GL.UFModule.PutItemID(ASKText, "T3", "")
            GL.UFModule.PutItemID(ASKText, "T4", "")
            GL.UFModule.PutItemID(ASKText, "T5", "")
            GL.UFModule.PutItemID(ASKText, "B0", "OK")
            GL.UFModule.PutItemID(ASKText, "B1", "Nicht aufsummieren")
            GL.UFModule.PutItemID(ASKText, "B2", "")
            GL.UFModule.PutItemID(ASKText, "B3", "")
            GL.UFModule.PutItemID(ASKText, "B4", "")
            GL.UFModule.PutItemID(ASKText, "B5", "")
            GL.UFModule.PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            BAR.BAR_Subs.ASK()
            ' A result above 1 from ASK turns on tsm_KSUMME and confirms this in a second message.
            ' The loop below then leaves every sheet's sums blank for as long as StartMerker stays
            ' set.
            If DollarStatus > 1 Then
                tsm_KSUMME.Checked = True
                ASKText = ""
                GL.UFModule.PutItemID(ASKText, "T0", "Die Option 'Keine Aufsummierung der Blattsummen bei Programmstart' wurde aktiviert!")
                GL.UFModule.PutItemID(ASKText, "T1", "")
                GL.UFModule.PutItemID(ASKText, "T2", "")
                GL.UFModule.PutItemID(ASKText, "T3", "")
                GL.UFModule.PutItemID(ASKText, "T4", "")
                GL.UFModule.PutItemID(ASKText, "T5", "")
                GL.UFModule.PutItemID(ASKText, "B0", "OK")
                GL.UFModule.PutItemID(ASKText, "B1", "")
                GL.UFModule.PutItemID(ASKText, "B2", "")
                GL.UFModule.PutItemID(ASKText, "B3", "")
                GL.UFModule.PutItemID(ASKText, "B4", "")
                GL.UFModule.PutItemID(ASKText, "B5", "")
                GL.UFModule.PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                BAR.BAR_Subs.ASK()
            End If
        End If

        ' Cleared so that a reload never keeps the sheet number from an earlier run. The loop sets
        ' it from row 0, the highest sheet in descending order.
        blatt_1 = "" '17-03-2021

        BLATT = ""
        TEX = ""
        T02 = ""
        T03 = ""
        AKT = True
        SUM = ""
        ALL = ""
        BKZ = ""
        dSUM = 0
        dSTD = 0
        STD = ""
        For ix = 0 To dtKABMEK.Rows.Count - 1
            UPB.PerformStep()
            ' Updates the status text and pumps the message loop only while summing is on, because
            ' the slow per-sheet queries are what make the progress worth showing.
            If tsm_KSUMME.Checked = False Then
                iBS_SetStatusText("Einlesen Blatt '" & iBSStr(dtKABMEK.Rows(ix).Item("BLATT")).Trim & "' aktiv...")
                Me.Refresh()
                Application.DoEvents()
            End If
            '++++++++++++++++++++++++++++++++++++++++
            '17-03-2021, Anfang
            '++++++++++++++++++++++++++++++++++++++++
            If ix = 0 Then
                blatt_1 = iBSStr(dtKABMEK.Rows(ix).Item("BLATT")).Trim
            End If
            '++++++++++++++++++++++++++++++++++++++++
            '17-03-2021, Ende
            '++++++++++++++++++++++++++++++++++++++++
            BLATT = iBSStr(dtKABMEK.Rows(ix).Item("BLATT")).Trim
            TEX = iBSStr(dtKABMEK.Rows(ix).Item("TEXT_01")).Trim
            T02 = iBSStr(dtKABMEK.Rows(ix).Item("TEXT_02")).Trim
            T03 = iBSStr(dtKABMEK.Rows(ix).Item("TEXT_03")).Trim
            ' Joins sheet number and the three texts with no separator into one string per row,
            ' stored in the ALL column.
            ALL = String.Concat(iBSStr(dtKABMEK.Rows(ix).Item("BLATT")).Trim, iBSStr(dtKABMEK.Rows(ix).Item("TEXT_01")).Trim, iBSStr(dtKABMEK.Rows(ix).Item("TEXT_02")).Trim, iBSStr(dtKABMEK.Rows(ix).Item("TEXT_03")).Trim)
            If iBSBool(dtKABMEK.Rows(ix).Item("AKTIV_KZ")) = True Then
                AKT = True
            Else
                AKT = False
            End If
            ' Neither tsm_KSUMME nor StartMerker changes inside the loop, so either every sheet is
            ' summed or none is. When none is, dSUM and dSTD keep their initial 0 and both columns
            ' end up empty.
            If tsm_KSUMME.Checked = True Then
                If StartMerker = True Then
                    OHNE_BS = True
                Else
                    OHNE_BS = False
                End If
            Else
                OHNE_BS = False
            End If
            If OHNE_BS = False Then L_HOLE_BS(BLATT, dSUM, dSTD)
            ' Under a comma-decimal culture, 1234.5 renders as "1.234,50". The zero check on the
            ' next line compares against that culture's rendering of zero.
            SUM = dSUM.ToString("###,###,##0.00")
            If SUM = "0,00" Then SUM = ""
            BKZ = ""
            ' Only one sheet type code is stored, checked in the fixed order FA, LV, VA, GS. A
            ' sheet flagged both FA and LV gets "FA".
            If iBSBool(dtKABMEK.Rows(ix).Item("FA_MENGE")) = True Then
                BKZ = "FA"
            ElseIf iBSBool(dtKABMEK.Rows(ix).Item("LV_MENGE")) = True Then
                BKZ = "LV"
            ElseIf iBSBool(dtKABMEK.Rows(ix).Item("VA_MENGE")) = True Then
                BKZ = "VA"
            ElseIf iBSBool(dtKABMEK.Rows(ix).Item("GS_MENGE")) = True Then
                BKZ = "GS"
            End If
            STD = dSTD.ToString("###,###,##0.00")
            If STD = "0,00" Then STD = ""
            dtMEK.Rows.Add(BLATT, TEX, AKT, T02, T03, SUM, ALL, BKZ, STD)
        Next
        BLANZ.Show()

        ' The grid is bound through a DataView with an empty filter, so every row is visible.
        dvKABMEK = New DataView(dtMEK)
        dvKABMEK.RowFilter = ""
        BLANZ.DataSource = dvKABMEK
        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)
        iBS_SetStatusText("")
        Me.Refresh()
        ' Must follow the binding above, because L_HOLE_AK reads the values from BLANZ.Rows rather
        ' than from dtMEK.
        L_HOLE_AK()
        '############################################################################
        Dim ANFANG As Integer = 0
        DbComm = New Odbc.OdbcCommand()
        Try
            DbComm.Parameters.Clear()
            DbComm.Connection = cnnPGMKAIBS
            ' Same filter as the first read but ascending, so the dropdowns list sheets from
            ' lowest to highest while the grid shows them highest first.
            DbComm.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? ORDER BY BLATT ASC"
            DbComm.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            DbComm.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DbComm.CommandType = CommandType.Text
            daKABMEK.SelectCommand = DbComm
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)
            If dtKABMEK.Rows.Count > 0 Then
                For ix = 0 To dtKABMEK.Rows.Count - 1
                    ' Both dropdowns get identical entries in the form "sheet · first text", so an
                    ' index is valid in either list.
                    DD_VON.Items.Add(String.Concat(iBSStr(dtKABMEK.Rows(ix).Item("BLATT")).Trim, " · ", iBSStr(dtKABMEK.Rows(ix).Item("TEXT_01")).Trim))
                    DD_BIS.Items.Add(String.Concat(iBSStr(dtKABMEK.Rows(ix).Item("BLATT")).Trim, " · ", iBSStr(dtKABMEK.Rows(ix).Item("TEXT_01")).Trim))
                    '++++++++++++++++++++++++++++++++++++++++
                    '17-03-2021, Anfang
                    '++++++++++++++++++++++++++++++++++++++++
                    If blatt_1 = iBSStr(dtKABMEK.Rows(ix).Item("BLATT")).Trim Then ANFANG = ix
                    '++++++++++++++++++++++++++++++++++++++++
                    '17-03-2021, Ende
                    '++++++++++++++++++++++++++++++++++++++++
                Next
            End If
        Catch ex As Exception
            Dim STrace As StackTrace = New StackTrace(True)
            Dim Fehler As Fehlermeldung = New Fehlermeldung(STrace, ex, False, "")
        Finally
            If Not IsNothing(DbComm) AndAlso IsNothing(DbComm.Container) Then
                DbComm.Dispose()
            End If
        End Try

        DD_VON.ForeColor = FARBE_ANZ_V
        DD_VON.BackColor = FARBE_ANZ_H
        DD_BIS.ForeColor = FARBE_ANZ_V
        DD_BIS.BackColor = FARBE_ANZ_H
        '++++++++++++++++++++++++++++++++++++++++
        '17-03-2021, Anfang
        '++++++++++++++++++++++++++++++++++++++++
        DD_VON.SelectedIndex = ANFANG
        DD_BIS.SelectedIndex = ANFANG
        '++++++++++++++++++++++++++++++++++++++++
        '17-03-2021, Ende
        '++++++++++++++++++++++++++++++++++++++++
        H_BLATT.Focus()
    End Sub
#End Region
#Region "L_HOLE_BS(_BNR)"
    ''' <summary>
    ''' Returns through _sum and _std the money total and the hours total of one sheet. Both are
    ''' reset to 0 first, so a failed query or a sheet with no positions yields zero.
    ''' </summary>
    Private Sub L_HOLE_BS(ByVal _bnr As String, ByRef _sum As Decimal, ByRef _std As Decimal)
        Dim DbComm As Odbc.OdbcCommand
        Dim dMEN As Decimal
        Dim dSUM As Decimal
        Dim OZ_VOR As String
        Dim POS_KZ As String
        Dim OZ_EIN As String
        Dim OZ_AUS As String
        Dim KZ_DIM As String
        Dim KZ_MAS_AUS As String
        Dim dPROZ As Decimal
        Dim ix As Integer

        _sum = 0
        _std = 0
        DbComm = New Odbc.OdbcCommand()
        Try

            DbComm.Connection = cnnPGMKAIBS
            ' Only KABMED rows whose MKZ is 3 or -3 are read. Ordering by OZ keeps all rows of one
            ' position together, which the change-of-OZ test in the loop relies on.
            DbComm.CommandText = "SELECT DISTINCT KABMED.BLATT, KABMED.KZ, KABMED.ERG, KABPOS.OZ, KABPOS.TEXT, KABPOS.DIM, " _
            & "KABPOS.EP_FAK, KABPOS.STD_VOR, KABPOS.PROZENT, KABPOS.KZ_MAS_AUS " _
            & "FROM KABMED, KABPOS WHERE KABPOS.FIRMA = ? AND KABPOS.PROJEKT = ? " _
            & "AND KABMED.PROJEKT = ? AND KABPOS.OZ = KABMED.OZ " _
            & "AND KABMED.BLATT = ? AND (KABMED.MKZ = ? OR KABMED.MKZ = ?) ORDER BY KABPOS.OZ"
            ' The six positional parameters follow the marker order in the SQL: firm, project for
            ' KABPOS, project for KABMED, sheet, then the two MKZ values.
            DbComm.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            DbComm.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DbComm.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DbComm.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = _bnr
            DbComm.Parameters.Add("MKZ", Odbc.OdbcType.Int).Value = 3
            DbComm.Parameters.Add("MKZ", Odbc.OdbcType.Int).Value = -3
            DbComm.CommandType = CommandType.Text
            daBOZ.SelectCommand = DbComm
            dtBOZ = New DataTable
            daBOZ.Fill(dtBOZ)
            If dtBOZ.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim STrace As StackTrace = New StackTrace(True)
            Dim Fehler As Fehlermeldung = New Fehlermeldung(STrace, ex, False, "")
            Exit Sub
        Finally
            If DbComm IsNot Nothing Then
                DbComm.Dispose()
            End If
        End Try

        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '---ALLE POSITIONEN DURCHLAUFEN---
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        iBS_SetStatusText("Blattsummenermittlung '" & _bnr & "' aktiv...")
        Me.Refresh()

        OZ_VOR = ""
        POS_KZ = ""
        OZ_EIN = ""
        OZ_AUS = ""
        KZ_DIM = ""
        KZ_MAS_AUS = ""
        dPROZ = 0
        dSUM = 0
        dMEN = 0
        For ix = 0 To dtBOZ.Rows.Count - 1
            ' Only the first row of each OZ is evaluated. The later rows of that position are
            ' skipped because L_KABMED already adds up the whole quantity for it.
            If OZ_VOR <> dtBOZ.Rows(ix).Item("OZ") Then
                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                'NEUE OZ AKTIV...
                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                OZ_VOR = dtBOZ.Rows(ix).Item("OZ")
                KZ_DIM = iBSStr(dtBOZ.Rows(ix).Item("DIM")).Trim()
                ' Unit price raised by the percentage and rounded to cents. Example: EP_FAK 10
                ' with PROZENT 5 gives 10 + 0.5 = 10.50.
                dPROZ = Math.Round(iBSDec(dtBOZ.Rows(ix).Item("EP_FAK")) + ((iBSDec(dtBOZ.Rows(ix).Item("EP_FAK")) * iBSDec(dtBOZ.Rows(ix).Item("PROZENT"))) / 100), 2, MidpointRounding.AwayFromZero)
                ' L_KABMED fills its own table dtKABMED, so the dtBOZ rows being looped over here
                ' are left unchanged.
                L_KABMED(_bnr, OZ_VOR, dMEN)
                ' A position flagged "T" in KZ_MAS_AUS counts with quantity 0, so it adds nothing
                ' to either total.
                If iBSStr(dtBOZ.Rows(ix).Item("KZ_MAS_AUS")).Trim = "T" Then dMEN = 0
                ' Percentage units divide by 100. Example: price 10.50 and quantity 3 give 0.315,
                ' rounded away from zero to 0.32. Any other unit gives 31.50.
                If KZ_DIM = "%" Or KZ_DIM.ToLower = "proz" Then
                    dSUM = Math.Round((dPROZ * dMEN) / 100, 2, MidpointRounding.AwayFromZero)
                    _sum += dSUM
                Else
                    dSUM = Math.Round(dPROZ * dMEN, 2, MidpointRounding.AwayFromZero)
                    _sum += dSUM
                End If
                ' Hours are STD_VOR times the same quantity, rounded per position before being
                ' added. This uses the quantity after the "T" override, so flagged positions add
                ' no hours either.
                _std += Math.Round(iBSDec(dtBOZ.Rows(ix).Item("STD_VOR")) * dMEN, 2, MidpointRounding.AwayFromZero)
            End If
        Next
    End Sub
#End Region
#Region "L_KABMED(_BNR, _OZ, _MEN)"
    ''' <summary>
    ''' Returns in _men the sum of ERG over the KABMED rows for one sheet and one OZ. It returns 0
    ''' when the query fails or finds nothing.
    ''' </summary>
    Sub L_KABMED(ByVal _bnr As String, ByVal _oz As String, ByRef _men As Decimal)
        Dim DbComm As Odbc.OdbcCommand
        _men = 0
        DbComm = New Odbc.OdbcCommand()
        DbComm.Parameters.Clear()
        Try

            DbComm.Connection = cnnPGMKAIBS
            DbComm.CommandText = "SELECT DISTINCT KABMED.*, KABMEK.TEXT_01 FROM " _
            & "KABMED, KABMEK WHERE KABMEK.FIRMA = ? AND KABMEK.PROJEKT = ? AND KABMED.PROJEKT = ? " _
            & "AND KABMEK.BLATT = KABMED.BLATT AND KABMED.OZ = ? AND KABMED.BLATT = ? " _
            & "ORDER BY KABMED.BLATT ASC, KABMED.ADRESSE ASC"
            DbComm.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            DbComm.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DbComm.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DbComm.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            DbComm.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = _bnr
            DbComm.CommandType = CommandType.Text
            daKABMED.SelectCommand = DbComm
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            If dtKABMED.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim STrace As StackTrace = New StackTrace(True)
            Dim Fehler As Fehlermeldung = New Fehlermeldung(STrace, ex, False, "")
            Exit Sub
        Finally
            If Not IsNothing(DbComm) AndAlso IsNothing(DbComm.Container) Then
                DbComm.Dispose()
            End If
        End Try
        ' Rows are ordered by sheet and ADRESSE, but the order does not affect the total, since
        ' every row that qualifies is simply added.
        For ix As Integer = 0 To dtKABMED.Rows.Count - 1
            ' The two bounds together keep only rows whose trimmed BLATT compares equal to _bnr.
            If iBSStr(dtKABMED.Rows(ix).Item("BLATT")).Trim >= _bnr And iBSStr(dtKABMED.Rows(ix).Item("BLATT")).Trim <= _bnr Then
                ' Rows marked "H" or "*" in KZ contribute nothing; every other row adds its ERG
                ' value.
                If iBSStr(dtKABMED.Rows(ix).Item("KZ")).Trim = "H" Or iBSStr(dtKABMED.Rows(ix).Item("KZ")).Trim = "*" Then
                Else
                    _men += iBSDec(dtKABMED.Rows(ix).Item("ERG"))
                End If
            End If
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Works out a sheet total directly from every KABMED row, multiplying EP_FAK by ERG and
    ''' rounding each row to cents. It has no percentage surcharge and returns no hours.
    ''' </summary>
    Private Sub L_HOLE_BS_ALT(ByVal _bnr As String, ByRef _sum As Decimal)
        Dim DbComm As Odbc.OdbcCommand
        Dim OZ_VOR As String = ""
        Dim OZ_GEN As String = ""
        Dim KZ As String = ""

        _sum = 0
        DbComm = New Odbc.OdbcCommand()

        Try

            DbComm.Connection = cnnPGMKAIBS
            DbComm.Parameters.Clear()
            DbComm.CommandText = "SELECT KABMED.BLATT, KABMED.KZ, KABMED.ERG, KABMED.ADRVOR, " _
            & "KABPOS.OZ, KABPOS.EP_FAK, KABPOS.DIM " _
            & "FROM KABMED, KABPOS WHERE KABPOS.FIRMA = ? AND KABPOS.PROJEKT = ? " _
            & "AND KABMED.PROJEKT = ? AND KABPOS.OZ = KABMED.OZ " _
            & "AND KABMED.BLATT = ? ORDER BY KABMED.OZ ASC, KABMED.ADRESSE ASC"
            DbComm.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            DbComm.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DbComm.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DbComm.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = _bnr
            DbComm.CommandType = CommandType.Text
            daBOZ.SelectCommand = DbComm
            dtBOZ = New DataTable
            daBOZ.Fill(dtBOZ)
            If dtBOZ.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim STrace As StackTrace = New StackTrace(True)
            Dim Fehler As Fehlermeldung = New Fehlermeldung(STrace, ex, False, "")
        Finally
            If Not IsNothing(DbComm) AndAlso IsNothing(DbComm.Container) Then
                DbComm.Dispose()
            End If
        End Try

        OZ_VOR = "" '<- MERKER NUR
        OZ_GEN = ""
        ' Rows arrive ordered by OZ and ADRESSE. KZ is latched from the most recent row with an
        ' empty ADRVOR and stays in force for the rows after it.
        For ix As Integer = 0 To dtBOZ.Rows.Count - 1
            If iBSStr(dtBOZ.Rows(ix).Item("KZ")).Trim = "*" Then
            Else
                ' Example: a row with empty ADRVOR and KZ "H" makes the following rows count
                ' nothing, until another row with empty ADRVOR sets a different KZ.
                OZ_GEN = iBSStr(dtBOZ.Rows(ix).Item("ADRVOR")).Trim
                '---LEERE ZEILE... IMMER ERSTE ZEILE!
                If OZ_GEN = "" Then KZ = iBSStr(dtBOZ.Rows(ix).Item("KZ")).Trim

                If KZ = "H" Then
                Else
                    ' Units "%", "pro" and "proz" divide by 100. Example: EP_FAK 12.50 with ERG 4
                    ' gives 0.50, while any other unit gives 50.00.
                    If iBSStr(dtBOZ.Rows(ix).Item("DIM")).Trim = "%" Or iBSStr(dtBOZ.Rows(ix).Item("DIM")).Trim.ToLower = "pro" Or iBSStr(dtBOZ.Rows(ix).Item("DIM")).Trim.ToLower = "proz" Then
                        _sum = _sum + Math.Round((iBSDec(dtBOZ.Rows(ix).Item("EP_FAK")) * iBSDec(dtBOZ.Rows(ix).Item("ERG"))) / 100, 2, MidpointRounding.AwayFromZero)
                    Else
                        _sum = _sum + (Math.Round((iBSDec(dtBOZ.Rows(ix).Item("EP_FAK")) * iBSDec(dtBOZ.Rows(ix).Item("ERG"))), 2, MidpointRounding.AwayFromZero))
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Splits the grid's SUM values into active and inactive totals using each row's AKT cell, and
    ''' writes them into the two status labels.
    ''' </summary>
    Private Sub L_HOLE_AK()
        Dim VonAk As Decimal = 0
        Dim VonDak As Decimal = 0
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Reads the formatted SUM strings from the bound grid rows, so the result follows whatever
        ' is currently displayed in BLANZ.
        For Each row In BLANZ.Rows
            If (row.Cells("AKT").Value = True) Then
                'AKTIVIERT
                VonAk = VonAk + iBSDec(row.Cells("SUM").Value)
            Else
                'DEAKTIVIERT
                VonDak = VonDak + iBSDec(row.Cells("SUM").Value)
            End If
        Next
        tsb_AKT.Text = "Summe Aktiviert: " & VonAk.ToString("###,###,##0.00") & " €"
        tsb_DAK.Text = "Summe Deaktiviert: " & VonDak.ToString("###,###,##0.00") & " €"

        ' A total of zero hides its label together with the separator next to it; a non-zero total
        ' shows both again.
        If VonDak = 0 Then
            tsb_DAK.Visible = False
            tss_21.Visible = False
        Else
            tsb_DAK.Visible = True
            tss_21.Visible = True
        End If

        If VonAk = 0 Then
            tsb_AKT.Visible = False
            tss_20.Visible = False
        Else
            tsb_AKT.Visible = True
            tss_20.Visible = True
        End If

    End Sub
#End Region
End Class
