' Loads the position named by OZAktuell and fills the measurement form with it. L_ANZ_OZ reads the
' KABPOS row, shows its short and long text (as RTF or plain text), shows or hides the quantity
' fields, then calls L_LESE_ME, L_ME_ANZ and L_AUF_MIT and copies the current keys into
' X_KABFO310. It also reads an optional note from KABPON. For a position that is not a stage, and
' only when the project's AUTOBLATT flag and BlattScharfMachen are both set, it adds the next free
' measurement sheet to KABMEK and selects it. If the position cannot be loaded, DollarStatus is
' left at -1.
Imports CYLARIA.ENTW.iBS.WIN.Style
Imports CYLARIA.ENTW.iBS.Constant
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports Infragistics.Shared
Imports GL.GLModule
Imports GL.UFModule

Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Erstellt Zeichnung Metrik
    '-----------------------------------
    '-----------------------------------
    '-----------------------------------
    '-----------------------------------
    '-----------------------------------
    '-----------------------------------
    '-----------------------------------
    '-----------------------------------
    '-----------------------------------

    Public Sub L_ANZ_OZ()
        '##############################################################################
        ' Speichern des alten und lesen des neuen Datensatzes
        '##############################################################################
        If OZAktuell = "" Then Exit Sub
        '------------------------------------
        SPLITTER_HMI.Panel2.Enabled = True                                              ' ! neu !
        ' Enabling the panel and MEANZ comes before the empty-OZ check is passed, so nothing is
        ' enabled when there is no current position.
        MEANZ.Enabled = True                                              ' ! neu !
        '------------------------------------
        POSITION_REF = OZAktuell
        '------------------------------------
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' All three picture buttons start disabled; only the GRAFIK check near the end enables the
        ' ones that fit the loaded row.
        PIBOX_NEU.Enabled = False
        PIBOX_ANZ.Enabled = False
        PIBOX_LOE.Enabled = False
        '------------------------------------
        DollarStatus = 0
        ' Runs before the query; G_DROZ is later used in the messages, and G_ST5 through G_IND are
        ' copied into the H_ fields.
        KAS113.KAS113_LSHIFT(OZAktuell, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        Using cmd As New OdbcCommand
            cmd.Parameters.Clear()
            Try
                cmd.Connection = cnnPGMKAIBS
                ' ODBC binds the ? placeholders by position, so the parameters must be added in
                ' the same order: FIRMA, PROJEKT, OZ.
                cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmd.Parameters.Add("OZ", OdbcType.Char).Value = OZAktuell
                cmd.CommandType = CommandType.Text
                daKABPOS1.SelectCommand = cmd
                ' A fresh DataTable on each call keeps rows from the previously shown position out
                ' of dtKABPOS1, which later code reads at row 0.
                dtKABPOS1 = New DataTable
                daKABPOS1.Fill(dtKABPOS1)
                If dtKABPOS1.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Position '" & G_DROZ & "' ist nicht vorhanden!")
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
                    ' DollarStatus is 0 while the message box is shown and set to -1 afterwards,
                    ' so this call ends with -1 instead of the 0 set at the start.
                    ASK()
                    DollarStatus = -1
                    Exit Sub
                End If
                ' KURZ keeps the text's line breaks, while KURZ1 gets each CRLF replaced by a
                ' space, so "A" CRLF "B" becomes "A B".
                KURZ.Value = iBSStr(dtKABPOS1.Rows(0)("TEXT")).Trim
                KURZ1.Value = iBSStr(dtKABPOS1.Rows(0)("TEXT")).Trim.Replace(vbCrLf, " ")
                H_ST5.Value = G_ST5
                H_ST4.Value = G_ST4
                H_ST3.Value = G_ST3
                H_ST2.Value = G_ST2
                H_ST1.Value = G_ST1
                H_POS.Value = G_POS
                H_IND.Value = G_IND
                '                                    ------------------------------------
                '                                    ' Aktivierung des Language-Boxes
                '                                    ------------------------------------

                '------------------------------------
                If RTF_AKTIV Then
                    Dim rtf_fsize As String = "fs" & RTF_CPI * 2
                    RTF_LANG.Show()
                    ' The RTF box takes the size of LANG and replaces it on screen, so both
                    ' layouts use the same area.
                    RTF_LANG.Height = LANG.Height
                    RTF_LANG.Width = LANG.Width
                    LANG.Hide()
                    '------------------------------------
                    Try
                        ' An RTF_LANG value is preferred; when it is empty or reading it throws,
                        ' the plain LANG text is shown instead, and a blank LANG gives an empty
                        ' box.
                        If dtKABPOS1.Rows(0)("RTF_LANG") = Nothing Then
                            If iBSStr(dtKABPOS1.Rows(0)("LANG")).Trim = "" Then
                                RTF_LANG.Text = ""
                            Else
                                RTF_LANG.Text = iBSStr(dtKABPOS1.Rows(0)("LANG")).Trim
                            End If
                        Else
                            RTF_LANG.Rtf = dtKABPOS1.Rows(0)("RTF_LANG")
                        End If
                    Catch ex As Exception
                        If iBSStr(dtKABPOS1.Rows(0)("LANG")).Trim = "" Then
                            RTF_LANG.Text = ""
                        Else
                            RTF_LANG.Text = iBSStr(dtKABPOS1.Rows(0)("LANG")).Trim
                        End If
                    End Try
                    '                                    else of rtf_aktiv
                Else
                    RTF_LANG.Hide()
                    LANG.Value = iBSStr(dtKABPOS1.Rows(0)("LANG")).Trim
                End If
                '------------------------------------
                If iBSBool(dtKABPOS1.Rows(0)("KZ_STUFE")) Then
                    ' A stage row (KZ_STUFE true) has no unit, quantity or price, so those fields
                    ' are hidden and H_ME is cleared.
                    H_ME.Value = ""
                    LV_MENGE.Visible = False
                    BL_MENGE.Visible = False
                    GS_MENGE.Visible = False
                    EP_FAK.Visible = False
                    TP.Visible = False
                    GP.Visible = False
                Else
                    H_ME.Value = iBSStr(dtKABPOS1.Rows(0)("DIM")).Trim
                    ' Formatted with three decimals and group separators of the current culture,
                    ' e.g. 1234.5 becomes 1,234.500 under an English culture; EP_FAK below uses
                    ' two decimals.
                    LV_MENGE.Value = iBSDec(dtKABPOS1.Rows(0)("LV_MENGE")).ToString("###,###,##0.000")
                    LV_MENGE.Visible = True
                    BL_MENGE.Visible = True
                    GS_MENGE.Visible = True
                    EP_FAK.Value = iBSDec(dtKABPOS1.Rows(0)("EP_FAK")).ToString("###,###,##0.00")
                    EP_FAK.Visible = True
                    TP.Visible = True
                    GP.Visible = True
                End If
            Catch ex As Exception
                ASKText = ""
                ' Any exception in the loading block lands here and shows an error box (BI "F"),
                ' unlike the warning box (BI "W") used for a missing row.
                PutItemID(ASKText, "T0", "Position/Stufe " & G_DROZ & " nicht gefunden [Fehlstufe?]!")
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
                ' Without a loaded row nothing below can be shown; the call ends as for a missing item.
                If dtKABPOS1.Rows.Count = 0 Then
                    DollarStatus = -1
                    Exit Sub
                End If
            End Try
        End Using
        '------------------------------------ HIER OK
        L_LESE_ME()
        '##############################################################################
        ' KALKSTAND 
        '##############################################################################
        L_ME_ANZ()

        '------------------------------------
        ' 2013-08-03
        ' erweiterung um bereichsziffern: ZiffernVerwaltung 220 KABAL XML
        '------------------------------------
        If tsm_ANZ_LT.Checked Then
            Try
                ' Runs only when the tsm_ANZ_LT menu item is checked; any exception it throws is
                ' ignored so the rest of the display still runs.
                X_KABAL220.KABAL220_ANZ()
            Catch ex As Exception
            End Try
        End If

        ' Clicks F11 in code, running its Click handler, only when B_ADRESSE shows LB_Adresse and
        ' BglA is False.
        If B_ADRESSE.Text = LB_Adresse And Not BglA Then F11.PerformClick()
        ' UEBERGABE ---------------------------------
        Try
            ' Hands the current sheet, OZ, address and index over to X_KABFO310; any failure here
            ' is ignored and does not stop the display.
            X_KABFO310.Text = G_DROZ & " " & KURZ.Value
            X_KABFO310.KABME310_BLATT = BLATT.Value
            X_KABFO310.KABME310_OZ = OZAktuell
            X_KABFO310.KABME310_NAKO = nako
            X_KABFO310.KABME310_ADRBER = AdressBereich
            X_KABFO310.KABME310_ADRESSE = ADRESSE.Value
            X_KABFO310.KABME310_IX = tst_IX.Text
            If tsm_KTR.Checked = True And DD_KTR.Visible = True Then
                Try
                    ' Only the part before the first "·" is passed on, e.g. "4711 · Werkstatt"
                    ' yields "4711"; without a separator the whole trimmed text is used.
                    Dim wrk_ktr_split() As String = DD_KTR.Text.Split("·")
                    X_KABFO310.KABME310_KTR = iBSStr(wrk_ktr_split(0)).Trim
                Catch ex As Exception
                    X_KABFO310.KABME310_KTR = ""
                End Try
            Else
                X_KABFO310.KABME310_KTR = ""
            End If
        Catch ex As Exception
        End Try
        '------------------------------------
        '                         Existiert da ein Bild ????? -----------------------
        If iBSStr(dtKABPOS1.Rows(0)("GRAFIK")).Trim = "" Then
            ' Without a stored graphic only "new" is offered; with one, only "show" is enabled.
            PIBOX_NEU.Enabled = True
        Else
            PIBOX_NEU.Enabled = False
            PIBOX_ANZ.Enabled = True
            PIBOX_LOE.Enabled = False
        End If
        '------------------------------------
        L_AUF_MIT()
        '------------------------------------------------------------------------------------
        ' 2012-04-13
        ' neu notizzusatz
        '------------------------------------------------------------------------------------
        Try
            ' The note lookup uses the same three keys as the KABPOS query; any error leaves the
            ' note display as it was.
            Using CMDXL As New OdbcCommand
                Try
                    CMDXL.Connection = cnnPGMKAIBS
                    CMDXL.CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    CMDXL.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    CMDXL.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    CMDXL.Parameters.Add("OZ", OdbcType.Char).Value = OZAktuell
                    CMDXL.CommandType = CommandType.Text
                    daKABPON.SelectCommand = CMDXL
                    dtKABPON = New DataTable
                    daKABPON.Fill(dtKABPON)
                    If dtKABPON.Rows.Count = 0 Then
                        ' With no note row or an empty note, KURZ fills the area alone.
                        KURZ.Dock = DockStyle.Fill
                        NOTIZ.Visible = False
                    Else
                        If iBSStr(dtKABPON.Rows(0)("NOTIZ")).Trim = "" Then
                            KURZ.Dock = DockStyle.Fill
                            NOTIZ.Visible = False
                        Else
                            NOTIZ.Visible = True
                            ' With a note, KURZ and NOTIZ each take half of SPLITTER_HL2's width,
                            ' e.g. 800 gives 400 each, and NOTIZ takes KURZ's height.
                            KURZ.Width = SPLITTER_HL2.Width / 2
                            NOTIZ.Width = SPLITTER_HL2.Width / 2
                            NOTIZ.Height = KURZ.Height
                            NOTIZ.Value = iBSStr(dtKABPON.Rows(0)("NOTIZ")).Trim
                        End If
                    End If
                Catch ex As Exception
                End Try
            End Using
        Catch ex As Exception
        End Try
        '------------------------------------------------------
        If iBSBool(dtKABPOS1.Rows(0)("KZ_STUFE")) Then Exit Sub


        ' Reads the project's AUTOBLATT flag from row 0 of dtKABPRO; the sheet creation below runs
        ' only for non-stage positions of projects with this flag.
        Dim neuesblatt As Boolean = iBSBool(dtKABPRO.Rows(0)("AUTOBLATT"))
        ' 2020-31-10
        If Not neuesblatt Then Exit Sub
        '--------------------------------------
        If BlattScharfMachen Then
            '##############################################################################
            ' scharfes schreiben, wenn es noch nie verwendet wurde
            '##############################################################################
            BlattScharfMachen = False
            ' LETZTESBLATT starts at 0 and keeps that value when the query fails or every BLATT
            ' value is blank, giving "00000".
            Dim FNR_NR As String = ""
            Dim LETZTESBLATT As Integer = 0
            Using cmd As New OdbcCommand
                Try
                    cmd.Connection = cnnPGMKAIBS
                    ' Sorting BLATT descending puts the highest sheet first; with five-digit
                    ' zero-padded values, text order matches numeric order.
                    cmd.CommandText = "SELECT BLATT FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY BLATT DESC"
                    cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    cmd.Parameters.Add("OZ", OdbcType.Char).Value = OZAktuell
                    cmd.CommandType = CommandType.Text
                    daKABMED.SelectCommand = cmd
                    dtKABMED = New DataTable
                    dtKABMED.Clear()
                    daKABMED.Fill(dtKABMED)
                    ' No sheet yet gives 1; otherwise the first non-blank BLATT plus one is used,
                    ' e.g. "00007" gives 8.
                    If dtKABMED.Rows.Count = 0 Then
                        LETZTESBLATT = 1
                    Else
                        For i As Integer = 0 To dtKABMED.Rows.Count - 1
                            If iBSStr(dtKABMED.Rows(i)("BLATT")).Trim = "" Then
                                Continue For
                            Else
                                LETZTESBLATT = iBSInt(dtKABMED.Rows(i)("BLATT")) + 1
                                Exit For
                            End If
                        Next
                    End If
                Catch ex As Exception
                End Try
            End Using
            ' Pads to five digits, e.g. 8 becomes "00008", the same form the descending sort
            ' relies on.
            FNR_NR = LETZTESBLATT.ToString("00000")
            '-------------------------------
            Dim NEU As DataRow = dtKABMEK.NewRow
            Try
                NEU.Item("FIRMA") = PR_FIRMA
                NEU.Item("PROJEKT") = PROJEKT_NR
                NEU.Item("BLATT") = FNR_NR
                NEU.Item("BLATT_ART") = "M"
                NEU.Item("AKTIV_KZ") = iBSDBBool(True)
                NEU.Item("TEXT_01") = ""
                NEU.Item("DATUM_ERF") = Date.Today
                NEU.Item("FA_MENGE") = iBSDBBool(True)
                NEU.Item("LV_MENGE") = iBSDBBool(False)
                NEU.Item("GS_MENGE") = iBSDBBool(False)
                NEU.Item("VA_MENGE") = iBSDBBool(False)
                NEU.Item("GL_MENGE") = iBSDBBool(False)
                NEU.Item("AU_MENGE") = iBSDBBool(False)
                Try
                    ' KTRA is filled only when the cost carrier dropdown is in use; an empty first
                    ' part is stored as "".
                    If tsm_KTR.Checked = True And DD_KTR.Visible = True Then
                        Dim wrk_ktr_split() As String = DD_KTR.Text.Split("·")
                        If iBSStr(wrk_ktr_split(0)).Trim = "" Then
                            NEU.Item("KTRA") = ""
                        Else
                            NEU.Item("KTRA") = iBSStr(wrk_ktr_split(0)).Trim
                        End If
                    End If
                Catch ex As Exception
                End Try
                dtKABMEK.Rows.Add(NEU)
                Try
                    ' Update writes the added row through daKABMEK; a failure here is ignored and
                    ' the sheet is still selected below.
                    daKABMEK.Update(dtKABMEK)
                Catch ex As Exception
                End Try
            Catch ex As Exception
                ' Any other error while building the row is passed, with the stack trace, to
                ' Fehlermeldung, and the method ends without reloading sheets.
                Dim ST As New StackTrace
                Dim FM As New Fehlermeldung(ST, ex, False, "")
                Exit Sub
            Finally
            End Try
            ' The sheet list is reloaded before BLATT is set to the new number, and FNR is cleared
            ' for the new sheet.
            L_HOLE_BL()
            BLATT.Value = FNR_NR
            FNR.Value = ""
        End If

    End Sub

End Class
