' Adjusts the STD or KOS value of one KABEKT row so that the gap between the EP_SOLL entry and
' KABZW215_EP is absorbed. On load, L_START opens the ODBC connections, restores this user's saved
' defaults from KAVOR, fills DD_KA from KABKOA and checks the project status, then attaches
' command builders to the KABTL and KABEKT adapters. Each DD_KA choice refills DD_EKT, and F8 runs
' L_ZIELWERT, which converts the difference into a quantity through a factor built from KABTL,
' KABEKT and KABKOA fields and writes it back. The form-level adapters and tables are shared
' across these steps, so daKABEKT and dtKABEKT are refilled by several methods with different
' selects. F7 or Escape saves the defaults and closes with DollarStatus -1.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlTypes
Imports System.Data.Odbc
Imports GL
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinEditors

Partial Friend Class KABZW215

    ''' <summary>
    ''' Window caption, assigned to Me.Text in L_START.
    ''' </summary>
    Dim Me_Text As String = "Zielwertsuche [22.02.2022]"
    ''' <summary>
    ''' Every KABEKT and KABTL query here filters OZ by this value, and L_ZIELWERT copies it into
    ''' Position_Von and Position_Bis after a successful write. It must be set before the form
    ''' loads, because L_START already loads DD_EKT with it.
    ''' </summary>
    Public KABZW215_OZ As String = ""
    ''' <summary>
    ''' Kept as text and parsed with iBSDec at each use. L_START copies it into EP_SOLL, and
    ''' L_ZIELWERT subtracts it from EP_SOLL to get the difference that is distributed.
    ''' </summary>
    Public KABZW215_EP As String = ""

    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    ''' <summary>
    ''' Opened in L_START and closed in FormClosed together with cnnPGMKAIBS.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection
    ''' <summary>
    ''' Every query and update in this form runs on this connection, so L_START opens it before any
    ''' loading step and closes the form if opening fails.
    ''' </summary>
    Dim cnnPGMKAIBS As New OdbcConnection

    Dim transPGM As OdbcTransaction

    ''' <summary>
    ''' Holds the single KAVOR row for this form name and user; L_HOLE_VG and L_SETZE_VG clear and
    ''' refill the table each time they run.
    ''' </summary>
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New DataTable
    Dim daKASKAT As New OdbcDataAdapter
    Dim dtKASKAT As New DataTable

    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim cbKABPRO As OdbcCommandBuilder

    Dim daKABPRZ As New OdbcDataAdapter
    Dim dtKABPRZ As New DataTable

    Dim daKABPOS As New OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim cbKABPOS As OdbcCommandBuilder

    Dim daKABPON As New OdbcDataAdapter
    Dim dtKABPON As New DataTable

    ''' <summary>
    ''' L_START attaches a command builder to this adapter; L_ZIELWERT later refills dtKABTL with
    ''' the one row whose NR is the found TL.
    ''' </summary>
    Dim daKABTL As New OdbcDataAdapter
    Dim dtKABTL As New DataTable
    Dim cbKABTL As OdbcCommandBuilder

    ''' <summary>
    ''' Shared by L_HOLE_EKT and L_ZIELWERT, which swap its SelectCommand. Its insert, update and
    ''' delete commands come from the builder set up in L_START, and daKABEKT.Update in L_ZIELWERT
    ''' depends on them.
    ''' </summary>
    Dim daKABEKT As New OdbcDataAdapter
    Dim dtKABEKT As New DataTable
    Dim cbKABEKT As OdbcCommandBuilder

    Dim dtKA As DataTable
    Dim drKA As DataRow

    ''' <summary>
    ''' While True, L_HOLE_EKT returns at once. This keeps the DD_KA text set during start-up from
    ''' loading entries before the KABEKT adapter is prepared. L_START clears it right before its
    ''' own L_HOLE_EKT call, and the Paint handler also clears it.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim ka_gruppe As String = "A"
    Dim PR_GES_H As Decimal
    Dim PR_GES_B As Decimal
    Dim PR_GES_F As Decimal
    Dim PR_GES_K As Decimal
    Dim nichts_machen As Boolean = False
    Dim IstAuftrag As Boolean = True
    ''' <summary>
    ''' Saved window position from DRVOR; an X_POS of 0 means the form is centred instead.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    ''' <summary>
    ''' Number taken from between the square brackets of the DD_KA text. It filters KABEKT by KA and
    ''' KABKOA by NUMMER, and L_HOLE_VG defaults it to "1".
    ''' </summary>
    Dim Kostenart As String = ""

    Private WithEvents rechner1 As rechnen

    ''' <summary>
    ''' Shows the pressed colour for 100 ms before the calculation runs, then restores the normal
    ''' colour. Refresh is needed so the colour is painted before the thread sleeps.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        F8.BackColor = BAR_Global.F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        Call L_ZIELWERT()
        F8.BackColor = BAR_Global.F8_FARBE_H
    End Sub

    ''' <summary>
    ''' Turns the difference EP_SOLL minus KABZW215_EP into a change of one KABEKT row. It finds the
    ''' row chosen in DD_EKT, loads the matching KABTL and KABKOA rows, and computes a factor from
    ''' their fields. It then divides the difference by that factor and adds the result to STD or
    ''' KOS. Every failing step reports through ASK or Fehlermeldung and leaves without writing.
    ''' Only a successful update saves the defaults and closes the form.
    ''' </summary>
    Private Sub L_ZIELWERT()

        ' A zero difference would add nothing, so focus returns to EP_SOLL and no query runs.
        If iBSDec(EP_SOLL.Value) - iBSDec(KABZW215_EP) = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Der Soll EP ist gleich dem Ursprungs EP!")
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
            Call ASK()
            EP_SOLL.Focus()
            Exit Sub
        End If

        ' Ansatz and Betrag are recovered from the DD_EKT text that L_HOLE_EKT builds in the form
        ' "BEZ [value]".
        Dim Ansatz As String = ""

        Dim Betrag As Decimal = 0D

        Try
            ' Example: "X [1,250.00]" splits into "X " and "1,250.00]", so Ansatz becomes "X" and
            ' Betrag is read from "1,250.00". If the text has no "[", indexing textResult(1)
            ' throws and the catch swallows it. Ansatz then keeps the whole trimmed text and
            ' Betrag stays 0.
            Dim textResult As String() = DD_EKT.Text.Split("[")
            Ansatz = iBSStr(textResult(0)).Trim

            Dim textResult1 As String() = textResult(1).Split("]")
            Betrag = iBSDec(textResult1(0))

        Catch ex As Exception
            ' Im Fehlerfall steht in der Variablen "ex" die passende Fehlermeldung.
        End Try

        ' Repeats the query of L_HOLE_EKT, giving the same rows in the same TL, NR order that the
        ' list was built from.
        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KA = ? ORDER BY TL ASC, NR ASC"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = KABZW215_OZ
            cmd.Parameters.Add("KA", OdbcType.Char).Value = Kostenart

            cmd.CommandType = CommandType.Text
            daKABEKT.SelectCommand = cmd
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)

            If dtKABEKT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keinen EKT gefunden!")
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
                Call ASK()
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim myFehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If (Not cmd Is Nothing) Then
                cmd.Dispose()
            End If
        End Try

        ' akt_teilleistung stays 0 when nothing matches, so a matching row whose TL is 0 is also
        ' reported as not found.
        Dim akt_teilleistung As Integer = 0
        Dim akt_ektnummer As Integer = 0
        Dim akt_kosten As Decimal = 0D

        ' The first row in TL, NR order that matches wins, so two rows with the same BEZ and value
        ' resolve to the lower TL/NR. An empty Ansatz compares only the value. Rows with STD 0
        ' compare KOS rounded to two places, and all others compare STD, mirroring which value
        ' L_HOLE_EKT displayed. Example: KOS 99.996 with STD 0 is listed as 100.00 and matches
        ' Betrag 100, since Math.Round gives 100.00. STD is compared unrounded, so it matches only
        ' when it has at most the four decimals shown.
        For i As Integer = 0 To dtKABEKT.Rows.Count - 1
            If Ansatz = "" Then
                If iBSDec(dtKABEKT.Rows(i)("STD")) = 0 Then
                    akt_kosten = Math.Round(iBSDec(dtKABEKT.Rows(i)("KOS")), 2)
                    If akt_kosten = Betrag Then
                        akt_teilleistung = iBSInt(dtKABEKT.Rows(i)("TL"))
                        akt_ektnummer = iBSInt(dtKABEKT.Rows(i)("NR"))
                        Exit For
                    End If
                Else
                    If iBSDec(dtKABEKT.Rows(i)("STD")) = Betrag Then
                        akt_teilleistung = iBSInt(dtKABEKT.Rows(i)("TL"))
                        akt_ektnummer = iBSInt(dtKABEKT.Rows(i)("NR"))
                        Exit For
                    End If
                End If
            Else
                If Ansatz = iBSStr(dtKABEKT.Rows(i)("BEZ")).Trim Then
                    If iBSDec(dtKABEKT.Rows(i)("STD")) = 0 Then
                        akt_kosten = Math.Round(iBSDec(dtKABEKT.Rows(i)("KOS")), 2)
                        If akt_kosten = Betrag Then
                            akt_teilleistung = iBSInt(dtKABEKT.Rows(i)("TL"))
                            akt_ektnummer = iBSInt(dtKABEKT.Rows(i)("NR"))
                            Exit For
                        End If
                    Else
                        If iBSDec(dtKABEKT.Rows(i)("STD")) = Betrag Then
                            akt_teilleistung = iBSInt(dtKABEKT.Rows(i)("TL"))
                            akt_ektnummer = iBSInt(dtKABEKT.Rows(i)("NR"))
                            Exit For
                        End If
                    End If
                End If
            End If
        Next

        If akt_teilleistung = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Teilleistung wurde nicht gefunden!")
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
            Call ASK()
            Exit Sub
        End If

        ' Loads the KABTL row whose NR equals the found TL; its FAK and LEI enter the factor
        ' below.
        Dim cmdKABTL As New OdbcCommand
        cmdKABTL.Parameters.Clear()
        Try
            cmdKABTL.Connection = cnnPGMKAIBS
            cmdKABTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"

            cmdKABTL.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABTL.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABTL.Parameters.Add("OZ", OdbcType.Char).Value = KABZW215_OZ
            cmdKABTL.Parameters.Add("NR", OdbcType.Int).Value = akt_teilleistung

            cmdKABTL.CommandType = CommandType.Text
            daKABTL.SelectCommand = cmdKABTL
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)

            If dtKABTL.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Kann die Teilleistung '" & akt_teilleistung & "' nicht lesen!")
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
                Call ASK()
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim myFehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If (Not cmdKABTL Is Nothing) Then
                cmdKABTL.Dispose()
            End If
        End Try

        ' Reloads only the chosen KABEKT row by TL and NR. dtKABEKT then holds exactly the row to
        ' change, Rows(0) below refers to it, and daKABEKT.Update writes back only that row.
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? AND NR = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = KABZW215_OZ
            cmd.Parameters.Add("TL", OdbcType.Int).Value = akt_teilleistung
            cmd.Parameters.Add("NR", OdbcType.Int).Value = akt_ektnummer

            cmd.CommandType = CommandType.Text
            daKABEKT.SelectCommand = cmd
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)

            If dtKABEKT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Kann den EKT '" & akt_ektnummer & "' nicht lesen!")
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
                Call ASK()
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim myFehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If (Not cmd Is Nothing) Then
                cmd.Dispose()
            End If
        End Try

        ' Reads the KABKOA row for Kostenart in group "A". ART decides whether STD or KOS changes,
        ' while BFAK and ML scale the amount. ODBC binds "?" parameters by position, so the
        ' parameter names here are not matched against columns.
        Dim cmdKABKOA As New OdbcCommand
        cmdKABKOA.Parameters.Clear()
        Try
            cmdKABKOA.Connection = cnnPGMKAIBS
            cmdKABKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"

            cmdKABKOA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABKOA.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABKOA.Parameters.Add("OZ", OdbcType.Char).Value = "A"
            cmdKABKOA.Parameters.Add("NUMMER", OdbcType.Int).Value = Kostenart

            cmdKABKOA.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmdKABKOA
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

            If dtKABKOA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Kann die Kostenart '" & Kostenart & "' nicht lesen!")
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
                Call ASK()
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim myFehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If (Not cmdKABKOA Is Nothing) Then
                cmdKABKOA.Dispose()
            End If
        End Try

        ' MIT_FAK and MIT_LEI become "T"/"F" flags; a false flag later forces the matching factors
        ' to 1.
        Dim ART As String = iBSStr(dtKABKOA.Rows(0)("ART")).Trim
        Dim T_MIT_FAK As String = "T"
        If Not iBSBool(dtKABKOA.Rows(0)("MIT_FAK")) Then T_MIT_FAK = "F"
        Dim T_MIT_LEI As String = "T"
        If Not iBSBool(dtKABKOA.Rows(0)("MIT_LEI")) Then T_MIT_LEI = "F"
        Dim BFAK As Decimal = iBSDec(dtKABKOA.Rows(0)("BFAK"))
        Dim ML As Decimal = iBSDec(dtKABKOA.Rows(0)("ML"))
        ' A zero BFAK or a zero ML is replaced by 1.
        If BFAK = 0 Then
            BFAK = 1
            If ML = 0 Then
                ML = 1
            End If
        End If
        If ML = 0 Then ML = 1
        ' T_FAK and T_ML come from the KABTL row, while FAK, KOF and ML_EKT come from the single
        ' KABEKT row.
        Dim T_FAK As Decimal = iBSDec(dtKABTL.Rows(0)("FAK"))
        Dim FAK As Decimal = iBSDec(dtKABEKT.Rows(0)("FAK"))
        Dim KOF As Decimal = iBSDec(dtKABEKT.Rows(0)("KOF"))
        Dim T_ML As Decimal = iBSDec(dtKABTL.Rows(0)("LEI"))
        Dim ML_EKT As Decimal = iBSDec(dtKABEKT.Rows(0)("LEI"))
        ' KOF is defaulted only inside this branch, when T_ML is zero. If T_ML is nonzero, a
        ' zero KOF is kept. A zero ML_EKT becomes 1 in any case.
        If T_ML = 0 Then
            T_ML = 1
            If ML_EKT = 0 Then
                ML_EKT = 1
                If KOF = 0 Then
                    KOF = 1
                End If
            End If
        End If
        If ML_EKT = 0 Then ML_EKT = 1
        ' When MIT_FAK is false, both FAK values count as 1, but KOF still applies.
        If T_MIT_FAK = "F" Then
            T_FAK = 1
            FAK = 1
        End If
        ' When MIT_LEI is false, both LEI values count as 1, so the divisor of the factor is 1.
        If T_MIT_LEI = "F" Then
            T_ML = 1
            ML_EKT = 1
        End If

        ' Example: T_FAK 1.1, FAK 1, KOF 2, T_ML 1 and ML_EKT 0.5 give 2.2 / 0.5 = 4.4, rounded to
        ' eight places. The divisor is never 0 here, because both its parts were replaced by 1
        ' when zero.
        Dim Faktor As Decimal = Math.Round((T_FAK * FAK * KOF) / (T_ML * ML_EKT), 8, MidpointRounding.AwayFromZero)

        ' A zero factor comes from a zero T_FAK, FAK or KOF (KOF stays 0 when T_ML is nonzero), or
        ' from a product that rounds to 0 at eight places. It would make the division below fail.
        If Faktor = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Der Faktor des EKT ist 0!")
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
            Call ASK()
            Exit Sub
        End If

        ' Example: EP_SOLL 12.50, KABZW215_EP 10.00 and Faktor 4.4 give 2.50 / 4.4 = 0.568...,
        ' which rounds to 0.57. A target below the original gives a negative amount, which lowers
        ' the stored value.
        Dim Neue_Menge As Decimal = Math.Round((iBSDec(EP_SOLL.Value) - iBSDec(KABZW215_EP)) / Faktor, 2, MidpointRounding.AwayFromZero)

        ' Continuing the example with BFAK 1: ART "S" with ML 2 gives 0.57 / 2 = 0.2850, added to
        ' STD. Any other ART gives 0.57 / 1 = 0.5700, added to KOS. In both cases the result is
        ' rounded to four places.
        If ART = "S" Then
            Neue_Menge = Math.Round(Neue_Menge / (BFAK * ML), 4, MidpointRounding.AwayFromZero)
            dtKABEKT.Rows(0)("STD") = dtKABEKT.Rows(0)("STD") + Neue_Menge
        Else
            Neue_Menge = Math.Round(Neue_Menge / BFAK, 4, MidpointRounding.AwayFromZero)
            dtKABEKT.Rows(0)("KOS") = dtKABEKT.Rows(0)("KOS") + Neue_Menge
        End If

        ' On failure the error is logged, the form stays open and no defaults are saved.
        Try
            daKABEKT.Update(dtKABEKT)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim myFehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        Position_Von = KABZW215_OZ
        Position_Bis = KABZW215_OZ
        ' Saves the current window position and DD_KA number before closing, as F7 also does.
        Call L_SETZE_VG()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Extracts the number between "[" and "]" of a "KBEZ [NUMMER]" entry. Kostenart is not cleared
    ''' first, so a text without "[" leaves the previous Kostenart, and the list is reloaded for it.
    ''' An empty bracket makes Kostenart empty and nothing is reloaded. Assigning DD_KA.Text in
    ''' L_HOLE_KA also raises this event during start-up, when StartMerker makes L_HOLE_EKT return
    ''' early.
    ''' </summary>
    Private Sub DD_KA_TextChanged(sender As Object, e As EventArgs) Handles DD_KA.TextChanged

        Try
            Dim textResult As String() = DD_KA.Text.Split("[")
            Dim textResult1 As String() = textResult(1).Split("]")
            Kostenart = textResult1(0)
        Catch ex As Exception
        End Try

        If Kostenart = "" Then Exit Sub

        Call L_HOLE_EKT()

    End Sub

    ''' <summary>
    ''' Rebuilds DD_EKT from the KABEKT rows of this position whose KA equals Kostenart. Each entry
    ''' shows BEZ and, in brackets, KOS with two decimals when STD is 0, or STD with four decimals
    ''' otherwise. L_ZIELWERT parses exactly this format back, so both places must change together.
    ''' The first entry becomes the selected text.
    ''' </summary>
    Private Sub L_HOLE_EKT()

        If StartMerker Then Exit Sub

        ' The list is cleared before the query, so an empty result or a failed query leaves no
        ' entries to choose.
        DD_EKT.Items.Clear()

        Dim Erster As String = ""

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KA = ? ORDER BY TL ASC, NR ASC"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = KABZW215_OZ
            cmd.Parameters.Add("KA", OdbcType.Char).Value = Kostenart

            cmd.CommandType = CommandType.Text
            daKABEKT.SelectCommand = cmd
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)

            If dtKABEKT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine EKT's mit der gewählten Kostenart '" & DD_KA.Text & "' in der Position vorhanden!")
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
                Call ASK()
                DD_KA.Focus()
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim myFehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If (Not cmd Is Nothing) Then
                cmd.Dispose()
            End If
        End Try

        ' The STD = 0 test here must match the one in L_ZIELWERT, or a listed value would be
        ' compared against the wrong column.
        For i As Integer = 0 To dtKABEKT.Rows.Count - 1
            If iBSDec(dtKABEKT.Rows(i)("STD")) = 0 Then
                DD_EKT.Items.Add(iBSStr(dtKABEKT.Rows(i)("BEZ")).Trim & " [" & iBSDec(dtKABEKT.Rows(i)("KOS")).ToString("###,###,##0.00") & "]")
                If Erster = "" Then
                    Erster = iBSStr(dtKABEKT.Rows(i)("BEZ")).Trim & " [" & iBSDec(dtKABEKT.Rows(i)("KOS")).ToString("###,###,##0.00") & "]"
                End If
            Else
                DD_EKT.Items.Add(iBSStr(dtKABEKT.Rows(i)("BEZ")).Trim & " [" & iBSDec(dtKABEKT.Rows(i)("STD")).ToString("###,###,##0.0000") & "]")
                If Erster = "" Then
                    Erster = iBSStr(dtKABEKT.Rows(i)("BEZ")).Trim & " [" & iBSDec(dtKABEKT.Rows(i)("STD")).ToString("###,###,##0.0000") & "]"
                End If
            End If
        Next

        DD_EKT.ForeColor = FARBE_ANZ_V
        DD_EKT.BackColor = FARBE_ANZ_H

        DD_EKT.Text = Erster

    End Sub

    ''' <summary>
    ''' Fills DD_KA with a "KBEZ [NUMMER]" entry for each KABKOA row of group "A", sorted by NUMMER.
    ''' It remembers the entry whose NUMMER equals the Kostenart restored by L_HOLE_VG. Items are
    ''' added without clearing, so a second call would list each entry twice.
    ''' </summary>
    Private Sub L_HOLE_KA()

        Dim Kundenart = ""

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            cmd.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"

            cmd.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmd
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim myFehler As New Fehlermeldung(st, ex, False, "")
        Finally
            If (Not cmd Is Nothing) Then
                cmd.Dispose()
            End If
        End Try

        For i As Integer = 0 To dtKABKOA.Rows.Count - 1

            DD_KA.Items.Add(iBSStr(dtKABKOA.Rows(i)("KBEZ")).Trim & " [" & iBSStr(dtKABKOA.Rows(i)("NUMMER")).Trim & "]")

            If Kostenart = iBSStr(dtKABKOA.Rows(i)("NUMMER")).Trim Then
                Kundenart = iBSStr(dtKABKOA.Rows(i)("KBEZ")).Trim & " [" & iBSStr(dtKABKOA.Rows(i)("NUMMER")).Trim & "]"
            End If

        Next

        DD_KA.ForeColor = FARBE_ANZ_V
        DD_KA.BackColor = FARBE_ANZ_H

        ' Only an empty DD_KA gets the preselected entry, and assigning it raises
        ' DD_KA_TextChanged. If no NUMMER matches, Kundenart stays empty and nothing is selected.
        If DD_KA.Text = "" Then
            DD_KA.Text = Kundenart
        End If

    End Sub

    ''' <summary>
    ''' Reads the KAVOR row keyed by form name and user. Its DRVOR string holds the items KA, X_POS
    ''' and Y_POS, read and written with GetItemID and PutItemID. When no row exists, one with KA 1
    ''' and position 0,0 is created and saved at once. L_SETZE_VG depends on that row, since it
    ''' reads Rows(0) without checking.
    ''' </summary>
    Private Sub L_HOLE_VG()

        'Den letzten Vorgabewert holen - aber nur für diese Form

        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = MyBase.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder supplies the commands that daKAVOR.Update needs to insert the new row
            ' below.
            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
            Dim VG As String = ""
            Dim mscrs() As Screen
            Dim cPosOk As Boolean
            Dim sMnGr As String
            Dim wHor As Integer
            Dim hVer As Integer
            If dtKAVOR.Rows.Count = 0 Then
                Dim dr = dtKAVOR.NewRow
                PutItemID(VG, "KA", "1")
                PutItemID(VG, "X_POS", "0")
                PutItemID(VG, "Y_POS", "0")
                dr("DRVOR") = VG
                dr("PROGRAMM") = MyBase.Name
                dr("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(dr)
                daKAVOR.Update(dtKAVOR)
            Else
                VG = dtKAVOR.Rows(0)("DRVOR")
            End If

            X_POS = iBSInt(GetItemID(VG, "X_POS"))
            Y_POS = iBSInt(GetItemID(VG, "Y_POS"))
            ' X_POS 0 centres the form; any other value applies the saved point with the current
            ' size.
            If X_POS = 0 Then

                Me.StartPosition = FormStartPosition.CenterScreen

            Else

                Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

            End If

            ' The saved point counts as visible if it is at most the Right and Bottom of some
            ' screen; otherwise the form is centred. Only these upper bounds are checked. Example:
            ' X 3000 on a single screen spanning 0 to 1920 finds no screen and centres the form.
            mscrs = Screen.AllScreens
            cPosOk = False
            sMnGr = ""
            For Each scr As Screen In mscrs
                sMnGr += scr.DeviceName
                wHor = scr.Bounds.Width
                hVer = scr.Bounds.Height
                If X_POS <= scr.Bounds.Right AndAlso Y_POS <= scr.Bounds.Bottom Then
                    cPosOk = True
                    Exit For
                End If
            Next
            If cPosOk = False Then
                Me.CenterToScreen()
                StartMerker = False
                StartMerker = True
            End If

            ' An empty KA item falls back to cost type number "1".
            Kostenart = iBSStr(GetItemID(VG, "KA")).Trim

            If Kostenart = "" Then
                Kostenart = "1"
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim myFehler As New Fehlermeldung(st, ex, False, "")
        Finally
            If (Not cmd Is Nothing) Then
                cmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes the current window location and the DD_KA number into DRVOR of the existing KAVOR
    ''' row, then updates it. Rows(0) needs the row that L_HOLE_VG creates. Without it the exception
    ''' is logged and nothing is saved.
    ''' </summary>
    Private Sub L_SETZE_VG()

        ' Den letzten Vorgabewert setzen

        Dim cmd As New OdbcCommand

        Dim VG As String = ""
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = MyBase.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
            VG = ""
            VG = dtKAVOR.Rows(0)("DRVOR")
            Dim dr As DataRow
            dr = dtKAVOR.Rows(0)
            PutItemID(VG, "X_POS", Me.Location.X)
            PutItemID(VG, "Y_POS", Me.Location.Y)

            ' If the DD_KA text has no "[", the KA item keeps the value already stored in DRVOR.
            Try
                Dim textResult As String() = DD_KA.Text.Split("[")
                Dim textResult1 As String() = textResult(1).Split("]")
                PutItemID(VG, "KA", textResult1(0))
            Catch ex As Exception
            End Try

            dr("DRVOR") = VG
            dr("PROGRAMM") = MyBase.Name
            dr("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim myFehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If (Not cmd Is Nothing) Then
                cmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Start-up order matters. Connections open before any query, and L_HOLE_VG sets Kostenart
    ''' before L_HOLE_KA preselects it. L_HOLE_PR may set DollarStatus negative, which closes the
    ''' form. The KABTL and KABEKT adapters get their builders before StartMerker is cleared and
    ''' L_HOLE_EKT loads the entries. A failure in those later steps is logged and leaves the form
    ''' open.
    ''' </summary>
    Sub L_START()

        Call KASOUT.START_INI()

        Call L_SCHRIST()

        Call PALAB(Me)

        Me.Text = Me_Text
        Me.iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H
        Me.AutoScaleMode = AutoScaleMode.Dpi

        ' Show and Refresh make the window visible before the database work starts.
        Me.Show()
        Me.Refresh()

        ' Set again after Show, because painting the form runs the Paint handler, which clears the
        ' flag.
        StartMerker = True

        Try

            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            ' -999 marks a failed connection, as distinct from the -1 used by F7 and by an
            ' archived project.
            DollarStatus = -999
            Dim myFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Me.Close()
            Exit Sub
        End Try

        Call L_HOLE_VG()

        Call L_HOLE_KA()

        Call L_HOLE_PR()

        ' A negative DollarStatus here comes from L_HOLE_PR, after the message about a protected
        ' project.
        If DollarStatus < 0 Then
            Me.Close()
            Exit Sub
        End If

        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            ' FIRMA = -1 is only used to give the adapter a select over the whole table, from
            ' which the builder derives its insert, update and delete commands.
            cmd.CommandText = "SELECT * FROM KABTL WHERE FIRMA = -1"
            cmd.CommandType = CommandType.Text
            daKABTL.SelectCommand = cmd
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim myFehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            cbKABTL = New OdbcCommandBuilder(daKABTL)
            daKABTL.InsertCommand = cbKABTL.GetInsertCommand(True)
            daKABTL.UpdateCommand = cbKABTL.GetUpdateCommand(True)
            daKABTL.DeleteCommand = cbKABTL.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim myFehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        Dim cmdKABEKT As New OdbcCommand

        cmdKABEKT.Parameters.Clear()
        Try
            cmdKABEKT.Connection = cnnPGMKAIBS
            cmdKABEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"
            cmdKABEKT.CommandType = CommandType.Text
            daKABEKT.SelectCommand = cmdKABEKT
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim myFehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        Try
            cbKABEKT = New OdbcCommandBuilder(daKABEKT)
            daKABEKT.InsertCommand = cbKABEKT.GetInsertCommand(True)
            daKABEKT.UpdateCommand = cbKABEKT.GetUpdateCommand(True)
            daKABEKT.DeleteCommand = cbKABEKT.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim myFehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        StartMerker = False

        Call L_HOLE_EKT()

        ' EP_SOLL starts at the original value, so pressing F8 without a change hits the
        ' equal-value message.
        EP_SOLL.Value = KABZW215_EP

        EP_SOLL.Focus()

    End Sub

    ''' <summary>
    ''' Sets the font of the form's direct child controls only, bold or regular according to
    ''' SCHRIST. Any other SCHRIST value leaves the fonts as designed.
    ''' </summary>
    Private Sub L_SCHRIST()

        Dim ctl As Control

        If SCHRIST = "Bold" Then
            For Each ctl In Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each ctl In Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
            Next
        End If

    End Sub

    ''' <summary>
    ''' F7 and Escape both press F7, and F8 presses F8. Each reports the key as handled. Control,
    ''' F2, Enter and all other keys fall through to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        '
        If keyData = Keys.Control Then
        ElseIf keyData = Keys.F2 Then
        ElseIf keyData = Keys.F7 Then  ' Entspricht Keys.Escape
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.Escape Then  ' Entspricht Keys.F7
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.Enter Then
        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Only an Enter message whose LParam equals this exact value is turned into a Tab via SendKeys
    ''' and swallowed. Every other Enter keeps its normal handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean

        If ((keyData = Keys.Enter)) Then
            If (msg.LParam.ToInt32() = 20080415) Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Loads the project's KABPRO row and copies its OZ_*_STELLEN columns into the G_OZ* globals.
    ''' It returns False when the row is missing (after a message) or the query fails (after
    ''' logging), and True otherwise.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Dim cmd As New OdbcCommand

        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd
            daKABPRO.Fill(dtKABPRO)

            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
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
                Call ASK()
                Return False
            End If

            G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim myFehler As New Fehlermeldung(st, ex, False, "")
            Return False
        Finally
            If (Not cmd Is Nothing) Then
                cmd.Dispose()
            End If
        End Try

        Return True

    End Function

    ''' <summary>
    ''' DBNull.ToString gives "", so an empty field leaves the combo without a value instead of a
    ''' converted number.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)
        If CStr(ue_dr.Item(ue_FeldName).ToString) <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing ' Wert wird nicht mehr als '-2147483648' dargestellt
        End If
    End Sub

    ''' <summary>
    ''' Both an empty field and a stored 0 set the editor to 0.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If CStr(ue_dr.Item(ue_FeldName).ToString) <> "" AndAlso CDbl(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' An empty field or a stored 0 sets Nothing, so a 0 in the database shows as a blank editor.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If CStr(ue_dr.Item(ue_FeldName).ToString) <> "" AndAlso CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing ' Wert wird nicht mehr als '-2147483648' dargestellt
        End If
    End Sub

    ''' <summary>
    ''' Same rule as DB2UNEInteger for Long values: empty or 0 becomes Nothing.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If CStr(ue_dr.Item(ue_FeldName).ToString) <> "" AndAlso CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing ' Wert wird nicht mehr als '-2147483648' dargestellt
        End If
    End Sub

    ''' <summary>
    ''' Writes the combo value when present. Otherwise it writes DBNull if ue_DBNull is set, and
    ''' ue_Wert if not. Unlike the UNE2DB methods, a value of 0 is written as is.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not ue_UCBO.Value Is Nothing Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' A blank or zero editor counts as no value. Example: editor 0 with ue_DBNull False and
    ''' ue_Wert 5 stores 5, not 0.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' The zero test uses CDbl but the stored value uses CInt. Example: 0.4 passes the test and is
    ''' stored as 0.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' Here both the test and the stored value use CLng. Example: 0.4 counts as zero and falls
    ''' through to DBNull or ue_Wert.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' The whole start-up, including connections and loading, runs from Load.
    ''' </summary>
    Private Sub KABZW215_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call L_START()
    End Sub

    ''' <summary>
    ''' Reads the project's KABPRO row and, when it has a STATUS, the matching KASPST row. KATEGORIE
    ''' "A" sets IstAuftrag. ARCHIV "T" shows a message and then sets DollarStatus to -1, so L_START
    ''' closes the form. DollarStatus is reset to 0 first, so a negative value from elsewhere does
    ''' not close the form.
    ''' </summary>
    Private Sub L_HOLE_PR()

        DollarStatus = 0

        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()
        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text
            dtKABPRO.Clear()
            daKABPRO.SelectCommand = cmd
            daKABPRO.Fill(dtKABPRO)

            ' A missing project shows a message but leaves DollarStatus at 0, so L_START
            ' continues.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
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
                Call ASK()
                Exit Sub
            End If

            ' IstAuftrag becomes True only through KATEGORIE "A"; a project without STATUS or
            ' without a KASPST row leaves it False.
            IstAuftrag = False

            If iBSStr(dtKABPRO.Rows(0)("STATUS")).Trim = "" Then
                Exit Sub
            End If

            Dim cmdKASPST As New OdbcCommand

            Try
                cmdKASPST.Connection = cnnPGMKAIBS
                cmdKASPST.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
                cmdKASPST.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
                cmdKASPST.Parameters.Add("STATUS", OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(0)("STATUS")).Trim
                cmdKASPST.CommandType = CommandType.Text
                daKASPST.SelectCommand = cmdKASPST
                dtKASPST = New DataTable
                daKASPST.Fill(dtKASPST)

                ' Without a KASPST row neither the category nor the archive check applies.
                If dtKASPST.Rows.Count = 0 Then
                    Exit Sub
                End If

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim myFehler As New Fehlermeldung(st, ex, False, "")
            Finally
                If (Not cmdKASPST Is Nothing) Then
                    cmdKASPST.Dispose()
                End If
            End Try

            If iBSStr(dtKASPST.Rows(0)("KATEGORIE")).Trim = "A" Then
                IstAuftrag = True
            End If

            If iBSStr(dtKASPST.Rows(0)("ARCHIV")).Trim = "T" Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Die Zuschläge und Kosten dieses Projektes sind geschützt [siehe Projektstatus]!")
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
                Call ASK()
                DollarStatus = -1

            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim myFehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Flashes F7 the same way F7_Click does; this happens on every close, including the one after
    ''' F8.
    ''' </summary>
    Private Sub KABZW215_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H
        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Me.Dispose()
        ' Both connections opened in L_START are closed here.
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub KABZW215_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
    End Sub

    Private Sub KABZW215_Layout(sender As Object, e As LayoutEventArgs) Handles MyBase.Layout
    End Sub

    ''' <summary>
    ''' Clears StartMerker on the first paint. L_START sets it back to True after its own Show and
    ''' Refresh, so the flag still guards the loading that follows.
    ''' </summary>
    Private Sub KABZW215_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        If StartMerker Then
            StartMerker = False
        End If
    End Sub

    ''' <summary>
    ''' Only builds the controls; all loading happens in the Load handler.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DollarStatus -1 marks a close by F7. The defaults are saved before closing, as after a
    ''' successful F8.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        DollarStatus = -1
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H

        Call L_SETZE_VG()

        Me.Close()
    End Sub

    ''' <summary>
    ''' Highlights the field and shows its hint in the status bar while it has focus; EP_SOLL_Leave
    ''' restores both.
    ''' </summary>
    Private Sub EP_SOLL_Enter(sender As Object, e As EventArgs) Handles EP_SOLL.Enter
        EP_SOLL.Appearance.ForeColor = FARBE_AKT_V
        EP_SOLL.Appearance.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Soll EP für diese Position")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up keeps focus here, while Down and Return move to DD_KA, and KeyValue 127 presses F7.
    ''' Handled is never set, so the control also processes each key normally.
    ''' </summary>
    Private Sub EP_SOLL_KeyDown(sender As Object, e As KeyEventArgs) Handles EP_SOLL.KeyDown
        Select Case e.KeyValue
            Case 38 ' 38 = Pfeil-hoch
                EP_SOLL.Focus()
            Case 40 ' 40 = Pfeil-runter
                DD_KA.Focus()
            Case 39 ' 39 = Pfeil-rechts
            Case 37 ' 37 = Pfeil-links
            Case 34 ' 34 = bild ab
            Case 36 ' 36 = Pos 1
            Case 13 ' 13 = Return
                DD_KA.Focus()
            Case 127
                F7.PerformClick()
            Case 35 ' 35 = Ende
        End Select
    End Sub

    Private Sub EP_SOLL_Leave(sender As Object, e As EventArgs) Handles EP_SOLL.Leave
        EP_SOLL.Appearance.ForeColor = FARBE_ANZ_V
        EP_SOLL.Appearance.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Highlights the combo and shows its hint while it has focus; DD_KA_Leave restores both.
    ''' </summary>
    Private Sub DD_KA_Enter(sender As Object, e As EventArgs) Handles DD_KA.Enter
        DD_KA.ForeColor = FARBE_AKT_V
        DD_KA.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Wählen Sie die Kostenart, auf die die EP Differenz verrechnet werden soll.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Only Return (to DD_EKT) and KeyValue 127 (F7) act here; arrow keys keep the combo's own
    ''' behaviour.
    ''' </summary>
    Private Sub DD_KA_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_KA.KeyDown
        Select Case e.KeyValue
            Case 38 ' 38 = Pfeil-hoch
            Case 40 ' 40 = Pfeil-runter
            Case 39 ' 39 = Pfeil-rechts
            Case 37 ' 37 = Pfeil-links
            Case 34 ' 34 = bild ab
            Case 36 ' 36 = Pos 1
            Case 13 ' 13 = Return
                DD_EKT.Focus()
            Case 127
                F7.PerformClick()
            Case 35 ' 35 = Ende
        End Select
    End Sub

    Private Sub DD_KA_Leave(sender As Object, e As EventArgs) Handles DD_KA.Leave
        DD_KA.ForeColor = FARBE_ANZ_V
        DD_KA.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Highlights the combo and shows its hint while it has focus; DD_EKT_Leave restores both.
    ''' </summary>
    Private Sub DD_EKT_Enter(sender As Object, e As EventArgs) Handles DD_EKT.Enter
        DD_EKT.ForeColor = FARBE_AKT_V
        DD_EKT.BackColor = FARBE_AKT_H
        Me.iBS_SetStatusText("Welcher EKT Ansatz soll geändert werden?")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Return moves focus to F8, so a second Return can start the calculation; KeyValue 127 presses
    ''' F7.
    ''' </summary>
    Private Sub DD_EKT_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_EKT.KeyDown
        Select Case e.KeyValue
            Case 38 ' 38 = Pfeil-hoch
            Case 40 ' 40 = Pfeil-runter
            Case 39 ' 39 = Pfeil-rechts
            Case 37 ' 37 = Pfeil-links
            Case 34 ' 34 = bild ab
            Case 36 ' 36 = Pos 1
            Case 13 ' 13 = Return
                F8.Focus()
            Case 127
                F7.PerformClick()
            Case 35 ' 35 = Ende
        End Select
    End Sub

    Private Sub DD_EKT_Leave(sender As Object, e As EventArgs) Handles DD_EKT.Leave
        DD_EKT.ForeColor = FARBE_ANZ_V
        DD_EKT.BackColor = FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Hovering F7 highlights it and gives it focus; F7_MouseLeave restores colour and font but not
    ''' focus.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = BAR_Global.FTAbs
        F7.Font = New System.Drawing.Font(BAR_Global.FTAfx, 8.0!, System.Drawing.FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = BAR_Global.FTAbi
        F7.Font = BAR_Global.FTAf0
    End Sub

    ''' <summary>
    ''' Hovering F8 highlights it and gives it focus; F8_MouseLeave restores colour and font but not
    ''' focus.
    ''' </summary>
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = BAR_Global.FTAbs
        F8.Font = New System.Drawing.Font(BAR_Global.FTAfx, 8.0!, System.Drawing.FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = BAR_Global.FTAbi
        F8.Font = BAR_Global.FTAf0
    End Sub

End Class
