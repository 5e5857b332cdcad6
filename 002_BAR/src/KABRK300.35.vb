' Switches the form to a selected company and loads its lookup data and project list.
' L_FIRMENWECHSEL reads the company number and name from the toolbar combo text and loads the
' KASFIT row that gives each subsystem's company number into the *_FIRMA fields, creating the row
' when it is missing. It then runs the reload chain and refreshes the caption. L_HOLE_PR filters
' KABPRO by PR_FIRMA, which is set there. It reports progress through L_PB_ANZ, which must be
' switched on ("EIN") before PerformStep and is switched off ("AUS") in its Finally. The PRANZ
' handlers copy the chosen project number into PROJEKT and re-highlight it in the grid.
Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Shared
Imports System.Data.Odbc
Imports GL
Imports GL.iBSVariable

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' DDL Connect

    ' DDL tabelle GLME / Mengeneinheiten

    ' DDL tabelle KASFIT / Firmentabellen

    ' DDL tabelle KABPRO / Projekte

    Private Sub L_FIRMENWECHSEL()
        ' The flag is set here and is not cleared anywhere in this method.
        firmenwechsel = True
        iBS_SetStatusText("Firmenwechsel...")

        ' Refreshing first lets the status text paint before the blocking database work starts.
        Me.Refresh()

        Cursor.Current = Cursors.WaitCursor

        Dim DIFFAR() As String

        ' For example, "5-X-Muster" splits into "5", "X" and "Muster", so the name comes from
        ' DIFFAR(2). "5-Muster" has no DIFFAR(2), so the IndexOutOfRange falls into the Catch,
        ' which takes DIFFAR(1). AppVar.FIRMA has already been set before that exception.
        DIFFAR = tscb_FIRMA.Text.Split("-")

        Try
            AppVar.FIRMA = iBSInt(DIFFAR(0))
            AppVar.BEZ_FIRMA = iBSStr(DIFFAR(2)).Trim
        Catch U_ex As Exception
            AppVar.BEZ_FIRMA = iBSStr(DIFFAR(1)).Trim
        End Try


        Dim U_Cmd As New Odbc.OdbcCommand

        With U_Cmd
            Try
                ' DDL tabelle KASFIT / Firmentabelle
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' Only the first row of the result is ever read, so KASFIT is treated as having at
                ' most one row per FIRMA.
                .CommandText = "SELECT * FROM KASFIT WHERE FIRMA = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA

                .CommandType = System.Data.CommandType.Text
                daKASFIT.SelectCommand = U_Cmd
                dtKASFIT = New DataTable

                daKASFIT.Fill(dtKASFIT)

                ' With no row, a new one is built that maps every subsystem column to the selected
                ' company, with KUERZEL_EURO set to "EUR". It is then written back through the
                ' adapter.
                If dtKASFIT.Rows.Count = 0 Then
                    Dim newFirma As DataRow = dtKASFIT.NewRow
                    Try
                        newFirma("FIRMA") = AppVar.FIRMA
                        newFirma("FA_FIRMA") = AppVar.FIRMA
                        newFirma("ST_FIRMA") = AppVar.FIRMA
                        newFirma("PA_FIRMA") = AppVar.FIRMA
                        newFirma("KA_FIRMA") = AppVar.FIRMA
                        newFirma("KT_FIRMA") = AppVar.FIRMA
                        newFirma("PA_FIRMA") = AppVar.FIRMA
                        newFirma("GE_FIRMA") = AppVar.FIRMA
                        newFirma("MA_FIRMA") = AppVar.FIRMA
                        newFirma("LO_FIRMA") = AppVar.FIRMA
                        newFirma("TL_FIRMA") = AppVar.FIRMA
                        newFirma("EH_FIRMA") = AppVar.FIRMA
                        newFirma("ZB_FIRMA") = AppVar.FIRMA
                        newFirma("US_FIRMA") = AppVar.FIRMA
                        newFirma("SD_FIRMA") = AppVar.FIRMA
                        newFirma("GW_FIRMA") = AppVar.FIRMA
                        newFirma("UV_FIRMA") = AppVar.FIRMA
                        newFirma("PR_FIRMA") = AppVar.FIRMA
                        newFirma("KUERZEL_EURO") = "EUR"
                        dtKASFIT.Rows.Add(newFirma)

                        Try
                            ' The builder derives insert, update and delete statements from the
                            ' SELECT already on daKASFIT. If that fails, the error is only logged
                            ' and Update is still attempted.
                            cbKASFIT = New OdbcCommandBuilder(daKASFIT)
                            ' Hole die InsertCommand Eigenschaft mit der entsprechenden Anweisung.
                            daKASFIT.InsertCommand = cbKASFIT.GetInsertCommand(True)
                            daKASFIT.UpdateCommand = cbKASFIT.GetUpdateCommand(True)
                            daKASFIT.DeleteCommand = cbKASFIT.GetDeleteCommand(True)
                        Catch Ex As Exception
                            Dim st As New StackTrace(True)
                            Dim Fehler = New Fehlermeldung(st, Ex, False, "")
                        Finally
                        End Try

                        ' Rethrowing hands an insert failure to the outer Catch, which shows the
                        ' error dialog and logs it.
                        Try
                            ' Tabelle aktualisieren
                            daKASFIT.Update(dtKASFIT)
                        Catch U_ex As Exception
                            Throw
                        End Try

                    Catch U_ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler beim Anlegen des Firmentabellensatzes!")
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

                        Dim st As New StackTrace(True)
                        Dim Fehler = New Fehlermeldung(st, U_ex, False, "")
                    End Try

                    ' These assignments come after the Try block, so the fields take the selected
                    ' company even when inserting the KASFIT row failed.
                    PR_FIRMA = AppVar.FIRMA
                    SD_FIRMA = AppVar.FIRMA
                    MA_FIRMA = AppVar.FIRMA
                    KT_FIRMA = AppVar.FIRMA
                    FA_FIRMA = AppVar.FIRMA
                    US_FIRMA = AppVar.FIRMA
                    EH_FIRMA = AppVar.FIRMA
                    ZB_FIRMA = AppVar.FIRMA
                    PA_FIRMA = AppVar.FIRMA
                    KA_FIRMA = AppVar.FIRMA
                    MA_FIRMA = AppVar.FIRMA
                    GE_FIRMA = AppVar.FIRMA
                    LO_FIRMA = AppVar.FIRMA
                    TL_FIRMA = AppVar.FIRMA
                    GW_FIRMA = AppVar.FIRMA
                    ST_FIRMA = AppVar.FIRMA
                    UV_FIRMA = AppVar.FIRMA
                Else
                    ' When the row exists, each subsystem can point to a different company number,
                    ' read from row 0 and converted with iBSInt.
                    PR_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("PR_FIRMA"))
                    SD_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("SD_FIRMA"))
                    MA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("MA_FIRMA"))
                    KT_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("KT_FIRMA"))
                    FA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("FA_FIRMA"))
                    US_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("US_FIRMA"))
                    EH_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("EH_FIRMA"))
                    ZB_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("ZB_FIRMA"))
                    PA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("PA_FIRMA"))
                    KA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("KA_FIRMA"))
                    MA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("MA_FIRMA"))
                    GE_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("GE_FIRMA"))
                    LO_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("LO_FIRMA"))
                    TL_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("TL_FIRMA"))
                    GW_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("GW_FIRMA"))
                    ST_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("ST_FIRMA"))
                    UV_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("UV_FIRMA"))
                End If
                ' ALF_FNR follows the project company, not AppVar.FIRMA directly.
                ALF_FNR = PR_FIRMA
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim Fehler = New Fehlermeldung(st, ex, False, "")
            Finally
                U_Cmd.Dispose()
            End Try


        End With

        ' The reload chain runs whether or not the KASFIT block succeeded.
        L_HOLE_FI()

        L_HOLE_FS() 'Inhalt des Rücks - bei Firmenwechsel
        L_HOLE_KS() 'Kopftext für den Ausdruck
        L_HOLE_MW() 'Mehrwehrsteuer
        L_HOLE_ZB() 'Zahlungsbedingung
        L_HOLE_KT() 'Angebote
        L_EIN_MB() 'Texte des Rechnungskopfes aus dem Katalog tst_KAT

        L_HOLE_BK() 'KOMBO - BEARBEITER

        ' The clerk combo is filled by L_HOLE_BK just before bkr_1 is assigned as its value.
        DD_BKR.Value = bkr_1

        L_HOLE_GW() 'KOMBO - GEFAHRENWARNUNG

        ' The time part is cut to five characters, so "14:07:33" shows as "14:07". The customer
        ' abbreviation is added in braces only when it is nonblank. Any exception is swallowed and
        ' the caption stays unchanged.
        Try
            If iBSStr(GLDLLVar.KundenKuerzel).Trim = "" Then
                Me.Text = Me_Text & " [" & CStr(AppVar.FIRMA) & " " & AppVar.BEZ_FIRMA & "] [" & Date.Now.ToLongDateString & " / " & Date.Now.ToLongTimeString.Substring(0, 5) & "]"
            Else
                Me.Text = Me_Text & " [" & CStr(AppVar.FIRMA) & " " & AppVar.BEZ_FIRMA & "] [" & Date.Now.ToLongDateString & " / " & Date.Now.ToLongTimeString.Substring(0, 5) & "]" & "{" & GLDLLVar.KundenKuerzel & "}"
            End If
        Catch ex As Exception

        End Try

        ' Tooltip einstellen
        UTOOLTIP.Enabled = TOOLTIP_EIN
        tsm_TT.Checked = TOOLTIP_EIN

        B_KD_MERKER = False
        SUEIN.Value = ""
        ' PRANZ_KeyDown exits at once while StartMerker is True, so grid keys are ignored during
        ' L_RK_LIST. The flag is cleared right afterwards.
        StartMerker = True
        L_RK_LIST()

        StartMerker = False

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Loads the unit-of-measure rows for FIRMA 0 into dtGLME, sorted by ME, whatever company is
    ''' selected. A message is shown when there are none.
    ''' </summary>
    Private Sub L_HOLE_ME()

        ' DD tabelle GLME / Mengeneinheiten
        Dim U_Cmd As OdbcCommand = New OdbcCommand

        Try
            With U_Cmd
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM GLME WHERE FIRMA = ? ORDER BY ME ASC"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 0
                .CommandType = System.Data.CommandType.Text
                daGLME.SelectCommand = U_Cmd
                dtGLME = New DataTable
                dtGLME.Clear()
                daGLME.Fill(dtGLME)

                If dtGLME.Rows.Count = 0 Then
                    ' The dialog is assembled as keyed items: text lines T0 to T5 and buttons B0
                    ' to B5. Only T0 and an OK on B0 are filled, then ASK displays it.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Mengeneinheiten vorhanden!")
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

                    ' Leaving here still runs the Finally block, which disposes the command.
                    Exit Sub
                End If
            End With


        Catch Ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler = New Fehlermeldung(st, Ex)
        Finally
            If (Not U_Cmd Is Nothing) Then
                U_Cmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Swaps status-bar panels F2 and F3 for the progress bar. "AUS" hides the bar and restores the
    ''' panels. Any other value shows the bar with V_MAX as its maximum.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            F2.Visible = True
            F3.Visible = True
        Else
            F2.Visible = False
            F3.Visible = False
            ' The bar fills whatever the fixed panels leave. For example, an 800-pixel panel with
            ' seven 80-pixel panels gives 800 - 560 = 240.
            UPB.Width = (Panel1.Width - F4.Width - F5.Width - F6.Width - F7.Width - F8.Width - F11.Width - F12.Width)
            UPB.Show()
            UPB.Value = 0
            UPB.Show()
            UPB.Maximum = V_MAX
            ' UPB_WiN selects the themed look. Otherwise the fill uses the configured foreground
            ' and background colours.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            ' A step of 1 lets each PerformStep in a row loop advance exactly one row toward
            ' V_MAX.
            UPB.Step = 1
        End If
    End Sub


    ' ----------------------------------------------------------------------------------
    Private Sub L_HOLE_PR()
        ' ----------------------------------------------------------------------------------

        Cursor.Current = Cursors.WaitCursor

        PRANZ.DataSource = Nothing
        PRANZ.Hide()

        Dim U_Cmd As OdbcCommand = New OdbcCommand

        U_Cmd.Parameters.Clear()

        Dim s_sql As String

        Try
            ' With BBSIEB, every project of the company is listed. Otherwise a project is listed
            ' only if KZKTRAEGER equals the current BEARBEITER, or KZSR is null, equal to the
            ' bound space, or a literal space.
            If BBSIEB Then
                s_sql = "SELECT NUMMER,KUBEZ1,KUBEZ2,KUBEZ3,BAUHERR FROM KABPRO WHERE FIRMA = ? AND NUMMER > ? ORDER BY NUMMER"
            Else
                s_sql = "SELECT NUMMER,KUBEZ1,KUBEZ2,KUBEZ3,BAUHERR FROM KABPRO WHERE FIRMA = ? AND NUMMER > ? AND (KZKTRAEGER = ? OR (KZSR IS NULL OR KZSR = ? OR KZSR = ' ')) ORDER BY NUMMER"
            End If

            With U_Cmd
                U_Cmd.Connection = cnnPGMKAIBS
                U_Cmd.CommandText = s_sql
                U_Cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                ' NUMMER is compared as a character value against "0", so the comparison is
                ' textual, not numeric.
                U_Cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"


                ' ODBC binds "?" placeholders by position, not by name. The second parameter named
                ' "KZKTRAEGER" therefore supplies the KZSR comparison value, and the order of
                ' these Add calls must match the SQL.
                If Not BBSIEB Then
                    U_Cmd.Parameters.Add("KZKTRAEGER", Odbc.OdbcType.Char).Value = BEARBEITER
                    U_Cmd.Parameters.Add("KZKTRAEGER", Odbc.OdbcType.Char).Value = Chr(Keys.Space)
                End If

                U_Cmd.CommandType = System.Data.CommandType.Text

                daKABPRO.SelectCommand = U_Cmd
                dtKABPRO = New DataTable

                daKABPRO.Fill(dtKABPRO)

                ' With no rows the grid stays hidden with no data source. The Finally block still
                ' switches the progress bar off.
                If dtKABPRO.Rows.Count = 0 Then
                    Exit Sub
                End If

                L_PB_ANZ("EIN", dtKABPRO.Rows.Count)

                ' The added ALL column joins the trimmed fields for text searching. NUMMER "100",
                ' KUBEZ1 "Haus", an empty KUBEZ2 and BAUHERR "Meier" give "100HausMeier". KUBEZ3
                ' is neither trimmed nor included.
                dtKABPRO.Columns.Add("ALL", GetType(String))

                Dim i As Int32
                Dim rowKABPRO As DataRow

                For i = 0 To dtKABPRO.Rows.Count - 1
                    UPB.PerformStep()
                    rowKABPRO = dtKABPRO.Rows(i)

                    rowKABPRO.Item("NUMMER") = iBSStr(dtKABPRO.Rows(i).Item("NUMMER")).Trim()
                    rowKABPRO.Item("KUBEZ1") = iBSStr(dtKABPRO.Rows(i).Item("KUBEZ1")).Trim()
                    rowKABPRO.Item("KUBEZ2") = iBSStr(dtKABPRO.Rows(i).Item("KUBEZ2")).Trim()
                    rowKABPRO.Item("BAUHERR") = iBSStr(dtKABPRO.Rows(i).Item("BAUHERR")).Trim()
                    rowKABPRO.Item("ALL") = rowKABPRO.Item("NUMMER") & rowKABPRO.Item("KUBEZ1") & rowKABPRO.Item("KUBEZ2") & rowKABPRO.Item("BAUHERR")

                Next

                ' The grid is bound through a DataView with an empty filter, so SUCHEN can later
                ' narrow dvKABPRO without reloading.
                dvKABPRO = New DataView(dtKABPRO)
                dvKABPRO.RowFilter = ""
                PRANZ.DataSource = dvKABPRO

            End With

        Catch Ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler = New Fehlermeldung(st, Ex)
        Finally
            L_PB_ANZ("AUS", 0)
            If (Not U_Cmd Is Nothing) Then
                U_Cmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Navigation keys are passed to the grid as numeric UltraGridAction values. Each is marked
    ''' handled so the grid's own key processing does not run as well.
    ''' </summary>
    Private Sub PRANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles PRANZ.KeyDown
        If StartMerker Then Exit Sub
        Select Case e.KeyValue
            Case Keys.Up
                PRANZ.PerformAction(CType(2, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.Down
                PRANZ.PerformAction(CType(1, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.Right
                PRANZ.PerformAction(CType(30, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.Left
                PRANZ.PerformAction(CType(40, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.PageUp
                PRANZ.PerformAction(CType(12, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.PageDown
                PRANZ.PerformAction(CType(11, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.Home
                PRANZ.PerformAction(CType(33, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.End
                PRANZ.PerformAction(CType(32, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.Enter

                Try

                    ' Enter copies the active row's project number into PROJEKT and calls SUCHEN
                    ' with an empty term. It then activates and selects the matching row and
                    ' clears activation and selection on the rows before it. A missing active row
                    ' throws, the exception is swallowed, and focus still moves to KATALOG.
                    PROJEKT.Value = iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim

                    SUCHEN(dvKABPRO, "", False)
                    Dim row As UltraGridRow
                    For Each row In PRANZ.Rows
                        ' Only the PROJEKT side is trimmed here, because L_HOLE_PR already stored
                        ' NUMMER trimmed.
                        If iBSStr(row.Cells("NUMMER").Value) = iBSStr(PROJEKT.Value).Trim Then
                            row.Activated = True
                            row.Selected = True
                            PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(PRANZ.ActiveRow)
                            Exit For
                        Else
                            row.Activated = False
                            row.Selected = False
                        End If
                    Next

                Catch ex As Exception

                End Try
                KATALOG.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Does the same as the Enter key, but also copies KUBEZ1 into A_PROJEKT, and focus returns to
    ''' PROJEKT instead of KATALOG.
    ''' </summary>
    Private Sub PRANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles PRANZ.ClickCell
        If PRANZ.ActiveRow Is Nothing Then Exit Sub
        Try


            PROJEKT.Value = iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim
            A_PROJEKT.Value = iBSStr(PRANZ.ActiveRow.Cells("KUBEZ1").Value).Trim

            SUCHEN(dvKABPRO, "", False)
            Dim row As UltraGridRow
            For Each row In PRANZ.Rows
                If iBSStr(row.Cells("NUMMER").Value) = iBSStr(PROJEKT.Value).Trim Then
                    row.Activated = True
                    row.Selected = True
                    ' Scrolling uses the active row just set, so the matched project becomes
                    ' visible after the filter is reset.
                    PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(PRANZ.ActiveRow)
                    Exit For
                Else
                    row.Activated = False
                    row.Selected = False
                End If
            Next
        Catch ex As Exception

        End Try
        PROJEKT.Focus()

    End Sub

End Class
