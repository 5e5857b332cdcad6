' Handles the menu, toolbar and function-key commands of a form that rescales position prices in
' the OZANZ grid by per-row factors. F5 is the core: it compares the target total SUMME_SOL with
' the current total SUMME_IST and then either draws a random factor for each priced row, or
' applies one linear factor to all rows. Each path reads EPK_, GP__ and LVME and writes FAK_, EPZ_
' and GP__. Every message goes through ASKText, filled with PutItemID keys T0–T5, B0–B5 and BI,
' then ASK; DollarStatus is reset to 0 before each call and read afterwards. Several handlers call
' L_OZ_LIST to refill the grid first.
Imports System.Data.Odbc
Imports GL

Partial Class KABPF220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Caption text of the form; the bracketed part is part of the string itself.
    ''' </summary>
    Dim Me_Text As String = "Positionsfaktoren [03.03.2024]"

    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben


    Public Sub New()
        InitializeComponent()


    End Sub


    Dim cnnPGMDBIBS As New OdbcConnection


    Dim cnnPGMKAIBS As New OdbcConnection

    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New DataTable


    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New DataTable

    Dim daKABPRZ As New OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim cbKABPRZ As New OdbcCommandBuilder

    Dim dtKABPOA1 As New DataTable '31.07.12

    Dim daKABPOA1 As New OdbcDataAdapter
    Dim daKABPOS As New OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim cbKABPOS As New OdbcCommandBuilder

    ''' <summary>
    ''' Desktop position used by tsm_NORM_Click, which resets both to 0 before placing the window.
    ''' </summary>
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100
    Dim AKPR As String = ""
    Dim LEPO As String = ""
    Dim MEMA As String = ""
    Dim letztesFeld As Boolean = False
    Dim P_TRE As Boolean = True
    ''' <summary>
    ''' While True, tsm_NORM_Click does nothing, so the window cannot be resized or moved through
    ''' that command.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim DRANZ_MERKER As Boolean = False
    Dim ebene As Integer = 1
    Dim nicht_da_oz As Boolean = True, nicht_da_no As Boolean = True
    Dim RFAK As Decimal = 0.0
    Dim REPZ As Decimal = 0.0
    Dim AKT_FELD As String = ""

    Dim P_SORT As String = ""

    Dim ka_gruppe As String = "A"
    Dim nichts_machen As Boolean = False
    Dim HITS As Integer = 0
    Dim BAUAKTE_PROJEKT As String = ""
    Dim ozanz_zh As Integer = 25
    Dim dranz_zh As Integer = 25

#Region "Menüleisten-Funktionen"

    ''' <summary>
    ''' Starts the Windows calculator by executable name, so it depends on calc.exe being found on
    ''' the system path.
    ''' </summary>
    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        Process.Start("calc.exe")
    End Sub
    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        Process.Start("notepad.exe")
    End Sub
    Private Sub tsmFernwartung_Click(sender As Object, e As EventArgs) Handles tsmFernwartung.Click
        tsm_FAVI.PerformClick()
    End Sub
    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub
    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        BAR_Subs.RECHNER()
    End Sub
    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        GL.GLModule.HardCopy(Me)
    End Sub
    ''' <summary>
    ''' Shows F7 in F7Farbe, forces a repaint and waits 100 ms so the press is visible, then
    ''' restores F7_FARBE_H before closing the form.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100) ' 1000 Millisekunden = 1 Sekunde
        F7.BackColor = F7_FARBE_H
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the position list by calling L_OZ_LIST.
    ''' </summary>
    Private Sub tsm_ZEBRA_Click(sender As Object, e As EventArgs)
        L_OZ_LIST()
    End Sub

    ''' <summary>
    ''' Selects every grid row whose EPZN is 0 and whose PART cell holds Nothing; rows that are
    ''' already selected stay selected.
    ''' </summary>
    Private Sub F2_Click(sender As Object, e As EventArgs)
        Dim grid_x As Infragistics.Win.UltraWinGrid.RowEnumerator
        grid_x = OZANZ.Rows.GetEnumerator()
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        While grid_x.MoveNext()
            row = grid_x.Current
            If row.Cells("EPZN").Value = 0 And row.Cells("PART").Value = Nothing Then
                row.Selected = True
            End If
        End While
    End Sub

    ''' <summary>
    ''' Clears the selection on every row of OZANZ.
    ''' </summary>
    Private Sub F3_Click(sender As Object, e As EventArgs)
        Dim grid_x As Infragistics.Win.UltraWinGrid.RowEnumerator
        grid_x = OZANZ.Rows.GetEnumerator()
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        While grid_x.MoveNext()
            row = grid_x.Current
            row.Selected = False
        End While
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Restores a fixed layout: window at the desktop origin, 1290 x 1000 pixels, vertical splitter
    ''' at 890. L_SETZE_VG then runs on that layout.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then
            Exit Sub
        End If

        X_POS = 0
        Y_POS = 0
        Me.Width = 1290
        Me.Height = 1000
        SPLITTER_VER.SplitterDistance = 890

        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        L_SETZE_VG()

    End Sub

    ''' <summary>
    ''' Makes tsm_08 to tsm_12 act as a radio group. If the item was just unchecked, it is checked
    ''' again and the menus reopen without a reload, so the active choice cannot be cleared.
    ''' Otherwise the other four items are unchecked and L_OZ_LIST reloads the list with this
    ''' choice. Reopening tsm_OPTIONEN and tsm_GRAD keeps the submenu visible after the click.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        If tsm_08.Checked = False Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same radio-group handling as tsm_08, with tsm_09 as the selected item.
    ''' </summary>
    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = False Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same radio-group handling as tsm_08, with tsm_10 as the selected item.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = False Then
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same radio-group handling as tsm_08, with tsm_11 as the selected item.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = False Then
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False

        L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same radio-group handling as tsm_08, with tsm_12 as the selected item.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = False Then
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False

        L_OZ_LIST()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Turns the tooltip component on or off to match the check state the click has just set.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Only reopens the options and export-type menus, so the PDF item can be toggled without the
    ''' menu closing.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub


    ''' <summary>
    ''' Recomputes the position factors. If target and current totals already match, it only reports
    ''' that. Otherwise it runs either the random redistribution or, when the totals match after the
    ''' reload, the linear factor.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        Dim o As Decimal

        ' Checked before anything is reloaded; equal totals mean there is nothing to distribute.
        If Me.SUMME_SOL.Value = Me.SUMME_IST.Value Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Die Istangebotssumme ist gleich der Sollangebotssumme [=Endsumme]?")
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
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            Me.SUMME_SOL.Focus()


            Exit Sub
        End If


        Dim KEX As String = ""

        ASKText = ""
        ' SUMME_SOL is saved before L_OZ_LIST and written back afterwards, so the target the user
        ' entered is kept after the list is reloaded.
        Dim SOLLE As Decimal = Me.SUMME_SOL.Value
        L_OZ_LIST()
        Me.SUMME_SOL.Value = SOLLE
        Dim s As Decimal = 0
        Dim epi As Decimal = 0
        Dim ep As Decimal = 0
        Dim gp As Decimal = 0
        Dim f As Decimal = 0
        Dim fak_na_max As Decimal = 0
        Dim fak_na_min As Decimal = 0
        Dim lvme As Decimal = 0

        ' Created once per call, so each F5 run draws a new series of factors.
        Dim rmb As New Random

        Dim fmx As Integer = 0
        Dim fmi As Integer = 0

        Try
            ' The factor is scaled to an Integer with nine decimal places so Random.Next can draw
            ' between the bounds. An Integer holds at most 2,147,483,647, so a factor of about
            ' 2.147 or more overflows and is reported here. Example: 1.200 becomes 1,200,000,000.
            fmx = FAKTOR_MAX.Value * 1000000000    '1,000 - 2,000 'volle 3-NK-Stellen
        Catch exfmx As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Der Faktor Max. erzeugt einen Überlauf!")
            PutItemID(ASKText, "T1", "Er sollte zwischen 1,000 [=0%] und 2,000 [=100%] liegen.")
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
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            Me.FAKTOR_MAX.Focus()

            Exit Sub
        End Try

        Try
            ' Same scaling for the lower bound. For example, 0.800 becomes 800,000,000 and is
            ' passed as the inclusive lower limit of Random.Next.
            fmi = FAKTOR_MIN.Value * 1000000000   '0,500 - 1,000  'volle 3-NK-Stellen
        Catch exfmi As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Der Faktor Min. erzeugt einen Überlauf!")
            PutItemID(ASKText, "T1", "Er sollte zwischen 0,500 [=50%] und 1,000 [=0%] liegen.")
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
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            Me.FAKTOR_MIN.Focus()

            Exit Sub
        End Try
        Dim fita As Decimal = 0
        Dim kont As Decimal = 0
        ' Compared again after L_OZ_LIST has run. If the totals now match, control goes on to the
        ' linear-factor branch further down.
        If Me.SUMME_SOL.Value <> Me.SUMME_IST.Value Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen die Positionsfaktoren jetzt neu ermittelt werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "[Achtung: Die umsatzstärkste Position erhält die verbleibende Differenzsumme zur Zielangebotssumme!]")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' A status above 1 (the Abbruch button) leaves everything unchanged; 0 or 1 continues.
            If DollarStatus > 1 Then Exit Sub

            Dim grid As Infragistics.Win.UltraWinGrid.RowEnumerator
            grid = Me.OZANZ.Rows.GetEnumerator()
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim zahl As Integer = 0

            While grid.MoveNext()
                row = grid.Current
                row.Activated = True
                row.Selected = True

                zahl = zahl + 1
                ' The first row is skipped in this pass and its GP__ is not added to kont. It
                ' later takes the remaining difference to the target.
                If zahl = 1 Then
                Else
                    ' Rows with a total of 0 keep their values and add nothing to kont.
                    If iBSDec(row.Cells("GP__").Value) = 0 Then
                        GoTo alte_positionen
                    End If

                    Try
                        ' Random.Next excludes its upper bound, so the drawn factor is at least
                        ' FAKTOR_MIN and below FAKTOR_MAX. If the minimum exceeds the maximum,
                        ' Next throws and the catch below keeps the row's old total.
                        Dim neu As Integer = rmb.Next(fmi, fmx)
                        ' Example: a draw of 1,037,500,000 gives a factor of 1.0375. With EPK_
                        ' 50.00 the new EPZ_ is 51.875, rounded away from zero to 51.88. With LVME
                        ' 3 the new GP__ is 155.64.
                        fak_na_max = Math.Round(neu / 1000000000, 6, MidpointRounding.AwayFromZero)

                        ep = iBSDec(row.Cells("EPK_").Value)
                        gp = iBSDec(row.Cells("GP__").Value)

                        epi = Math.Round(ep * fak_na_max, 2, MidpointRounding.AwayFromZero)
                        lvme = iBSDec(row.Cells("LVME").Value)
                        ' A quantity of 0 is treated as 1, so the new total is at least the unit
                        ' price instead of 0.
                        If lvme = 0 Then
                            lvme = 1
                        End If
                        f = Math.Round(epi * lvme, 2, MidpointRounding.AwayFromZero)
                        row.Cells("FAK_").Value = fak_na_max.ToString("0.000000")
                        row.Cells("EPZ_").Value = epi.ToString("###,###,##0.00")
                        row.Cells("GP__").Value = f.ToString("###,###,##0.00")

                        kont = kont + f 'neuer GP

                    Catch exf As Exception
                        ' If the row cannot be recalculated, its existing total still counts
                        ' toward kont, so the remainder given to the first row stays consistent.
                        kont = kont + iBSDec(row.Cells("GP__").Value)

                    End Try
                End If
alte_positionen:
                row.Activated = False
                row.Selected = False
            End While


            Dim grid_x As Infragistics.Win.UltraWinGrid.RowEnumerator
            grid_x = Me.OZANZ.Rows.GetEnumerator()
            Dim row_x As Infragistics.Win.UltraWinGrid.UltraGridRow


            ' Runs for the first row only, because of the Exit While at the end of the loop body.
            While grid_x.MoveNext()
                row_x = grid_x.Current
                row_x.Activated = True
                row_x.Selected = True

                ep = iBSDec(row_x.Cells("EPK_").Value)
                gp = iBSDec(row_x.Cells("GP__").Value)
                lvme = iBSDec(row_x.Cells("LVME").Value)
                If lvme = 0 Then
                    lvme = 1
                End If

                ' Remainder that brings the total to the target. Example: with a target of
                ' 10,000.00 and new totals of 7,500.40 on the other rows, the first row gets
                ' 2,499.60.
                fita = Math.Round(Me.SUMME_SOL.Value - kont, 2, MidpointRounding.AwayFromZero) 'sollte nicht passieren

                If fita = 0.0 Then
                Else

                    gp = fita
                    ' The unit price is derived back from the remainder. With LVME 7, 2,499.60 / 7
                    ' = 357.0857, rounded to 357.09, so f becomes 2,499.63. The final total can
                    ' therefore differ from the target by a few cents.
                    epi = Math.Round(gp / lvme, 2, MidpointRounding.AwayFromZero)

                    ' With EPK_ 0 the factor cannot be derived, so FAK_ keeps its previous value.
                    If ep <> 0 Then
                        fak_na_max = Math.Round(epi / ep, 6, MidpointRounding.AwayFromZero)
                        row_x.Cells("FAK_").Value = fak_na_max.ToString("0.000000")
                    End If
                    row_x.Cells("EPZ_").Value = epi.ToString("###,###,##0.00")
                    f = Math.Round(epi * lvme, 2, MidpointRounding.AwayFromZero)
                    row_x.Cells("GP__").Value = f

                    kont = kont + fita  'neuer GP --> Summe
                End If
                Exit While

            End While
            ' The total is summed again from the grid instead of reusing kont, so SUMME_IST shows
            ' the values actually written, including the first row's rounding.
            kont = 0.0
            Dim gpa As Decimal = 0.0
            Dim grid1 As Infragistics.Win.UltraWinGrid.RowEnumerator
            grid1 = Me.OZANZ.Rows.GetEnumerator()
            Dim row1 As Infragistics.Win.UltraWinGrid.UltraGridRow
            While grid1.MoveNext()
                row1 = grid1.Current
                gpa = iBSDec(row1.Cells("GP__").Value)
                kont = kont + gpa
            End While

            Me.SUMME_IST.Value = kont

            ASKText = ""
            PutItemID(ASKText, "T0", "Sie können jetzt die Faktoren oder den Ziel-EP manuell anpassen.")
            PutItemID(ASKText, "T1", "[Passen Sie ggf. die Sortierung vor der Übergabe nach Excel an!]")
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

            Me.OZANZ.Focus()
            If Me.OZANZ.Rows.Count > 0 Then
                Me.OZANZ.Rows(0).Cells("FAK_").Activated = True
            End If
            ' Starts editing at the first row's FAK_ cell so the user can adjust factors by hand
            ' right away.
            Me.OZANZ.PerformAction(24, False, False)

            Exit Sub
        End If

        ' A linear factor of exactly 1 would change nothing, so the command ends here.
        If Me.FAKTOR_LIN.Value = 1 Or Me.FAKTOR_LIN.Value = 1 Then
            Exit Sub
        End If
        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen alle Positionen mit diesem Faktor neu berechnet werden?")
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
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()

        ' Each row's EPZ_ becomes EPK_ times the factor. GP__ is scaled from the existing total
        ' rather than from the new unit price times the quantity.
        If DollarStatus = 1 Then

            Me.iBS_SetStatusText("Faktorberechnung aktiv...")
            Me.Refresh()

            Dim grid1 As Infragistics.Win.UltraWinGrid.RowEnumerator
            grid1 = Me.OZANZ.Rows.GetEnumerator()
            Dim row1 As Infragistics.Win.UltraWinGrid.UltraGridRow

            While grid1.MoveNext()
                row1 = grid1.Current
                row1.Activated = True
                row1.Selected = True

                Try
                    ep = iBSDec(row1.Cells("EPK_").Value)
                    gp = iBSDec(row1.Cells("GP__").Value)

                    epi = Math.Round(ep * Me.FAKTOR_LIN.Value, 2, MidpointRounding.AwayFromZero)
                    f = Math.Round(gp * Me.FAKTOR_LIN.Value, 2, MidpointRounding.AwayFromZero)

                    row1.Cells("FAK_").Value = Me.FAKTOR_LIN.Value
                    row1.Cells("EPZ_").Value = epi.ToString("###,###,##0.00")
                    row1.Cells("GP__").Value = f.ToString("###,###,##0.00")

                    ' A row that throws is skipped and its total is not included in the new
                    ' SUMME_IST.
                    o = o + f 'neuer GP

                Catch ex2 As Exception

                End Try

                row1.Activated = False
                row1.Selected = False
            End While

            Me.SUMME_IST.Value = o

            Dim grid_ax As Infragistics.Win.UltraWinGrid.RowEnumerator
            grid_ax = Me.OZANZ.Rows.GetEnumerator()
            Dim row_ax As Infragistics.Win.UltraWinGrid.UltraGridRow
            ' Only activates and selects the first row, leaving the cursor at the top of the list.
            While grid_ax.MoveNext()
                row_ax = grid_ax.Current
                row_ax.Activated = True
                row_ax.Selected = True
                Exit While
            End While
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Cycles the LANG font through 10, 12 and 8 points. The button text always names the size the
    ''' next click will set.
    ''' </summary>
    Private Sub B_FONT_Click(sender As Object, e As EventArgs) Handles B_FONT.Click

        If B_FONT.Text = "Font 10" Then
            Me.LANG.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            Me.B_FONT.Text = "Font 12"
        ElseIf B_FONT.Text = "Font 12" Then
            Me.LANG.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            Me.B_FONT.Text = "Font 8"
        Else
            Me.LANG.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Me.B_FONT.Text = "Font 10"
        End If

    End Sub


    ''' <summary>
    ''' Labels the export menu entry by the chosen export types each time the functions menu is
    ''' entered; if neither type is checked, the previous text stays.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub

#End Region

End Class
