' Spreads an overhead amount (Umlage) over the project's positions and cost types. L_UEBERNAHME
' checks the form's inputs and asks for confirmation. For each position with an allocation amount
' it adds a sub-service 268 row to KABTL and, through L_MACHE_268, one KABEKT row per cost type
' holding that position's share. It then calls L_NR_TL for each position to total those cost rows
' back into the sub-service, opens KABNR220 through L_NR and closes the form. The creation loop
' adds to whatever dtKABTL and dtKABEKT hold on entry, while L_NR_TL replaces both tables and
' their adapters' select commands, one position at a time.
Imports System.Data
Imports System.Data.Odbc
Imports System.Diagnostics
Imports System.Windows.Forms
Imports System.Math
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Friend Class KABUM218
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Each guard fills a dialog through PutItemID, with T0–T5 as text lines and B0–B5 as button
    ''' captions, calls ASK and returns. Nothing is written to the database until the confirmation
    ''' has been answered with a value other than 2.
    ''' </summary>
    Public Sub L_UEBERNAHME()
        Dim Durchlauf As Integer
        Dim GPAZ As Decimal
        Dim GESGP As Decimal
        Dim GPU As Decimal
        Dim GESUMLAGE As Decimal
        Dim ZV As Integer
        Dim UMLAGE_KA As Decimal

        'ASK# 268: Keine Übernahme möglich! Die Kosten des Projektes sind geschützt [-->Projektstatus]!
        BAR_Global.ASKText = ""
        ' Only a trimmed ARCHIV value of "T" blocks the transfer. If reading dtKASPST.Rows(0)
        ' throws, for example on an empty table, the exception is swallowed and the transfer goes
        ' on.
        Try
            If iBSStr(dtKASPST.Rows(0)("ARCHIV")).Trim = "T" Then
                PutItemID(ASKText, "T0", "Keine Übernahme möglich! Die Kosten des Projektes sind geschützt [-->Projektstatus]!")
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
            End If
        Catch ex As Exception
        End Try


        'ASK #268: Es ist kein Umlagebetrag angegeben worden!
        If Me.UMBE.Value = 0 Then
            BAR_Global.ASKText = ""
            PutItemID(ASKText, "T0", "Der Umlagebetrag ist Null!")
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
            L_MA_INI()
            UMBE.Focus()
            Exit Sub
        End If

        Durchlauf = 0
        GPAZ = 0
        GESGP = 0
        GPU = 0
        GESUMLAGE = 0

        ' This first pass only collects totals. Durchlauf counts positions with a non-zero GPUM,
        ' so negative amounts count too. Example: GPUM 500, 0 and −100 give Durchlauf 2 and
        ' GESUMLAGE 400, while GESGP adds up GPKA over every row.
        For Each rrowL1 As UltraGridRow In Me.OZANZ.Rows
            GPU = iBSDec(rrowL1.Cells("GPUM").Value)   'Umlagebetrag in Position
            GPAZ = iBSDec(rrowL1.Cells("GPKA").Value)
            If GPU = 0 Then
            Else
                Durchlauf += 1
            End If
            GESUMLAGE += GPU
            GESGP += GPAZ
        Next

        'ASK #268: Es sind keine Positionen mit GPUM## > 0 !
        If Durchlauf = 0 Then
            BAR_Global.ASKText = ""
            PutItemID(ASKText, "T0", "Es sind keine Positionen mit Umlagebeträgen vorhanden!")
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
            OZANZ.Focus()
            Exit Sub
        End If

        'ASK #268: In der Position fehlt der GP oder der Umlagebetrag!
        If GESGP = 0 Then
            BAR_Global.ASKText = ""
            PutItemID(ASKText, "T0", "Es ist keine Umlagebasis [=GP der Position] vorhanden!")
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
            OZANZ.Focus()
            Exit Sub
        End If

        ' This total can be zero even when Durchlauf is above zero, because positive and negative
        ' amounts can cancel out, such as GPUM 200 and −200.
        If GESUMLAGE = 0 Then
            BAR_Global.ASKText = ""
            PutItemID(ASKText, "T0", "In den Positionen fehlt der umzulegende Betrag!")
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
            OZANZ.Focus()
            Exit Sub
        End If

        'Abfrage nach Kaarten mit Umlagebetrag > 0
        ZV = 0
        ' Only a strictly positive UMB counts toward ZV. The distribution loop further down skips
        ' only zero, so a cost type with a negative UMB is used there but cannot pass this check
        ' on its own.
        For Each ROWLI As UltraGridRow In Me.KAANZ.Rows
            If iBSDec(ROWLI.Cells("UMB").Value) > 0 Then
                ZV += 1
            End If
        Next

        'ASK #268: Es sind keine Kostenarten mit Umlagebetrag > 0 definiert worden!
        If ZV = 0 Then
            BAR_Global.ASKText = ""
            PutItemID(ASKText, "T0", "Es sind keine Kostenarten für die Umlagen definiert worden!")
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
            KAANZ.Focus()
            Exit Sub
        End If

        'ASK #268: Soll die Verteilung jetzt durchgeführt werden??
        BAR_Global.ASKText = ""
        PutItemID(ASKText, "T0", "Soll die Umlageverteilung für die")
        PutItemID(ASKText, "T1", "'" & Durchlauf & "'")
        PutItemID(ASKText, "T2", "Umlagepositionen jetzt durchgeführt werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "Anmerkung: Erzeugung der TL '268' mit den entsprechenden EKT's laut Kostenartenverteilung!")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbrechen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' DollarStatus is cleared so the test below reads only this dialog's answer. A value of 2,
        ' which goes with the Abbrechen caption in B1, ends the method before anything is deleted
        ' or written.
        DollarStatus = 0
        ASK()
        If DollarStatus = 2 Then
            Exit Sub
        End If

        'Löschen der ungewollten Teilleistungen "268"
        L_LOE_268()


        'In jede Position, welche einen Umlagebetrag im Feld GPUM hat, wird eine TL#268 erzeugt.
        'Diese wird anschließend umgelegt!

        Dim TL_PRO As Integer
        Dim ENR As Integer
        Dim OZNR As String

        UMLAGE_KA = 0
        TL_PRO = 0
        ENR = 0
        OZNR = ""

        iBS_SetStatusText("Übernahme aktiv...")
        Refresh()

        ' Rows are activated and selected so the grid shows progress, then reset after processing.
        ' If writing the KABTL row fails, the error is reported and the whole method returns, so
        ' the remaining positions, the recalculation, the summary and KABNR220 are all skipped.
        For Each ROWL As UltraGridRow In Me.OZANZ.Rows
            ROWL.Activated = True
            ROWL.Selected = True
            GPU = iBSDec(ROWL.Cells("GPUM").Value)   'GP in Position
            If GPU = 0 Then
            Else
                Try
                    TL_PRO += 1
                    ' The cost rows written below use this same OZ, so they attach to the
                    ' sub-service just created for this position.
                    OZNR = iBSStr(ROWL.Cells("OZ").Value)  ' Merkt sich die letzte OZ
                    Dim Row As DataRow
                    Row = dtKABTL.NewRow
                    Row("FIRMA") = BAR_Global.PR_FIRMA
                    Row("PROJEKT") = BAR_Global.PROJEKT_NR
                    Row("OZ") = OZNR
                    Row("NR") = 268
                    ' The description starts with "Umlage(=268)", which is the prefix L_NR_TL
                    ' looks for with LIKE as well as NR 268. The date and the amount are formatted
                    ' under the current culture.
                    Row("BEZ") = "Umlage(=268) vom: " & Today & " [" & GPU.ToString("###,###,##0.00") & " €]"
                    Row("FAK") = 1
                    Row("LEI") = 1
                    Row("KOS") = 0
                    Row("STD") = 0
                    dtKABTL.Rows.Add(Row)
                    ' Updating right away stores each sub-service in KABTL before its cost rows
                    ' are written.
                    daKABTL.Update(dtKABTL)

                Catch ExC As Exception
                    Dim ST As New StackTrace
                    Dim F As New Fehlermeldung(ST, ExC, False, "")
                    Exit Sub
                Finally
                End Try

                'Jetzt die Teilleistung mit allen Kostenarten belegen!!!
                ENR = 0
                For Each rrowL As UltraGridRow In Me.KAANZ.Rows
                    Try
                        UMLAGE_KA = iBSDec(rrowL.Cells("UMB").Value) 'Umlagebetrag in Kostenart
                        If UMLAGE_KA = 0 Then Continue For
                        Dim KA As String = iBSStr(rrowL.Cells("NUMMER").Value).Trim
                        Dim GRUND As Decimal
                        GRUND = iBSDec(ROWL.Cells("GPUM").Value)   'GP in Position
                        Dim LV As Decimal
                        LV = iBSDec(ROWL.Cells("LVME").Value)       'Lohnverrechnungseinheit der Position
                        If LV = 0 Then LV = 1
                        Dim UY As Decimal
                        ' Each cost type's share equals its UMB times the position's GPUM, divided
                        ' by the total UMBE and the position's LVME. An LVME of zero is treated as
                        ' 1. Example: UMB 400, GPUM 1000, UMBE 2000 and LVME 4 give
                        ' 400*1000/2000/4 = 50.00. UMBE was checked above to be non-zero.
                        UY = Math.Round((UMLAGE_KA * GRUND / Me.UMBE.Value / LV), 2, MidpointRounding.AwayFromZero)
                        ENR += 1
                        L_MACHE_268(OZNR, KA, UY, ENR)
                    Catch exc As Exception
                        'ASK# 268: Es ist keine TL "268" für das Projekt hinterlegt!
                        Dim ST As New StackTrace
                        ' A failure on one cost type is reported, and the loop continues with the
                        ' next cost type of the same position.
                        Dim F As New Fehlermeldung(ST, exc, False, "")
                    End Try
                Next
            End If
            ROWL.Activated = False
            ROWL.Selected = False
        Next

        'Wenn alle 268'er erzeugt worden sind, jetzt die Umlage nachrechnen.
        iBS_SetStatusText("Nachrechnung aktiv...")
        Refresh()
        'In jede Position, welche einen Umlagebetrag im Feld GPUN > 0 hat, ist eine TL#268 durchgerechnet worden!
        For Each ROWL As UltraGridRow In Me.OZANZ.Rows
            ' This pass selects positions by GPUN, not GPUM, so only rows with a non-zero GPUN get
            ' their sub-service totals recomputed. Any error from L_NR_TL is ignored.
            GPU = iBSDec(ROWL.Cells("GPUN").Value)   'GP in Position
            If GPU = 0 Then
                Continue For
            End If
            OZNR = iBSStr(ROWL.Cells("OZ").Value)  ' Merkt sich die letzte OZ
            Try
                L_NR_TL(OZNR)
            Catch ExA As Exception
            End Try
        Next

        BAR_Global.ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & TL_PRO & "' neue Teilleistungen erzeugt.")
        PutItemID(ASKText, "T1", "Das Projekt wird jetzt neu durchgerechnet.")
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

        ' The F7 caption is changed before the KABNR220 dialog runs and the form closes.
        F7.Text = "F7: Ende [ESC]"
        L_NR()
        Close()
    End Sub

    ''' <summary>
    ''' Turns one cost type's share into either hours or an amount, using that cost type's ML and
    ''' BFAK. It then writes a single KABEKT row under TL 268 with the given OZ and NR.
    ''' </summary>
    Public Sub L_MACHE_268(_oz As String, _ka As String, _kos As Decimal, _enr As Integer)
        Dim aktpos As Integer

        aktpos = 0
        ' aktpos starts at 0, is passed to KAS210_LEKA, and is then used as the row index into
        ' dtKABKOA_ALLE for ART, ML and BFAK.
        KAS210.KAS210_LEKA("A", _ka, aktpos)

        Dim ART As String
        Dim LOP As Decimal
        Dim BFAK As Decimal

        ART = iBSStr(dtKABKOA_ALLE.Rows(aktpos).Item("ART")).Trim
        LOP = iBSDec(dtKABKOA_ALLE.Rows(aktpos).Item("ML"))
        BFAK = iBSDec(dtKABKOA_ALLE.Rows(aktpos).Item("BFAK"))

        Dim VKMULT As Decimal
        VKMULT = Math.Round(LOP * BFAK, 2, MidpointRounding.AwayFromZero)

        Dim KA As Integer = iBSInt(_ka)
        Dim TLEKASTD As Decimal

        TLEKASTD = 0
        If ART = "S" Then   'Stundenkosten
            ' Hourly cost types store hours instead of an amount, found by dividing the amount by
            ' the sales multiplier. Example: 75.00 / (ML 50 * BFAK 1.2 = 60.00) gives 1.2500 hours
            ' with KOS 0. A zero VKMULT throws here, before the Try below. The caller reports it
            ' and goes on with the remaining cost types of this position.
            TLEKASTD = Math.Round(_kos / VKMULT, 4, MidpointRounding.AwayFromZero)
            _kos = 0
        Else    'Sachkosten
            ' For material costs the amount is divided by BFAK, so that L_NR_TL's multiplication
            ' by BFAK gives it back. Example: 120.00 / 1.20 = 100.00, and 100.00 * 1.20 = 120.00.
            ' A zero BFAK throws here, outside the Try, and the caller reports it.
            _kos = Math.Round(_kos / BFAK, 2, MidpointRounding.AwayFromZero)
            TLEKASTD = 0
        End If

        'Schreiben der einzelnen TL, denen bereits ihre Kosten zugewiesen worden sind.
        Dim TEXT As String

        TEXT = ""
        Try
            Dim Row As DataRow
            Row = dtKABEKT.NewRow
            Row("FIRMA") = BAR_Global.PR_FIRMA
            Row("PROJEKT") = BAR_Global.PROJEKT_NR
            Row("OZ") = _oz
            Row("TL") = 268
            Row("NR") = _enr
            Row("KA") = _ka
            Row("KOS") = _kos
            Row("STD") = TLEKASTD
            Row("BEZ") = "Umlage(=268)"
            Row("BEZ_LI") = ""
            Row("FAK") = 1
            Row("LEI") = 1
            Row("KOF") = 1
            Row("GRUPPE") = 0
            dtKABEKT.Rows.Add(Row)
            daKABEKT.Update(dtKABEKT)
        Catch ExU As Exception
            ' RejectChanges drops every pending change in dtKABEKT, not only the row that failed.
            dtKABEKT.RejectChanges()
            Dim ST As New StackTrace
            Dim F As New Fehlermeldung(ST, ExU, False, "")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Disables this form while KABNR220 runs modally. Finally turns the form back on even when an
    ''' error was reported.
    ''' </summary>
    Private Sub L_NR()
        Dim OBJ_KABNR220 As New KABNR220
        OBJ_KABNR220.ShowInTaskbar = False
        Try
            Enabled = False
            OBJ_KABNR220.ShowDialog()
            OBJ_KABNR220.Dispose()
        Catch ex As Exception
            Dim ST As New StackTrace
            Dim F As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the KOS and STD totals of a position's sub-service 268 from its KABEKT cost rows
    ''' and writes them back through daKABTL.
    ''' </summary>
    Private Sub L_NR_TL(ByRef _oz As String)
        Dim Menge_Zeit As Decimal
        Dim Stamm_Menge As Decimal
        Dim T_OZ As String
        Dim T_NR As String
        Dim KA_NR As String
        Dim ML_VE, ZU_FAK, Zeit_VE, Mengen_VE, BFAK, VKMULT As Decimal
        Dim GES_MZE, GES_STD, GES_KOS_STUNDEN, GES_KOS_SACH As Decimal
        Dim Command As OdbcCommand = New OdbcCommand()
        Dim Command1 As OdbcCommand = New OdbcCommand()
        Dim PO As Integer

        T_OZ = ""
        T_NR = ""
        KA_NR = ""

        Try
            Command.Connection = Me.cnnPGMKAIBS
            ' The filter finds the sub-service either by the BEZ prefix that L_UEBERNAHME writes
            ' or by NR 268. There is no ORDER BY, so the database decides which match ends up as
            ' Rows(0). After this call dtKABTL and daKABTL.SelectCommand stay replaced.
            Command.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND (BEZ LIKE ? OR NR = ?)"
            Command.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            Command.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            Command.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            Command.Parameters.Add("BEZ", OdbcType.Char).Value = "Umlage(=268)%"
            Command.Parameters.Add("NR", OdbcType.Int).Value = 268
            Command.CommandType = CommandType.Text
            daKABTL.SelectCommand = Command
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
            ' Without a sub-service there is nothing to recalculate. Finally disposes Command on
            ' every path.
            If dtKABTL.Rows.Count = 0 Then
                Command1.Dispose()
                Exit Sub
            End If

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim F As New Fehlermeldung(ST, ex, False, "")
            Command1.Dispose()
            Exit Sub
        Finally
            If Command IsNot Nothing Then Command.Dispose()
        End Try

        GES_MZE = 0
        Stamm_Menge = 0
        GES_KOS_SACH = 0
        GES_STD = 0
        GES_KOS_STUNDEN = 0

        Try
            Command1.Parameters.Clear()
            Command1.Connection = Me.cnnPGMKAIBS
            Command1.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR ASC"
            Command1.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            Command1.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            Command1.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            ' The cost rows are filtered by the NR of the first KABTL row found, so only that
            ' sub-service's rows are loaded.
            Command1.Parameters.Add("TL", OdbcType.Int).Value = iBSInt(dtKABTL.Rows(0).Item("NR"))
            Command1.CommandType = CommandType.Text
            daKABEKT.SelectCommand = Command1
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)

            If dtKABEKT.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch Ex As Exception
            Dim ST As New StackTrace
            Dim F As New Fehlermeldung(ST, Ex, False, "")
            Exit Sub
        Finally
            If Command1 IsNot Nothing Then Command1.Dispose()
        End Try

        PO = 0

        For i As Integer = 0 To dtKABEKT.Rows.Count - 1   'Schleife über Anzahl der Einsätze
            Zeit_VE = 1
            Mengen_VE = 1
            KA_NR = iBSStr(dtKABEKT.Rows(i).Item("KA")).Trim()
            KAS210.KAS210_LEKA("A", KA_NR, PO)
            ML_VE = iBSDec(dtKABKOA_ALLE.Rows(PO).Item("ML"))
            ZU_FAK = iBSDec(dtKABKOA_ALLE.Rows(PO).Item("ZFAK"))
            BFAK = iBSDec(dtKABKOA_ALLE.Rows(PO).Item("BFAK"))
            VKMULT = Math.Round(ML_VE * BFAK, 2, MidpointRounding.AwayFromZero)

            Menge_Zeit = 1

            ' Menge_Zeit is always 1, so this only re-rounds the stored hours to four places.
            GES_MZE = Math.Round(iBSDec(dtKABEKT.Rows(i).Item("STD")) * Menge_Zeit, 4, MidpointRounding.AwayFromZero)
            ' A row without hours is priced as KOS times BFAK; a row with hours is priced as hours
            ' times VKMULT, which is ML times BFAK. This reverses the conversion in L_MACHE_268.
            If GES_MZE = 0 Then
                GES_KOS_SACH = Math.Round(iBSDec(dtKABEKT.Rows(i).Item("KOS")) * Menge_Zeit * BFAK, 2, MidpointRounding.AwayFromZero)
            Else
                GES_KOS_SACH = Math.Round(GES_MZE * VKMULT, 2, MidpointRounding.AwayFromZero)
            End If
            ' GES_KOS_STUNDEN adds up both hourly and material amounts. Example: 1.2500 h at
            ' VKMULT 60.00 gives 75.00, and KOS 100.00 with BFAK 1.2 gives 120.00, so KOS ends at
            ' 195.00 and STD at 1.2500.
            GES_KOS_STUNDEN += GES_KOS_SACH
            GES_STD += GES_MZE
        Next
        ' Only the first loaded sub-service row receives the totals; any further matching rows are
        ' left as they are.
        dtKABTL.Rows(0)("KOS") = GES_KOS_STUNDEN
        dtKABTL.Rows(0)("STD") = GES_STD

        Try
            daKABTL.Update(dtKABTL)

        Catch Ex As Exception
            Dim ST As New StackTrace
            Dim F As New Fehlermeldung(ST, Ex, False, "")
            Exit Sub
        Finally
            If Command1 IsNot Nothing Then Command1.Dispose()
        End Try

    End Sub

End Class
