' Reacts to each cell activation in the EKEIN grid by adjusting panels, default values, status-bar
' help and cell contents for the column just entered. A first Select on the column key runs on
' every activation. It records the old ART/SNR values, looks up the ART number in KASSDA to switch
' between the Material, Geräte and Lohn panels, and prefills KA_ with LetzteKostenart. It also
' shows cost figures from dtKABKOA, trims RAF/RAL entries, and sends the cursor from STX, KOX or
' EP_ back to the start column. With tsm_STATL checked, a second pass follows that returns to the
' start column, or resolves the TL panel choice and repeats most per-column work with help texts.
Imports System.Data.Odbc
Imports Infragistics.Win

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' The EKT column the cursor starts on, as AufsetzenMit_EKT sets it: BEZ, KA_ or ART.
    ''' </summary>
    Private ReadOnly Property EKTSp As String
        Get
            If AufsetzenMit_EKT = "BEZ" Then Return "BEZ"
            If AufsetzenMit_EKT = "KA" Then Return "KA_"
            ' Any other value, including an empty one, gives ART; the handler below repeats this
            ' same three-way choice inline wherever it activates the start cell.
            Return "ART"
        End Get
    End Property

    ''' <summary>
    ''' Every branch keys off the column of EKEIN.ActiveCell, so the handler relies on an active
    ''' cell existing when the event fires.
    ''' </summary>
    Private Sub EKEIN_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles EKEIN.AfterCellActivate   '27.03.06 
        Dim ODBCcmd As OdbcCommand

        ' Seeds the unit cell of TLEIN's first row from H_ME when tsm_ME is on and that cell is
        ' blank; it runs before the column switch, whatever column was entered. And evaluates both
        ' operands, so TLEIN needs a first row even when tsm_ME is off.
        If tsm_ME.Checked = True And TLEIN.Rows(0).Cells("ME_").Value = "" Then
            TLEIN.Rows(0).Cells("ME_").Value = H_ME.Text
        End If

        Select Case CStr(((EKEIN).ActiveCell.Column.Key))

            Case "ART"
                ' Records the ART value as it stands on entering the cell; the cost-type panel
                ' KAANZ is hidden while the cursor is in ART.
                stamm_art_alt = CStr(EKEIN.ActiveRow.Cells("ART").Value)

                Me.KAANZ.Hide()
            Case "SNR"
                stamm_snr_alt = iBSStr(EKEIN.ActiveRow.Cells("SNR").Value).Trim

                ' The KASSDA lookup runs only when the row already has an ART number; it reads
                ' that number's TABELLE code, M, G or L, to pick the master-data panel.
                If Not iBSStr(EKEIN.ActiveRow.Cells("ART").Value).Trim = "" Then
                    ODBCcmd = New OdbcCommand
                    ODBCcmd.Parameters.Clear()
                    ' Any failure in the query or fill is swallowed by the empty Catch and leaves
                    ' checkboxes and panels as they were.
                    Try

                        ODBCcmd.Connection = cnnPGMKAIBS
                        ' ODBC binds ? placeholders by position, not by name, so the two
                        ' Parameters.Add calls must stay in the order FIRMA, then NUMMER.
                        ODBCcmd.CommandText = "SELECT * FROM KASSDA WHERE FIRMA = ? AND NUMMER = ?"

                        ODBCcmd.Parameters.Add("FIRMA", OdbcType.Int).Value = SD_FIRMA

                        ODBCcmd.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(EKEIN.ActiveRow.Cells("ART").Value).Trim
                        ODBCcmd.CommandType = CommandType.Text
                        daKASSDA.SelectCommand = ODBCcmd
                        ' Clearing first keeps rows from an earlier lookup out of dtKASSDA, so the
                        ' Rows.Count test below reflects only this ART number.
                        dtKASSDA.Clear()
                        daKASSDA.Fill(dtKASSDA)

                        If dtKASSDA.Rows.Count > 0 Then
                            ' Each branch fires only if its checkbox is not already checked, so
                            ' re-entering SNR on the same table leaves the panels alone. Example:
                            ' TABELLE 'G' with CB_GE unchecked checks only CB_GE and shows GEANZ,
                            ' hiding the TL, MA, LO, SU and PV panels. An unknown code or no
                            ' KASSDA row changes nothing.
                            If iBSStr(dtKASSDA.Rows(0).Item("TABELLE")).Trim = "M" And CB_MA.Checked = False Then
                                CB_TL.Checked = False
                                CB_MA.Checked = True
                                CB_GE.Checked = False
                                CB_LO.Checked = False
                                TLANZ.Hide()
                                MAANZ.Show()
                                GEANZ.Hide()
                                LOANZ.Hide()
                                SUANZ.Hide()
                                PVANZ.Hide()
                            ElseIf iBSStr(dtKASSDA.Rows(0).Item("TABELLE")).Trim = "G" And CB_GE.Checked = False Then ' Geraetedatei geoeffnet
                                CB_TL.Checked = False
                                CB_MA.Checked = False
                                CB_GE.Checked = True
                                CB_LO.Checked = False
                                TLANZ.Hide()
                                MAANZ.Hide()
                                GEANZ.Show()
                                LOANZ.Hide()
                                SUANZ.Hide()
                                PVANZ.Hide()
                            ElseIf iBSStr(dtKASSDA.Rows(0).Item("TABELLE")).Trim = "L" And CB_LO.Checked = False Then ' Lohndatei geoeffnet
                                CB_TL.Checked = False
                                CB_MA.Checked = False
                                CB_GE.Checked = False
                                CB_LO.Checked = True
                                TLANZ.Hide()
                                MAANZ.Hide()
                                GEANZ.Hide()
                                LOANZ.Show()
                                SUANZ.Hide()
                                PVANZ.Hide()

                            End If
                        End If

                    Catch ex As Exception

                    End Try
                End If
            ' BEZ, ME_ and ZFA need nothing in this first pass; BEZ and ME_ get their status text
            ' in the second pass.
            Case "BEZ"

            Case "ME_" ' Mengeneinheit

            Case "KA_" ' Kostenart
                ' A blank cost type is prefilled with LetzteKostenart; KAANZ then follows the
                ' tsm_KAANZ menu item, shown when checked and hidden otherwise.
                If EKEIN.ActiveRow.Cells("KA_").Value = "" Then
                    EKEIN.ActiveRow.Cells("KA_").Value = LetzteKostenart
                End If


                If tsm_KAANZ.Checked = True Then
                    Me.KAANZ.Show()
                Else
                    Me.KAANZ.Hide()
                End If
            Case "STD" ' Stunden

                Try
                    ' Reads row 0 of dtKABKOA right after L_PRUEF_KA for the row's KA_. ML is
                    ' shown as the net rate, and ML×BFAK rounded to two decimals away from zero as
                    ' the gross rate. Example: ML 40.00 and BFAK 1.234567 give 49.38268, shown as
                    ' 49.38; a product of 40.125 would show 40.13, not 40.12.
                    L_PRUEF_KA(CStr(EKEIN.ActiveRow.Cells("KA_").Value))  '13.02.2020
                    iBS_SetStatusText("Stundenansatz [Nettomittellohn = " & iBSDec(dtKABKOA.Rows(0).Item("ML")).ToString("##0.00") & " € · Bruttomittellohn=" & Math.Round(iBSDec(dtKABKOA.Rows(0).Item("ML")) * iBSDec(dtKABKOA.Rows(0).Item("BFAK")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " € & ][Bild Runter/Rauf=Nächste/Vorige Zeile]")
                Catch ex As Exception
                    ' Any exception, including a dtKABKOA with no rows, falls back to the help
                    ' text without figures.
                    iBS_SetStatusText("Stundenansatz [Bild Runter/Rauf=Nächste/Vorige Zeile]")
                End Try

            Case "KOS" ' Kostenansatz

                Try
                    Call L_PRUEF_KA(CStr(EKEIN.ActiveRow.Cells("KA_").Value))  '05.04.2020
                    ' BFAK is shown with six decimals, so 1.2 appears as 1.200000.
                    iBS_SetStatusText("Kostenansatz [Gesamtzuschlag = " & iBSDec(dtKABKOA.Rows(0).Item("BFAK")).ToString("#0.000000") & "][Bild Runter/Rauf=Nächste/Vorige Zeile]")
                Catch ex As Exception
                    iBS_SetStatusText("Kostenansatz [Bild Runter/Rauf=Nächste/Vorige Zeile]")
                End Try
            Case "ZFA"

            Case "KOF" ' Kostenfaktor  22.03.06

                iBS_SetStatusText("Korrekturfaktor [Bild Runter/Rauf=Nächste/Vorige Zeile]")
            Case ("RAF")

                iBS_SetStatusText("Rechenansatz für den Faktor [Bild Runter/Rauf=Nächste/Vorige Zeile und Faktor][Die Taste 'Ende' dupliziert den letzten Faktor].")
                Call L_ANZ_POV()

                Dim f1 As String = iBSStr(EKEIN.ActiveCell.Value).Trim

                ' An empty cell ends the whole handler here, so the tsm_STATL pass below does not
                ' run for an empty RAF.
                If f1 = "" Then
                    Exit Sub
                End If
                ' h1 splits on single spaces without dropping empty pieces. The cell is rewritten
                ' to keep at most its first two pieces, and when an '=' is present the text before
                ' the first '=' leads the new value.
                Dim h1() As String = f1.Split(" ")
                Dim h2() As String

                ' With an '=', a single piece such as '4=8' has no h1(1); the
                ' IndexOutOfRangeException is caught and the cell becomes '4'.
                If Not f1.IndexOf("=") < 0 Then


                    h2 = f1.Split("=")
                    Try
                        ' Two adjacent spaces make h1(1) empty, so in that case the cell is not
                        ' rewritten at all.
                        If Not h1(1) = "" Then ' h1(1) existiert nicht
                            EKEIN.ActiveRow.Cells("RAF").Value = h2(0) & " " & h1(1)
                        End If
                    Catch ex As Exception
                        EKEIN.ActiveRow.Cells("RAF").Value = h2(0)
                    End Try


                Else
                    ' Without '=', '4 m 2' keeps its first two pieces and becomes '4 m'; a lone
                    ' '4' throws on h1(1) and is written back as '4'.
                    Try
                        If Not h1(1) = "" Then ' h1(1) existiert nicht
                            EKEIN.ActiveRow.Cells("RAF").Value = h1(0) & " " & h1(1)
                        End If

                    Catch ex As Exception


                        EKEIN.ActiveRow.Cells("RAF").Value = h1(0)

                    End Try

                End If

            Case ("RAL")

                iBS_SetStatusText("Rechenansatz für die Leistung [=Divisor] [Bild Runter/Rauf=Nächste/Vorige Zeile und Leistung][Die Taste 'Ende' dupliziert den letzten Leistungsansatz].")

                Call L_ANZ_POV()

                ' Same trimming as for RAF, applied to the RAL column; an empty cell likewise ends
                ' the handler.
                Dim f1 As String = iBSStr(EKEIN.ActiveCell.Value).Trim

                If f1 = "" Then
                    Exit Sub
                End If
                Dim h1() As String = f1.Split(" ")
                If Not f1.IndexOf("=") < 0 Then
                    Dim h2() As String
                    h2 = f1.Split("=")

                    Try
                        If Not h1(1) = "" Then ' h1(1) existiert nicht
                            EKEIN.ActiveRow.Cells("RAL").Value = h2(0) & " " & h1(1)
                        End If
                    Catch ex As Exception
                        EKEIN.ActiveRow.Cells("RAL").Value = h2(0)
                    End Try


                Else
                    Try
                        If Not h1(1) = "" Then ' h1(1) existiert nicht
                            EKEIN.ActiveRow.Cells("RAL").Value = h1(0) & " " & h1(1)
                        End If
                    Catch ex As Exception

                        EKEIN.ActiveRow.Cells("RAL").Value = h1(0)

                    End Try
                End If

            Case "STX"
                ' From STX the cursor tabs forward, then jumps to the start column of whichever
                ' row is active after the tab, and enters edit mode there. A failed activation is
                ' ignored and edit mode is still requested.
                Me.EKEIN.PerformAction(UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                Try
                    If AufsetzenMit_EKT = "BEZ" Then
                        Me.EKEIN.ActiveRow.Cells("BEZ").Activated = True
                    ElseIf AufsetzenMit_EKT = "KA" Then
                        Me.EKEIN.ActiveRow.Cells("KA_").Activated = True
                    Else

                        Me.EKEIN.ActiveRow.Cells("ART").Activated = True
                    End If
                Catch ex As Exception

                End Try
                Me.EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case "KOX"

                ' Same tab-and-return step as for STX.
                Me.EKEIN.PerformAction(UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                Try
                    If AufsetzenMit_EKT = "BEZ" Then
                        Me.EKEIN.ActiveRow.Cells("BEZ").Activated = True
                    ElseIf AufsetzenMit_EKT = "KA" Then
                        Me.EKEIN.ActiveRow.Cells("KA_").Activated = True
                    Else

                        Me.EKEIN.ActiveRow.Cells("ART").Activated = True
                    End If
                Catch ex As Exception

                End Try
                Me.EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

            Case ("EP_")
                ' Same tab-and-return step as for STX.
                Me.EKEIN.PerformAction(UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                Try
                    If AufsetzenMit_EKT = "BEZ" Then
                        Me.EKEIN.ActiveRow.Cells("BEZ").Activated = True
                    ElseIf AufsetzenMit_EKT = "KA" Then
                        Me.EKEIN.ActiveRow.Cells("KA_").Activated = True
                    Else

                        Me.EKEIN.ActiveRow.Cells("ART").Activated = True
                    End If
                Catch ex As Exception

                End Try
                Me.EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
        End Select

        ' The second pass re-reads the column key, which reflects any cell move the first Select
        ' made. So blnHilf01 is true only if the active cell is still in STX, KOX or EP_ at this
        ' point.
        If tsm_STATL.Checked = True Then
            Dim blnHilf01 As Boolean = False
            Select Case CStr(((EKEIN).ActiveCell.Column.Key))
                Case "STX"
                    blnHilf01 = True
                Case "KOX"
                    blnHilf01 = True
                Case "EP_"
                    blnHilf01 = True
            End Select
            If blnHilf01 = True Then
                ' Edit mode is left, the start cell of the current row activated and edit mode
                ' entered again; unlike the first pass there is no tab step, so the row does not
                ' change.
                EKEIN.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode)
                Try
                    If AufsetzenMit_EKT = "BEZ" Then
                        Me.EKEIN.ActiveRow.Cells("BEZ").Activated = True
                    ElseIf AufsetzenMit_EKT = "KA" Then
                        Me.EKEIN.ActiveRow.Cells("KA_").Activated = True
                    Else

                        Me.EKEIN.ActiveRow.Cells("ART").Activated = True
                    End If

                Catch ex As Exception

                End Try
                Me.EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
            Else
                ' For any other column the TL panel choice is resolved before the per-column help
                ' texts are set.
                L_DEAKT_TLEIN()


                '============================== STAT ===============
                If Me.CB_TL.Checked Then
                    ' Moving the active cell to the start column means the Select below sees BEZ,
                    ' KA_ or ART rather than the column originally entered.
                    Me.EKEIN.ActiveCell = Me.EKEIN.ActiveRow.Cells(EKTSp)


                    ' An empty AufsetzenMit_STA changes nothing here but leaves CB_TL checked, so
                    ' the TL block below switches to Material; in effect empty behaves like 'M'.
                    ' Any value other than '', 'M' or 'G' selects Lohn.
                    If AufsetzenMit_STA = "" Then
                    ElseIf AufsetzenMit_STA = "M" Then
                        stamm_anz = "M"
                        Me.CB_TL.Checked = False
                        Me.CB_TL.Enabled = False
                        Me.CB_MA.Checked = True
                        Me.CB_LO.Checked = False
                        Me.CB_GE.Checked = False
                        Me.GEANZ.Hide()
                        Me.LOANZ.Hide()
                        Me.MAANZ.Show()
                        Me.SUANZ.Hide()
                        Me.PVANZ.Hide()
                        Me.TLANZ.Hide()
                    ElseIf AufsetzenMit_STA = "G" Then
                        stamm_anz = "G"
                        Me.CB_TL.Checked = False
                        Me.CB_TL.Enabled = False
                        Me.CB_MA.Checked = False
                        Me.CB_LO.Checked = False
                        Me.CB_GE.Checked = True
                        Me.GEANZ.Show()
                        Me.LOANZ.Hide()
                        Me.MAANZ.Hide()
                        Me.SUANZ.Hide()
                        Me.PVANZ.Hide()
                        Me.TLANZ.Hide()
                    Else
                        stamm_anz = "L"
                        Me.CB_TL.Checked = False
                        Me.CB_TL.Enabled = False
                        Me.CB_MA.Checked = False
                        Me.CB_LO.Checked = True
                        Me.CB_GE.Checked = False
                        Me.GEANZ.Hide()
                        Me.LOANZ.Show()
                        Me.MAANZ.Hide()
                        Me.SUANZ.Hide()
                        Me.PVANZ.Hide()
                        Me.TLANZ.Hide()
                    End If
                End If
                '============================== TL ===============
                If Me.CB_TL.Checked Then
                    stamm_anz = "M"
                    Me.CB_TL.Checked = False
                    Me.CB_TL.Enabled = False
                    Me.CB_MA.Checked = True
                    Me.CB_LO.Checked = False
                    Me.CB_GE.Checked = False
                    Me.GEANZ.Hide()
                    Me.LOANZ.Hide()
                    Me.MAANZ.Show()
                    Me.SUANZ.Hide()
                    Me.PVANZ.Hide()
                    Me.TLANZ.Hide()
                End If

                Select Case CStr(((EKEIN).ActiveCell.Column.Key))

                    Case "ART"
                        stamm_art_alt = CStr(EKEIN.ActiveRow.Cells("ART").Value)

                        iBS_SetStatusText("Aus welcher Tabelle kommen die Stammdaten [Material|Geräte|Lohn]? [Taste: 'Bild Runter/Rauf'=Nächste/Vorige Zeile]. [Taste 'Ende' = 1.freie EKT Zeile] [Mit der Tastenkombination 'Alt+↑↓' zum Blättern]")

                    Case "SNR"
                        ' Here the SNR value is stored via CStr without trimming, replacing the
                        ' trimmed value stored in the first pass. The panel of the checked master
                        ' table is then shown, with MA taking precedence over GE and LO.
                        stamm_snr_alt = CStr(EKEIN.ActiveRow.Cells("SNR").Value)

                        iBS_SetStatusText("Stammdatennummer: Enter=Übernahme+Prüfung der eingegebenen Stammnummer, ↓: Auf den entsprechenden Stammdatenbereich positionieren, dann mit ↑ ↓ weitersuchen. Shift+←: Auf|Zuklappen der Stammdatenbereiche.")
                        If Me.CB_MA.Checked Then
                            Me.MAANZ.Show()
                        ElseIf Me.CB_GE.Checked Then
                            Me.GEANZ.Show()
                        ElseIf Me.CB_LO.Checked Then
                            Me.LOANZ.Show()
                        End If
                    Case "BEZ"
                        ' AufMitMA requests a one-time jump from BEZ to KOS or RAF, chosen by the
                        ' two tsm_AUFMIT_MA menu items. With neither checked the cursor stays, and
                        ' the flag is cleared either way.
                        If AufMitMA = True Then
                            If tsm_AUFMIT_MA_KOS.Checked = True Then
                                Me.EKEIN.ActiveCell = Me.EKEIN.ActiveRow.Cells("KOS")
                            ElseIf tsm_AUFMIT_MA_FAK.Checked = True Then

                                Me.EKEIN.ActiveCell = Me.EKEIN.ActiveRow.Cells("RAF")
                            End If
                            AufMitMA = False
                        End If
                        iBS_SetStatusText("Bezeichnung [Bild Runter/Rauf=Nächste/Vorige Zeile]")
                    Case "ME_"
                        iBS_SetStatusText("Mengeneinheit z.B. Cbm... [Bild Runter/Rauf=Nächste/Vorige Zeile]")

                    Case "KA_"
                        ' Unlike the first pass, KAANZ is only shown here when tsm_KAANZ is
                        ' checked and is never hidden.
                        If EKEIN.ActiveCell.Value = "" Then EKEIN.ActiveCell.Value = LetzteKostenart    '21.02.2022

                        iBS_SetStatusText("Kostenart. Mit der Tastenkombination 'Alt+↑↓' zum Blättern. Mit 'BackTab' oder 'Shift+↑' rückwärts.")
                        If tsm_KAANZ.Checked = True Then
                            Me.KAANZ.Show()
                        End If
                    Case "STD"

                        Try
                            ' Same figures as in the first pass; with the cursor still in STD,
                            ' L_PRUEF_KA can therefore run twice per activation.
                            Call L_PRUEF_KA(CStr(EKEIN.ActiveRow.Cells("KA_").Value))  '05.04.2020
                            iBS_SetStatusText("Stundenansatz [Nettomittellohn = " & iBSDec(dtKABKOA.Rows(0).Item("ML")).ToString("##0.00") & " € · Bruttomittellohn=" & Math.Round(iBSDec(dtKABKOA.Rows(0).Item("ML")) * iBSDec(dtKABKOA.Rows(0).Item("BFAK")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " € & ][Bild Runter/Rauf=Nächste/Vorige Zeile]")
                        Catch ex As Exception
                            iBS_SetStatusText("Stundenansatz [Bild Runter/Rauf=Nächste/Vorige Zeile]")
                        End Try
                    Case "KOS"

                        Try
                            ' Same gross-factor text as in the first pass.
                            Call L_PRUEF_KA(CStr(EKEIN.ActiveRow.Cells("KA_").Value))  '05.04.2020
                            iBS_SetStatusText("Kostenansatz [Gesamtzuschlag = " & iBSDec(dtKABKOA.Rows(0).Item("BFAK")).ToString("#0.000000") & "][Bild Runter/Rauf=Nächste/Vorige Zeile]")
                        Catch ex As Exception
                            iBS_SetStatusText("Kostenansatz [Bild Runter/Rauf=Nächste/Vorige Zeile]")
                        End Try
                    Case "ZFA"

                    Case "KOF"

                        iBS_SetStatusText("Korrekturfaktor [Bild Runter/Rauf=Nächste/Vorige Zeile]")
                    Case ("RAF")

                        iBS_SetStatusText("Rechenansatz für den Faktor [Bild Runter/Rauf=Nächste/Vorige Zeile und Faktor][Die Taste 'Ende' dupliziert den letzten Faktor].")
                        Call L_ANZ_POV()

                        ' Same trimming as in the first pass; applied again to a result such as '4
                        ' m' or '4' it yields the same value.
                        Dim f1 As String = iBSStr(EKEIN.ActiveCell.Value).Trim

                        If f1 = "" Then
                            Exit Sub
                        End If
                        Dim h1() As String = f1.Split(" ")
                        If Not f1.IndexOf("=") < 0 Then
                            Dim h2() As String
                            h2 = f1.Split("=")  '24.08.2020
                            Try
                                If Not h1(1) = "" Then ' h1(1) existiert nicht
                                    EKEIN.ActiveRow.Cells("RAF").Value = h2(0) & " " & h1(1) '24.08.2020
                                End If
                            Catch ex As Exception
                                EKEIN.ActiveRow.Cells("RAF").Value = h2(0)  '24.08.2020

                            End Try


                        Else
                            Try
                                If Not h1(1) = "" Then ' h1(1) existiert nicht
                                    EKEIN.ActiveRow.Cells("RAF").Value = h1(0) & " " & h1(1)
                                End If
                            Catch ex As Exception
                                EKEIN.ActiveRow.Cells("RAF").Value = h1(0)
                            End Try
                        End If

                    Case ("RAL")

                        iBS_SetStatusText("Rechenansatz für die Leistung [=Divisor] [Bild Runter/Rauf=Nächste/Vorige Zeile und Leistung][Die Taste 'Ende' dupliziert den letzten Leistungsansatz].")
                        Call L_ANZ_POV()

                        ' Same trimming as for RAF in the first pass, applied to the RAL column.
                        Dim f1 As String = iBSStr(EKEIN.ActiveCell.Value).Trim

                        If f1 = "" Then
                            Exit Sub
                        End If
                        Dim h1() As String = f1.Split(" ")
                        If Not f1.IndexOf("=") < 0 Then
                            Dim h2() As String
                            h2 = f1.Split("=")
                            Try
                                If Not h1(1) = "" Then ' h1(1) existiert nicht
                                    EKEIN.ActiveRow.Cells("RAL").Value = h2(0) & " " & h1(1)
                                End If

                            Catch ex As Exception
                                EKEIN.ActiveRow.Cells("RAL").Value = h2(0)
                            End Try


                        Else
                            Try
                                If Not h1(1) = "" Then ' h1(1) existiert nicht
                                    EKEIN.ActiveRow.Cells("RAL").Value = h1(0) & " " & h1(1)
                                End If
                            Catch ex As Exception

                                EKEIN.ActiveRow.Cells("RAL").Value = h1(0)
                            End Try
                        End If

                    Case "STX"


                        ' Same tab-and-return step as in the first pass.
                        Me.EKEIN.PerformAction(UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                        Try
                            If AufsetzenMit_EKT = "BEZ" Then
                                Me.EKEIN.ActiveRow.Cells("BEZ").Activated = True
                            ElseIf AufsetzenMit_EKT = "KA" Then
                                Me.EKEIN.ActiveRow.Cells("KA_").Activated = True
                            Else

                                Me.EKEIN.ActiveRow.Cells("ART").Activated = True
                            End If

                        Catch ex As Exception

                        End Try
                        Me.EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    Case "KOX"

                        ' Same tab-and-return step as in the first pass.
                        Me.EKEIN.PerformAction(UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                        Try
                            If AufsetzenMit_EKT = "BEZ" Then
                                Me.EKEIN.ActiveRow.Cells("BEZ").Activated = True
                            ElseIf AufsetzenMit_EKT = "KA" Then
                                Me.EKEIN.ActiveRow.Cells("KA_").Activated = True
                            Else

                                Me.EKEIN.ActiveRow.Cells("ART").Activated = True
                            End If
                        Catch ex As Exception

                        End Try
                        Me.EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

                    Case ("EP_")
                        ' Same tab-and-return step as in the first pass.
                        Me.EKEIN.PerformAction(UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                        Try
                            If AufsetzenMit_EKT = "BEZ" Then
                                Me.EKEIN.ActiveRow.Cells("BEZ").Activated = True
                            ElseIf AufsetzenMit_EKT = "KA" Then
                                Me.EKEIN.ActiveRow.Cells("KA_").Activated = True
                            Else

                                Me.EKEIN.ActiveRow.Cells("ART").Activated = True
                            End If
                        Catch ex As Exception

                        End Try
                        Me.EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

                End Select
            End If

        End If
    End Sub
End Class
