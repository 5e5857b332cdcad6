' Reads the cost lines of one project position from KABEKT and turns each into ledger-account
' amounts for one cost center, collected in the form-level table dtKA and then written as text
' lines into the log table dtPROTO. For each line, the cost type row from KABKOA supplies the
' ledger account, quantity switches and surcharge rates. A KABKOE row of the cost type, or else of
' its collective cost type, supplies the four surcharge accounts. A base amount comes from the
' line's quantity factors and price, and four chained surcharges are derived from it; base amounts
' always get a new dtKA row, while surcharge amounts are added to a row with the same account and
' cost center. Errors go to Fehlermeldung or into the log, counted in AnzahlFehler, and several of
' them end the method before any log line is written.
Imports System.Data.Odbc
Imports GL

Partial Class KABUB795
    Inherits CYLARIA.ENTW.iBS.iBSForm

   '***************************************************************************************************************************************************
   'L_LESE_EKT 
   '------------------------------------------------------------------------------------------------------------------------------------------------------------
   'Sachkonten der Stämme lesen
   '***************************************************************************************************************************************************
   Private Sub L_LESE_EKT(ByVal _pnr As String, ByVal _oz As String, ByVal _me As Decimal, ByVal _kst As Integer)

      ' Set by each surcharge search below when a dtKA row with the same account and cost center
      ' was found and increased.
      Dim Gefunden As Boolean = False

      ' BZS, BGK, AGK and WUG hold the ledger account numbers for the four surcharges, read from
      ' KABKOE; they are compared with SACH_KTO in dtKA, not used as amounts.
      Dim BZS As Decimal = 0
      Dim BGK As Decimal = 0
      Dim AGK As Decimal = 0
      Dim WUG As Decimal = 0
      Dim SUM_SAKO As Decimal = 0
      ' The BETRAG_ variables hold the surcharge amounts that are booked to the accounts in BZS,
      ' BGK, AGK and WUG.
      Dim BETRAG_ZS As Decimal = 0
      Dim BETRAG_BGK As Decimal = 0
      Dim BETRAG_AGK As Decimal = 0
      Dim BETRAG_WUG As Decimal = 0
      Dim NR As String = ""
      Dim SBEZ As String = ""
      Dim SMENGE As Decimal = 0
      Dim SME As String = ""
      ' Ledger account for the base amount, taken from the cost type, its collective cost type or
      ' the article master, in that order of override.
      Dim BEBU_SACH As Integer

      Dim SUM_MENGE As Decimal = 0
      Dim TMENGE As Decimal = 0
      Dim TFAK As Decimal = 0
      Dim TLEI As Decimal = 0
      Dim TKOF As Decimal = 0
      Dim MFAK As Decimal = 0

      Dim Command As New OdbcCommand

      Try

         Command.Parameters.Clear()

         Command.Connection = cnnPGMKAIBS
         ' The sort by TL and NR sets the order in which rows are appended to dtKA, and thus the
         ' order of the log lines.
         Command.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY TL,NR"
         ' Positional ODBC placeholders: the parameters must be added in the same order as the
         ' question marks in the SQL text.
         Command.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
         Command.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _pnr
         Command.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
         Command.CommandType = CommandType.Text
         daKABEKT.SelectCommand = Command
         ' A new table replaces the form-level dtKABEKT on every call, so nothing from an earlier
         ' position is iterated again.
         dtKABEKT = New DataTable
         daKABEKT.Fill(dtKABEKT)

         'Anzahl Datensätze
         If dtKABEKT.Rows.Count = 0 Then
            ' A position without cost lines adds nothing to dtKA and writes no log lines at all.
            Exit Sub
         End If

      Catch ex As Exception
         ' The error is handed to Fehlermeldung with the current stack trace, and the method
         ' returns; the Finally block still disposes the command.
         Dim LFS As New StackTrace
         Dim FM As New Fehlermeldung(LFS, ex, False)
         Exit Sub
      Finally
         If Not Command Is Nothing Then
            Command.Dispose()
         End If
      End Try

      '*************************************************************************************************************************************************
      'Durchlauf über die KABEKT
      '*************************************************************************************************************************************************
      For C0 As Integer = 0 To dtKABEKT.Rows.Count - 1

         Dim CommandHK As New OdbcCommand
         Try

            CommandHK.Parameters.Clear()

            CommandHK.Connection = cnnPGMKAIBS
            CommandHK.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"
            CommandHK.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            CommandHK.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _pnr
            CommandHK.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            ' The KA column of the current cost line picks the cost type, always within group "A".
            CommandHK.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(dtKABEKT.Rows(C0).Item("KA")).Trim
            CommandHK.CommandType = CommandType.Text
            daKABKOA.SelectCommand = CommandHK
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

            'Anzahl Datensätze
            If dtKABKOA.Rows.Count = 0 Then
               ' A cost line whose cost type has no KABKOA row ends the whole method, so later
               ' cost lines are skipped and no log lines are written.
               Exit Sub
            End If

         Catch ex As Exception
            Dim LFS As New StackTrace
            Dim FM As New Fehlermeldung(LFS, ex, False)
            Exit Sub
         Finally
            If Not CommandHK Is Nothing Then
               CommandHK.Dispose()
            End If
         End Try

         'nach dem Leerzeileneintrag der Eingabe suchen ==========================================================================================================
         Dim CommandEK As New OdbcCommand
         Try

            CommandEK.Parameters.Clear()

            CommandEK.Connection = cnnPGMKAIBS
            CommandEK.CommandText =
               "SELECT * FROM KABKOE WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ?  AND NUMMER = ?"
            CommandEK.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            CommandEK.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _pnr
            CommandEK.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            ' The first KABKOA row is used from here on; the query is expected to match at most
            ' one cost type.
            CommandEK.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(dtKABKOA.Rows(0).Item("NUMMER")).Trim
            CommandEK.CommandType = CommandType.Text
            daKABKOE.SelectCommand = CommandEK
            dtKABKOE = New DataTable
            daKABKOE.Fill(dtKABKOE)

            'Anzahl Datensätze
            If dtKABKOE.Rows.Count = 0 Then
               'Bedingung -> Leerzeilen Kopie existiert nicht
               If iBSStr(dtKABKOA.Rows(0).Item("KA_SUM")).Trim <> "" Then
                  ' There is no KABKOE row for the cost type itself, so fall back to the row of
                  ' the collective cost type KA_SUM. The parameters are cleared first because the
                  ' command is reused and the placeholders take exactly four values in order. When
                  ' neither row exists, BZS to WUG are set to zero.
                  CommandEK.Parameters.Clear()

                  CommandEK.Connection = cnnPGMKAIBS
                  CommandEK.CommandText =
                     "SELECT * FROM KABKOE WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ?  AND NUMMER = ?"
                  CommandEK.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                  CommandEK.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _pnr
                  CommandEK.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
                  CommandEK.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(dtKABKOA.Rows(0).Item("KA_SUM")).Trim
                  CommandEK.CommandType = CommandType.Text
                  daKABKOE.SelectCommand = CommandEK
                  dtKABKOE = New DataTable
                  daKABKOE.Fill(dtKABKOE)

                  'Bedingung -> Leerzeilen Sammelkopie gefunden
                  If dtKABKOE.Rows.Count > 0 Then
                     BZS = iBSDec(dtKABKOE.Rows(0).Item("BEBU_ZUF"))
                     BGK = iBSDec(dtKABKOE.Rows(0).Item("BEBU_BGK"))
                     AGK = iBSDec(dtKABKOE.Rows(0).Item("BEBU_AGK"))
                     WUG = iBSDec(dtKABKOE.Rows(0).Item("BEBU_WUG"))
                  Else
                     BZS = 0
                     BGK = 0
                     AGK = 0
                     WUG = 0
                  End If

               Else
                  BZS = 0
                  BGK = 0
                  AGK = 0
                  WUG = 0
               End If
            Else
               ' The surcharge accounts are set on every path of this block, so values from the
               ' previous cost line never carry over.
               BZS = iBSDec(dtKABKOE.Rows(0).Item("BEBU_ZUF"))
               BGK = iBSDec(dtKABKOE.Rows(0).Item("BEBU_BGK"))
               AGK = iBSDec(dtKABKOE.Rows(0).Item("BEBU_AGK"))
               WUG = iBSDec(dtKABKOE.Rows(0).Item("BEBU_WUG"))
            End If

         Catch ex As Exception
            Dim LFS As New StackTrace
            Dim FM As New Fehlermeldung(LFS, ex, False)
            Exit Sub
         Finally
            If Not CommandEK Is Nothing Then
               CommandEK.Dispose()
            End If
         End Try


         'Sachkonto ermitteln
         BEBU_SACH = iBSInt(dtKABKOA.Rows(0).Item("BEBU_SACH"))
         ' With no account on the cost type and no collective cost type to fall back on, the error
         ' is logged and counted, and the method ends at once.
         If BEBU_SACH = 0 And iBSStr(dtKABKOA.Rows(0).Item("KA_SUM")).Trim = "" Then
            '*****************************************************************************************************************************************
            '**** Meldung die Sachkonten ist nicht im Artikelstamm hintergelegt oder fehlt
            drPROTO = dtPROTO.NewRow
            drPROTO("TEXT") = "Das Sachkonto fehlt in der Hauptkostenart '" & iBSStr(dtKABKOA.Rows(0).Item("NUMMER")).Trim & "' " & "des Projektes: " & _pnr
            dtPROTO.Rows.Add(drPROTO)
            AnzahlFehler += 1

            Exit Sub

         ElseIf BEBU_SACH = 0 And iBSStr(dtKABKOA.Rows(0).Item("KA_SUM")).Trim <> "" Then
            '****************************************************************************************************************************************
            'wenn eine Sammelkostenart (Bedingung -> Sachkonto aus Sammelkostenart entnehmen)
            L_LESEN_BKA(_pnr, iBSStr(dtKABKOA.Rows(0).Item("KA_SUM")).Trim)
            ' BEBU_SACH takes the value of D3 after L_LESEN_BKA has been called with the
            ' collective cost type number.
            BEBU_SACH = D3
            '***************************************************************************************************************************************
         End If

         'Faktoren ermitteln==================================================================================================================================
         If iBSDec(dtKABEKT.Rows(C0).Item("FAK")) = 0 Then
            ' A factor of 0 counts as 1, so an empty FAK neither zeroes the quantity nor is used
            ' as a zero factor.
            TFAK = 1
         Else
            TFAK = iBSDec(dtKABEKT.Rows(C0).Item("FAK"))
         End If

         If iBSDec(dtKABEKT.Rows(C0).Item("LEI")) = 0 Then
            ' LEI is a divisor in every quantity formula below, so 0 is replaced by 1.
            TLEI = 1
         Else
            TLEI = iBSDec(dtKABEKT.Rows(C0).Item("LEI"))
         End If

         ' KOF is not defaulted: 0 makes SUM_MENGE and SUM_SAKO zero, and the line then adds no
         ' base row and no surcharges.
         TKOF = iBSDec(dtKABEKT.Rows(C0).Item("KOF"))

         ' The values TMENGE and MFAK hold after this call feed the quantity formulas below; they
         ' are declared outside the loop.
         L_LESE_TL(_pnr, _oz, iBSInt(dtKABEKT.Rows(C0).Item("TL")), TMENGE, MFAK)

         'Faktoren ermitteln==================================================================================================================================
         If iBSBool(dtKABKOA.Rows(0).Item("MIT_FAK")) = True And iBSBool(dtKABKOA.Rows(0).Item("MIT_LEI")) = True Then
            ' Quantities keep six decimals here and are only rounded to money or to three decimals
            ' in the steps below.
            SUM_MENGE = Math.Round(TMENGE * TFAK * TKOF / (MFAK * TLEI), 6, MidpointRounding.AwayFromZero)
         ElseIf iBSBool(dtKABKOA.Rows(0).Item("MIT_FAK")) = True Then
            SUM_MENGE = Math.Round(TMENGE * TFAK * TKOF / TLEI, 6, MidpointRounding.AwayFromZero)
         ElseIf iBSBool(dtKABKOA.Rows(0).Item("MIT_LEI")) = True Then
            SUM_MENGE = Math.Round(TFAK * TKOF / (MFAK * TLEI), 6, MidpointRounding.AwayFromZero)
         Else
            SUM_MENGE = Math.Round(TFAK * TKOF / TLEI, 6, MidpointRounding.AwayFromZero)
         End If

         ' Cost types of kind "S" are priced with the line's STD value and the extra factor ML,
         ' all others with the line's KOS price. Both scale by the position quantity _me and the
         ' cost type factor KFAK.
         If iBSStr(dtKABKOA.Rows(0).Item("ART")).Trim = "S" Then
            SUM_SAKO = Math.Round(_me * SUM_MENGE * iBSDec(dtKABEKT.Rows(C0).Item("STD")) * iBSDec(dtKABKOA.Rows(0).Item("KFAK")) * iBSDec(dtKABKOA.Rows(0).Item("ML")), 2, MidpointRounding.AwayFromZero)
         Else
            SUM_SAKO = Math.Round(_me * SUM_MENGE * iBSDec(dtKABEKT.Rows(C0).Item("KOS")) * iBSDec(dtKABKOA.Rows(0).Item("KFAK")), 2, MidpointRounding.AwayFromZero)
         End If

         ' Each surcharge rate is stored as a factor, so subtracting 1 gives the share, and every
         ' step builds on the sum of the steps before it. Example: SUM_SAKO 100.00 with ZFAK 1.10,
         ' BGK 1.05, AGK 1.08 and WUG 1.02 gives 10.00, then 110.00*0.05 = 5.50, then 115.50*0.08
         ' = 9.24, then 124.74*0.02 = 2.49.
         BETRAG_ZS = Math.Round(SUM_SAKO * (iBSDec(dtKABKOA.Rows(0).Item("ZFAK")) - 1), 2, MidpointRounding.AwayFromZero)
         BETRAG_BGK = Math.Round((SUM_SAKO + BETRAG_ZS) * (iBSDec(dtKABKOA.Rows(0).Item("BGK")) - 1), 2, MidpointRounding.AwayFromZero)
         BETRAG_AGK = Math.Round((SUM_SAKO + BETRAG_ZS + BETRAG_BGK) * (iBSDec(dtKABKOA.Rows(0).Item("AGK")) - 1), 2, MidpointRounding.AwayFromZero)
         BETRAG_WUG = Math.Round((SUM_SAKO + BETRAG_ZS + BETRAG_BGK + BETRAG_AGK) * (iBSDec(dtKABKOA.Rows(0).Item("WUG")) - 1), 2, MidpointRounding.AwayFromZero)

         ' The article fields are reset for each cost line so that a line without an article does
         ' not reuse the number, text and quantity of the line before.
         NR = ""
         SBEZ = ""
         SMENGE = 0
         SME = ""
         If iBSStr(dtKABEKT.Rows(C0).Item("STAMM")).Trim <> "" Then
            NR = iBSStr(dtKABEKT.Rows(C0).Item("STAMM")).Trim
            SBEZ = iBSStr(dtKABEKT.Rows(C0).Item("BEZ")).Trim
            ' The quantity shown in dtKA is the position quantity times SUM_MENGE, rounded to
            ' three decimals.
            SMENGE = Math.Round(_me * SUM_MENGE, 3, MidpointRounding.AwayFromZero)
            SME = iBSStr(dtKABEKT.Rows(C0).Item("ME")).Trim

            Dim CommandKASMAT As New OdbcCommand
            Try
               CommandKASMAT.Connection = cnnPGMKAIBS
               CommandKASMAT.CommandText =
                  "SELECT NUMMER, SAKO FROM KASMAT WHERE FIRMA = ? AND NUMMER = ?"
               ' The article master is read with MA_FIRMA, while every project table in this
               ' method uses PR_FIRMA.
               CommandKASMAT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
               CommandKASMAT.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(NR).Trim
               CommandKASMAT.CommandType = CommandType.Text
               daKASMAT.SelectCommand = CommandKASMAT
               dtKASMAT = New DataTable
               daKASMAT.Fill(dtKASMAT)
               ' A non-blank SAKO of the article replaces the account found on the cost type or
               ' collective cost type.
               If dtKASMAT.Rows.Count > 0 Then
                  For C1 As Integer = 0 To dtKASMAT.Rows.Count - 1
                     If iBSStr(dtKASMAT.Rows(0).Item("SAKO")).Trim <> "" Then
                        BEBU_SACH = iBSStr(dtKASMAT.Rows(0).Item("SAKO")).Trim
                     End If
                  Next
               End If

               ' When neither the article nor the earlier lookups give an account, the branch
               ' depends on the firm name in AppVar.BEZ_FIRMA. If it contains the given text, a
               ' message is shown and logged; otherwise the account is read again from the cost
               ' type row, without the collective cost type value from L_LESEN_BKA.
               If BEBU_SACH = 0 Then
                  If Not AppVar.BEZ_FIRMA.ToLower.IndexOf("obvito") < 0 Then
                     ' ASKText is built item by item: T0 holds the message, B0 the only button
                     ' label and BI the icon marker, the other text and button slots are left
                     ' blank, and DollarStatus is reset before ASK is called.
                     ASKText = ""
                     PutItemID(ASKText, "T0", "Das Sachkonto fehlt in dem Artikel: " & NR)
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
                     PutItemID(ASKText, "BI", "!")
                     DollarStatus = 0
                     ASK()

                     ' The missing account is also written to the log and counted, so it shows up
                     ' there after the dialog is closed.
                     drPROTO = dtPROTO.NewRow
                     drPROTO("TEXT") = "Das Sachkonto fehlt in dem Artikel: " & NR
                     dtPROTO.Rows.Add(drPROTO)
                     AnzahlFehler += 1
                  Else
                     BEBU_SACH = iBSInt(dtKABKOA.Rows(0).Item("BEBU_SACH"))

                  End If
               End If

            Catch ex As Exception
               ' Unlike the other error handlers, this one logs the article and goes on with the
               ' current cost line instead of ending the method.
               Dim LFS As New StackTrace
               Dim FM As New Fehlermeldung(LFS, ex, False)
               drPROTO = dtPROTO.NewRow
               drPROTO("TEXT") = "Das Sachkonto konnte für den Artikel nicht ermittelt werden: " & NR
               dtPROTO.Rows.Add(drPROTO)
               AnzahlFehler += 1
            Finally
               If Not CommandKASMAT Is Nothing Then
                  CommandKASMAT.Dispose()
               End If
            End Try
         End If

         ' Cost lines without an article still carry their text, quantity and unit into dtKA, with
         ' an empty article number.
         If iBSStr(dtKABEKT.Rows(C0).Item("STAMM")).Trim = "" Then
            SBEZ = iBSStr(dtKABEKT.Rows(C0).Item("BEZ")).Trim
            SMENGE = Math.Round(_me * SUM_MENGE, 3, MidpointRounding.AwayFromZero)
            SME = iBSStr(dtKABEKT.Rows(C0).Item("ME")).Trim
         End If

         'Array aufbereiten, Sachkonten aufsummieren
         '**************************************************************************************************************************************************
         'Bedingung BEBU_SACH > 0
         'Bedingung SUM_SAKO <> 0
         '**************************************************************************************************************************************************
         If BEBU_SACH > 0 And SUM_SAKO <> 0 Then
            If BEBU_SACH > 0 And SUM_SAKO <> 0 Then
               drKA = dtKA.NewRow
               drKA("KST") = _kst
               drKA("SACH_KTO") = BEBU_SACH
               drKA("BETRAG") = SUM_SAKO
               drKA("STAMM_NR") = NR
               drKA("STAMM_TEXT") = SBEZ
               drKA("MENGE") = SMENGE
               drKA("ME") = SME
               drKA("OZ") = _oz
               ' BNR is not a parameter of this method; its current form-level value is stored on
               ' every row.
               drKA("BNR") = BNR
               dtKA.Rows.Add(drKA)
            End If
         End If
         '**************************************************************************************************************************************************
         ' BZS
         '**************************************************************************************************************************************************
         If BZS > 0 And BETRAG_ZS <> 0 Then
            Gefunden = False
            ' The search runs over all rows of dtKA, base rows included, so a surcharge with the
            ' same account and cost center as a base row is added onto that row.
            For C2 As Integer = 0 To dtKA.Rows.Count - 1

               If dtKA.Rows(C2).Item("SACH_KTO") = BZS And dtKA.Rows(C2).Item("KST") = _kst Then
                  dtKA.Rows(C2).Item("BETRAG") = dtKA.Rows(C2).Item("BETRAG") + BETRAG_ZS
                  Gefunden = True
                  ' Only the first matching row is increased.
                  Exit For
               End If

            Next
            ' A new surcharge row takes the article fields of the cost line that created it; later
            ' lines that add to it change only BETRAG.
            If Gefunden = False Then
               drKA = dtKA.NewRow
               drKA("KST") = _kst
               drKA("SACH_KTO") = BZS
               drKA("BETRAG") = BETRAG_ZS
               drKA("STAMM_NR") = NR
               drKA("STAMM_TEXT") = SBEZ
               drKA("MENGE") = SMENGE
               drKA("ME") = SME
               drKA("OZ") = _oz
               drKA("BNR") = BNR
               dtKA.Rows.Add(drKA)
            End If
         End If
         '**************************************************************************************************************************************************
         ' BGK
         '**************************************************************************************************************************************************
         If BGK > 0 And BETRAG_BGK <> 0 Then
            ' The BGK block repeats the surcharge pattern of the BZS block with its own account
            ' and amount.
            Gefunden = False
            For C2 As Integer = 0 To dtKA.Rows.Count - 1

               If dtKA.Rows(C2).Item("SACH_KTO") = BGK And dtKA.Rows(C2).Item("KST") = _kst Then
                  dtKA.Rows(C2).Item("BETRAG") = dtKA.Rows(C2).Item("BETRAG") + BETRAG_BGK
                  Gefunden = True
                  Exit For
               End If

            Next
            If Gefunden = False Then
               drKA = dtKA.NewRow
               drKA("KST") = _kst
               drKA("SACH_KTO") = BGK
               drKA("BETRAG") = BETRAG_BGK
               drKA("STAMM_NR") = NR
               drKA("STAMM_TEXT") = SBEZ
               drKA("MENGE") = SMENGE
               drKA("ME") = SME
               drKA("OZ") = _oz
               drKA("BNR") = BNR
               dtKA.Rows.Add(drKA)
            End If
         End If
         '**************************************************************************************************************************************************
         ' AGK
         '**************************************************************************************************************************************************
         If AGK > 0 And BETRAG_AGK <> 0 Then
            ' Same pattern for AGK; the amount includes the ZS and BGK amounts already added
            ' before it.
            Gefunden = False
            For C2 As Integer = 0 To dtKA.Rows.Count - 1

               If dtKA.Rows(C2).Item("SACH_KTO") = AGK And dtKA.Rows(C2).Item("KST") = _kst Then
                  dtKA.Rows(C2).Item("BETRAG") = dtKA.Rows(C2).Item("BETRAG") + BETRAG_AGK

                  Gefunden = True
                  Exit For
               End If

            Next
            If Gefunden = False Then
               drKA = dtKA.NewRow
               drKA("KST") = _kst
               drKA("SACH_KTO") = AGK
               drKA("BETRAG") = BETRAG_AGK
               drKA("STAMM_NR") = NR
               drKA("STAMM_TEXT") = SBEZ
               drKA("MENGE") = SMENGE
               drKA("ME") = SME
               drKA("OZ") = _oz
               drKA("BNR") = BNR
               dtKA.Rows.Add(drKA)
            End If
         End If
         '**************************************************************************************************************************************************
         ' WUG
         '**************************************************************************************************************************************************
         If WUG > 0 And BETRAG_WUG <> 0 Then
            ' Same pattern for WUG, the last step of the surcharge chain.
            Gefunden = False
            For C2 As Integer = 0 To dtKA.Rows.Count - 1

               If dtKA.Rows(C2).Item("SACH_KTO") = WUG And dtKA.Rows(C2).Item("KST") = _kst Then
                  dtKA.Rows(C2).Item("BETRAG") = dtKA.Rows(C2).Item("BETRAG") + BETRAG_WUG
                  Gefunden = True
                  Exit For
               End If

            Next
            If Gefunden = False Then
               drKA = dtKA.NewRow
               drKA("KST") = _kst
               drKA("SACH_KTO") = WUG
               drKA("BETRAG") = BETRAG_WUG
               drKA("STAMM_NR") = NR
               drKA("STAMM_TEXT") = SBEZ
               drKA("MENGE") = SMENGE
               drKA("ME") = SME
               drKA("OZ") = _oz
               drKA("BNR") = BNR
               dtKA.Rows.Add(drKA)
            End If
         End If

      Next

      '************************************************************************************************************************************************
      ' Protokoll schreiben
      Try
         ' dtKA is not cleared in this method, so the log lists every row it holds at this point,
         ' one text line per row.
         For C2 As Integer = 0 To dtKA.Rows.Count - 1
            drPROTO = dtPROTO.NewRow
            ' Account and cost center are printed as plain integers without grouping. The quantity
            ' is printed with three decimals and the amount with two, both with group separators
            ' and formatted with the current culture.
            drPROTO("TEXT") = "Projekt: " & _pnr & " | " &
                                       "Kostenstelle: " & iBSInt(dtKA.Rows(C2).Item("KST")).ToString("#######0") & " | " &
                                       "Sachkonto: " & iBSInt(dtKA.Rows(C2).Item("SACH_KTO")).ToString("#######0") & " | " &
                                       "Art: " & dtKA.Rows(C2).Item("STAMM_NR") & "  " & dtKA.Rows(C2).Item("STAMM_TEXT") & " | " &
                                       "Blatt-Nr.: " & dtKA.Rows(C2).Item("BNR") & " | " &
                                       "OZ: " & dtKA.Rows(C2).Item("OZ") & " | " &
                                       "Teilmenge : " & iBSDec(dtKA.Rows(C2).Item("MENGE")).ToString("###,###,##0.000") & " " & dtKA.Rows(C2).Item("ME") & " | " &
                                       "Summe : " & iBSDec(dtKA.Rows(C2).Item("BETRAG")).ToString("###,###,##0.00") & " " & "€"
            dtPROTO.Rows.Add(drPROTO)
         Next
      Catch ex As Exception
         ' A formatting or table error while writing the log is reported through Fehlermeldung;
         ' log lines already added to dtPROTO stay in it.
         Dim LFS As New StackTrace
         Dim FM As New Fehlermeldung(LFS, ex, False)
         Exit Sub
      End Try

   End Sub
End Class
