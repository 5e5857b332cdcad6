' Steps and checks the drawing-sheet address held in ADRESSE, and reads the position range of a
' project. The code treats an address as four digits, a letter and an index digit, e.g. 0012C5.
' L_ADR_NORM pads a typed value into that shape. L_ADR_PLUS normalises it, advances either the
' index digit by the step in tst_IX or the letter, then looks in KABMED for an entry at the new
' address, while L_ADR_HOCH seeds ADRESSE from AdressePlus1 or from the highest stored address.
' They share form fields such as ADRESSE, AdressePlus1, BglA, DollarStatus, ME310Adresse and the
' daKABMED adapter with its dtKABMED table.
Imports System.Runtime.CompilerServices
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports GL

Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '   ---------------------------------------------------------------------------
    '   Projekt / Ansichtnungsplan-PE : Adressen hoch-/runterzählen / auflisten
    '   ---------------------------------------------------------------------------
    '   * KABPOS  : Blattnr. / Zeichnungsnr.
    '   ---------------------------------------------------------------------------
    ' *----------------------------------------------------------------------------
    ' *  OdbcDataAdapter
    ' *----------------------------------------------------------------------------
    ' *----------------------------------------------------------------------------

    '---------- Adresse hochzählen ----------
    Public Sub L_ADR_HOCH()

        ' A set BglA together with a nonempty AdressePlus1 takes that precomputed address as is;
        ' otherwise the address comes from B_ADRESSE or from the database. And is the
        ' non-short-circuit operator, so both sides are evaluated.
        If BglA And AdressePlus1 <> "" Then
            ADRESSE.Value = AdressePlus1

            ' The fifth character is the letter part; from Z the letter step in L_ADR_PLUS wraps
            ' to A and raises the four-digit number, so the user is warned first. Substring needs
            ' at least five characters here.
            If ADRESSE.Value.substring(4, 1) = "Z" Then
                ' =============================================================================================
                ' Willst Du die Adresse wirklich um eins erhöhen
                ' =============================================================================================
                ASKText = ""
                ' The dialog is assembled in ASKText key by key: T0 to T5 for text lines, B0 to B5
                ' for button captions and BI last, before ASK is called; every dialog in this file
                ' follows this layout.
                PutItemID(ASKText, "T0", "ACHTUNG: Die Option 'Blattnummer=Adressnummer' und 'Adr.+1' ist gesetzt!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Die momentane Adresse '" & ADRESSE.Value & "' wird jetzt um '1' erhöht und könnte ggf. den Adressraum [=Blattnummernbereich] übersteigen!!!")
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
                ' DollarStatus is cleared before ASK; L_ADR_PLUS reads the value left there after
                ' ASK to tell which button was chosen.
                DollarStatus = 0
                ASK()
            End If

        Else
            ' A B_ADRESSE text differing from LB_Adresse leads to AdressePlus1; only when they
            ' match is the last stored address looked up.
            If B_ADRESSE.Text <> LB_Adresse Then
                ADRESSE.Value = AdressePlus1

            Else
                '       ****************************************************************************************
                '       Adresstabelle aufbauen
                '   Festlegung Verbindung, Schlüssel und Sortierfolge, SELECT
                '       ****************************************************************************************
                Dim cmdKABMED As New Odbc.OdbcCommand

                cmdKABMED.Parameters.Clear()

                Try
                    cmdKABMED.Connection = cnnPGMKAIBS
                    ' *----------------------------------------------------------------------------
                    ' *  SQL Kommando
                    ' *----------------------------------------------------------------------------
                    cmdKABMED.CommandText =
                        "SELECT * FROM KABMED " _
                        & "WHERE FIRMA = ? AND PROJEKT = ? " _
                        & "ORDER BY ADRESSE DESC"
                    ' ODBC parameters are positional, so their order must match the ?
                    ' placeholders: FIRMA first, then PROJEKT.
                    cmdKABMED.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    cmdKABMED.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    cmdKABMED.CommandType = CommandType.Text

                    ' daKABMED and dtKABMED are shared fields; each query replaces the table, so
                    ' afterwards dtKABMED holds all addresses of the project, highest first.
                    daKABMED.SelectCommand = cmdKABMED
                    dtKABMED = New System.Data.DataTable
                    daKABMED.Fill(dtKABMED)

                    ' ... Gibt's überhaupt was zu sehen ?
                    ' *******************************************************************************
                    If dtKABMED.Rows.Count = 0 Then
                        ' A project without any KABMED row starts at number 0001, letter A, index
                        ' 0.
                        ADRESSE.Value = "0001A0"
                        Exit Sub
                    End If

                Catch exc As Exception
                    ' On a database error the exception and stack trace are passed to
                    ' Fehlermeldung, and the method returns with ADRESSE and ME310Adresse
                    ' unchanged.
                    Dim st As New StackTrace()
                    Dim Fehler As New Fehlermeldung(st, exc, False, "")
                    Exit Sub
                Finally
                    ' Finally disposes the command on every path, the Exit Sub statements
                    ' included.
                    cmdKABMED.Dispose()
                End Try
                '   **************************************************************************************** 
                ADRESSE.Value = iBSStr(dtKABMED.Rows(0).Item("ADRESSE")).Trim
                ' ME310Adresse mirrors the address last set; L_ADR_PLUS updates it the same way.
                ME310Adresse = ADRESSE.Value
            End If
        End If
    End Sub
    '---------- Adresse normieren ----------
    Public Sub L_ADR_NORM()
        Dim l As Integer
        Dim m As String
        ' * *****************************************************************************************
        ' *   %% Adr.+1
        ' * *****************************************************************************************
        If ADRESSE.Value = Nothing Then
            ' A missing address sets DollarStatus to -1, which L_ADR_PLUS checks to stop before
            ' parsing.
            DollarStatus = -1
            Exit Sub
        End If
        m = ADRESSE.Value
        l = m.Length
        ' If the last character is not a digit, index 0 is appended, so "12B" becomes "12B0".
        If m.Substring(l - 1, 1) >= "0" And m.Substring(l - 1, 1) <= "9" Then
        Else
            ADRESSE.Value = ADRESSE.Value & "0"
        End If

        ' Left padding brings the address to six characters: lengths 5, 4 and 3 get one, two or
        ' three zeros, e.g. "12B0" becomes "0012B0", while a two-character value such as "B0"
        ' becomes "0001B0" with number 1. Lengths of six or more stay unchanged.
        If ADRESSE.TextLength = 5 Then
            ADRESSE.Value = "0" & ADRESSE.Value
        ElseIf ADRESSE.TextLength = 4 Then
            ADRESSE.Value = "00" & ADRESSE.Value
        ElseIf ADRESSE.TextLength = 3 Then
            ADRESSE.Value = "000" & ADRESSE.Value
        ElseIf ADRESSE.TextLength = 2 Then
            ADRESSE.Value = "0001" & ADRESSE.Value
        End If

    End Sub
    '---------- Adresse hochzählen (+1) ----------
    Public Sub L_ADR_PLUS()
        Dim AdresseNr As String
        Dim AdresseRF As String
        Dim AdresseIX As Integer
        Dim r As Integer
        Dim TESPO As String

        ' The starting address is taken from AdressePlus1 under the same two conditions as in
        ' L_ADR_HOCH, then normalised.
        If B_ADRESSE.text <> LB_Adresse Then ADRESSE.Value = AdressePlus1

        If BglA = True And AdressePlus1 <> "" Then ADRESSE.Value = AdressePlus1
        DollarStatus = 0
        L_ADR_NORM()

        ' *******************************************************************************
        If DollarStatus < 0 Then
            ' Normalising failed, so the status is cleared and nothing is stepped.
            DollarStatus = 0
            Exit Sub
        End If

        AdresseNr = ADRESSE.Value
        ' The normalised address is split by position: characters 0 to 3 give the number, 4 the
        ' letter, 5 the index digit.
        r = iBSInt(AdresseNr.Substring(0, 4))
        AdresseRF = iBSStr(AdresseNr.Substring(4, 1)).Trim
        AdresseIX = iBSInt(AdresseNr.Substring(5, 1))

        ' A tst_IX value from 1 to 5 is the step for the index digit, used only while the result
        ' stays at most 9; e.g. step 3 on "0012C5" gives index 8, "0012C8", and jumps to L1 past
        ' the letter step. Any other tst_IX value, or a step that would pass 9, falls through to
        ' the letter step below.
        If iBSInt(tst_IX.Text) > 0 And iBSInt(tst_IX.Text) < 6 Then
            If iBSInt(tst_IX.Text) = 1 Then
                If AdresseIX < 9 Then
                    AdresseIX += 1
                    ADRESSE.Value = AdresseNr.Substring(0, 5) & AdresseIX
                    GoTo L1
                End If
            ElseIf iBSInt(tst_IX.Text) = 2 Then
                If AdresseIX < 8 Then
                    AdresseIX += 2
                    ADRESSE.Value = AdresseNr.Substring(0, 5) & AdresseIX
                    GoTo L1
                End If
            ElseIf iBSInt(tst_IX.Text) = 3 Then
                If AdresseIX < 7 Then
                    AdresseIX += 3
                    ADRESSE.Value = AdresseNr.Substring(0, 5) & AdresseIX
                    GoTo L1
                End If
            ElseIf iBSInt(tst_IX.Text) = 4 Then
                If AdresseIX < 6 Then
                    AdresseIX += 4
                    ADRESSE.Value = AdresseNr.Substring(0, 5) & AdresseIX
                    GoTo L1
                End If
            ElseIf iBSInt(tst_IX.Text) = 5 Then
                If AdresseIX < 5 Then
                    AdresseIX += 5
                    ADRESSE.Value = AdresseNr.Substring(0, 5) & AdresseIX
                    GoTo L1
                End If
            End If
        End If

' The letter step resets the index to 0: A to Y move to the next letter, and Z wraps to A with the
' number raised by one, e.g. "0012Z7" becomes "0013A0".
L000:
        ' ---------- Adresse hochzählen ----------
        If AdresseRF = "Z" Then
            r += 1
            AdresseRF = "A"

        Else
            If AdresseRF = "A" Then
                AdresseRF = "B"
            ElseIf AdresseRF = "B" Then
                AdresseRF = "C"
            ElseIf AdresseRF = "C" Then
                AdresseRF = "D"
            ElseIf AdresseRF = "D" Then
                AdresseRF = "E"
            ElseIf AdresseRF = "E" Then
                AdresseRF = "F"
            ElseIf AdresseRF = "F" Then
                AdresseRF = "G"
            ElseIf AdresseRF = "G" Then
                AdresseRF = "H"
            ElseIf AdresseRF = "H" Then
                AdresseRF = "I"
            ElseIf AdresseRF = "I" Then
                AdresseRF = "J"
            ElseIf AdresseRF = "J" Then
                AdresseRF = "K"
            ElseIf AdresseRF = "K" Then
                AdresseRF = "L"
            ElseIf AdresseRF = "L" Then
                AdresseRF = "M"
            ElseIf AdresseRF = "M" Then
                AdresseRF = "N"
            ElseIf AdresseRF = "N" Then
                AdresseRF = "O"
            ElseIf AdresseRF = "O" Then
                AdresseRF = "P"
            ElseIf AdresseRF = "P" Then
                AdresseRF = "Q"
            ElseIf AdresseRF = "Q" Then
                AdresseRF = "R"
            ElseIf AdresseRF = "R" Then
                AdresseRF = "S"
            ElseIf AdresseRF = "S" Then
                AdresseRF = "T"
            ElseIf AdresseRF = "T" Then
                AdresseRF = "U"
            ElseIf AdresseRF = "U" Then
                AdresseRF = "V"
            ElseIf AdresseRF = "V" Then
                AdresseRF = "W"
            ElseIf AdresseRF = "W" Then
                AdresseRF = "X"
            ElseIf AdresseRF = "X" Then
                AdresseRF = "Y"
            ElseIf AdresseRF = "Y" Then
                AdresseRF = "Z"
            Else
                ' A fifth character outside A to Z cannot be stepped, so the user is told and
                ' ADRESSE keeps its normalised value.
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine gültige Adresse '" & ADRESSE.Value & "' gefunden!")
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
        End If

        ' Letters not contained in AdressBereich are skipped by stepping again from L000; with
        ' AdressBereich "ABC", the letter C runs on through D to Z and wraps to A of the next
        ' number.
        If AdressBereich.IndexOf(AdresseRF) < 0 Then
            GoTo L000
        Else
            ' The integer r is turned into text and zero-padded to four digits, e.g. 13 becomes
            ' "0013"; a number above 9999 keeps all its digits.
            TESPO = r
            If TESPO.Length = 4 Then
            ElseIf TESPO.Length = 3 Then
                TESPO = "0" & TESPO
            ElseIf TESPO.Length = 2 Then
                TESPO = "00" & TESPO
            ElseIf TESPO.Length = 1 Then
                TESPO = "000" & TESPO
            End If

            ADRESSE.Value = TESPO & AdresseRF & "0"
        End If

' Both the index step and the letter step arrive here with the new address in ADRESSE.
L1:

        ' AdressePlus1 stores the new address for the next call under the same conditions that
        ' made it the starting address.
        If B_ADRESSE.Text <> LB_Adresse Then AdressePlus1 = ADRESSE.Value

        If BglA Then AdressePlus1 = ADRESSE.Value

        ' *****************************************************************************************
        '   %% Datenbankzugriff
        ' *****************************************************************************************
        Dim cmdKABMED As New Odbc.OdbcCommand

        cmdKABMED.Parameters.Clear()

        Try
            cmdKABMED.Connection = cnnPGMKAIBS
            ' *----------------------------------------------------------------------------
            ' *  SQL Kommando
            ' *----------------------------------------------------------------------------
            cmdKABMED.CommandText =
                "SELECT * FROM KABMED " _
                & "WHERE FIRMA = ? AND PROJEKT = ? " _
                & "AND ADRESSE = ?"
            cmdKABMED.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABMED.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' Looks for a KABMED row already at exactly the new address for this firm and project.
            cmdKABMED.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = ADRESSE.Value
            cmdKABMED.CommandType = CommandType.Text

            daKABMED.SelectCommand = cmdKABMED
            dtKABMED = New System.Data.DataTable
            daKABMED.Fill(dtKABMED)

            If dtKABMED.Rows.Count > 0 Then
                '   **************************************************************************************** 
                ASKText = ""
                PutItemID(ASKText, "T0", "An der neuen Adresse '" & ADRESSE.Value & "' befindet sich bereits ein Ansatz!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")

                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Neue Adresse eingeben")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")

                PutItemID(ASKText, "BI", "W")

                DollarStatus = 0
                ASK()
                ' DollarStatus 2 stands for the second button, so the user chose to enter a new
                ' address and ADRESSE, AktuelleAdresse, AdressePlus1 and TERM are cleared; with OK
                ' the new address stays.
                If DollarStatus = 2 Then    ' Button 2
                    ADRESSE.Value = ""  ' Neue Adresse eingeben
                    AktuelleAdresse = ""
                    AdressePlus1 = ""
                    TERM.Value = ""
                End If
                '   *********************************************
                ADRESSE.Focus()
            End If

        Catch exc As Exception
            ' Errors are reported but do not end the method, so ME310Adresse is still set below.
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, exc, False, "")
        Finally
            cmdKABMED.Dispose()
        End Try

        ' ME310Adresse receives the address whether or not it is already taken.
        ME310Adresse = ADRESSE.Value
    End Sub
    '---------- DATEN im grid "OZ - ANZAHL" anzeigen / KABPOS ausblenden ----------
    Private Sub L_OZ_LESEN()

        Dim cmdKABPOS As New Odbc.OdbcCommand
        DollarStatus = 0
        ' Status and LEPO are cleared and OZANZ is hidden before the read, so a failed read leaves
        ' no earlier result visible.
        LEPO = ""
        OZANZ.Hide()

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        cmdKABPOS.Parameters.Clear()

        Try
            cmdKABPOS.Connection = cnnPGMKAIBS
            ' *----------------------------------------------------------------------------
            ' *  SQL Kommando
            ' *----------------------------------------------------------------------------
            cmdKABPOS.CommandText =
                "SELECT * FROM KABPOS " _
                & "WHERE FIRMA = ? AND PROJEKT = ? " _
                & "AND OZ > ? " _
                & "AND (KZ_MAS_AUS = ? OR KZ_MAS_AUS IS NULL) " _
                & "ORDER BY OZ"
            ' *----------------------------------------------------------------------------
            cmdKABPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' Only KABPOS rows whose OZ sorts after this fixed text are read; the comparison is on
            ' OZ as text.
            cmdKABPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
            ' Rows with KZ_MAS_AUS "F" or NULL are included; any other flag value is left out.
            cmdKABPOS.Parameters.Add("KZ_MAS_AUS", Odbc.OdbcType.Char).Value = "F"
            '    (wie vorgesehen)
            cmdKABPOS.CommandType = CommandType.Text

            daKABPOS.SelectCommand = cmdKABPOS
            dtKABPOS = New System.Data.DataTable
            daKABPOS.Fill(dtKABPOS)

            ' With no matching positions, the message is shown, DollarStatus is set to -1 and the
            ' form is closed.
            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Positionen im Projekt vorhanden!")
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
                DollarStatus = -1
                Close()
                Exit Sub

            End If
            ' ---------- Zeilen-Index/Prozent--Balken ---------------------------------------------------------
            HITS = dtKABPOS.Rows.Count
            ' HITS holds the row count, shown in ANZ_OZ and passed with "EIN" to L_PB_ANZ.
            ANZ_OZ.Value = HITS
            ' Since rows are ordered by OZ, the first row gives the lower and the last row the
            ' upper bound: each OZ is split by KAS113.KAS113_LSHIFT, and the G_ST5 to G_POS values
            ' it leaves are copied into the _VON and _BIS controls.
            Call L_PB_ANZ("EIN", HITS)
            ' ---------- Ozz aufbereiten ---------------------------------------------------------------------
            Call KAS113.KAS113_LSHIFT(dtKABPOS.Rows(0).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            '   ---------------------------------------------------------------------------------------------------
            GB_FAK_ST5_VON.Value = G_ST5
            GB_FAK_ST4_VON.Value = G_ST4
            GB_FAK_ST3_VON.Value = G_ST3
            GB_FAK_ST2_VON.Value = G_ST2
            GB_FAK_ST1_VON.Value = G_ST1
            GB_FAK_POS_VON.Value = G_POS
            '   ---------------------------------------------------------------------------------------------------
            Call KAS113.KAS113_LSHIFT(dtKABPOS.Rows(dtKABPOS.Rows.Count - 1).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            '   ---------------------------------------------------------------------------------------------------
            GB_FAK_ST5_BIS.Value = G_ST5
            GB_FAK_ST4_BIS.Value = G_ST4
            GB_FAK_ST3_BIS.Value = G_ST3
            GB_FAK_ST2_BIS.Value = G_ST2
            GB_FAK_ST1_BIS.Value = G_ST1
            GB_FAK_POS_BIS.Value = G_POS

        Catch exc As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, exc, False, "")
        Finally
            ' The command is disposed on every path, including the early close when no rows are
            ' found.
            cmdKABPOS.Dispose()
        End Try

    End Sub

End Class
