' Loads the positions of the current project from KABPOS, turns them into the rows of the OZANZ
' grid and works out prices, hours, stage subtotals, grand totals and percentage shares. The query
' is chosen first by POSUCH_Sort and then by the filter code in DD_SUNA. A cost-type hand-off is
' passed on to L_OZ_KA, and "PV" builds a short variant list and stops there. Every other filter
' runs a per-row loop: KAS113_LSHIFT splits each OZ, the L_GR routines run whenever a stage prefix
' changes, and class-level totals (gp1..gp5, gh1..gh5, gpl, gpv) build up. After the grid is
' bound, the stage sums collected in dtSTUSU are written back into the stage rows, and positions
' without a position type are listed in a text file.
Imports VS.FRM
Imports iBS = CYLARIA.ENTW.GL.GLModule
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports BAR.Document


Partial Public Class POSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Funktionen"


    ''' <summary>
    ''' Rebuilds the whole position list from scratch. It resets the table fields, totals and stage
    ''' markers it uses, so it can be called again after the filter or sort changes. Every early
    ''' exit (no rows, the cost-type hand-off, the user choosing Abbruch, an error) leaves the grid
    ''' hidden or unbound and the GESAMT fields unchanged.
    ''' </summary>
    Private Sub L_OZ_LIST()

        ' Refresh repaints the form now, because the query and the loop below run on the UI thread
        ' and would otherwise hold back the status text until they finish.
        iBS_StatusStrip.Text = "Einlesen der Positionen aktiv..."
        Me.Refresh()

        '### OZ-Liste  #######################################################################################################
        OZANZ.Hide()
        ' A non-empty SUEIN forces filter "01", so the query below then leaves out rows whose
        ' KZ_STUFE is set; an empty SUEIN keeps the user's choice.
        If SUEIN.Value = "" Then
        Else
            DD_SUNA.Value = "01"
        End If

        ' The wait cursor is set back to Arrow only on the normal path and in the PV branch; the
        ' early exits return without resetting it here.
        Cursor.Current = Cursors.WaitCursor

        ' Unbinding first keeps the grid from showing the previous result while the new tables are
        ' built.
        OZANZ.DataSource = Nothing

        '20190318 übergebene KA als Sortierung anwenden
        Dim KAübergabe As String = ""
        ' A filter value made of two space-separated tokens carries a cost type in its second
        ' token. For example, "K 401" gives KAübergabe = "401". A single token such as "01" splits
        ' into a one-element array, so str1(1) throws, the empty Catch swallows it and KAübergabe
        ' stays "".
        Try
            Dim str1() As String
            str1 = DD_SUNA.Value.split(" "c)
            If Not str1(1) = "" Then
                KAübergabe = str1(1)
            End If

        Catch exp As Exception

        End Try

        ' One command object is used by every branch, and the Finally block at the end of the
        ' outer Try disposes it.
        Dim cmdKABPOS As New OdbcCommand
        cmdKABPOS.Parameters.Clear()

        Try
            cmdKABPOS.Connection = cnnPGMKAIBS

            ' The three sort settings are tested before any DD_SUNA code. A set POSUCH_Sort
            ' therefore overrides the filter, and also the cost-type hand-off: those rows are then
            ' processed by the general loop and not by L_OZ_KA.
            If POSUCH_Sort = "GP_KAL" Then

                ' Same filter as "01" (rows with KZ_STUFE false), sorted by GP_KAL from high to
                ' low; OZ breaks ties so equal prices keep a stable order.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY GP_KAL DESC, OZ ASC"

                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                ' OZ is compared as a character string, so only rows whose OZ sorts after this
                ' fixed value are loaded. Every branch except the PV and cost-type joins uses the
                ' same bound.
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                ' ODBC binds "?" markers by position, not by name. This call sits exactly where
                ' the fourth marker (KZ_STUFE) expects its value, so any added parameter must
                ' follow the order of the markers in CommandText.
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.CommandType = CommandType.Text

            ElseIf POSUCH_Sort = "EP_KAL" Then

                ' Same rows as the GP_KAL sort, ordered by EP_KAL descending, then by OZ.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY EP_KAL DESC, OZ ASC"

                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.CommandType = CommandType.Text

            ElseIf POSUCH_Sort = "LV_MEN" Then

                ' Same rows, ordered by LV_MENGE descending, then by OZ.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY LV_MENGE DESC, OZ ASC"

                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.CommandType = CommandType.Text

            ElseIf DD_SUNA.Value = "00" Then

                ' "00" has no KZ_STUFE condition, so stage heading rows and positions both come
                ' back in OZ order. This is also the only filter that runs the OZ mask check in
                ' the main loop.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                cmdKABPOS.CommandType = CommandType.Text

            ElseIf DD_SUNA.Value = "01" Then

                ' "01" keeps only rows whose KZ_STUFE matches False, so no stage heading rows
                ' reach the grid and none get stage sums written into them later.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY OZ"

                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.CommandType = CommandType.Text

            ElseIf DD_SUNA.Value = "04" Then

                ' "04" lists positions where both unit prices are zero: EP_KAL = 0 and EP_ZIEL =
                ' 0.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_KAL = ? AND EP_ZIEL = ? ORDER BY OZ"

                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                ' The zero values are typed Decimal so they compare with the decimal price
                ' columns, not as text.
                cmdKABPOS.Parameters.Add("EP_KAL", OdbcType.Decimal).Value = 0
                cmdKABPOS.Parameters.Add("EP_ZIEL", OdbcType.Decimal).Value = 0

                cmdKABPOS.CommandType = CommandType.Text

            ElseIf DD_SUNA.Value = "05" Then

                ' "05" lists positions with a nonzero EP_KAL, whatever EP_ZIEL holds.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_KAL <> ? ORDER BY OZ"

                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.Parameters.Add("EP_KAL", OdbcType.Decimal).Value = 0

                cmdKABPOS.CommandType = CommandType.Text

            ElseIf DD_SUNA.Value = "06" Then

                ' "06" lists positions with a nonzero EP_ZIEL.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND EP_ZIEL <> ? ORDER BY OZ"

                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.Parameters.Add("EP_ZIEL", OdbcType.Decimal).Value = 0

                cmdKABPOS.CommandType = CommandType.Text

            ElseIf DD_SUNA.Value = "02" Then

                ' "02" lists positions where both prices are set and differ. For example, EP_KAL
                ' 10 with EP_ZIEL 12 is listed; 10 with 10, or 10 with 0, is not.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS " _
                    & "WHERE FIRMA = ? " _
                    & "AND PROJEKT = ? " _
                    & "AND OZ > ? " _
                    & "AND KZ_STUFE = ? " _
                    & "AND EP_KAL <> ? " _
                    & "AND EP_ZIEL <> ?  " _
                    & "AND (EP_KAL <> EP_ZIEL) " _
                    & "ORDER BY OZ"

                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.Parameters.Add("EP_KAL", OdbcType.Decimal).Value = 0
                cmdKABPOS.Parameters.Add("EP_ZIEL", OdbcType.Decimal).Value = 0

                cmdKABPOS.CommandType = CommandType.Text

            ElseIf DD_SUNA.Value = "12" Then

                ' "12" compares EP_KAL with EP_FAK; rows with EP_KAL = 0 are excluded even if
                ' EP_FAK differs.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS " _
                & "WHERE FIRMA = ? " _
                & "AND PROJEKT = ? " _
                & "AND OZ > ? " _
                & "AND KZ_STUFE = ? " _
                & "AND EP_KAL <> ? " _
                & "AND (EP_KAL <> EP_FAK) " _
                & "ORDER BY OZ"

                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.Parameters.Add("EP_KAL", OdbcType.Decimal).Value = 0

                cmdKABPOS.CommandType = CommandType.Text

            ElseIf DD_SUNA.Value = "13" Then

                ' "13" is the same test for EP_ZIEL against EP_FAK, again skipping rows whose
                ' EP_ZIEL is zero.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS " _
                & "WHERE FIRMA = ? " _
                & "AND PROJEKT = ? " _
                & "AND OZ > ? " _
                & "AND KZ_STUFE = ? " _
                & "AND EP_ZIEL <> ? " _
                & "AND (EP_ZIEL <> EP_FAK) " _
                & "ORDER BY OZ"

                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.Parameters.Add("EP_ZIEL", OdbcType.Decimal).Value = 0

                cmdKABPOS.CommandType = CommandType.Text

            ElseIf DD_SUNA.Value = "07" Then

                ' "07" restricts the list to rows whose KZ_KAL flag is the character "T".
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND KZ_KAL = ? ORDER BY OZ"

                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.Parameters.Add("KZ_KAL", OdbcType.Char).Value = "T" '* Eingeschränkte Suche auf kalkulierte Positionen

                cmdKABPOS.CommandType = CommandType.Text

            ElseIf DD_SUNA.Value = "09" Then

                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND POSART = ? ORDER BY OZ"

                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)

                cmdKABPOS.CommandType = CommandType.Text

            ElseIf DD_SUNA.Value = "10" Then ' WENIGER ( )

                ' "10" lists positions where either unit price is below zero, for example EP_KAL
                ' -5 with EP_ZIEL 8.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND (EP_KAL < ? OR EP_ZIEL < ?) ORDER BY OZ"
                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
                cmdKABPOS.Parameters.Add("EP_KAL", OdbcType.Decimal).Value = 0
                cmdKABPOS.Parameters.Add("EP_ZIEL", OdbcType.Decimal).Value = 0

                cmdKABPOS.CommandType = CommandType.Text

            ElseIf DD_SUNA.Value = "11" Then ' Liste LV-Definition

                ' The two comparisons together mean LV_MENGE differs from VA_MENGE: LV 100 with VA
                ' 95 is listed, LV 100 with VA 100 is not.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND (LV_MENGE > VA_MENGE OR LV_MENGE < VA_MENGE) ORDER BY OZ"

                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                GL.DBZugriff.MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)

                cmdKABPOS.CommandType = CommandType.Text

            ElseIf DD_SUNA.Value = "20" Then

                ' "20" loads the same rows as "00". The difference comes in the loop, where
                ' non-stage rows are summed but not added to the grid.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                cmdKABPOS.CommandType = CommandType.Text

            ElseIf DD_SUNA.Value = "PV" Then

                cmdKABPOS.Parameters.Clear()
                cmdKABPOS.Connection = cnnPGMKAIBS

                ' The PV list joins KABPOS with KABEKT on OZ and returns one row per distinct
                ' combination, so a position appears once for each different STAMM it has.
                cmdKABPOS.CommandText = "SELECT DISTINCT KABPOS.KZ_STUFE,KABPOS.OZ,KABPOS.TEXT,KABPOS.DIM,KABPOS.LV_MENGE,KABEKT.STAMM" _
                & " FROM KABPOS,KABEKT" _
                & " WHERE KABPOS.FIRMA = ? AND KABPOS.PROJEKT = ? AND KABEKT.PROJEKT = ?" _
                & " AND KABPOS.OZ = KABEKT.OZ AND KABEKT.STAMM >= ? AND KABEKT.STAMM <= ?" _
                & " ORDER BY KABPOS.OZ"

                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                ' The project number is bound twice because the statement has two PROJEKT markers,
                ' one for KABPOS and one for KABEKT.
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                ' The two STAMM values form a string range: a STAMM is listed when it sorts
                ' between "#" and "#zzzzzzzzz", inclusive.
                cmdKABPOS.Parameters.Add("STAMM", OdbcType.Char).Value = "#"
                cmdKABPOS.Parameters.Add("STAMM", OdbcType.Char).Value = "#zzzzzzzzz"
                cmdKABPOS.CommandType = CommandType.Text
                daKABPOS.SelectCommand = cmdKABPOS

                '*** Vom Kalkulator einen Suchbegriff definiert -----------------
            ElseIf KAübergabe <> "" Then

                Try

                    ' This branch replaces the command's parameters and text completely and fills
                    ' its own table, so nothing set above carries over into the cost-type query.
                    cmdKABPOS.Parameters.Clear()
                    cmdKABPOS.Connection = cnnPGMKAIBS

                    '20190318 --> Ticket 2597 --- Sortierung bei Übergabe Kostenart
                    cmdKABPOS.CommandText = "SELECT KABPOS.KZ_STUFE,KABPOS.OZ,KABPOS.TEXT,KABPOS.DIM,KABPOS.LV_MENGE,KABPOS.VA_MENGE,KABEKT.KA,KABEKT.TL,KABEKT.STD,KABEKT.KOS,KABEKT.FAK,KABEKT.LEI,KABEKT.KOF" _
                    & " FROM KABPOS,KABEKT" _
                    & " WHERE KABPOS.FIRMA = ? AND KABPOS.PROJEKT = ? AND KABEKT.PROJEKT = ?" _
                    & " AND KABPOS.OZ = KABEKT.OZ AND KABEKT.KA = ? AND KABEKT.KOF <> ?" _
                    & " ORDER BY KABPOS.OZ"

                    ' The join keeps positions whose KABEKT rows have the handed-over cost type in
                    ' KA and a KOF different from 0; the five parameters follow the five markers
                    ' in order.
                    cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    cmdKABPOS.Parameters.Add("KA", OdbcType.Char).Value = KAübergabe
                    cmdKABPOS.Parameters.Add("KOF", OdbcType.Int).Value = 0
                    cmdKABPOS.CommandType = CommandType.Text
                    daKABPOS.SelectCommand = cmdKABPOS
                    ' dtKABPOS is replaced with a new table before Fill, so columns from an
                    ' earlier query (SELECT * or the PV join) do not mix with this column list.
                    dtKABPOS.Clear()
                    dtKABPOS = New DataTable

                    daKABPOS.Fill(dtKABPOS)

                    ' Without matching rows, the user gets a single-button notice naming the cost
                    ' type, and focus goes back to the filter dropdown. The grid stays hidden and
                    ' unbound because it was hidden and cleared above.
                    If dtKABPOS.Rows.Count = 0 Then
                        ' ASKText is rebuilt from empty for each dialog: T0–T5 are text lines,
                        ' B0–B5 are buttons (empty ones are not used), and BI is given an icon
                        ' letter. DollarStatus is cleared before ASK so a leftover value cannot be
                        ' mistaken for the answer.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Positionen mit der gewünschten Kostenart '" & KAübergabe & "' gefunden")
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
                        DD_SUNA.Focus()
                        Exit Sub
                    Else
                        ' The rows found are then shown by L_OZ_KA, and this method returns
                        ' without reaching the price loop, totals or grid setup below.
                        Call L_OZ_KA(KAübergabe)
                        Exit Sub
                    End If

                Catch exp As Exception

                    Dim tst As String = ""
                    ' Errors in the cost-type query are reported through GL.Fehlermeldung and end
                    ' the method; the grid stays hidden.
                    Dim fm As New GL.Fehlermeldung(New StackTrace, exp, False, tst)
                    Exit Sub

                Finally

                    ' This inner Finally disposes the command when the hand-off branch ends; the
                    ' outer Finally then runs on the same object on the way out.
                    If Not cmdKABPOS Is Nothing Then
                        cmdKABPOS.Dispose()
                    End If

                End Try

            Else
                ' Any filter value not listed above, and without a cost type, falls back to the
                ' unrestricted "00" query.
                cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                cmdKABPOS.CommandType = CommandType.Text

            End If

            ' The query picked above is run once here. The new DataTable takes its columns from
            ' whatever that SELECT returns.
            daKABPOS.SelectCommand = cmdKABPOS
            dtKABPOS = New DataTable

            daKABPOS.Fill(dtKABPOS)

            ' An empty result shows a two-line notice and returns. The GESAMT fields keep their
            ' previous values because the code that sets them is never reached.
            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Daten mit den gewünschten Suchkriterien gefunden,")
                PutItemID(ASKText, "T1", "oder in diesem Projekt sind keine Positionen enthalten.")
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
                DD_SUNA.Focus()
                Exit Sub
            End If

            ' Until the loop ends, the grid is not bound; only the progress bar and status text
            ' move.
            Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count) ' Progressbar einschalten

            HITS = dtKABPOS.Rows.Count

            ' STEUERUNG decides when the progress bar steps, and later in the loop when the status
            ' text is updated.
            Dim STEUERUNG As Integer = 0
            Dim gp As Decimal
            Dim ep As Decimal ' Einheitspreis
            Dim es As Decimal ' Ergebnis Einheitspreis

            Dim ga As Decimal ' Gesamtausgabe
            Dim PRO_ZEN As Decimal

            Dim lv As Decimal
            Dim va As Decimal

            Dim gpll As Decimal
            Dim gpvl As Decimal
            Dim difl As Decimal

            Dim LOE As Decimal ' Lohnstundenzahl

            Dim pa As String = ""

            ' Spaltennamen und Spaltentypen definieren ****************************************************************************************************************
            dtEX.Columns.Clear()
            dtEX.Columns.Add("SATZ", GetType(String))

            dtEX.Rows.Add("Liste der Positionen vom " & Date.Today & " für: " & PROJEKT_ANZ)
            dtEX.Rows.Add("113;Ordnungszahl;Kurztext;ME;LV-Menge;EP [Angebot];Nachlass;Gesamtpreis;Posart;Stundenansatz;Langtext;Fakt.Menge;Kosten;")

            Dim dvKABPOA As New DataView(dtKABPOA) ' Attache-Daten

            Dim CO As Integer = dtKABPOS.Rows.Count

            ' dtSTUSU is created empty with text columns OZ, GP and GH. After the loop, each stage
            ' row's DRST key is looked up in its OZ column to get that stage's price sum (GP) and
            ' hours sum (GH).
            dtSTUSU = New DataTable("STUSU")
            dtSTUSU.Columns.Add("OZ", GetType(String))
            dtSTUSU.Columns.Add("GP", GetType(String))
            dtSTUSU.Columns.Add("GH", GetType(String))

            ' dtPOS is the grid source. Text columns such as GPLV, GPVA, EPKA and GEST hold
            ' formatted values. The N-suffixed twins (GEPN, GEVN, LVMN, VAMN, EPKN, EPZN) hold
            ' unformatted decimals, and the running sums are built from those.
            dtPOS = New DataTable("POS")
            dtPOS.Columns.Add("MARK", GetType(Boolean))
            dtPOS.Columns.Add("DROZ", GetType(String))
            dtPOS.Columns.Add("OZ__", GetType(String))
            dtPOS.Columns.Add("DRST", GetType(String))
            dtPOS.Columns.Add("LVME", GetType(Decimal))
            dtPOS.Columns.Add("VAME", GetType(Decimal))
            dtPOS.Columns.Add("EPKA", GetType(Decimal))
            dtPOS.Columns.Add("EPZI", GetType(Decimal))
            dtPOS.Columns.Add("EPFA", GetType(Decimal))
            dtPOS.Columns.Add("GPLV", GetType(Decimal))
            dtPOS.Columns.Add("PROZ", GetType(Decimal))
            dtPOS.Columns.Add("GPVA", GetType(Decimal))
            dtPOS.Columns.Add("DILV", GetType(Decimal))
            dtPOS.Columns.Add("DIMA", GetType(String))
            dtPOS.Columns.Add("KURZ", GetType(String))
            dtPOS.Columns.Add("LTEX", GetType(String))
            dtPOS.Columns.Add("PART", GetType(String))
            dtPOS.Columns.Add("PROA", GetType(String))
            dtPOS.Columns.Add("ALL", GetType(String))
            dtPOS.Columns.Add("DRUZ", GetType(String))
            dtPOS.Columns.Add("GEPN", GetType(Decimal))
            dtPOS.Columns.Add("GEVN", GetType(Decimal))
            dtPOS.Columns.Add("LVMN", GetType(Decimal))
            dtPOS.Columns.Add("VAMN", GetType(Decimal))
            dtPOS.Columns.Add("EPKN", GetType(Decimal))
            dtPOS.Columns.Add("EPZN", GetType(Decimal))
            dtPOS.Columns.Add("GEST", GetType(String))
            dtPOS.Columns.Add("NANR", GetType(String))
            dtPOS.Columns.Add("GEWE", GetType(String))
            dtPOS.Columns.Add("PVAR", GetType(String))
            dtPOS.Columns.Add("NALA", GetType(String))

            ' The stage markers are cleared so that on the first position every prefix comparison
            ' below differs from them (unless that prefix is itself empty), and the group routines
            ' run before the first row.
            start_s5 = ""
            start_s4 = ""
            start_s3 = ""
            start_s2 = ""
            start_s1 = ""

            ' The stage and grand totals are class fields, shared with the L_GR routines, and must
            ' be zeroed here because each call of this method starts a new list.
            gp1 = 0
            gp2 = 0
            gp3 = 0
            gp4 = 0
            gpl = 0
            gpv = 0

            gh1 = 0
            gh2 = 0
            gh3 = 0
            gh4 = 0

            Dim dimaus As String = ""
            Dim OZSTArray As String()
            Dim OZNR_MERK As String = "" ' Die nicht korrekte OZ in lesbarer Schreibweise | 09.08.2021 Ticket 2671
            Dim OZMERR As Boolean = False ' ist True, wenn nicht mehr gewarnt werden soll | 09.08.2021 Ticket 2671
            Dim ch As String

            ' The PV variant only shows OZ, short text, LV quantity and the KABEKT STAMM of each
            ' row. It computes no prices, hours or stage sums and returns before the totals code.
            If DD_SUNA.Value = "PV" Then

                For i = 0 To dtKABPOS.Rows.Count - 1

                    ' The step interval grows with the row count so the bar moves about ten times
                    ' or fewer. For example, 80 rows use mod 10 and step at i = 10..70 (7 steps),
                    ' and 250 rows use mod 50 and step at 50, 100, 150 and 200.
                    If dtKABPOS.Rows.Count < 100 Then
                        STEUERUNG = i Mod 10
                    ElseIf dtKABPOS.Rows.Count < 500 Then
                        STEUERUNG = i Mod 50
                    ElseIf dtKABPOS.Rows.Count < 1000 Then
                        STEUERUNG = i Mod 100
                    ElseIf dtKABPOS.Rows.Count < 2000 Then
                        STEUERUNG = i Mod 200
                    ElseIf dtKABPOS.Rows.Count < 3000 Then
                        STEUERUNG = i Mod 300
                    ElseIf dtKABPOS.Rows.Count < 4000 Then
                        STEUERUNG = i Mod 400
                    ElseIf dtKABPOS.Rows.Count < 5000 Then
                        STEUERUNG = i Mod 500
                    Else
                        STEUERUNG = i Mod 1000
                    End If

                    If STEUERUNG = 0 And i > 0 Then
                        UPB.PerformStep()
                        Me.iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                        Me.Refresh()
                    End If

                    ' hier kommt der Routinen-Aufruf -----
                    KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), _
                        G_OZST5, _
                        G_OZST4, _
                        G_OZST3, _
                        G_OZST2, _
                        G_OZST1, _
                        G_OZPOS, _
                        G_OZIND, _
                        G_ST5, _
                        G_ST4, _
                        G_ST3, _
                        G_ST2, _
                        G_ST1, _
                        G_POS, _
                        G_IND, _
                        G_DROZ)

                    ' The code reads the G_ values right after KAS113_LSHIFT as the parts of the
                    ' current OZ, so each grid row takes its display OZ (DROZ) from that call.
                    drPOS = dtPOS.NewRow
                    drPOS.Item("MARK") = False
                    drPOS.Item("DROZ") = G_DROZ
                    drPOS.Item("OZ__") = dtKABPOS.Rows(i).Item("OZ")
                    drPOS.Item("KURZ") = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                    ' LVME gets a string with three decimals and group separators, for example
                    ' 1234.5 becomes "1.234,500" under a German culture.
                    drPOS.Item("LVME") = iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000")
                    drPOS.Item("PVAR") = iBSStr(dtKABPOS.Rows(i).Item("STAMM")).Trim
                    dtPOS.Rows.Add(drPOS)
                Next i


                ausgabeart = "PV"
                dvPOS = New DataView(dtPOS)
                OZANZ.DataSource = dvPOS
                iBS_StatusStrip.Text = ""
                Me.Refresh()

                Cursor.Current = Cursors.Arrow
                L_PB_ANZ("AUS", 0) ' Progressbar ausschalten
                OZANZ.Show()
                OZANZ.Focus()
                Exit Sub

            End If

            ' Same step rule as the PV loop: the progress bar and status line move only at
            ' multiples of the interval, never at i = 0.
            For i = 0 To dtKABPOS.Rows.Count - 1

                If dtKABPOS.Rows.Count < 100 Then
                    STEUERUNG = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    STEUERUNG = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    STEUERUNG = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    STEUERUNG = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    STEUERUNG = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    STEUERUNG = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    STEUERUNG = i Mod 500
                Else
                    STEUERUNG = i Mod 1000
                End If

                If STEUERUNG = 0 And i > 0 Then

                    ' Progress-Bar eine Stufe weiter---
                    UPB.PerformStep()
                    Me.iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()

                End If

                ' hier kommt der Routinen-Aufruf -----
                KAS113_LSHIFT(dtKABPOS.Rows(i).Item("OZ"), _
                    G_OZST5, _
                    G_OZST4, _
                    G_OZST3, _
                    G_OZST2, _
                    G_OZST1, _
                    G_OZPOS, _
                    G_OZIND, _
                    G_ST5, _
                    G_ST4, _
                    G_ST3, _
                    G_ST2, _
                    G_ST1, _
                    G_POS, _
                    G_IND, _
                    G_DROZ)

                ' Rows are counted into three groups. An index "ht" (case and spaces ignored) goes
                ' to Anz_HT, an empty position part to Anz_St, and everything else to Anz_Po.
                ' These counters are not reset in this method.
                If GL.iBSStr(G_IND).Trim.ToLower = "ht" Then
                    Anz_HT += 1
                ElseIf GL.iBSStr(G_POS).Trim = "" Then
                    Anz_St += 1
                Else
                    Anz_Po += 1
                End If

                ' The mask check runs only for filter "00" and stops for the rest of the list once
                ' the user picks "OK und nicht mehr warnen". Any failure, such as an OZ with fewer
                ' than five colon-separated segments, is swallowed, so the row is still processed.
                Try ' Prüfung der OZ-Maske | 09.08.2021 Ticket 2671
                    If DD_SUNA.Value = "00" And Not OZMERR Then

                        ' After splitting on ":", segment 0 belongs to stage 5, segment 1 to stage
                        ' 4, and so on down to segment 4 for stage 1. A stage whose mask width
                        ' G_OZST is 0 must hold exactly three blanks in its segment.
                        OZSTArray = dtKABPOS.Rows(i).Item("OZ").Split(":"c)

                        If G_OZST5 = 0 And Not OZSTArray(0) = "   " Then

                            ' Blanks are replaced by a middle dot so that the positions of empty
                            ' segments can be seen in the message.
                            OZNR_MERK = iBSStr(dtKABPOS.Rows(i).Item("OZ")).Replace(" ", "·")

                            ASKText = ""
                            PutItemID(ASKText, "T0", "In der OZ Maske ist die 'Stufe 5' mit '0' Stellen definiert!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "Die aktuelle Position '" & OZNR_MERK & "' hat aber in der 'Stufe 5' einen Wert '" & OZSTArray(0) & "'!")
                            PutItemID(ASKText, "T3", "Bitte die aktuelle 'OZ Maske' anschließend manuell bearbeiten und in der 'Stufe 5' die benötigte")
                            PutItemID(ASKText, "T4", "Stellenanzahl eintragen!")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "OK und nicht mehr warnen")
                            PutItemID(ASKText, "B2", "Abbruch")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ' The code treats DollarStatus 2 as the second button (stop warning)
                            ' and 3 as the third (Abbruch). Abbruch closes the form and leaves at
                            ' once; the outer Finally still disposes the command.
                            ASK()
                            If DollarStatus = 2 Then
                                OZMERR = True
                            ElseIf DollarStatus = 3 Then
                                Me.Close()
                                Exit Sub
                            End If

                        ElseIf G_OZST4 = 0 And Not OZSTArray(1) = "   " Then

                            OZNR_MERK = iBSStr(dtKABPOS.Rows(i).Item("OZ")).Replace(" ", "·")

                            ASKText = ""
                            PutItemID(ASKText, "T0", "In der OZ Maske ist die 'Stufe 4' mit '0' Stellen definiert!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "Die aktuelle Position '" & OZNR_MERK & "' hat aber in der 'Stufe 4' einen Wert '" & OZSTArray(1) & "'!")
                            PutItemID(ASKText, "T3", "Bitte die aktuelle 'OZ Maske' anschließend manuell bearbeiten und in der 'Stufe 4' die benötigte")
                            PutItemID(ASKText, "T4", "Stellenanzahl eintragen!")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "OK und nicht mehr warnen")
                            PutItemID(ASKText, "B2", "Abbruch")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ASK()
                            If DollarStatus = 2 Then
                                OZMERR = True
                            ElseIf DollarStatus = 3 Then
                                Me.Close()
                                Exit Sub
                            End If

                        ElseIf G_OZST3 = 0 And Not OZSTArray(2) = "   " Then

                            OZNR_MERK = iBSStr(dtKABPOS.Rows(i).Item("OZ")).Replace(" ", "·")

                            ASKText = ""
                            PutItemID(ASKText, "T0", "In der OZ Maske ist die 'Stufe 3' mit '0' Stellen definiert!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "Die aktuelle Position '" & OZNR_MERK & "' hat aber in der 'Stufe 3' einen Wert '" & OZSTArray(2) & "'!")
                            PutItemID(ASKText, "T3", "Bitte die aktuelle 'OZ Maske' anschließend manuell bearbeiten und in der 'Stufe 3' die benötigte")
                            PutItemID(ASKText, "T4", "Stellenanzahl eintragen!")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "OK und nicht mehr warnen")
                            PutItemID(ASKText, "B2", "Abbruch")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ASK()
                            If DollarStatus = 2 Then
                                OZMERR = True
                            ElseIf DollarStatus = 3 Then
                                Me.Close()
                                Exit Sub
                            End If

                        ElseIf G_OZST2 = 0 And Not OZSTArray(3) = "   " Then

                            OZNR_MERK = iBSStr(dtKABPOS.Rows(i).Item("OZ")).Replace(" ", "·")

                            ASKText = ""
                            PutItemID(ASKText, "T0", "In der OZ Maske ist die 'Stufe 2' mit '0' Stellen definiert!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "Die aktuelle Position '" & OZNR_MERK & "' hat aber in der 'Stufe 2' einen Wert '" & OZSTArray(3) & "'!")
                            PutItemID(ASKText, "T3", "Bitte die aktuelle 'OZ Maske' anschließend manuell bearbeiten und in der 'Stufe 2' die benötigte")
                            PutItemID(ASKText, "T4", "Stellenanzahl eintragen!")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "OK und nicht mehr warnen")
                            PutItemID(ASKText, "B2", "Abbruch")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ASK()
                            If DollarStatus = 2 Then
                                OZMERR = True
                            ElseIf DollarStatus = 3 Then
                                Me.Close()
                                Exit Sub
                            End If

                        ElseIf G_OZST1 = 0 And Not OZSTArray(4) = "   " Then

                            OZNR_MERK = iBSStr(dtKABPOS.Rows(i).Item("OZ")).Replace(" ", "·")

                            ASKText = ""
                            PutItemID(ASKText, "T0", "In der OZ Maske ist die 'Stufe 1' mit '0' Stellen definiert!")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "Die aktuelle Position '" & OZNR_MERK & "' hat aber in der 'Stufe 1' einen Wert '" & OZSTArray(4) & "'!")
                            PutItemID(ASKText, "T3", "Bitte die aktuelle 'OZ Maske' anschließend manuell bearbeiten und in der 'Stufe 1' die benötigte")
                            PutItemID(ASKText, "T4", "Stellenanzahl eintragen!")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "OK")
                            PutItemID(ASKText, "B1", "OK und nicht mehr warnen")
                            PutItemID(ASKText, "B2", "Abbruch")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ASK()
                            If DollarStatus = 2 Then
                                OZMERR = True
                            ElseIf DollarStatus = 3 Then
                                Me.Close()
                                Exit Sub
                            End If
                        End If
                    End If
                Catch exp As Exception
                End Try

                ' A group break is found by comparing the stage prefix of the current OZ with the
                ' start_s markers, which are only reset in this method. A change in a higher stage
                ' also changes every longer prefix, so moving from 01.02.03 to 02.01.01 runs all
                ' four blocks in turn.
                If (G_ST5 & G_ST4) = start_s4 Then
                Else
                    Call L_GR210()
                    Call L_GR220()
                    Call L_GR230()
                    Call L_GR240()
                    Call L_GR140()
                    Call L_GR130()
                    Call L_GR120()
                    Call L_GR110()
                End If

                ' The blocks become shorter as the prefix grows: a change in stage 3 calls fewer
                ' group routines than a change in stage 4, and a change in stage 1 only calls
                ' L_GR210 and L_GR110.
                If (G_ST5 & G_ST4 & G_ST3) = start_s3 Then
                Else
                    Call L_GR210()
                    Call L_GR220()
                    Call L_GR230()
                    Call L_GR130()
                    Call L_GR120()
                    Call L_GR110()
                End If

                If (G_ST5 & G_ST4 & G_ST3 & G_ST2) = start_s2 Then
                Else
                    Call L_GR210()
                    Call L_GR220()
                    Call L_GR120()
                    Call L_GR110()
                End If

                If (G_ST5 & G_ST4 & G_ST3 & G_ST2 & G_ST1) = start_s1 Then
                Else
                    Call L_GR210()
                    Call L_GR110()
                End If

                ' Apart from the progress steps, the status text is also refreshed every 100 rows,
                ' with CO as the total.
                STEUERUNG = i Mod 100

                If STEUERUNG = 0 And i > 0 Then
                    Me.iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & CO & "'] aktiv...")
                    Me.Refresh()
                End If

                drPOS = dtPOS.NewRow

                drPOS.Item("MARK") = False
                drPOS.Item("DROZ") = G_DROZ
                drPOS.Item("OZ__") = dtKABPOS.Rows(i).Item("OZ")
                drPOS.Item("KURZ") = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim.Replace(vbCrLf, " ")

                ' The CRLF replace above leaves single LF characters in the text; this second pass
                ' turns them into spaces too, so the short text stays on one line.
                ch = iBSStr(drPOS.Item("KURZ")).Trim.Replace(vbLf, " ")
                drPOS.Item("KURZ") = ch

                ' A print OZ is put in front in brackets; for example, DRUCK_OZ "1.2" and text
                ' "Mauerwerk" give "[1.2] Mauerwerk".
                If Not iBSStr(dtKABPOS.Rows(i).Item("DRUCK_OZ")).Trim = "" Then
                    drPOS.Item("KURZ") = "[" & iBSStr(dtKABPOS.Rows(i).Item("DRUCK_OZ")).Trim & "] " & drPOS.Item("KURZ")
                End If

                ' Langtext an den Kurztext anhängen -----
                If tsm_LT.Checked Then
                    ' When the long-text menu option is checked, a non-empty LANG is added on a
                    ' new line below the short text, so the grid cell then has two or more lines.
                    If iBSStr(dtKABPOS.Rows(i).Item("LANG")).Trim = "" Then
                    Else
                        drPOS.Item("KURZ") = drPOS.Item("KURZ") & vbCrLf & iBSStr(dtKABPOS.Rows(i).Item("LANG")).Trim
                    End If
                End If

                drPOS.Item("DRUZ") = iBSStr(dtKABPOS.Rows(i).Item("DRUCK_OZ")).Trim

                ' LTEX is filled only when no cost type was handed over; with a sort setting and a
                ' cost type it stays empty. An empty LANG falls back to RTF_LANG when that field
                ' holds text.
                If KAübergabe = "" Then
                    drPOS.Item("LTEX") = iBSStr(dtKABPOS.Rows(i).Item("LANG")).Trim
                    If iBSStr(dtKABPOS.Rows(i).Item("LANG")).Trim = "" And iBSStr(dtKABPOS.Rows(i).Item("RTF_LANG")).Trim <> "" Then drPOS.Item("LTEX") = iBSStr(dtKABPOS.Rows(i).Item("RTF_LANG")).Trim
                End If

                ' Stage heading rows get their stage key in DRST and are added at once without
                ' prices; their sums come from dtSTUSU after the loop, where DRST is matched
                ' against its OZ column.
                If GL.iBSBool(dtKABPOS.Rows(i).Item("KZ_STUFE")) Then
                    drPOS.Item("DRST") = G_ST5 & G_ST4 & G_ST3 & G_ST2 & G_ST1
                    dtPOS.Rows.Add(drPOS)

                Else

                    drPOS.Item("ALL") = G_DROZ & drPOS.Item("KURZ")

                    ' The quantities and prices are read once into decimals, which feed the price
                    ' sums and hours below. Positions whose POSART is "N" or converts to 1 keep an
                    ' empty position type; all others are looked up through L_LESE_PA.
                    lv = iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE"))
                    va = iBSDec(dtKABPOS.Rows(i).Item("VA_MENGE"))
                    ep = iBSDec(dtKABPOS.Rows(i).Item("EP_KAL"))
                    LOE = iBSDec(dtKABPOS.Rows(i).Item("STD_VOR"))
                    es = iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL"))
                    PRO_ZEN = iBSDec(dtKABPOS.Rows(i).Item("EP_FAK"))
                    pa = ""

                    'Berechnung der Gesamtpreise abhängig von der Posart -----------
                    If iBSStr(dtKABPOS.Rows(i).Item("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(i).Item("POSART")) = 1 Then
                    Else
                        Call L_LESE_PA(iBSStr(dtKABPOS.Rows(i).Item("POSART")).Trim, pa)
                    End If

                    drPOS.Item("PART") = pa

                    drPOS.Item("LVME") = iBSDbl(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000")
                    drPOS.Item("LVMN") = iBSDbl(dtKABPOS.Rows(i).Item("LV_MENGE"))

                    drPOS.Item("VAME") = iBSDbl(dtKABPOS.Rows(i).Item("VA_MENGE")).ToString("###,###,##0.000")
                    drPOS.Item("VAMN") = iBSDbl(dtKABPOS.Rows(i).Item("VA_MENGE"))

                    drPOS.Item("DIMA") = iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim
                    dimaus = iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim

                    drPOS.Item("EPKA") = iBSDec(dtKABPOS.Rows(i).Item("EP_KAL")).ToString("###,###,##0.00")
                    drPOS.Item("EPKN") = iBSDec(dtKABPOS.Rows(i).Item("EP_KAL"))

                    drPOS.Item("EPZI") = iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL")).ToString("###,###,##0.00")
                    drPOS.Item("EPZN") = iBSDec(dtKABPOS.Rows(i).Item("EP_ZIEL"))

                    drPOS.Item("EPFA") = PRO_ZEN.ToString("###,###,##0.00")

                    drPOS.Item("PROA") = iBSDec(dtKABPOS.Rows(i).Item("PROZENT")).ToString("##0.00")

                    ' The supplement number is shown only when it is above 0; otherwise NANR stays
                    ' empty.
                    If iBSInt(dtKABPOS.Rows(i).Item("NACH_NR")) > 0 Then
                        drPOS.Item("NANR") = iBSInt(dtKABPOS.Rows(i).Item("NACH_NR")).ToString("#0")
                    End If

                    drPOS.Item("GEWE") = iBSStr(dtKABPOS.Rows(i).Item("GEWERK")).Trim

                    ' NALA is set to an empty string for zero percent. The test compares the
                    ' formatted text with "0,00", so it matches only where the current culture
                    ' writes decimals with a comma.
                    drPOS.Item("NALA") = iBSDec(dtKABPOS.Rows(i).Item("PROZENT")).ToString("##0.00")
                    ' bei Nullprozent gibt es hier keine Anzeige
                    If iBSStr(drPOS.Item("NALA")).Trim = "0,00" Then drPOS.Item("NALA") = ""

                    ' Position types nep, text and fip (case ignored) get no prices or hours. The
                    ' row is still shown, but GEPN and GEVN stay empty and nothing is added to the
                    ' sums.
                    If pa.ToLower = "nep" Or pa.ToLower = "text" Or pa.ToLower = "fip" Then
                        gp = 0
                        ga = 0
                    Else

                        ' With no LV quantity the hours field shows the unit hours themselves.
                        ' Otherwise it shows hours times quantity rounded to cents; for example,
                        ' 0.5 h × 12 gives "6,00". A result of "0,00" is then blanked.
                        If lv = 0 Then
                            drPOS.Item("GEST") = LOE.ToString("###,###,##0.00")
                        Else
                            drPOS.Item("GEST") = Math.Round(LOE * lv, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        End If

                        If drPOS.Item("GEST") = "0,00" Then drPOS.Item("GEST") = ""

                        ' EP_ZIEL overrides EP_KAL when it is nonzero. For example, ep 10, es 12,
                        ' lv 5 and va 6 give GPLV 60,00, GPVA 72,00 and DILV 12,00; with es 0 and
                        ' the same values they give 50,00, 60,00 and 10,00.
                        If es = 0 Then
                            gp = Math.Round(ep * lv, 2, MidpointRounding.AwayFromZero)
                            ga = Math.Round(ep * va, 2, MidpointRounding.AwayFromZero)

                            drPOS.Item("GPLV") = Math.Round(ep * lv, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") ' * LV
                            drPOS.Item("GEPN") = Math.Round(ep * lv, 2, MidpointRounding.AwayFromZero)
                            drPOS.Item("GPVA") = Math.Round(ep * va, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") ' * VA
                            drPOS.Item("GEVN") = Math.Round(ep * va, 2, MidpointRounding.AwayFromZero)
                            drPOS.Item("DILV") = Math.Round(ga - gp, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        Else
                            gp = Math.Round(es * lv, 2, MidpointRounding.AwayFromZero)
                            ga = Math.Round(es * va, 2, MidpointRounding.AwayFromZero)

                            drPOS.Item("GPLV") = Math.Round(es * lv, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                            drPOS.Item("GEPN") = Math.Round(es * lv, 2, MidpointRounding.AwayFromZero)
                            drPOS.Item("GPVA") = Math.Round(es * va, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                            drPOS.Item("GEVN") = Math.Round(es * va, 2, MidpointRounding.AwayFromZero)
                            drPOS.Item("DILV") = Math.Round(ga - gp, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        End If
                        ' Prozentposition (%, pro oder pr) berechnen
                        If dimaus = "%" Or dimaus.ToLower = " pro" Or dimaus.ToLower = "pro" Or dimaus.ToLower = "proz" Or dimaus.ToLower = "pr" Then

                            ' For percent units the price is a rate on a base, so es × quantity is
                            ' divided by 100 and overwrites the values set above. For example, es
                            ' 3 and lv 20000 give 600,00. EP_ZIEL is always used here, so a
                            ' percent row with EP_ZIEL 0 yields 0.
                            gp = Math.Round(es * lv / 100, 2, MidpointRounding.AwayFromZero)
                            ga = Math.Round(es * va / 100, 2, MidpointRounding.AwayFromZero)

                            drPOS.Item("GPLV") = Math.Round(es * lv / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                            drPOS.Item("GEPN") = Math.Round(es * lv / 100, 2, MidpointRounding.AwayFromZero)
                            drPOS.Item("GPVA") = Math.Round(es * va / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                            drPOS.Item("GEVN") = Math.Round(es * va / 100, 2, MidpointRounding.AwayFromZero)
                            drPOS.Item("DILV") = Math.Round(ga - gp, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        End If

                        ' die Summe wird mit der Spalte GEPN gebildet, die auch sicherstellt, daß gerundet wird
                        gp1 += drPOS.Item("GEPN")
                        ' Each stage level has its own accumulator. The group routines read these,
                        ' while gpl and gpv keep adding up for the whole list.
                        gp2 += drPOS.Item("GEPN")
                        gp3 += drPOS.Item("GEPN")
                        gp4 += drPOS.Item("GEPN")
                        gp5 += drPOS.Item("GEPN")
                        gpl += drPOS.Item("GEPN")
                        ' gpv adds up the VA-based prices, which appear later as GESAMT_VA and in
                        ' the difference.
                        gpv += drPOS.Item("GEVN")
                        ' gpll and gpvl are local copies of the same rounded row values and feed
                        ' only the final total row; difl adds up the hours shown in GEST.
                        gpll += gp
                        gpvl += ga
                        difl += iBSDec(drPOS.Item("GEST"))

                        ' The hours accumulators follow the price accumulators stage by stage, so
                        ' a stage sum row can show both price and hours.
                        gh1 += iBSDec(drPOS.Item("GEST"))
                        gh2 += iBSDec(drPOS.Item("GEST"))
                        gh3 += iBSDec(drPOS.Item("GEST"))
                        gh4 += iBSDec(drPOS.Item("GEST"))
                        gh5 += iBSDec(drPOS.Item("GEST"))

                    End If

                    ' in die Tabelle eintragen -----
                    If DD_SUNA.Value = "20" Then
                    Else
                        ' Under filter "20" positions are summed but not added, so the grid holds
                        ' only stage rows (and the total row), with the stage sums still complete.
                        dtPOS.Rows.Add(drPOS)
                    End If
                End If
            Next

            ' After the last position, the remaining open groups are closed with the four L_GR2xx
            ' routines, so that the sums of the final stages are also collected.
            Call L_GR210()
            Call L_GR220()
            Call L_GR230()
            Call L_GR240()
            ' The grand total row is added last, with formatted strings only. It uses the local
            ' sums, and its text states that discounts are not included.
            drPOS = dtPOS.NewRow
            drPOS.Item("MARK") = False
            drPOS.Item("DROZ") = ""
            drPOS.Item("OZ__") = ""
            drPOS.Item("KURZ") = "***Gesamtsumme [Ohne Nachlässe!]:"
            drPOS.Item("DRUZ") = ""
            drPOS.Item("PART") = ""
            drPOS.Item("GPLV") = gpll.ToString("###,###,##0.00")
            drPOS.Item("GPVA") = gpvl.ToString("###,###,##0.00")
            drPOS.Item("GEST") = difl.ToString("###,###,##0.00")
            dtPOS.Rows.Add(drPOS)

            ' ausgabeart records which kind of list is bound: "PO" here, and "PV" in the variant
            ' branch.
            ausgabeart = "PO"
            dvPOS = New DataView(dtPOS)

            OZANZ.DataSource = dvPOS

            Me.iBS_SetStatusText("")
            Me.Refresh()

        Catch exp As Exception

            ' Any error in the query or the loop is reported and ends the method; the grid stays
            ' hidden, and the GESAMT fields and stage sums are not updated.
            Dim tst As String = ""
            Dim fm As New GL.Fehlermeldung(New StackTrace, exp, False, tst)
            Exit Sub

        Finally

            ' Disposal runs on every exit from the Try, including the early returns for empty
            ' results and Abbruch.
            If Not cmdKABPOS Is Nothing Then
                cmdKABPOS.Dispose()
            End If

        End Try

        ' The three total fields show gpl and gpv, and then gpl minus gpv. That difference is LV
        ' minus VA, the opposite sign of the row column DILV (VA minus LV): gpl 1000 and gpv 1200
        ' give "-200,00 €" here.
        GESAMT_LV.Value = gpl.ToString("###,###,##0.00") & " €"
        GESAMT_LV.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        GESAMT_LV.Appearance.ForeColor = FARBE_WIF_V
        GESAMT_LV.Appearance.BackColor = FARBE_WIF_H

        GESAMT_VA.Value = gpv.ToString("###,###,##0.00") & " €"
        GESAMT_VA.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        GESAMT_VA.Appearance.ForeColor = FARBE_WIF_V
        GESAMT_VA.Appearance.BackColor = FARBE_WIF_H

        GESAMT_DI.Value = (gpl - gpv).ToString("###,###,##0.00") & " €"
        GESAMT_DI.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        GESAMT_DI.Appearance.ForeColor = FARBE_WIF_V
        GESAMT_DI.Appearance.BackColor = FARBE_WIF_H

        Call L_PB_ANZ("AUS", 0) ' Progressbar ausschalten
        ' The progress bar is restarted for the second pass, sized by the bound grid rows, not by
        ' the query rows.
        Call L_PB_ANZ("EIN", OZANZ.Rows.Count)

        iBS_StatusStrip.Text = "Summenbildung aktiv..."
        Me.Refresh()

        ' den Stufenzeilen die Summen aus dtSTUSU eintragen
        For i = 0 To OZANZ.Rows.Count - 1
            UPB.PerformStep()
            Try
                ' Only rows with a stage key are matched. Each is searched linearly through
                ' dtSTUSU, and the first matching OZ wins because of Exit For. Errors on a row are
                ' ignored, so a failed match just leaves that stage row without sums.
                If OZANZ.Rows(i).Cells("DRST").Value = Nothing Then
                Else
                    For j As Integer = 0 To dtSTUSU.Rows.Count - 1

                        Try
                            If OZANZ.Rows(i).Cells("DRST").Value = dtSTUSU.Rows(j).Item("OZ") Then

                                OZANZ.Rows(i).Cells("GPLV").Value = iBSDec(dtSTUSU.Rows(j).Item("GP")).ToString("###,###,##0.00")
                                OZANZ.Rows(i).Cells("GEPN").Value = iBSDec(dtSTUSU.Rows(j).Item("GP"))
                                OZANZ.Rows(i).Cells("GEST").Value = iBSDec(dtSTUSU.Rows(j).Item("GH")).ToString("###,###,##0.00")

                                OZANZ.Rows(i).Cells("GEST").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                OZANZ.Rows(i).Cells("DROZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                OZANZ.Rows(i).Cells("KURZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                OZANZ.Rows(i).Cells("GPLV").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                                OZANZ.Rows(i).Cells("PROZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

                                Exit For

                            End If
                        Catch exp As Exception
                        End Try
                    Next
                End If
            Catch exp As Exception
            End Try
        Next

        ' The last grid row is the grand total row added at the end of the loop, and it is bolded
        ' like the stage rows.
        OZANZ.Rows(OZANZ.Rows.Count - 1).Cells("DROZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        OZANZ.Rows(OZANZ.Rows.Count - 1).Cells("KURZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        OZANZ.Rows(OZANZ.Rows.Count - 1).Cells("GPLV").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        OZANZ.Rows(OZANZ.Rows.Count - 1).Cells("PROZ").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        OZANZ.Rows(OZANZ.Rows.Count - 1).Cells("GEST").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

        iBS_StatusStrip.Text = ""
        Me.Refresh()

        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0) ' Progressbar ausschalten

        ' Each row's share is GPLV × 100 / gpl, rounded to cents; for example, 250 of 1000 gives
        ' "25,00". The guard skips the step when gpl is 0, so the PROZ column stays empty instead
        ' of dividing by zero.
        If gpl <> 0 Then
            For i = 0 To OZANZ.Rows.Count - 1
                OZANZ.Rows(i).Cells("PROZ").Value = Math.Round(((iBSDec(OZANZ.Rows(i).Cells("GPLV").Value) * 100) / gpl), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
            Next
        End If

        OZANZ.Show()
        OZANZ.Focus()

        Dim pro_eu As String
        Dim prio_blt As StreamWriter
        Dim row_proto As DataRow

        ' The notice and the protocol appear only when dzPROTO is above zero; the number of
        ' positions in the message is taken from it, and the lines are taken from the TEXT column
        ' of dtPROTO.
        If dzPROTO > 0 Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Bei '" & dzPROTO & "' Positionen fehlt die Projektpositionsart!")
            PutItemID(ASKText, "T1", "Sie erhalten nach dieser Bestätigung eine entsprechende Liste.")
            PutItemID(ASKText, "T2", "Die fehlenden Positionsarten können in den Globaländerungen [-->Positionen-->Funktion] angepaßt werden.")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()

            ' The file name includes BENUTZER, so each user writes their own file in TMPDIR.
            ' File.CreateText overwrites an earlier file with the same name.
            pro_eu = TMPDIR & "\" & "Positionsarten_" & BENUTZER & ".txt"

            prio_blt = File.CreateText(pro_eu)
            prio_blt.Write("Fehlende Positionsarten: " & DateTime.Now & " von: " & BENUTZERNAME & vbCrLf + vbCrLf)

            ' One line is written per row of dtPROTO, below a heading with the current time and
            ' the user name.
            For Each row_proto In dtPROTO.Rows
                prio_blt.Write(row_proto.Item("TEXT") & vbCrLf)
            Next row_proto

            prio_blt.Close()

            ' The file is closed before Notepad opens it, so all written text is on disk when it
            ' is shown.
            Process.Start("notepad.exe", pro_eu)

        End If

    End Sub 'L_OZ_LIST *********************************************************************************************************************************************

#End Region


End Class
