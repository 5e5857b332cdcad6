' Restores this form's saved view settings for the current user, then loads the project the form
' works on. L_HOLE_VG reads a KAVOR row keyed by the form Name and BENUTZER. On the first run it
' creates and saves a default row. It then unpacks that row's DRVOR item string with GetItemID
' into menu check states, window size and position, and the counters dranz_zh, ozanz_zh and
' maanz_bi. Next it reads the KABPRO row for PR_FIRMA and PROJEKT_NR, shows it in A_PROJEKT and
' fills the G_OZ* fields; if the project is missing it shows a message and ends the form through
' L_ENDE. Last, a project with a STATUS has its KASPST row read, and an ARCHIV flag of T produces
' a notice.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABPS115
    Inherits iBSForm

#Region "Globale Deklarationen"

#End Region

#Region "Subs"
    ''' <summary>
    ''' Runs as three guarded stages: settings, project, status. A failure in the settings stage is
    ''' reported through Fehlermeldung and returns before the project is read. A failure or missing
    ''' row in the project stage also closes the form via L_ENDE. The status stage only reports.
    ''' </summary>
    Sub L_HOLE_VG()
        Dim cmdVorgabe As New OdbcCommand
        cmdVorgabe.Parameters.Clear()
        Dim INI As String

        Try
            cmdVorgabe.Connection = cnnPGMKAIBS
            ' Name is the form's own name, so each form and user pair has its own settings row;
            ' only the first returned row is used below.
            cmdVorgabe.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdVorgabe.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            cmdVorgabe.Parameters.Add("BENUTZER", OdbcType.Char).Value = BENUTZER
            cmdVorgabe.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdVorgabe
            ' Clearing first keeps rows from an earlier call out of the table, so Rows(0) is the
            ' row just read.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives its commands from the select command assigned above, so
            ' SelectCommand must be set before this; passing True names the parameters after the
            ' source columns.
            Dim cmbKA_VOR As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmbKA_VOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmbKA_VOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmbKA_VOR.GetDeleteCommand(True)
            ' INI starts empty so that, on a first run, the default items below make up the whole
            ' string.
            INI = ""
            ' First run for this form and user: the defaults are written and saved at once with
            ' Update, so the next call takes the Else branch. Keys not written here, such as
            ' tsm_SCHRIST, EIGENE_PREISE, BIEUEB, ME_X, ME_Y, X_POS and Y_POS, come back empty and
            ' fall to the empty-value branches below.
            If dtKAVOR.Rows.Count = 0 Then
                Dim NewRow As DataRow = dtKAVOR.NewRow
                PutItemID(INI, "tsm_TT", "T")
                PutItemID(INI, "TLB", "U")    'TeileListe
                PutItemID(INI, "ANZ_IB", "T")
                PutItemID(INI, "GRAD", "8")
                PutItemID(INI, "DRANZ_ZH", "25")
                PutItemID(INI, "PDF_QUER", "F")
                PutItemID(INI, "SCHWARZ_WEISS", "F")
                PutItemID(INI, "KZ_HOCH", "K")
                PutItemID(INI, "KZ_TIEF", "K")
                PutItemID(INI, "FEHL_PREIS", "H")
                PutItemID(INI, "EXART_EXCEL", "T")
                PutItemID(INI, "EXART_PDF", "F")
                PutItemID(INI, "KA_UEB", "2")   'VG KA UEB
                PutItemID(INI, "BIEANZ", "T") 'normale DruckAnzeige
                PutItemID(INI, "MAANZ_BI", "6") ' Margin
                PutItemID(INI, "OZANZ_ZH", "55")
                PutItemID(INI, "FAUTO", "T") 'Formular sofort drucken
                PutItemID(INI, "MERKER_MAX", "T")
                NewRow.Item("DRVOR") = INI
                NewRow.Item("PROGRAMM") = Name
                NewRow.Item("BENUTZER") = BENUTZER
                dtKAVOR.Rows.Add(NewRow)
                daKAVOR.Update(dtKAVOR)
            Else
                ' Only the first row counts if several match.
                INI = dtKAVOR.Rows(0).Item("DRVOR")
            End If


            ' For TLB, empty or U checks tsm_TLB_U, and 40, 30, 20 and 10 check their own items.
            ' Any other value, for example 5, checks tsm_TLB_0. Only the matching item is set; the
            ' others are left as they were.
            If iBSStr(GetItemID(INI, "TLB")) = "" Then
                tsm_TLB_U.Checked = True
            Else
                If iBSStr(GetItemID(INI, "TLB")) = "40" Then
                    tsm_TLB_40.Checked = True
                Else
                    If iBSStr(GetItemID(INI, "TLB")) = "30" Then
                        tsm_TLB_30.Checked = True
                    Else
                        If iBSStr(GetItemID(INI, "TLB")) = "20" Then
                            tsm_TLB_20.Checked = True
                        Else
                            If iBSStr(GetItemID(INI, "TLB")) = "10" Then
                                tsm_TLB_10.Checked = True
                            Else
                                If iBSStr(GetItemID(INI, "TLB")) = "U" Then
                                    tsm_TLB_U.Checked = True
                                Else
                                    tsm_TLB_0.Checked = True
                                End If
                            End If
                        End If
                    End If
                End If

            End If

            ' Only T turns tsm_SCHRIST on, and only in that case is L_SCHRIST called.
            If iBSStr(GetItemID(INI, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(INI, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            ' tsm_TT, ANZ_IB and EXART_EXCEL below treat an empty value like T, so they are on
            ' unless the stored value is something else, such as F.
            If iBSStr(GetItemID(INI, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(INI, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(INI, "ANZ_IB")) = "" Then
                tsm_ANZ_IB.Checked = True
            Else
                If iBSStr(GetItemID(INI, "ANZ_IB")) = "T" Then
                    tsm_ANZ_IB.Checked = True
                Else
                    tsm_ANZ_IB.Checked = False
                End If
            End If

            If iBSStr(GetItemID(INI, "MERKER_MAX")) = "T" Then
                PutItemID(INI, "MERKER_MAX", "T")
            End If


            ' MERKER_MAX T maximizes the form; any other value, empty included, restores the saved
            ' size and position.
            If iBSStr(GetItemID(INI, "MERKER_MAX")) = "T" Then
                WindowState = FormWindowState.Maximized
            Else
                Dim myForm_x_size, myForm_y_size As Integer
                ' 1280 by 1024 is the fallback size when ME_X or ME_Y is below 200 or cannot be
                ' read; a stored width of 150 therefore becomes 1280.
                myForm_x_size = 1280
                myForm_y_size = 1024
                Try
                    myForm_x_size = iBSInt(GetItemID(INI, "ME_X"))
                    myForm_y_size = iBSInt(GetItemID(INI, "ME_Y"))
                    If myForm_x_size < 200 Then myForm_x_size = 1280
                    If myForm_y_size < 200 Then myForm_y_size = 1024
                Catch ex As Exception
                    myForm_x_size = 1280
                    myForm_y_size = 1024
                End Try


                ' x_pos and y_pos are fields, not locals, and SetDesktopBounds reads them again
                ' below.
                x_pos = iBSInt(GetItemID(INI, "X_POS"))
                y_pos = iBSInt(GetItemID(INI, "Y_POS"))

                Dim screens As Screen() = Screen.AllScreens
                Dim passt As Boolean
                Dim alleMonitore As String
                passt = False
                alleMonitore = ""

                Dim myHeight As Integer
                Dim myWidth As Integer
                ' A position counts as off-screen when it lies beyond the right or bottom edge of
                ' every monitor, each measured from its own origin. With two 1920-wide monitors
                ' side by side, X_POS 2000 passes the check.
                For Each Monitor As Screen In screens
                    alleMonitore = alleMonitore & Monitor.DeviceName
                    myWidth = Monitor.Bounds.Width
                    myHeight = Monitor.Bounds.Height

                    If x_pos <= Monitor.Bounds.Left + myWidth AndAlso y_pos <= Monitor.Bounds.Top + myHeight Then
                        passt = True
                        Exit For
                    End If
                Next
                ' When no monitor holds the saved position, tsm_NORM is clicked in code with
                ' StartMerker set to False for that click and back to True afterwards.
                If passt = False Then
                    StartMerker = False
                    tsm_NORM.PerformClick()
                    StartMerker = True
                End If
                ' Uses x_pos and y_pos as they stand after any tsm_NORM click above, together with
                ' the size already checked against the 200 minimum.
                SetDesktopBounds(x_pos, y_pos, myForm_x_size, myForm_y_size)
            End If

            ' An empty MERKER_MAX has already gone through the size-and-position branch above, so
            ' the form first gets its bounds and is then maximized.
            If iBSStr(GetItemID(INI, "MERKER_MAX")) = "" Then
                WindowState = FormWindowState.Maximized
            End If

            ' A value of 0 falls back to 25; any other number, negatives included, is kept.
            dranz_zh = iBSInt(GetItemID(INI, "DRANZ_ZH"))
            If dranz_zh = 0 Then dranz_zh = 25

            ' PDF_QUER, and SCHWARZ_WEISS and EXART_PDF further down, are on only for T; empty or
            ' any other value leaves them off.
            If iBSStr(GetItemID(INI, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(INI, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' GRAD 9 to 12 check their own items; 8, empty or any other value, for example 14,
            ' checks tsm_08.
            If iBSStr(GetItemID(INI, "GRAD")) = "9" Then
                tsm_09.Checked = True
            Else
                If iBSStr(GetItemID(INI, "GRAD")) = "10" Then
                    tsm_10.Checked = True
                Else
                    If iBSStr(GetItemID(INI, "GRAD")) = "11" Then
                        tsm_11.Checked = True
                    Else
                        If iBSStr(GetItemID(INI, "GRAD")) = "12" Then
                            tsm_12.Checked = True
                        Else
                            tsm_08.Checked = True
                        End If
                    End If
                End If
            End If


            If iBSStr(GetItemID(INI, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If iBSStr(GetItemID(INI, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            If iBSStr(GetItemID(INI, "KZ_HOCH")) = "" Then
                tsm_KZ_HOCH_K.Checked = True
            Else
                If iBSStr(GetItemID(INI, "KZ_HOCH")) = "B" Then
                    tsm_KZ_HOCH_B.Checked = True
                Else
                    If iBSStr(GetItemID(INI, "KZ_HOCH")) = "I" Then
                        tsm_KZ_HOCH_I.Checked = True
                    Else
                        If iBSStr(GetItemID(INI, "KZ_HOCH")) = "P" Then
                            tsm_KZ_HOCH_P.Checked = True
                        Else
                            tsm_KZ_HOCH_K.Checked = True
                        End If
                    End If
                End If
            End If


            If iBSStr(GetItemID(INI, "KZ_TIEF")) = "" Then
                tsm_KZ_TIEF_K.Checked = True
            Else
                If iBSStr(GetItemID(INI, "KZ_TIEF")) = "B" Then
                    tsm_KZ_TIEF_B.Checked = True
                Else
                    If iBSStr(GetItemID(INI, "KZ_TIEF")) = "I" Then
                        tsm_KZ_TIEF_I.Checked = True
                    Else
                        If iBSStr(GetItemID(INI, "KZ_TIEF")) = "M" Then
                            tsm_KZ_TIEF_M.Checked = True
                        Else
                            tsm_KZ_TIEF_K.Checked = True
                        End If
                    End If
                End If
            End If

            ' Only an empty FEHL_PREIS clears the other three items explicitly. For H, M or T just
            ' the matching item is checked, and any other value, for example X, checks
            ' tsm_FP_NEIN.
            If iBSStr(GetItemID(INI, "FEHL_PREIS")) = "" Then
                tsm_FP_HOCH.Checked = True
                tsm_FP_MITT.Checked = False
                tsm_FP_TIEF.Checked = False
                tsm_FP_NEIN.Checked = False
            Else
                If iBSStr(GetItemID(INI, "FEHL_PREIS")) = "H" Then
                    tsm_FP_HOCH.Checked = True
                Else
                    If iBSStr(GetItemID(INI, "FEHL_PREIS")) = "M" Then
                        tsm_FP_MITT.Checked = True
                    Else
                        If iBSStr(GetItemID(INI, "FEHL_PREIS")) = "T" Then
                            tsm_FP_TIEF.Checked = True
                        Else
                            tsm_FP_NEIN.Checked = True
                        End If
                    End If
                End If
            End If

            ' EIGENE_PREISE is not in the default string, so a new settings row takes the empty
            ' branch and checks tsm_EP_EP. E, L, M and K select their own items, and any other
            ' value also falls back to tsm_EP_EP.
            If iBSStr(GetItemID(INI, "EIGENE_PREISE")) = "" Then
                tsm_EP_EP.Checked = True
                tsm_EP_LO.Checked = False
                tsm_EP_MA.Checked = False
                tsm_EP_KO.Checked = False
            Else
                If iBSStr(GetItemID(INI, "EIGENE_PREISE")) = "E" Then
                    tsm_EP_EP.Checked = True
                Else
                    If iBSStr(GetItemID(INI, "EIGENE_PREISE")) = "L" Then
                        tsm_EP_LO.Checked = True
                    Else
                        If iBSStr(GetItemID(INI, "EIGENE_PREISE")) = "M" Then
                            tsm_EP_MA.Checked = True
                        Else
                            If iBSStr(GetItemID(INI, "EIGENE_PREISE")) = "K" Then
                                tsm_EP_KO.Checked = True
                            Else
                                tsm_EP_EP.Checked = True
                            End If
                        End If
                    End If
                End If
            End If


            If iBSStr(GetItemID(INI, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(GetItemID(INI, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(INI, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(INI, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            ' FAUTO, BIEANZ and BIEUEB are off only for F; empty or any other value turns them on.
            If iBSStr(GetItemID(INI, "FAUTO")) = "" Then
                tsm_FAUTO.Checked = True
            Else
                If iBSStr(GetItemID(INI, "FAUTO")) = "F" Then
                    tsm_FAUTO.Checked = False
                Else
                    tsm_FAUTO.Checked = True
                End If
            End If

            If iBSStr(GetItemID(INI, "BIEANZ")) = "" Then
                tsm_BIEANZ.Checked = True
            Else
                If iBSStr(GetItemID(INI, "BIEANZ")) = "F" Then
                    tsm_BIEANZ.Checked = False
                Else
                    tsm_BIEANZ.Checked = True
                End If
            End If


            If iBSStr(GetItemID(INI, "BIEUEB")) = "" Then
                tsm_BIEUEB.Checked = True
            Else
                If iBSStr(GetItemID(INI, "BIEUEB")) = "F" Then
                    tsm_BIEUEB.Checked = False
                Else
                    tsm_BIEUEB.Checked = True
                End If
            End If

            ' KA_UEB shows 2 when the key is empty; a stored value is trimmed before display.
            If iBSStr(GetItemID(INI, "KA_UEB")) = "" Then
                KA_UEB.Text = "2"
            Else
                KA_UEB.Text = iBSStr(GetItemID(INI, "KA_UEB")).Trim
            End If

            ' A value of 0 becomes 55 before L_OZANZ_FONT runs, so that method sees the final
            ' ozanz_zh.
            ozanz_zh = iBSInt(GetItemID(INI, "OZANZ_ZH"))
            If ozanz_zh = 0 Then ozanz_zh = 55
            L_OZANZ_FONT()

            ' Values below 4, 0 included, become 6. The number reaches tsm_BIANZ through VB's
            ' implicit conversion to text.
            maanz_bi = iBSInt(GetItemID(INI, "MAANZ_BI"))
            If maanz_bi < 4 Then maanz_bi = 6
            tsm_BIANZ.Text = maanz_bi

        Catch ex As Exception
            ' Errors here go to Fehlermeldung with the current stack trace. Exit Sub skips the
            ' project stage, and the Finally block still disposes the command.
            Dim myST As New StackTrace
            Dim nErrReturn As New Fehlermeldung(myST, ex, False, "")
            Exit Sub
        Finally
            If cmdVorgabe IsNot Nothing Then cmdVorgabe.Dispose()
        End Try


        Dim cmd_KABPRO As New OdbcCommand
        Try
            cmd_KABPRO.Connection = cnnPGMKAIBS
            cmd_KABPRO.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd_KABPRO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd_KABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
            cmd_KABPRO.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd_KABPRO
            ' Rows(0) of this table is the project row used for display, for the digit settings
            ' and for the status check after this Try block.
            daKABPRO.Fill(dtKABPRO)

            ' Missing project: a one-button message is shown through ASK, then L_ENDE closes the
            ' form and nothing further is loaded.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                ' The message text takes the project from dtKAUSER.Rows(0), not from PROJEKT_NR,
                ' so dtKAUSER must hold at least one row at this point.
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                ' ASKText lists text lines T0 to T5 and button captions B0 to B5, plus BI; here
                ' only T0 and B0 carry text.
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F")
                ' DollarStatus is reset to 0 right before ASK on both message paths in this
                ' method.
                DollarStatus = 0
                ASK()
                L_ENDE()
                Exit Sub
            End If

            Dim PR_NR As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim KUBEZ1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim KUBEZ2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim KUBEZ3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            A_PROJEKT.Appearance.ForeColor = FARBE_WIF_V
            A_PROJEKT.Appearance.BackColor = FARBE_WIF_H
            ' The label shows the KUBEZ parts up to the last filled one. With NUMMER 4711, KUBEZ1
            ' Nord, KUBEZ2 empty and KUBEZ3 Halle it reads "4711 - Nord -  - Halle". With KUBEZ3
            ' also empty it shrinks to "4711 - Nord".
            If KUBEZ3 <> "" Then
                A_PROJEKT.Text = PR_NR & " - " & KUBEZ1 & " - " & KUBEZ2 & " - " & KUBEZ3
            Else
                If KUBEZ2 <> "" Then
                    A_PROJEKT.Text = PR_NR & " - " & KUBEZ1 & " - " & KUBEZ2
                Else
                    A_PROJEKT.Text = PR_NR & " - " & KUBEZ1
                End If
            End If


            ' Copies the project's OZ_*_STELLEN columns into the G_OZ* fields as integers.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        Catch ex As Exception
            ' Any failure while reading the project is reported and also ends the form through
            ' L_ENDE.
            Dim myST As New StackTrace
            Dim nErrReturn As New Fehlermeldung(myST, ex, False, "")
            L_ENDE()
            Exit Sub
        Finally
            If cmd_KABPRO IsNot Nothing Then cmd_KABPRO.Dispose()
        End Try

        ' Reached only when the project row exists, since the other outcomes of the block above
        ' all exit; an empty STATUS skips the status lookup.
        If iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim <> "" Then
            Dim cmd_KASPST As New OdbcCommand
            Try
                cmd_KASPST.Parameters.Clear()
                cmd_KASPST.Connection = cnnPGMKAIBS
                cmd_KASPST.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
                ' The status table is keyed by ST_FIRMA, not PR_FIRMA.
                cmd_KASPST.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
                cmd_KASPST.Parameters.Add("STATUS", OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim
                cmd_KASPST.CommandType = CommandType.Text
                daKASPST.SelectCommand = cmd_KASPST
                ' A fresh table on each call means Rows(0) can only be the status just read.
                dtKASPST = New DataTable
                daKASPST.Fill(dtKASPST)
                If dtKASPST.Rows.Count > 0 Then
                    ' ARCHIV T only shows a notice with BI set to I; loading continues and the
                    ' form stays open.
                    If iBSStr(dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then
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
                        PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()
                    End If

                End If
            Catch ex As Exception
                ' Errors are reported without closing the form; the Exit Sub here ends the method
                ' just as falling through would.
                Dim myST As New StackTrace
                Dim nErrReturn As New Fehlermeldung(myST, ex, False, "")
                Exit Sub
            Finally
                If cmd_KASPST IsNot Nothing Then cmd_KASPST.Dispose()
            End Try
        End If
    End Sub
#End Region

#Region "Funktionen"

#End Region
End Class
