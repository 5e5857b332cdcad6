' Saves the edited OZ entry of a project and keeps the displayed totals in step with it.
' L_SPEICHERN_OZ loads the KABPOS row for PR_FIRMA, PROJEKT_NR and LEPO and writes OZ_EIN_B,
' OZ_EIN_H and PART into it. It then recomputes GP_KAL and shifts the running total PR_GES_B by
' the difference caused by a cleared, new or changed EP_ZIEL. After that it writes the row back
' and refreshes the tree or grid text, the note and the header sums from the database. L_PROZ
' reads DIM from the first row of dtKABPOS, so it only gives correct results after that table has
' been filled.
Imports System.Data.Odbc
Imports GL
Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Public Sub L_SPEICHERN_OZ()

        ' Holds LV_MENGE as read before any change. This method never writes LV_MENGE, so every
        ' old and new GP amount below is based on this same quantity.
        Dim mg_alt As Decimal = 0

        Dim cmdd As New OdbcCommand
        cmdd.Parameters.Clear()

        Try

            cmdd.Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, not by name, so the three Add calls must
            ' stay in the same order as FIRMA, PROJEKT, OZ in the text.
            cmdd.CommandText = "SELECT * FROM KABPOS WHERE " & "FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdd.Parameters.Add("OZ", OdbcType.Char).Value = LEPO
            cmdd.CommandType = CommandType.Text
            ' The adapter keeps this select, and dtKABPOS is replaced with a fresh table. The
            ' Update at the end therefore writes back exactly the row loaded here.
            daKABPOS.SelectCommand = cmdd
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' Assumes the select returned a row. With no rows, Rows(0) throws and the outer catch
            ' reports the error and leaves before any total is touched. ep_kalk_alt is captured
            ' before EP_KAL is overwritten, and it is used again in the new-target branch and the
            ' count shift after the Try.
            ep_kalk_alt = iBSDec(dtKABPOS.Rows(0).Item("EP_KAL"))

            mg_alt = iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE"))

            ' From here on, EP_KAL holds the newly entered OZ_EIN_B. Every later read of EP_KAL in
            ' this method sees the new value.
            dtKABPOS.Rows(0).Item("EP_KAL") = OZ_EIN_B
            dtKABPOS.Rows(0).Item("STD_VOR") = OZ_EIN_H
            dtKABPOS.Rows(0).Item("POSART") = PART.Value

            Try
                ' A true NEP flag on the selected PART row forces GP_KAL to zero. If PART has no
                ' active row, this throws and the catch below reports it as an undefined position
                ' type.
                If iBSBool(PART.ActiveRow.Cells("NEP").Value) = True Then
                    dtKABPOS.Rows(0).Item("GP_KAL") = 0
                Else
                    ' EP_ZIEL takes precedence over EP_KAL. Example: EP_KAL 12.50, LV_MENGE 3
                    ' gives 37.50, but EP_ZIEL 10 gives 30.00.
                    If iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")) = 0 Then
                        dtKABPOS.Rows(0).Item("GP_KAL") = Math.Round(iBSDec(dtKABPOS.Rows(0).Item("EP_KAL")) * iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                    Else
                        dtKABPOS.Rows(0).Item("GP_KAL") = Math.Round(iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")) * iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                    End If

                    'Wenn DIM = "%" dividieren !!!!

                    If iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim = "%" Or iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim.ToLower = "pro" Or iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim.ToLower = "pro" Or iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim.ToLower = "proz" Then
                        ' Percent-like dimensions turn the product into a share. Example: 37.50 /
                        ' 100 = 0.375, which rounds away from zero to 0.38.
                        dtKABPOS.Rows(0).Item("GP_KAL") = Math.Round(iBSDec(dtKABPOS.Rows(0).Item("GP_KAL")) / 100, 2, MidpointRounding.AwayFromZero)
                    End If

                End If

            Catch ex As Exception
                ' Clears ASKText so keys from an earlier message do not carry over. Only T0 and B0
                ' get text, and processing continues after ASK, so GP_KAL may keep a partly
                ' computed value.
                ASKText = ""
                PutItemID(ASKText, "T0", "Bei der Position '" & G_DROZ & "' ist die Positionsart '" & iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim & "' nicht definiert!")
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

            ' Compared against ep_ziel_alt, the value remembered from the previous save. The three
            ' branches cover a target that was cleared, newly set or changed. If both values are
            ' zero, PR_GES_B is left as it is.
            ep_ziel_neu = iBSDec(EP_ZIEL.Value)

            If ep_ziel_neu = 0 And ep_ziel_alt <> 0 Then

                Dim gp_ziel_alt As Decimal

                ' Example: ep_ziel_alt 10 and mg_alt 3 give 30.00, and with DIM "%" L_PROZ makes
                ' that 0.30.
                gp_ziel_alt = L_PROZ(Math.Round(ep_ziel_alt * mg_alt, 2, MidpointRounding.AwayFromZero))

                Dim gp_kalk_alt As Decimal

                ' Uses EP_KAL as it now stands, which is already OZ_EIN_B, not the price read at
                ' the start.
                gp_kalk_alt = L_PROZ(Math.Round(iBSDec(dtKABPOS.Rows(0).Item("EP_KAL")) * mg_alt, 2, MidpointRounding.AwayFromZero))

                Try
                    If iBSBool(PART.ActiveRow.Cells("NEP").Value) = True Then
                        dtKABPOS.Rows(0).Item("GP_KAL") = 0
                    Else
                        ' Swaps the target-based amount out of the project total for the
                        ' calculated one. Example: PR_GES_B 1000.00 + 37.50 - 30.00 = 1007.50.
                        PR_GES_B = PR_GES_B + gp_kalk_alt - gp_ziel_alt

                        GESAMT_B.Value = PR_GES_B.ToString("###,###,###,##0.00") + " €"

                        dtKABPOS.Rows(0).Item("EP_ZIEL") = ep_ziel_neu
                        ' An empty KZ_ZIEL marks the row as having no active target. The other
                        ' branches set it to "A".
                        dtKABPOS.Rows(0).Item("KZ_ZIEL") = ""
                        ' Replaces the GP_KAL computed above with the amount based on the
                        ' calculated price, because the target is gone.
                        dtKABPOS.Rows(0).Item("GP_KAL") = gp_kalk_alt
                        OZ_GES_B = gp_kalk_alt
                        GES_B.Value = OZ_GES_B.ToString("###,###,###,##0.00") + " €"
                    End If

                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Bei der Position '" & G_DROZ & "' ist die Positionsart '" & iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim & "' nicht definiert!")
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

            End If

            'Wenn der neue ep_ziel Eintrag ungleich Null ist UND der alte ep-ziel Eintrag NULL ist, dann wird neu gerechnet.
            If ep_ziel_neu <> 0 And ep_ziel_alt = 0 Then

                'Umsätze Alt ermitteln'

                Dim gp_ziel_neu As Decimal
                gp_ziel_neu = L_PROZ(Math.Round(ep_ziel_neu * mg_alt, 2, MidpointRounding.AwayFromZero))

                Dim gp_kalk_alt As Decimal

                ' Unlike the cleared-target branch, this uses ep_kalk_alt, the EP_KAL read before
                ' it was overwritten.
                gp_kalk_alt = L_PROZ(Math.Round(ep_kalk_alt * mg_alt, 2, MidpointRounding.AwayFromZero))

                Try
                    If iBSBool(PART.ActiveRow.Cells("NEP").Value) = True Then
                        dtKABPOS.Rows(0).Item("GP_KAL") = 0
                    Else
                        ' Example: PR_GES_B 1000.00 + 30.00 (target) - 37.50 (calculated) =
                        ' 992.50.
                        PR_GES_B = PR_GES_B + gp_ziel_neu - gp_kalk_alt

                        GESAMT_B.Value = PR_GES_B.ToString("###,###,###,##0.00") + " €"

                        dtKABPOS.Rows(0).Item("EP_ZIEL") = ep_ziel_neu
                        dtKABPOS.Rows(0).Item("KZ_ZIEL") = "A"
                        dtKABPOS.Rows(0).Item("GP_KAL") = gp_ziel_neu
                        OZ_GES_B = gp_ziel_neu
                        GES_B.Value = OZ_GES_B.ToString("###,###,###,##0.00") + " €"
                    End If

                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Bei der Position '" & G_DROZ & "' ist die Positionsart '" & iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim & "' nicht definiert!")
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
            End If

            If ep_ziel_neu <> 0 And ep_ziel_alt <> 0 Then

                ' With an unchanged target, PR_GES_B stays as it is and GP_KAL keeps the value
                ' computed at the top.
                If ep_ziel_neu = ep_ziel_alt Then
                    'Keine Änderungen im ep_ziel: Nichts tun !'
                Else
                    'Umsätze Alt ermitteln'


                    Try
                        If iBSBool(PART.ActiveRow.Cells("NEP").Value) = True Then
                            dtKABPOS.Rows(0).Item("GP_KAL") = 0
                        Else
                            Dim gp_ziel_neu As Decimal
                            ' Both amounts use mg_alt, so only the price difference moves the
                            ' total. Example: 12 and 10 with quantity 3 add 36.00 - 30.00 = 6.00.
                            gp_ziel_neu = L_PROZ(Math.Round(ep_ziel_neu * mg_alt, 2, MidpointRounding.AwayFromZero))
                            Dim gp_ziel_alt As Decimal
                            gp_ziel_alt = L_PROZ(Math.Round(ep_ziel_alt * mg_alt, 2, MidpointRounding.AwayFromZero))
                            PR_GES_B = PR_GES_B + gp_ziel_neu - gp_ziel_alt

                            GESAMT_B.Value = PR_GES_B.ToString("###,###,###,##0.00") + " €"

                            dtKABPOS.Rows(0).Item("EP_ZIEL") = ep_ziel_neu
                            dtKABPOS.Rows(0).Item("KZ_ZIEL") = "A"
                            dtKABPOS.Rows(0).Item("GP_KAL") = gp_ziel_neu
                            OZ_GES_B = gp_ziel_neu
                            GES_B.Value = OZ_GES_B.ToString("###,###,###,##0.00") + " €"
                        End If

                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Bei der Position '" & G_DROZ & "' ist die Positionsart '" & iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim & "' nicht definiert!")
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
                End If

            End If

            ' Remembers the target so the next call can tell which of the three cases applies.
            ep_ziel_alt = ep_ziel_neu

            UMPR.Value = 0

            ' Guards the division. A zero OZ_GES_B would give 0 anyway, but a zero PR_GES_B would
            ' throw.
            If OZ_GES_B = 0 Or PR_GES_B = 0 Then

            Else
                ' Share of this entry in the project total, in percent. Example: 30.00 * 100 /
                ' 1200.00 = 2.50.
                UMPR.Value = Math.Round(OZ_GES_B * 100 / PR_GES_B, 2, MidpointRounding.AwayFromZero)
            End If

            ' Runs only if nothing above escaped to the outer catch, because the inner catches
            ' swallow their errors and continue.
            daKABPOS.Update(dtKABPOS)

        Catch myException As Exception
            ' Create the StackTrace that tells me where the error occured
            Dim stackTrace As New StackTrace()
            Dim Meldung As Fehlermeldung = New Fehlermeldung(stackTrace, myException, False, "")
            ' Leaves the method, so the count shift, display refresh, note and header sums are
            ' skipped. Finally still disposes the command.
            Exit Sub
        Finally
            cmdd.Dispose()
        End Try

        ' A row that had no price and now gets one moves from the ANZ_PO count to the ANZ_PM
        ' count. A later edit of an already priced row does not move it again.
        If ep_kalk_alt = 0 And OZ_EIN_B <> 0 Then
            'Neuanlage: sonst muss für die ANZAHL POSITIONSARTEN nochmal eine Änderung durchgeführt werden
            ANZ_PO.Value = ANZ_PO.Value - 1
            ANZ_PM.Value = ANZ_PM.Value + 1

        End If

        If NochNichtGespeichert = "" Then

            'Jetzt den Vorgänger ermitteln + schieben'

            KAS113_LSHIFT(CStr(dtKABPOS.Rows(0).Item("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            ' P_TREE chooses between writing a combined text into the TX cell and writing the EP__
            ' and GP__ columns.
            If P_TREE = True Then
                Try
                    Dim KA_TX As String = ""
                    Dim KA_TX_MG As String = ""
                    Dim KA_TX_EP As String = ""


                    ' An empty quantity part is left out entirely, so the text does not show
                    ' "[0.000 ...]".
                    If iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")) = 0 Then
                        KA_TX_MG = ""
                    Else
                        KA_TX_MG = "[" & iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim & "]"
                    End If

                    If iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")) <> 0 Then
                        ' Shows EP_ZIEL in preference to EP_KAL, matching the precedence used for
                        ' GP_KAL.
                        KA_TX_EP = "[" & iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
                    Else
                        If iBSDec(dtKABPOS.Rows(0).Item("EP_KAL")) <> 0 Then
                            KA_TX_EP = "[" & iBSDec(dtKABPOS.Rows(0).Item("EP_KAL")).ToString("###,###,##0.00") & " €]"
                        Else
                            KA_TX_EP = ""
                        End If

                    End If

                    If KA_TX_EP <> "" And KA_TX_MG <> "" Then
                        ' Builds "G_DROZ · [quantity DIM] · [price €] · TEXT", dropping whichever
                        ' bracket is empty. Line breaks in TEXT become spaces, which keeps the
                        ' cell to one line.
                        KA_TX = G_DROZ & " · " & KA_TX_MG & " · " & KA_TX_EP & " · " & iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim.Replace(vbNewLine, " ")

                    ElseIf KA_TX_EP <> "" Then
                        KA_TX = G_DROZ & " · " & KA_TX_EP & " · " & iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim.Replace(vbNewLine, " ")

                    ElseIf KA_TX_MG <> "" Then
                        KA_TX = G_DROZ & " · " & KA_TX_MG & " · " & iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim.Replace(vbNewLine, " ")

                    Else
                        KA_TX = G_DROZ & " · " & iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim.Replace(vbNewLine, " ")

                    End If


                    ' Any failure here, such as no active row in OZANZ, is silently ignored.
                    OZANZ.ActiveRow.Cells("TX").Value = KA_TX

                Catch ex As Exception

                End Try

            Else
                Try

                    ' GP_KAL may be based on EP_ZIEL, while the EP column always shows EP_KAL.
                    OZANZ.ActiveRow.Cells("EP__").Value = iBSDec(dtKABPOS.Rows(0).Item("EP_KAL")).ToString("###,###,##0.00")
                    OZANZ.ActiveRow.Cells("GP__").Value = iBSDec(dtKABPOS.Rows(0).Item("GP_KAL")).ToString("###,###,##0.00")

                Catch ex As Exception

                End Try
            End If

        End If


        'NOTIZ speichern

        If iBSStr(dtKABPON.Rows(0).Item("NOTIZ")).Trim() <> iBSStr(NOTIZ.Value).Trim() Then
            'Notiz hat sich geändert''

            dtKABPON.Rows(0).Item("NOTIZ") = iBSStr(NOTIZ.Value).Trim
            ' The note is written only when its trimmed text differs. An update error is reported
            ' with BI "I" and does not stop the header sums.
            Try
                daKABPON.Update(dtKABPON)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler UPDATE Notiz")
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
            End Try

        End If

        'KOPFSUMMEN ermitteln und schreiben 

        Dim cmd As New OdbcCommand

        Try
            cmd.Connection = cnnPGMKAIBS
            ' Recomputes the header total from the database instead of trusting PR_GES_B, and
            ' overwrites the GESAMT_B value set earlier. The row updated above is already
            ' included.
            cmd.CommandText = "SELECT SUM (GP_KAL) FROM KABPOS WHERE " & "FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text

            GESAMT_B.Value = iBSDec(cmd.ExecuteScalar).ToString("###,###,###,##0.00") + " €"

            ' Hours count only rows whose GP_KAL is not zero, so rows zeroed by NEP add no hours.
            cmd.CommandText = "SELECT SUM (STD_VOR*LV_MENGE) FROM KABPOS WHERE " & "FIRMA = ? AND PROJEKT = ? AND GP_KAL <> 0"
            ' The command is reused. Without clearing, four positional parameters would be bound
            ' to two placeholders.
            cmd.Parameters.Clear()
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            Dim gp_std As Double = iBSDbl(cmd.ExecuteScalar)

            GESAMT_H.Value = iBSDec(cmd.ExecuteScalar).ToString("###,###,###,##0.00") + " h"

        Catch myException As Exception
            ' Create the StackTrace that tells me where the error occured
            Dim stackTrace As New StackTrace()
            Dim Meldung As Fehlermeldung = New Fehlermeldung(stackTrace, myException, False, "")
            Exit Sub
        Finally
            cmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Divides by 100 when DIM, trimmed, is "%" or "pro" or "proz" in any case; any other amount is
    ''' returned unchanged. Example: 30.00 gives 0.30, and 0.375 would round away from zero to 0.38.
    ''' </summary>
    Private Function L_PROZ(ByVal betrag As Decimal) As Decimal
        Dim dimText As String = iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim
        If dimText = "%" Or dimText.ToLower = "pro" Or dimText.ToLower = "proz" Then
            Return Math.Round(betrag / 100, 2, MidpointRounding.AwayFromZero)
        End If
        Return betrag
    End Function

End Class
