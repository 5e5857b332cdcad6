' L_SPEICHERN_TL validates the current OZ and the range values in TLEIN and EKEIN, then writes
' each EKEIN row with a KA_ into KABEKT through daKABEKT and the TLEIN header row into KABTL
' through daKABTL. After that it renumbers the entries, empties EKEIN, saves the OZ again and
' reselects the saved entry in TLEKT. Rows whose SNR starts with "#" are gathered in dtPROVAR, and
' their values are then copied into every KABEKT row of the project with the same STAMM, with an
' optional protocol file. DollarStatus carries each dialog's result and each L_PRVAR check, and
' speichern_aktiv stays True from the validation until the save ends.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System.Data.Odbc
Imports System.IO
Imports GL
Imports CYLARIA.ENTW.iBS


Partial Class KABEN220
    Inherits iBSForm


    ''' <summary>
    ''' Every early exit after speichern_aktiv is set resets it, FolgeTL, DollarStatus and the
    ''' cursor, except the exit after a failed KABTL write, which resets only speichern_aktiv.
    ''' </summary>
    Sub L_SPEICHERN_TL()

        ' G_POS and G_IND, tested next, are among the arguments KAS113_LSHIFT receives together
        ' with OZAktuell; the same call is reused later to build G_DROZ for each protocol line.
        KAS113_LSHIFT(OZAktuell, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

        ' An empty G_POS or an index of "HT" only triggers a warning, so the user can still save
        ' by choosing OK.
        If G_POS = "" Or G_IND = "HT" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Achtung: Sie wollen Daten für eine Stufe oder eine Hinweisposition speichern!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            ' ASK leaves the chosen button in DollarStatus; a value above 1 ends the save before
            ' anything is written or any flag is set.
            If DollarStatus > 1 Then
                Exit Sub
            End If
        End If


        speichern_aktiv = True
        Cursor.Current = Cursors.WaitCursor

        ' With tsm_VNP checked, all RAF/RAL checks on TLEIN and EKEIN are skipped and the save
        ' goes straight to L_RECHNEN.
        If Not tsm_VNP.Checked And iBSStr(TLEIN.Rows(0).Cells("RAF").Value).Trim <> "" Then
            ' L_PRVAR signals a rejected value with a negative DollarStatus; the offending cell is
            ' then activated and selected so the user lands on it.
            L_PRVAR(iBSStr(TLEIN.Rows(0).Cells("RAF").Value).Trim, "TL")
            If DollarStatus < 0 Then
                TLEIN.Rows(0).Cells("RAF").Activated = True
                TLEIN.Rows(0).Cells("RAF").Selected = True
                TLEIN.PerformAction(UltraGridAction.CommitRow)
                FolgeTL = ""
                DollarStatus = 0
                speichern_aktiv = False
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
        End If

        If Not tsm_VNP.Checked And iBSStr(TLEIN.Rows(0).Cells("RAL").Value).Trim <> "" Then
            L_PRVAR(iBSStr(TLEIN.Rows(0).Cells("RAL").Value).Trim, "TL")
            If DollarStatus < 0 Then
                TLEIN.Rows(0).Cells("RAL").Activated = True
                TLEIN.Rows(0).Cells("RAL").Selected = True
                TLEIN.PerformAction(UltraGridAction.CommitRow)
                FolgeTL = ""
                DollarStatus = 0
                speichern_aktiv = False
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
        End If

        If Not tsm_VNP.Checked Then

            Try
                ' Rows with an empty KA_ are skipped, as in the save loop below. An exception
                ' ends the checks for the remaining rows and the save goes on.
                For Each x0 As UltraGridRow In EKEIN.Rows
                    If iBSStr(x0.Cells("KA_").Value).Trim = "" Then
                        Continue For
                    End If

                    If iBSStr(x0.Cells("RAF").Value).Trim <> "" Then
                        L_PRVAR(iBSStr(x0.Cells("RAF").Value).Trim, "EKT")
                        If DollarStatus < 0 Then
                            x0.Cells("RAF").Activated = True
                            x0.Cells("RAF").Selected = True
                            EKEIN.PerformAction(UltraGridAction.CommitRow)
                            FolgeTL = ""
                            DollarStatus = 0
                            speichern_aktiv = False
                            Cursor.Current = Cursors.Default
                            Exit Sub
                        End If
                    End If

                    ' This test is not trimmed, unlike the RAF test above, so a RAL made only of
                    ' blanks still reaches L_PRVAR as an empty string.
                    If iBSStr(x0.Cells("RAL").Value) <> "" Then
                        L_PRVAR(iBSStr(x0.Cells("RAL").Value).Trim, "EKT")
                        If DollarStatus < 0 Then
                            x0.Cells("RAL").Activated = True
                            x0.Cells("RAL").Selected = True
                            EKEIN.PerformAction(UltraGridAction.CommitRow)
                            FolgeTL = ""
                            DollarStatus = 0
                            speichern_aktiv = False
                            Cursor.Current = Cursors.Default
                            Exit Sub
                        End If
                    End If

                Next x0
            Catch ex As Exception

            Finally

            End Try

        End If

        'EK's Rechnen
        L_RECHNEN()

        ' EKT's Speichern
        Dim nr As Integer
        Dim ekt_nr As Integer
        ' A TL number of 0 is replaced by 1 before it is used as the TL key of every EKT row and
        ' as the KABTL NR.
        If TLEIN.Rows(0).Cells("NR_").Value = 0 Then
            TLEIN.Rows(0).Cells("NR_").Value = 1
        End If

        ' nr keeps the number being saved, because NR_ is overwritten with TLAktuell after the
        ' save and nr is still needed to find the row in TLEKT.
        nr = TLEIN.Rows(0).Cells("NR_").Value

        L_LOE_TL()
        ' L_PB_ANZ is called with "EIN" and EKT_ANZ before the loop that steps UPB once per saved
        ' row, and with "AUS" once the TL row is written.
        L_PB_ANZ("EIN", EKT_ANZ)

        ' dtPROVAR is rebuilt on each save, so it only ever holds the "#" rows of this save; every
        ' column is a string, and numbers are stored as formatted text.
        dtPROVAR.Clear()
        dtPROVAR = New DataTable("PROVAR")
        dtPROVAR.Columns.Add("SNR", GetType(System.String))
        dtPROVAR.Columns.Add("BEZ", GetType(System.String))
        dtPROVAR.Columns.Add("ME_", GetType(System.String))
        dtPROVAR.Columns.Add("KA_", GetType(System.String))
        dtPROVAR.Columns.Add("RAF", GetType(System.String))
        dtPROVAR.Columns.Add("RAL", GetType(System.String))
        dtPROVAR.Columns.Add("STD", GetType(System.String))
        dtPROVAR.Columns.Add("KOS", GetType(System.String))
        dtPROVAR.Columns.Add("KOF", GetType(System.String))
        dtPROVAR.Columns.Add("FAK", GetType(System.String))
        dtPROVAR.Columns.Add("LEI", GetType(System.String))

        Try
            ' Any exception in this loop ends it: rows already sent by daKABEKT.Update stay
            ' written, and the rest of the EKEIN rows are not saved.
            For Each x1 As UltraGridRow In EKEIN.Rows

                Dim i_nr As String = ""
                Dim std As String = ""
                Dim kos As String = ""

                i_nr = iBSStr(x1.Cells("KA_").Value).Trim
                std = iBSStr(x1.Cells("STD").Value).Trim
                kos = iBSStr(x1.Cells("KOS").Value).Trim

                If i_nr = "" Then
                Else


                    UPB.PerformStep()

                    ' The Activated flag of each saved row is toggled, so a row that was active
                    ' becomes inactive and the others become active in turn.
                    If x1.Activated Then
                        x1.Activated = False
                    Else
                        x1.Activated = True
                    End If
                    Dim art As String
                    art = iBSStr(x1.Cells("ART").Value)
                    ' Only the first character of ART is stored, for example "Material" becomes
                    ' "M"; an empty ART stays empty.
                    If art = "" Then
                    Else
                        art = art.Substring(0, 1)
                    End If

                    Dim kof As Decimal

                    ' An empty KOF cell stands for a factor of 1; any other value is converted
                    ' with iBSDec.
                    If x1.Cells("KOF").Value = "" Then
                        kof = 1
                    Else
                        kof = iBSDec(x1.Cells("KOF").Value)
                    End If

                    Dim oZEK_row As DataRow

                    oZEK_row = dtKABEKT.NewRow

                    oZEK_row("FIRMA") = PR_FIRMA
                    oZEK_row("PROJEKT") = PROJEKT_NR
                    oZEK_row("OZ") = OZAktuell
                    oZEK_row("TL") = TLEIN.Rows(0).Cells("NR_").Value
                    ' ekt_nr, handed to KAS210_EKT_HNR with the OZ and the TL number, becomes this
                    ' row's NR and also appears in the error dialog if the loop fails.
                    KAS210_EKT_HNR(OZAktuell, TLEIN.Rows(0).Cells("NR_").Value, ekt_nr)
                    oZEK_row("NR") = ekt_nr
                    oZEK_row("KA") = i_nr
                    oZEK_row("KOS") = iBSDec(x1.Cells("KOS").Value)
                    oZEK_row("STD") = CDec(iBSDec(x1.Cells("STD").Value))
                    oZEK_row("ART") = art
                    oZEK_row("STAMM") = iBSStr(x1.Cells("SNR").Value).Trim
                    oZEK_row("KATALOG") = ""
                    oZEK_row("VAR") = ""
                    oZEK_row("BA") = 0
                    ' A text longer than 80 characters is cut to 80. A text of exactly 80 stays
                    ' unchanged.
                    If iBSStr(x1.Cells("BEZ").Value).Trim.Length > 80 Then
                        oZEK_row("BEZ") = iBSStr(x1.Cells("BEZ").Value).Trim.Substring(0, 80)
                    Else
                        oZEK_row("BEZ") = iBSStr(x1.Cells("BEZ").Value).Trim
                    End If
                    oZEK_row("BEZ_LI") = ""
                    oZEK_row("LINR") = 0
                    oZEK_row("ME") = iBSStr(x1.Cells("ME_").Value)
                    oZEK_row("RAF") = iBSStr(x1.Cells("RAF").Value)
                    oZEK_row("RAL") = iBSStr(x1.Cells("RAL").Value)
                    oZEK_row("FAK") = iBSDec(x1.Cells("FAK").Value)
                    ' A FAK or LEI of 0 is stored as 1, so a zero factor never reaches the table;
                    ' the same rule does not apply to KOF, which is only defaulted when its cell
                    ' is empty.
                    If oZEK_row("FAK") = 0 Then
                        oZEK_row("FAK") = 1
                    End If
                    oZEK_row("LEI") = iBSDec(x1.Cells("LEI").Value)
                    If oZEK_row("LEI") = 0 Then
                        oZEK_row("LEI") = 1
                    End If
                    oZEK_row("KOF") = kof
                    ' A catalogue text of up to 10 characters is kept; anything of 11 or more is
                    ' cut to its first 10, for example 12 characters become 10.
                    If iBSStr(x1.Cells("KAT").Value).Trim.Length < 11 Then
                        oZEK_row("KATALOG") = iBSStr(x1.Cells("KAT").Value).Trim
                    Else
                        oZEK_row("KATALOG") = iBSStr(x1.Cells("KAT").Value).Trim.Substring(0, 10)
                    End If
                    oZEK_row("GRUPPE") = 0
                    oZEK_row("FORMEL") = ""
                    oZEK_row("U_VERSION") = ""

                    If iBSStr(x1.Cells("SNR").Value).Trim.Length > 0 Then

                        ' A STAMM beginning with "#" marks a project variable; its values are kept
                        ' so they can later be pushed to every other EKT that uses the same STAMM.
                        If iBSStr(x1.Cells("SNR").Value).Trim.Substring(0, 1) = "#" Then
                            drPROVAR = dtPROVAR.NewRow
                            drPROVAR("SNR") = oZEK_row("STAMM")
                            drPROVAR("BEZ") = oZEK_row("BEZ")
                            drPROVAR("ME_") = oZEK_row("ME")
                            drPROVAR("KA_") = oZEK_row("KA")
                            drPROVAR("RAF") = oZEK_row("RAF")
                            drPROVAR("RAL") = oZEK_row("RAL")
                            ' Decimals are formatted with the current culture, for example 1234.5
                            ' gives "1,234.5000" with comma grouping and a point decimal; iBSDec
                            ' turns them back into numbers when they are copied out.
                            drPROVAR("STD") = CDec(iBSDec(oZEK_row("STD"))).ToString("###,###,##0.0000")
                            drPROVAR("KOS") = CDec(iBSDec(oZEK_row("KOS"))).ToString("###,###,##0.00")
                            drPROVAR("KOF") = CDec(iBSDec(oZEK_row("KOF"))).ToString("###,###,##0.0000")
                            drPROVAR("FAK") = CDec(iBSDec(oZEK_row("FAK"))).ToString("###,###,##0.0000")
                            drPROVAR("LEI") = CDec(iBSDec(oZEK_row("LEI"))).ToString("###,###,##0.0000")
                            dtPROVAR.Rows.Add(drPROVAR)
                        End If
                    End If

                    dtKABEKT.Rows.Add(oZEK_row)

                    ' Update runs once per row, so each row is written right away and a failure
                    ' affects only the row that fails and those after it.
                    daKABEKT.Update(dtKABEKT)

                End If
            Next x1

        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Speichern des EKT's!")
            PutItemID(ASKText, "T1", "Bei Teilleistung: " & TLEIN.Rows(0).Cells("NR_").Value)
            PutItemID(ASKText, "T2", "Bei EKT: " & ekt_nr)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "Siehe auch die folgende Fehlemeldung.")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            ' After the error dialog the method goes on to save the TL row, even though some EKT
            ' rows may be missing.
            Dim Fehler As Fehlermeldung = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

        Finally

        End Try


        ' TL Speichern
        Dim oZTEK_row As DataRow

        Try
            oZTEK_row = dtKABTL.NewRow

            oZTEK_row("FIRMA") = PR_FIRMA
            oZTEK_row("PROJEKT") = PROJEKT_NR
            oZTEK_row("OZ") = OZAktuell
            oZTEK_row("NR") = TLEIN.Rows(0).Cells("NR_").Value
            oZTEK_row("ART") = ""
            oZTEK_row("STAMM") = TLEIN.Rows(0).Cells("SNR").Value
            oZTEK_row("BEZ") = TLEIN.Rows(0).Cells("BEZ").Value
            oZTEK_row("ME") = TLEIN.Rows(0).Cells("ME_").Value
            oZTEK_row("VAR") = ""
            oZTEK_row("BA") = 0
            oZTEK_row("BAS") = ""
            oZTEK_row("AV") = ""
            oZTEK_row("RAF") = TLEIN.Rows(0).Cells("RAF").Value
            oZTEK_row("RAL") = TLEIN.Rows(0).Cells("RAL").Value
            ' FAK and LEI of the TL come from tl_fak and tl_lei rather than from the grid, and KOS
            ' is taken from the EP_ cell.
            oZTEK_row("FAK") = tl_fak
            oZTEK_row("LEI") = tl_lei
            oZTEK_row("STD") = iBSDec(TLEIN.Rows(0).Cells("STD").Value)
            oZTEK_row("KOS") = iBSDec(TLEIN.Rows(0).Cells("EP_").Value)

            dtKABTL.Rows.Add(oZTEK_row)
            daKABTL.Update(dtKABTL)


        Catch ex As Exception
            ' A failed TL write ends the method here, so renumbering, the OZ save, variable
            ' propagation, L_FREIGABE and L_AUFMIT_TL are all skipped.
            speichern_aktiv = False
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Speichern der Teilleistung!")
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
            Exit Sub
        Finally

        End Try
        L_PB_ANZ("AUS", 0)

        KAS210_TL_NR(OZAktuell, g_oz_std, g_oz_kos, g_oz_ep_)   'ANR aufbereiten
        KAS210_TL_HNR(OZAktuell, TLAktuell)
        L_EKINI()                                               'Ekein leeren!


        ' From here on, row 0 of TLEIN holds the next number, TLAktuell, while nr still holds the
        ' number just saved.
        TLEIN.Rows(0).Cells("NR_").Value = TLAktuell            'Neue TLAktuell in die nullzeile von TLEIN übernehmen

        'Neues Layout mit ANZ in Bild übernommen vom Layout der Leistungen
        'TL muss also gespeichert werden,da die Anzahl kalkuliert wird
        'und somit die OZ TL nachträglich speichern müssen
        MyBase.iBS_SetStatusText("Speichern OZ aktiv...")
        Refresh()
        ' The OZ is saved again after the TL, because its totals depend on the TL rows just
        ' written.
        L_SPEICHERN_OZ()
        MyBase.iBS_SetStatusText("")
        Refresh()
        L_ANZ_TL()

        ' Only the first TLEKT row whose TNR equals the saved number is handled; Exit For stops
        ' the search after it.
        For Each x As UltraGridRow In TLEKT.Rows
            Dim anz As Integer = 0
            If iBSInt(x.Cells("TNR").Value) = nr Then
                If x.HasChild Then

                    For Each ChildBand As UltraGridChildBand In x.ChildBands
                        For Each row As UltraGridRow In ChildBand.Rows
                            anz += 1
                            row.Activated = False
                            row.Selected = False
                        Next
                    Next
                End If

                Try
                    x.Activated = True
                    x.Selected = True
                    TLEKT.ActiveRowScrollRegion.ScrollRowIntoView(TLEKT.ActiveRow)
                    ' PrevCell runs once per child row, capped at 18, for example 25 children give
                    ' 18 steps and no children give none; errors while moving are ignored.
                    If anz > 18 Then
                        anz = 18
                    End If
                    If anz > 0 Then
                        For i As Integer = 0 To anz - 1
                            TLEKT.PerformAction(UltraGridAction.PrevCell)
                            x.Activated = False
                            x.Selected = False
                        Next
                    End If
                Catch ex As Exception

                End Try

                ' Child rows are deactivated and deselected both before and after the move, so
                ' none of them stays highlighted.
                If x.HasChild Then

                    For Each ChildBand As UltraGridChildBand In x.ChildBands
                        For Each row As UltraGridRow In ChildBand.Rows
                            row.Activated = False
                            row.Selected = False

                        Next
                    Next
                End If

                Exit For
            End If
        Next

        speichern_aktiv = False

        noch_nicht_gespeichert = ""
        Cursor.Current = Cursors.Default

        ' Propagation runs only when this save contained at least one "#" row, and it runs even
        ' when tsm_PNP is checked; that flag only suppresses the message.
        If dtPROVAR.Rows.Count > 0 Then


            dtPROTO = New DataTable("PROTO")
            dtPROTO.Columns.Add("TEXT", GetType(System.String))
            Dim proanz As Integer
            proanz = dtPROVAR.Rows.Count
            Dim anz_ekt As Integer = 0

            For p As Integer = 0 To dtPROVAR.Rows.Count - 1
                Dim ekcmd As OdbcCommand = New OdbcCommand

                Try
                    ekcmd.Parameters.Clear()
                    ekcmd.Connection = cnnPGMKAIBS

                    ' The query matches on firm, project and STAMM only, so it also returns the
                    ' rows written above for this TL, and these are counted in anz_ekt as well.
                    ekcmd.CommandText = "SELECT * FROM KABEKT " _
                                & "WHERE FIRMA = ? " _
                                & "AND PROJEKT = ? " _
                                & "AND STAMM = ? " _
                                & "ORDER BY OZ, TL, NR"

                    ekcmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    ekcmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    ekcmd.Parameters.Add("STAMM", Odbc.OdbcType.Char).Value = iBSStr(dtPROVAR.Rows(p).Item("SNR")).Trim

                    ekcmd.CommandType = CommandType.Text

                    ' daKABEKT and dtKABEKT are replaced here by a new select command and a new
                    ' table, so after this loop they hold the last variable's rows, not this TL's
                    ' EKT rows.
                    daKABEKT.SelectCommand = ekcmd
                    dtKABEKT = New DataTable

                    Dim anzekt As Integer

                    anzekt = daKABEKT.Fill(dtKABEKT)

                    If anzekt > 0 Then

                        anz_ekt += dtKABEKT.Rows.Count

                        For i As Integer = 0 To dtKABEKT.Rows.Count - 1
                            dtKABEKT.Rows(i)("BEZ") = iBSStr(dtPROVAR.Rows(p)("BEZ")).Trim
                            dtKABEKT.Rows(i)("ME") = iBSStr(dtPROVAR.Rows(p)("ME_")).Trim
                            dtKABEKT.Rows(i)("KA") = iBSStr(dtPROVAR.Rows(p)("KA_")).Trim
                            dtKABEKT.Rows(i)("RAF") = iBSStr(dtPROVAR.Rows(p)("RAF")).Trim
                            dtKABEKT.Rows(i)("RAL") = iBSStr(dtPROVAR.Rows(p)("RAL")).Trim
                            dtKABEKT.Rows(i)("STD") = iBSDec(dtPROVAR.Rows(p)("STD"))
                            dtKABEKT.Rows(i)("KOS") = iBSDec(dtPROVAR.Rows(p)("KOS"))
                            dtKABEKT.Rows(i)("KOF") = iBSDec(dtPROVAR.Rows(p)("KOF"))
                            dtKABEKT.Rows(i)("FAK") = iBSDec(dtPROVAR.Rows(p)("FAK"))
                            dtKABEKT.Rows(i)("LEI") = iBSDec(dtPROVAR.Rows(p)("LEI"))

                            drPROTO = dtPROTO.NewRow
                            KAS113_LSHIFT(iBSStr(dtKABEKT.Rows(i)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                            ' Each protocol line reads "<OZ display> - <TL> | <STAMM> | <BEZ>",
                            ' with G_DROZ built by KAS113_LSHIFT from that row's OZ.
                            drPROTO.Item("TEXT") = G_DROZ & " - " & iBSInt(dtKABEKT.Rows(i)("TL")) & " | " & iBSStr(dtKABEKT.Rows(i)("STAMM")).Trim & " | " & iBSStr(dtKABEKT.Rows(i)("BEZ")).Trim
                            dtPROTO.Rows.Add(drPROTO)
                        Next


                        ' A failed update is reported, and its rows are neither counted nor
                        ' listed in the protocol.
                        Try
                            daKABEKT.Update(dtKABEKT)
                        Catch ex As Exception
                            ' The protocol lines just added for this variable are the last ones in
                            ' dtPROTO, so removing one line from the end for each row takes them
                            ' all out again.
                            anz_ekt -= dtKABEKT.Rows.Count
                            For r As Integer = 1 To dtKABEKT.Rows.Count
                                dtPROTO.Rows.RemoveAt(dtPROTO.Rows.Count - 1)
                            Next
                            Dim Fehler As Fehlermeldung = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

                        Finally

                        End Try

                    End If


                Catch ex As Exception
                    Dim Fehler As Fehlermeldung = New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

                End Try
            Next

            ' A total of 1 is usually the row just saved for this TL, so the message appears only
            ' when more than one KABEKT row was updated.
            If anz_ekt > 1 And Not tsm_PNP.Checked Then

                ASKText = ""
                Dim txt As String = ""

                ' With several variables, only the first SNR is shown, followed by "...".
                If proanz = 1 Then
                    txt = "Es wurden '" & proanz & "' Projektvariable (" & iBSStr(dtPROVAR.Rows(0).Item("SNR")).Trim & ") und"
                Else
                    txt = "Es wurden '" & proanz & "' Projektvariable (" & iBSStr(dtPROVAR.Rows(0).Item("SNR")).Trim & "...) und"
                End If
                PutItemID(ASKText, "T0", txt)
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "insgesamt '" & anz_ekt & "' EKT's geändert!")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Protokollieren")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                ' Choosing "Protokollieren" writes the protocol to TMPDIR under a name built from
                ' the user, overwriting any earlier file of the same name, and opens it in
                ' Notepad.
                If DollarStatus > 1 Then
                    Dim _return_path As String = TMPDIR & "\220_ProVar_" & AppVar.BENUTZER & ".txt"
                    ' Create a new file
                    Dim sw As StreamWriter = File.CreateText(_return_path)
                    sw.Write("Protokoll der Variablen: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine)
                    'Write to the file
                    For Each dtrow As DataRow In dtPROTO.Rows
                        sw.Write(dtrow("TEXT") & vbNewLine)
                    Next
                    sw.Close()

                    System.Diagnostics.Process.Start("notepad.exe", _return_path)

                End If
            End If

        End If

        ' L_FREIGABE and L_AUFMIT_TL run at the end of every path that gets past the TL write,
        ' including saves in which some EKT rows failed.
        L_FREIGABE()
        L_AUFMIT_TL()


    End Sub

End Class
