' Loads the header of the current project into the KAL250 form. L_HOLE_PR reads the KABPRO row for
' firm PR_FIRMA and the project number, then sets the window title and the OZ digit counts, and
' fills controls and shared fields from that same row. It cuts the start and end texts out of the
' project's TEXT column between fixed markers. It passes address, firm and tax numbers to
' L_LESE_AD, L_LESE_FI and L_LESE_MW, and looks up names for up to six EP split cost types through
' KAS210.KAS210_LEKA. Reads of KASPST (status) and KABPRZ (keyed extra data) then set
' IstKeinAuftrag, ad_text4/5 and the ELO fields. Warnings go through ASK, fed by PutItemID into
' ASKText after DollarStatus is reset to 0, and database errors go to a Fehlermeldung.
Imports System.IO.File
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports GL

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Allgemeine Deklarationen"

#End Region ' Declarations

#Region "Daten lesen"

#Region "ProjektKopf"
    ''' <summary>
    ''' Exits in stages. A missing or unreadable header closes the form. A failed status or KABPRZ
    ''' read only leaves the method, so controls filled up to that point keep their values and the
    ''' later fields stay as they were.
    ''' </summary>
    Private Sub L_HOLE_PR()
        Me.iBS_SetStatusText("Einlesen der Projektdaten für: " & BAR_Global.PROJEKT_NR)
        ' Refresh repaints the form so the status text shows before the blocking ODBC read starts.
        Me.Refresh()

        Dim KABPRO_sql As New OdbcCommand
        Dim NUMMER As String
        Dim KUBEZ1 As String
        Dim KUBEZ2 As String
        Dim KUBEZ3 As String

        Try
            With KABPRO_sql
                .Connection = cnnPGMKAIBS
                ' ODBC placeholders are positional, so the parameters must be added in the order
                ' of the question marks: firm first, then number.
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("NUMMER", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                .CommandType = CommandType.Text
            End With

            daKABPRO.SelectCommand = KABPRO_sql
            ' Fill adds rows to dtKABPRO without clearing it, so Rows(0) is this project only if
            ' the table is empty on entry. Every later read in this method uses that row.
            daKABPRO.Fill(dtKABPRO)

            If dtKABPRO.Rows.Count = 0 Then
                Me.iBS_SetStatusText("")
                Me.Refresh()

                ASKText = ""
                ' The message names the project from the first row of BAR_Global.dtKAUSER, not the
                ' PROJEKT_NR used in the query.
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(BAR_Global.dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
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
                ' This message passes "F" for BI, while all later warnings in this method pass
                ' "W".
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                Call ASK()

                ' Closing and leaving here is needed because every later step indexes
                ' dtKABPRO.Rows(0).
                Me.Close()
                Exit Sub
            End If

            NUMMER = iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim
            KUBEZ1 = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            KUBEZ2 = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
            KUBEZ3 = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim

            Try
                ' The title is Me_Text plus number and first customer line, e.g. " [P100 /
                ' Name1]", with the customer abbreviation added in braces when one is set. Any
                ' error while building it is swallowed, so the title never stops the load.
                If iBSStr(iBSVariable.GLDLLVar.KundenKuerzel).Trim = "" Then
                    Me.Text = Me_Text & " [" & NUMMER & " / " & KUBEZ1 & "]"
                Else
                    Me.Text = Me_Text & " [" & NUMMER & " / " & KUBEZ1 & "]" & "{" & iBSVariable.GLDLLVar.KundenKuerzel & "}"
                End If
            Catch ex As Exception

            End Try

            ' The seven OZ digit counts go into shared G_ fields and are set only when the header
            ' read succeeds.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))


        Catch ex As Exception
            ' Any failure in the header read is passed to a Fehlermeldung and closes the form. The
            ' Finally block still disposes the command before the method exits.
            Dim st As New StackTrace()
            Dim ex1 As Exception = ex
            Dim modal As Boolean = False
            Dim Mensge As String = ""
            Dim frm As New Fehlermeldung(st, ex1, modal, Mensge)
            Me.Close()
            Exit Sub
        Finally
            If KABPRO_sql IsNot Nothing Then
                KABPRO_sql.Dispose()
            End If
        End Try


        ' Reached only after a header row was found, since every failing path above leaves the
        ' method.
        Pfadname_Briefbogen = iBSStr(dtKABPRO.Rows(0)("BRIEFBOGEN")).Trim


        ' EPiWo is True only for the exact value "T" after trimming. Any other value, including an
        ' empty column, gives False.
        If iBSStr(dtKABPRO.Rows(0)("EPIWO")).Trim = "T" Then EPiWo = True Else EPiWo = False

        'Ist eine EP-Aufteilung eingetragen ?
        If iBSStr(dtKABPRO.Rows(0)("EPAUF_KA1")).Trim <> "" Then
            ' Entered only when EPAUF_KA1 is filled. epauf_stdaus is switched on here but never
            ' switched off in this method.
            If iBSBool(dtKABPRO.Rows(0)("EPAUF_STD")) = True Then epauf_stdaus = True

            epauf_ver = iBSStr(dtKABPRO.Rows(0)("EPAUF_VER")).Trim
            ' Without an explicit EPAUF_VER, the first split cost type serves as epauf_ver.
            If epauf_ver = "" Then
                epauf_ver = iBSStr(dtKABPRO.Rows(0)("EPAUF_KA1")).Trim
            End If
        End If

        ' CB_EPAUF shows whether epauf_ver is non-empty. When EPAUF_KA1 is empty, epauf_ver is not
        ' assigned above, so the check uses the value it already held.
        If epauf_ver = "" Then
            CB_EPAUF.Checked = False
        Else
            CB_EPAUF.Checked = True
        End If

        '########################################################
        '###################### 1990 NEU 1990 ###################
        '###################### 1990 NEU 1990 ###################
        '###################### 1990 NEU 1990 ###################

        If iBSStr(dtKABPRO.Rows(0)("TEXT")).Trim.IndexOf("#Anfang:") >= 0 Then

            ' "#Anfang:" has 8 characters, so +10 also skips the two characters after the marker,
            ' such as a CR LF. All positions are taken on the trimmed text, which is also the text
            ' Substring cuts.
            Dim I_P1 As Integer = iBSStr(dtKABPRO.Rows(0)("TEXT")).Trim.IndexOf("#Anfang:") + 10

            If iBSStr(dtKABPRO.Rows(0)("TEXT")).Trim.IndexOf("#Anfang-Ende:") >= 0 Then
                ' Example: for "#Anfang:" + CR LF + "Hallo" + CR LF + "#Anfang-Ende:", I_P1 is 10
                ' and the end marker is at 17. I_P2 = 17 - 10 - 1 = 6, so Substring gives "Hallo"
                ' + CR and Trim(Chr(13)) leaves "Hallo".
                Dim I_P2 As Integer = iBSStr(dtKABPRO.Rows(0)("TEXT")).Trim.IndexOf("#Anfang-Ende:") - I_P1 - 1

                Try
                    ' A start text taken from the project locks the field and its three buttons.
                    ' If Substring throws, for example on a negative length when the end marker
                    ' comes before the start marker, the field is cleared and left editable.
                    H_ANFANG.Text = iBSStr(dtKABPRO.Rows(0)("TEXT")).Trim.Substring(I_P1, I_P2).Trim(Chr(13))
                    H_ANFANG.Enabled = False
                    B_ANFANG.Enabled = False
                    B_ALOE.Enabled = False
                    B_ELOE.Enabled = False
                Catch ex As Exception
                    H_ANFANG.Text = ""
                    H_ANFANG.Enabled = True
                    B_ANFANG.Enabled = True
                    B_ALOE.Enabled = True
                    B_ELOE.Enabled = True
                End Try
            Else
                ' A start marker without an end marker only warns. The start field and its buttons
                ' keep their current state.
                ASKText = ""
                PutItemID(ASKText, "T0", "Im Text des Projektes fehlt im Anfangstext die Endekennzeichnung [=#Anfang-Ende:]!")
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
                Call ASK()
            End If
        End If

        If iBSStr(dtKABPRO.Rows(0)("TEXT")).Trim.IndexOf("#Ende:") >= 0 Then

            ' "#Ende:" has 6 characters, so +8 skips the marker and the two characters after it.
            Dim I_P1 As Integer = iBSStr(dtKABPRO.Rows(0)("TEXT")).Trim.IndexOf("#Ende:") + 8

            If iBSStr(dtKABPRO.Rows(0)("TEXT")).Trim.IndexOf("#Ende-Ende:") >= 0 Then
                ' Here the length is not reduced by one. Example: "#Ende:" + CR LF + "Gruss" + CR
                ' LF + "#Ende-Ende:" gives I_P1 = 8, the marker at 15 and I_P2 = 7, so Substring
                ' returns "Gruss" + CR LF. Trim(Chr(13)) strips only CRs at either end, so the
                ' final LF and the CR before it remain.
                Dim I_P2 As Integer = iBSStr(dtKABPRO.Rows(0)("TEXT")).Trim.IndexOf("#Ende-Ende:") - I_P1

                Try
                    ' Same lock and unlock rule as the start text, applied to H_ENDE and B_ENDE.
                    H_ENDE.Text = iBSStr(dtKABPRO.Rows(0)("TEXT")).Trim.Substring(I_P1, I_P2).Trim(Chr(13))
                    H_ENDE.Enabled = False
                    B_ENDE.Enabled = False
                Catch ex As Exception
                    H_ENDE.Text = ""
                    H_ENDE.Enabled = True
                    B_ENDE.Enabled = True
                End Try
            Else
                ASKText = ""
                PutItemID(ASKText, "T0", "Im Text des Projektes fehlt im Endetext die Endekennzeichnung [=#Ende-Ende:]!")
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
                Call ASK()
            End If
        End If

        '###################### 1990 NEU 1990 ###################
        '###################### 1990 NEU 1990 ###################
        '###################### 1990 NEU 1990 ###################
        '########################################################

        'Adressen lesen
        Dim BH As String = ""
        Dim PL As String = ""
        Dim BI As String = ""

        ' Address numbers of zero or less are skipped. Each L_LESE_AD call gets the address number
        ' and a role code: BH, PL or BI.
        If iBSInt(dtKABPRO.Rows(0)("BAUHERR1")) > 0 Then
            Call L_LESE_AD(iBSInt(dtKABPRO.Rows(0)("BAUHERR1")), "BH")
        End If

        ' The second client address is read in the PL role only when KZ_RE_LI is not "I".
        If iBSStr(dtKABPRO.Rows(0)("KZ_RE_LI")) <> "I" Then

            If iBSInt(dtKABPRO.Rows(0)("BAUHERR2")) > 0 Then
                Call L_LESE_AD(iBSInt(dtKABPRO.Rows(0)("BAUHERR2")), "PL")
            End If
        End If

        If iBSInt(dtKABPRO.Rows(0)("BIETER")) > 0 Then
            Call L_LESE_AD(iBSInt(dtKABPRO.Rows(0)("BIETER")), "BI")
        End If

        ' With no bidder address, L_LESE_FI is called instead. The two conditions exclude each
        ' other, so exactly one of the two calls runs.
        If iBSInt(dtKABPRO.Rows(0)("BIETER")) = 0 Then
            Call L_LESE_FI()
        End If


        Try
            ' For KZ_RE_LI "L", the BAUHERR and PLANER texts are swapped when PLANER is non-empty.
            ' The column is compared without iBSStr, and any error from that comparison is
            ' swallowed, which leaves the texts unswapped.
            If dtKABPRO.Rows(0)("KZ_RE_LI") = "L" And PLANER.Text <> "" Then
                Dim S_TXT As String = BAUHERR.Text
                BAUHERR.Text = PLANER.Text
                PLANER.Text = S_TXT
            End If
        Catch ex As Exception

        End Try

        Call L_LESE_MW(iBSInt(dtKABPRO.Rows(0)("USTNR")))

        ' Factors of 0 and 1 both show as 1. Any other factor is written as a string with eight
        ' decimals, e.g. 1.25 becomes "1.25000000", with the decimal separator of the current
        ' culture.
        If iBSDec(dtKABPRO.Rows(0)("FAK_EP")) = 1 Or iBSDec(dtKABPRO.Rows(0)("FAK_EP")) = 0 Then
            H_FAK.Value = 1
        Else
            H_FAK.Value = iBSDec(dtKABPRO.Rows(0)("FAK_EP")).ToString("#0.00000000")
        End If

        ' EPAUF_RKA holds the first split cost type separately from the epauf_knr array.
        EPAUF_RKA = iBSStr(dtKABPRO.Rows(0)("EPAUF_KA1")).Trim
        ' epauf_kia_array is passed to every KAS210_LEKA call and then used as the row index into
        ' dtKABKOA_ALLE. The lookup must therefore set it whenever it finds the cost type.
        Dim epauf_kia_array As Integer = 0
        epauf_knr(0) = iBSStr(dtKABPRO.Rows(0)("EPAUF_KA1")).Trim
        epauf_knr(1) = iBSStr(dtKABPRO.Rows(0)("EPAUF_KA2")).Trim
        epauf_knr(2) = iBSStr(dtKABPRO.Rows(0)("EPAUF_KA3")).Trim
        epauf_knr(3) = iBSStr(dtKABPRO.Rows(0)("EPAUF_KA4")).Trim
        epauf_knr(4) = iBSStr(dtKABPRO.Rows(0)("EPAUF_KA5")).Trim
        epauf_knr(5) = iBSStr(dtKABPRO.Rows(0)("EPAUF_KA6")).Trim

        'Kostenartenbezeichnungen lesen
        If epauf_knr(0) = "" Then
            epauf_bez(0) = ""
        Else
            ' DollarStatus -1 after the lookup means the cost type was not found. The messages
            ' count splits from 1, so array index 0 is split '1'. An unknown cost type gets an
            ' empty name and loading continues.
            Call KAS210.KAS210_LEKA("A", epauf_knr(0), epauf_kia_array)
            If DollarStatus = -1 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In der EP Aufteilung '1' des Projektes existiert eine nicht vorhandene Kostenart: " & epauf_knr(0))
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
                Call ASK()
                epauf_bez(0) = ""
            Else
                epauf_bez(0) = iBSStr(dtKABKOA_ALLE.Rows(epauf_kia_array)("KBEZ")).Trim
            End If
        End If

        If epauf_knr(1) = "" Then
            epauf_bez(1) = ""
        Else
            ' Same lookup and warning for split '2', array index 1; the four blocks below follow
            ' it for splits '3' to '6'.
            Call KAS210.KAS210_LEKA("A", epauf_knr(1), epauf_kia_array)
            If DollarStatus = -1 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In der EP Aufteilung '2' des Projektes existiert eine nicht vorhandene Kostenart: " & epauf_knr(1))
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
                Call ASK()
                epauf_bez(1) = ""
            Else
                epauf_bez(1) = iBSStr(dtKABKOA_ALLE.Rows(epauf_kia_array)("KBEZ")).Trim
            End If
        End If

        If epauf_knr(2) = "" Then
            epauf_bez(2) = ""
        Else
            Call KAS210.KAS210_LEKA("A", epauf_knr(2), epauf_kia_array)
            If DollarStatus = -1 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In der EP Aufteilung '3' des Projektes existiert eine nicht vorhandene Kostenart: " & epauf_knr(2))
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
                Call ASK()
                epauf_bez(2) = ""
            Else
                epauf_bez(2) = iBSStr(dtKABKOA_ALLE.Rows(epauf_kia_array)("KBEZ")).Trim
            End If
        End If

        If epauf_knr(3) = "" Then
            epauf_bez(3) = ""
        Else
            Call KAS210.KAS210_LEKA("A", epauf_knr(3), epauf_kia_array)
            If DollarStatus = -1 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In der EP Aufteilung '4' des Projektes existiert eine nicht vorhandene Kostenart: " & epauf_knr(3))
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
                Call ASK()
                epauf_bez(3) = ""
            Else
                epauf_bez(3) = iBSStr(dtKABKOA_ALLE.Rows(epauf_kia_array)("KBEZ")).Trim
            End If
        End If

        If epauf_knr(4) = "" Then
            epauf_bez(4) = ""
        Else
            Call KAS210.KAS210_LEKA("A", epauf_knr(4), epauf_kia_array)
            If DollarStatus = -1 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In der EP Aufteilung '5' des Projektes existiert eine nicht vorhandene Kostenart: " & epauf_knr(4))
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
                Call ASK()
                epauf_bez(4) = ""
            Else
                epauf_bez(4) = iBSStr(dtKABKOA_ALLE.Rows(epauf_kia_array)("KBEZ")).Trim
            End If
        End If

        If epauf_knr(5) = "" Then
            epauf_bez(5) = ""
        Else
            ' The last split, '6', uses array index 5, the upper end of epauf_knr and epauf_bez
            ' used here.
            Call KAS210.KAS210_LEKA("A", epauf_knr(5), epauf_kia_array)
            If DollarStatus = -1 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In der EP Aufteilung '6' des Projektes existiert eine nicht vorhandene Kostenart: " & epauf_knr(5))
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
                Call ASK()
                epauf_bez(5) = ""
            Else
                epauf_bez(5) = iBSStr(dtKABKOA_ALLE.Rows(epauf_kia_array)("KBEZ")).Trim
            End If
        End If

        ' IstKeinAuftrag starts True and becomes False only when the status row has KATEGORIE "A".
        ' It stays True when STATUS is empty or unknown, or when the status read fails.
        IstKeinAuftrag = True
        Try
            ' DD_ART changes only for a non-empty ANGEBOTSART. Any error while setting it is
            ' swallowed and the control keeps its value.
            If iBSStr(dtKABPRO.Rows(0)("ANGEBOTSART")).Trim <> "" Then DD_ART.Value = iBSStr(dtKABPRO.Rows(0)("ANGEBOTSART")).Trim
        Catch ex As Exception

        End Try
        If iBSStr(dtKABPRO.Rows(0)("STATUS")).Trim <> "" Then
            Dim cmdr_stamm As New OdbcCommand
            Try

                cmdr_stamm.Parameters.Clear()
                cmdr_stamm.Connection = cnnPGMKAIBS
                cmdr_stamm.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
                ' The status table is filtered by ST_FIRMA, not by the PR_FIRMA used for the
                ' project tables.
                cmdr_stamm.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
                cmdr_stamm.Parameters.Add("STATUS", OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(0)("STATUS")).Trim
                cmdr_stamm.CommandType = CommandType.Text
                daKASPST.SelectCommand = cmdr_stamm
                ' A new DataTable before Fill ensures Rows(0) can only be the status row read now.
                dtKASPST = New DataTable
                daKASPST.Fill(dtKASPST)
                If dtKASPST.Rows.Count > 0 Then
                    ' ARCHIV "T" only shows the protection warning. Nothing in this method locks
                    ' fields because of it.
                    If iBSStr(dtKASPST.Rows(0)("ARCHIV")).Trim = "T" Then
                        Me.iBS_SetStatusText("")
                        Me.Refresh()

                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Zuschläge und Kosten dieses Projektes sind geschützt [-->Projektstatus]!")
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
                        Call ASK()
                    End If

                    If iBSStr(dtKASPST.Rows(0)("KATEGORIE")).Trim = "A" Then
                        IstKeinAuftrag = False
                    End If

                End If

            Catch ex As Exception
                ' On a status read error, the status text is cleared and the method leaves without
                ' closing the form. KABPRZ and the ELO fields are then not read.
                Me.iBS_SetStatusText("")
                Me.Refresh()
                Dim st As New StackTrace()
                Dim ex1 As Exception = ex
                Dim modal As Boolean = False
                Dim Mensge As String = ""
                Dim frm As New Fehlermeldung(st, ex1, modal, Mensge)
                Exit Sub
            Finally
                cmdr_stamm.Dispose()
            End Try
        End If

        Dim cmd_kabprz As New OdbcCommand
        cmd_kabprz.Parameters.Clear()

        Try
            With cmd_kabprz
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                ' Here PROJEKT_NR is used without the BAR_Global prefix that the header query
                ' uses.
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .CommandType = CommandType.Text
            End With
            daKABPRZ.SelectCommand = cmd_kabprz
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
            ' Without a KABPRZ row the method ends here. ad_text4/5, the ELO fields and the second
            ' H_FAK assignment are left untouched.
            If dtKABPRZ.Rows.Count = 0 Then

                Me.iBS_SetStatusText("")
                Me.Refresh()
                Exit Sub
            End If

            'HIER LESEN Jetzt DIE ZUSTÄZLICHEN AD-TEXTE4 und AD_TEXT5

            ad_text4 = iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "AD_TEXT4")).Trim
            ' DATEN is read as keyed items through GetItemID. This method uses the keys AD_TEXT4,
            ' AD_TEXT5, ELO_KUBEZ1 and ELO_ID.
            ad_text5 = iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "AD_TEXT5")).Trim

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ex1 As Exception = ex
            Dim modal As Boolean = False
            Dim Mensge As String = ""
            Dim frm As New Fehlermeldung(st, ex1, modal, Mensge)
            ' An error here leaves the method without clearing the status text or closing the
            ' form.
            Exit Sub
        Finally
            If cmd_kabprz IsNot Nothing Then
                cmd_kabprz.Dispose()
            End If
        End Try

        'HIER LESEN jetzt DIE ZUSÄTZlICHEN ELO-TEXTE
        ELO_KUBEZ1 = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
        ' ELO_KUBEZ1 comes from the header's customer line, while ELO_KUBEZR comes from the item
        ' stored under the ELO_KUBEZ1 key in DATEN, so the two can differ.
        ELO_KUBEZR = iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "ELO_KUBEZ1")).Trim
        ELO_ID = iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "ELO_ID")).Trim

        ' Same rule as the earlier factor assignment. It is reached only when a KABPRZ row was
        ' found.
        If iBSDec(dtKABPRO.Rows(0)("FAK_EP")) = 1 Or iBSDec(dtKABPRO.Rows(0)("FAK_EP")) = 0 Then
            H_FAK.Value = 1
        Else
            H_FAK.Value = iBSDec(dtKABPRO.Rows(0)("FAK_EP")).ToString("#0.00000000")
        End If

        ' Normal end of the load: the status text set at the start is cleared and the form
        ' repainted.
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub


#End Region

#End Region

End Class
