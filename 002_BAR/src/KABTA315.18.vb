' Fills the measurement grid MEEIN from ODBC queries on KABPOS, KABMED and KABMEK, and gives the
' F7 and F8 controls a hover highlight. Both loaders select the same KABPOS positions for PR_FIRMA
' and PROJEKT_NR in OZ order. Each OZ goes through KAS113_LSHIFT, and the shared G_ST5 to G_IND
' fields become the key columns of one string row per grid line in the shared dtMED table, which
' is unbound from MEEIN during the rebuild and rebound at the end. tsm_LV_Click shows one row per
' position with its formatted EP_FAK. L_MEINI_BLATT instead expands each position into its KABMED
' entries for one sheet, appends blank rows, unlocks the entry controls, calls L_BLASUM and checks
' KABMEK. If no position matches, either loader sets DollarStatus to -1 and closes the form before
' touching the grid.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports CYLARIA.ENTW.iBS
Imports GL


Partial Public Class KABTA315
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'DATAADAPTER und TABLES für die Anfrage

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        ' Restores the colour and font that the matching MouseEnter handler changed; F8 gets the
        ' same pair of values below.
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Highlights F8 on hover with colour FTAbs and a bold 8-point font of family FTAfx, and moves
    ''' keyboard focus to it, so a hover also selects it.
    ''' </summary>
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Loads a price-only view: one grid row per position with its key parts and formatted EP_FAK,
    ''' without reading any KABMED entries, so EIN, HIL, ERG and GP_ stay empty.
    ''' </summary>
    Private Sub tsm_LV_Click(sender As Object, e As EventArgs) Handles tsm_LV.Click

        Cursor.Current = Cursors.WaitCursor
        KeineEvents = True

        Dim cmdMEDES As New OdbcCommand

        With cmdMEDES
            .Parameters.Clear()
            .Connection = cnnPGMKAIBS

            ' Only positions of this company and project are selected whose KZ_STUFE is false,
            ' whose OZ sorts after the fixed string in character order, and whose KZ_MAS_AUS is
            ' 'F' or null; ORDER BY OZ keeps the grid in OZ sequence.
            .CommandText = "SELECT * FROM KABPOS " &
                               "WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? AND OZ > ? AND (KZ_MAS_AUS = ? OR KZ_MAS_AUS IS NULL) " &
                               "ORDER BY OZ"
            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            MacheCmdParameterBool(cmdMEDES, "KZ_STUFE", False)
            .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
            .Parameters.Add("KZ_MAS_AUS", OdbcType.Char).Value = "F"
            .CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdMEDES
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' With no matching position the form closes with DollarStatus -1, so the caller can
            ' tell that nothing was loaded.
            If dtKABPOS.Rows.Count = 0 Then
                DollarStatus = -1
                Me.Close()
                Exit Sub
            End If
        End With

        ' MEEIN is unbound before dtMED changes, so the rebuild happens on a table the grid is not
        ' showing.
        MEEIN.DataSource = Nothing
        ' Clear removes rows but not columns, so on a repeated call the first Add throws for an
        ' existing column name; the empty Catch lets the method carry on with the columns already
        ' present.
        Try
            dtMED.Clear()
            dtMED.Columns.Add("ST5", GetType(String))
            dtMED.Columns.Add("ST4", GetType(String))
            dtMED.Columns.Add("ST3", GetType(String))
            dtMED.Columns.Add("ST2", GetType(String))
            dtMED.Columns.Add("ST1", GetType(String))
            dtMED.Columns.Add("POS", GetType(String))
            dtMED.Columns.Add("IND", GetType(String))
            dtMED.Columns.Add("KZ_", GetType(String))
            dtMED.Columns.Add("EIN", GetType(String))
            dtMED.Columns.Add("HIL", GetType(String))
            dtMED.Columns.Add("ERG", GetType(String))
            dtMED.Columns.Add("SUM", GetType(String))
            dtMED.Columns.Add("EP_", GetType(String))
            dtMED.Columns.Add("GP_", GetType(String))
        Catch ex As Exception
        End Try

        For s1 As Integer = 0 To dtKABPOS.Rows.Count - 1

            Try
                drMED = dtMED.NewRow
                ' The position's OZ is passed to KAS113_LSHIFT, and the row then takes its key
                ' columns from the G_ST5 to G_IND fields passed with it.
                Call KAS113_LSHIFT(CStr(dtKABPOS.Rows(s1)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                drMED("ST5") = G_ST5
                drMED("ST4") = G_ST4
                drMED("ST3") = G_ST3
                drMED("ST2") = G_ST2
                drMED("ST1") = G_ST1
                drMED("POS") = G_POS
                drMED("IND") = G_IND
                drMED("KZ_") = ""
                drMED("EIN") = ""
                drMED("HIL") = ""
                drMED("ERG") = ""
                ' EP_FAK is shown with thousands separators and two decimals, e.g. 1234.5 becomes
                ' 1,234.50 and 0 becomes 0.00.
                drMED("EP_") = iBSDec(dtKABPOS.Rows(s1)("EP_FAK")).ToString("###,###,##0.00")

                dtMED.Rows.Add(drMED)

            Catch ex As Exception
                ' A row that fails is reported through Fehlermeldung with the current stack trace
                ' and left out; the remaining positions are still added.
                Dim myST As New StackTrace()
                Dim myFM As New Fehlermeldung(myST, ex, False, "")
            End Try

        Next s1
        MEEIN.DataSource = dtMED
        MEEIN.Visible = True
        KeineEvents = False
        iBS_SetStatusText("Fertig")
        Me.Refresh()
        Cursor.Current = Cursors.Arrow
        Call L_PB_ANZ("AUS", 0)

        MEEIN.Focus()
        ' Puts the cursor on the EIN cell of the first row and tries to open it for editing; a
        ' failure to enter edit mode is ignored.
        MEEIN.Rows(0).Cells("EIN").Activated = True
        Try
            MEEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
        Catch ex As Exception
        End Try

        AufsetzenMit = "A"

    End Sub

    ''' <summary>
    ''' Loads the measurement sheet _bnr. For every selected position it reads that position's
    ''' KABMED rows for the sheet and turns each into one grid row, so a position with three entries
    ''' yields three rows sharing the same key parts.
    ''' </summary>
    Private Sub L_MEINI_BLATT(_bnr As String)

        Dim cmdMEDES As New OdbcCommand

        Cursor.Current = Cursors.WaitCursor
        KeineEvents = True

        MEEIN.DataSource = Nothing

        With cmdMEDES
            .Parameters.Clear()
            .Connection = cnnPGMKAIBS

            .CommandText = "SELECT * FROM KABPOS " &
                               "WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? AND OZ > ? AND (KZ_MAS_AUS = ? OR KZ_MAS_AUS IS NULL) " &
                               "ORDER BY OZ"
            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            MacheCmdParameterBool(cmdMEDES, "KZ_STUFE", False)
            .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
            .Parameters.Add("KZ_MAS_AUS", OdbcType.Char).Value = "F"
            .CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdMEDES
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            If dtKABPOS.Rows.Count = 0 Then
                DollarStatus = -1
                Me.Close()
                Exit Sub
            End If
        End With

        dtMED.Clear()
        dtMED.Columns.Add("ST5", GetType(String))
        dtMED.Columns.Add("ST4", GetType(String))
        dtMED.Columns.Add("ST3", GetType(String))
        dtMED.Columns.Add("ST2", GetType(String))
        dtMED.Columns.Add("ST1", GetType(String))
        dtMED.Columns.Add("POS", GetType(String))
        dtMED.Columns.Add("IND", GetType(String))
        dtMED.Columns.Add("KZ_", GetType(String))
        dtMED.Columns.Add("EIN", GetType(String))
        dtMED.Columns.Add("HIL", GetType(String))
        dtMED.Columns.Add("ERG", GetType(String))
        dtMED.Columns.Add("SUM", GetType(String))
        dtMED.Columns.Add("EP_", GetType(String))
        dtMED.Columns.Add("GP_", GetType(String))

        For s1 As Integer = 0 To dtKABPOS.Rows.Count - 1

            ' The OZ parts are computed once per position and reused for every KABMED row of it.
            Call KAS113_LSHIFT(CStr(dtKABPOS.Rows(s1)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            Using cmdMED As New OdbcCommand
                With cmdMED
                    .Parameters.Clear()
                    Try
                        .Connection = cnnPGMKAIBS

                        .CommandText = "SELECT * FROM KABMED " &
                                           "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND BLATT = ?"
                        .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        ' OZ is matched exactly against the position's stored value, and BLATT
                        ' against _bnr after trimming, so a sheet number with surrounding spaces
                        ' still matches.
                        .Parameters.Add("OZ", OdbcType.Char).Value = dtKABPOS.Rows(s1)("OZ")
                        .Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(_bnr).Trim
                        .CommandType = CommandType.Text
                        daKABMED.SelectCommand = cmdMED
                        dtKABMED = New DataTable
                        daKABMED.Fill(dtKABMED)

                        ' A position with no entries on this sheet still gets one row holding only
                        ' its key, so every position that loads without error appears in the grid.
                        If dtKABMED.Rows.Count = 0 Then
                            drMED = dtMED.NewRow
                            drMED("ST5") = G_ST5
                            drMED("ST4") = G_ST4
                            drMED("ST3") = G_ST3
                            drMED("ST2") = G_ST2
                            drMED("ST1") = G_ST1
                            drMED("POS") = G_POS
                            drMED("IND") = G_IND
                            drMED("KZ_") = ""
                            drMED("EIN") = ""
                            drMED("HIL") = ""
                            drMED("ERG") = ""
                            drMED("EP_") = ""
                            drMED("GP_") = ""

                            dtMED.Rows.Add(drMED)
                        Else
                            For s2 As Integer = 0 To dtKABMED.Rows.Count - 1
                                drMED = dtMED.NewRow
                                drMED("ST5") = G_ST5
                                drMED("ST4") = G_ST4
                                drMED("ST3") = G_ST3
                                drMED("ST2") = G_ST2
                                drMED("ST1") = G_ST1
                                drMED("POS") = G_POS
                                drMED("IND") = G_IND
                                drMED("KZ_") = ""
                                drMED("EIN") = ""
                                drMED("HIL") = ""
                                drMED("ERG") = ""
                                drMED("EP_") = ""
                                drMED("GP_") = ""
                                ' An error while filling these fields is swallowed, and the row is
                                ' still added with whatever was set before it.
                                Try
                                    ' Only entries with a non-empty TERM or the '*' marker get
                                    ' content; any other entry stays a row with the key and empty
                                    ' fields.
                                    If iBSStr(dtKABMED.Rows(s2)("TERM")).Trim <> "" Or iBSStr(dtKABMED.Rows(s2)("KZ")).Trim = "*" Then
                                        ' A '*' entry is a text line: its KOM text goes into EIN,
                                        ' and no result or price is shown.
                                        If iBSStr(dtKABMED.Rows(s2)("KZ")).Trim = "*" Then
                                            drMED("KZ_") = "*"
                                            drMED("EIN") = iBSStr(dtKABMED.Rows(s2)("KOM")).Trim
                                            drMED("ERG") = ""
                                            drMED("EP_") = ""
                                            drMED("GP_") = ""

                                        Else

                                            drMED("EIN") = iBSStr(dtKABMED.Rows(s2)("TERM")).Trim
                                            ' A trailing '=' is dropped from the term, e.g.
                                            ' '2*3,5=' is shown as '2*3,5'; TERM is known to be
                                            ' non-empty here, so the Substring has at least one
                                            ' character to work on.
                                            If drMED("EIN").Substring(drMED("EIN").Length - 1, 1) = "=" Then drMED("EIN") = drMED("EIN").Substring(0, drMED("EIN").Length - 1)
                                            ' ERG is shown with three decimals, e.g. 2.5 becomes
                                            ' 2.500.
                                            drMED("ERG") = iBSDec(dtKABMED.Rows(s2)("ERG")).ToString("###,###,##0.000")
                                            ' The total is EP_FAK times ERG rounded to cents with
                                            ' midpoints away from zero: 12.50 * 3.125 = 39.0625
                                            ' gives 39.06, and 1.00 * 2.345 gives 2.35, where
                                            ' banker's rounding would give 2.34.
                                            drMED("GP_") = Math.Round(iBSDec(dtKABPOS.Rows(s1)("EP_FAK")) * iBSDec(dtKABMED.Rows(s2)("ERG")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")

                                        End If
                                    End If
                                Catch ex As Exception
                                End Try
                                dtMED.Rows.Add(drMED)

                            Next s2
                        End If

                    Catch ex As Exception
                        Dim myST As New StackTrace()
                        Dim myFM As New Fehlermeldung(myST, ex, False, "")
                        ' The failing item is reported, and the loop goes on with the next one.
                        Continue For
                    End Try
                End With
            End Using
        Next s1

        'Leerzeilen anhaengen
        Dim intL As Integer = 100
        ' Adds 100 empty rows after the data as intL counts down from 100 to 0, leaving room for
        ' new lines in the grid; they also ensure that Rows(0) exists for the focus step below.
        While intL > 0
            intL = intL - 1
            Try
                drMED = dtMED.NewRow
                drMED("ST5") = ""
                drMED("ST4") = ""
                drMED("ST3") = ""
                drMED("ST2") = ""
                drMED("ST1") = ""
                drMED("POS") = ""
                drMED("IND") = ""
                drMED("KZ_") = ""
                drMED("EIN") = ""
                drMED("HIL") = ""
                drMED("ERG") = ""
                drMED("EP_") = ""
                drMED("GP_") = ""

                dtMED.Rows.Add(drMED)

            Catch ex As Exception
            End Try
        End While

        MEEIN.DataSource = dtMED
        MEEIN.Visible = True
        MEEIN.Focus()
        MEEIN.Rows(0).Cells("EIN").Activated = True
        MEEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
        ' Once the sheet is loaded, the entry controls are enabled and BLATT is disabled, so the
        ' sheet number cannot change while its data is in the grid.
        OZANZ.Enabled = True
        F8.Enabled = True
        B_ADD.Enabled = True
        BLATT.Enabled = False
        START_ADR.Enabled = True
        SCHRITT.Enabled = True


        AufsetzenMit = "A"

        ' L_BLASUM runs only after dtMED is filled and bound to MEEIN.
        Call L_BLASUM()

        Using cmdKABMEK As New OdbcCommand
            With cmdKABMEK
                .Parameters.Clear()
                Try
                    .Connection = cnnPGMKAIBS

                    .CommandText = "SELECT * FROM KABMEK " &
                                       "WHERE FIRMA = ? AND PROJEKT = ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    daKABMEK.SelectCommand = cmdKABMEK
                    dtKABMEK = New DataTable
                    dtKABMEK.Clear()
                    daKABMEK.Fill(dtKABMEK)

                    ' START_ADR is preset to 0001A0 only when the project has exactly one KABMEK
                    ' row; none or several leave it unchanged, and query errors are ignored.
                    If dtKABMEK.Rows.Count = 1 Then
                        START_ADR.Value = "0001A0"
                    End If

                Catch ex As Exception
                End Try
            End With
        End Using

    End Sub

End Class
