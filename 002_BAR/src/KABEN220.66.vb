' Handles the EKEIN grid of the KABEN220 form: dragging to reorder selected rows, and checking the
' values typed into the active row against database tables. L_PRUEF_ART looks up the entered type
' in KASSDA and copies its KA value. It clears the dependent cells and switches the form between
' the "M", "G" and "L" views (checkbox, and which detail grid is visible), keeping the current
' view in stamm_anz. L_PRUEF_SNR reads the type again from the ART cell and sends a "#" number to
' L_HOLE_PV. Otherwise it repeats the KASSDA lookup and passes the number to L_HOLE_MA, L_HOLE_LO
' or L_HOLE_GE according to the TABELLE column. L_PRUEF_KA checks a cost type in KABKOA over its
' own connection, and all three methods report a rejected value by setting the shared DollarStatus
' to -1.
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports CYLARIA.ENTW
Imports Infragistics.Win.UltraWinGrid
Imports iBS_Eigenschaften
Imports BAR.BAR_Kal
Imports Objects.iBSGlobalVariables
Imports GL.GLModule
Imports GL.UFModule
Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' The drag carries the grid's selected-rows collection itself as its data object, and
    ''' EKEIN_DragDrop reads it back by that type.
    ''' </summary>
    Private Sub EKEIN_SelectionDrag(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles EKEIN.SelectionDrag
        EKEIN.DoDragDrop(EKEIN.Selected.Rows, System.Windows.Forms.DragDropEffects.Move)
    End Sub

    Private Sub EKEIN_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles EKEIN.DragOver
        ' Move is always allowed, so a drop is accepted anywhere over the grid; EKEIN_DragDrop
        ' decides whether it lands on a row.
        e.Effect = DragDropEffects.Move

        Dim thisUltraGrid As UltraGrid = TryCast(sender, UltraGrid)

        ' e.X and e.Y are screen coordinates and must be converted before they can be compared
        ' with the grid height.
        Dim pt As Point = thisUltraGrid.PointToClient(New Point(e.X, e.Y))

        ' DragOver keeps firing while the pointer hovers, so each event scrolls one line within 20
        ' pixels of an edge; for a grid 300 high, y 285 is above 280 and scrolls down.
        If pt.Y < 20 Then
            EKEIN.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
        ElseIf pt.Y > thisUltraGrid.Height - 20 Then
            EKEIN.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
        End If
    End Sub

    Private Sub EKEIN_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles EKEIN.DragDrop
        Dim row_index As Integer
        ' The drop point is converted to client coordinates to find the element under it, and
        ' GetContext with True also searches parent elements, so a drop onto a cell still yields
        ' its row.
        Dim element As Infragistics.Win.UIElement = EKEIN.DisplayLayout.UIElement.ElementFromPoint(EKEIN.PointToClient(New Point(e.X, e.Y)))

        Dim obj As Object = element.GetContext(GetType(UltraGridRow), True)
        Dim row = TryCast(obj, UltraGridRow)

        ' A drop that hits no row, such as on a header or empty space, does nothing.
        If row IsNot Nothing Then
            row_index = row.Index
            ' Gezogene Zeilen holen
            Dim rows As SelectedRowsCollection = e.Data.GetData(GetType(SelectedRowsCollection))
            If rows IsNot Nothing Then
                ' The target index is read once before the loop, and every dragged row is moved to
                ' that same index in the order of the selection.
                For Each r As UltraGridRow In rows
                    EKEIN.Rows.Move(r, row_index)
                Next
            End If
        End If
    End Sub

    Private Sub L_PRUEF_ART(ByVal stamm_art)
        Dim cmdItem As Odbc.OdbcCommand

        ' Reset first so that the early exits for disabled checks or a missing type count as
        ' success.
        DollarStatus = 0

        If PruefenAus Then Exit Sub

        If stamm_art = Nothing Then Exit Sub

        cmdItem = New Odbc.OdbcCommand ' Neues OdbcCommand-Objekt anlegen

        cmdItem.Parameters.Clear()
        Try

            cmdItem.Connection = cnnPGMKAIBS
            cmdItem.CommandText =
                "SELECT * FROM KASSDA WHERE " &
                "FIRMA = ? AND " &
                "NUMMER = ? " &
                "ORDER BY NUMMER ASC"

            ' Only the first row of the result is used later, so the query relies on FIRMA and
            ' NUMMER picking one KASSDA record.
            cmdItem.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = SD_FIRMA
            cmdItem.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = stamm_art

            cmdItem.CommandType = CommandType.Text

            daKASSDA.SelectCommand = cmdItem
            dtKASSDA.Clear()

            daKASSDA.Fill(dtKASSDA)

            ' An unknown type gets a one-button message; setting DollarStatus to -1 after the
            ' dialog is what tells the caller the entry was rejected.
            If dtKASSDA.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Unbekannte Satzart '" & stamm_art & "'.")
                PutItemID(ASKText, "T1", "Bitte korrigieren!")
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
                DollarStatus = -1
                Exit Sub

            End If

            ' For a known type, KA is copied in and all dependent cells are blanked, so values
            ' looked up for a previous type are not kept.
            EKEIN.ActiveRow.Cells("KA_").Value = iBSStr(dtKASSDA.Rows(0).Item("KA")).Trim
            EKEIN.ActiveRow.Cells("SNR").Value = ""
            EKEIN.ActiveRow.Cells("BEZ").Value = ""
            EKEIN.ActiveRow.Cells("ME_").Value = ""
            EKEIN.ActiveRow.Cells("ZFA").Value = ""
            EKEIN.ActiveRow.Cells("KOF").Value = ""
            EKEIN.ActiveRow.Cells("RAF").Value = ""
            EKEIN.ActiveRow.Cells("RAL").Value = ""
            EKEIN.ActiveRow.Cells("STD").Value = ""
            EKEIN.ActiveRow.Cells("KOX").Value = ""
            EKEIN.ActiveRow.Cells("EP_").Value = ""
            EKEIN.ActiveRow.Cells("KAT").Value = ""

        Catch exc As Exception

            ' Fehlermeldung ausgeben
            Dim ErrMsg As GL.Fehlermeldung = New GL.Fehlermeldung(New System.Diagnostics.StackTrace,
                                                                  exc, False)
            ' The error is reported and the method leaves; the Finally block still disposes the
            ' command.
            Exit Sub

        Finally
            ' Ressourcen freigeben
            If (Not cmdItem Is Nothing) Then cmdItem.Dispose()

        End Try

        ' This is reached only after the fill found at least one row, so row 0 of dtKASSDA is the
        ' looked-up type.
        Dim satzart As String = iBSStr(dtKASSDA.Rows(0).Item("TABELLE")).Trim
        SDARechenart = iBSStr(dtKASSDA.Rows(0).Item("RART")).Trim


        ' Zuerst sehen obs Materialpositionen sind
        If satzart = "M" And stamm_anz <> "M" Then

            stamm_anz = "M"
            CB_LO.Checked = False
            CB_GE.Checked = False
            CB_TL.Checked = False
            CB_MA.Checked = True
            TLANZ.Hide()
            GEANZ.Hide()
            LOANZ.Hide()
            ' The detail grid is shown only when its count is above zero; the checkbox is switched
            ' either way.
            If mazae > 0 Then MAANZ.Show()

            art_m = stamm_art
            Exit Sub

        End If

        ' Dann sehen obs Gehaltspositionen sind
        If satzart = "G" And stamm_anz <> "G" Then

            stamm_anz = "G"
            CB_LO.Checked = False
            CB_MA.Checked = False
            CB_TL.Checked = False
            CB_GE.Checked = True
            TLANZ.Hide()
            MAANZ.Hide()
            LOANZ.Hide()

            If gezae > 0 Then GEANZ.Show()

            art_g = stamm_art
            ' With RART "V", art_g holds "V" rather than the entered type.
            If SDARechenart = "V" Then art_g = "V"

            Exit Sub

        End If

        ' dann sehen obs Lohnpositionen sind
        If satzart = "L" And stamm_anz <> "L" Then

            ' Lohnposition prüfen
            stamm_anz = "L"
            CB_GE.Checked = False
            CB_MA.Checked = False
            CB_TL.Checked = False
            CB_LO.Checked = True
            TLANZ.Hide()
            MAANZ.Hide()
            GEANZ.Hide()
            If lozae > 0 Then LOANZ.Show()
            art_l = stamm_art
            Exit Sub

        End If

    End Sub

    Private Sub L_PRUEF_SNR(ByVal stamm_art, ByVal SNR)
        Dim cmdItem As Odbc.OdbcCommand

        ' Unlike L_PRUEF_ART, the early exit comes before DollarStatus is reset, so disabled
        ' checks leave the previous status in place.
        If PruefenAus Then Exit Sub

        ' An empty number compares equal to Nothing under VB string rules, so nothing is checked.
        If SNR.ToString = Nothing Then
            Exit Sub
        End If

        DollarStatus = 0

        Try
            ' The stamm_art argument is replaced by the ART cell of the active row. If that fails,
            ' a message is shown and the cursor is put back into the ART cell in edit mode.
            stamm_art = EKEIN.ActiveRow.Cells("ART").Value

        Catch exc As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Unbekannte Stammdatenart.")
            PutItemID(ASKText, "T1", "Bitte korrigieren!")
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
            EKEIN.ActiveRow.Cells("ART").Activated = True
            EKEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)
            Exit Sub
        End Try

        Try

            ' A number starting with "#" goes to L_HOLE_PV alone, with no KASSDA lookup, and
            ' errors from it are reported but not passed on.
            If SNR.Substring(0, 1) = "#" Then

                Try
                    L_HOLE_PV(SNR)
                Catch exc As Exception
                    ' Fehlermeldung ausgeben
                    Dim ErrMsg As GL.Fehlermeldung = New GL.Fehlermeldung(New System.Diagnostics.StackTrace,
                                                                          exc, False)
                End Try

                Exit Sub

            End If

        Catch ex As Exception

        End Try

        cmdItem = New Odbc.OdbcCommand ' Neues OdbcCommand-Objekt anlegen

        cmdItem.Parameters.Clear()

        Try

            cmdItem.Connection = cnnPGMKAIBS
            cmdItem.CommandText =
                "SELECT * FROM KASSDA WHERE " &
                "FIRMA = ? AND " &
                "NUMMER = ? " &
                "ORDER BY NUMMER ASC"

            cmdItem.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = SD_FIRMA
            cmdItem.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = stamm_art

            cmdItem.CommandType = CommandType.Text

            daKASSDA.SelectCommand = cmdItem
            dtKASSDA.Clear()

            daKASSDA.Fill(dtKASSDA)

            ' An unknown type exits silently with DollarStatus 0 here, because L_PRUEF_ART already
            ' reports it.
            If dtKASSDA.Rows.Count = 0 Then
                Exit Sub
            End If

            ' If the detail grid of the checked view has an active row with a non-empty TNR, that
            ' TNR replaces the typed number. A missing active row is swallowed, and the typed
            ' number is kept.
            If CB_MA.Checked = True Then
                Try
                    If iBSStr(MAANZ.ActiveRow.Cells("TNR").Value).Trim <> "" Then
                        SNR = iBSStr(MAANZ.ActiveRow.Cells("TNR").Value).Trim
                    End If
                Catch ex As Exception
                End Try
            ElseIf CB_GE.Checked = True Then
                Try
                    If iBSStr(GEANZ.ActiveRow.Cells("TNR").Value).Trim <> "" Then
                        SNR = iBSStr(GEANZ.ActiveRow.Cells("TNR").Value).Trim
                    End If
                Catch ex As Exception
                End Try
            ElseIf CB_LO.Checked = True Then
                Try
                    If iBSStr(LOANZ.ActiveRow.Cells("TNR").Value).Trim <> "" Then
                        SNR = iBSStr(LOANZ.ActiveRow.Cells("TNR").Value).Trim
                    End If
                Catch ex As Exception
                End Try
            End If

            Try
                ' For a company name containing the given text, in any letter case, dots become
                ' commas, e.g. "1.5" becomes "1,5".
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") >= 0 Then
                    If SNR.IndexOf(".") >= 0 Then SNR = SNR.Replace(".", ",")
                End If
            Catch ex As Exception
            End Try
            ' The lookup is chosen by TABELLE from the KASSDA row just filled, and the row's RAF,
            ' RAL, FAK and LEI cells are passed along with the number.
            If iBSStr(dtKASSDA.Rows(0).Item("TABELLE")).Trim = "M" Then
                L_HOLE_MA(SNR,
                          EKEIN.ActiveRow.Cells("RAF").Value,
                          EKEIN.ActiveRow.Cells("RAL").Value,
                          EKEIN.ActiveRow.Cells("FAK").Value,
                          EKEIN.ActiveRow.Cells("LEI").Value)
            ElseIf iBSStr(dtKASSDA.Rows(0).Item("TABELLE")).Trim = "L" Then
                L_HOLE_LO(SNR,
                          EKEIN.ActiveRow.Cells("RAF").Value,
                          EKEIN.ActiveRow.Cells("RAL").Value,
                          EKEIN.ActiveRow.Cells("FAK").Value,
                          EKEIN.ActiveRow.Cells("LEI").Value)
            ElseIf iBSStr(dtKASSDA.Rows(0).Item("TABELLE")).Trim = "G" Then
                L_HOLE_GE(SNR,
                          EKEIN.ActiveRow.Cells("RAF").Value,
                          EKEIN.ActiveRow.Cells("RAL").Value,
                          EKEIN.ActiveRow.Cells("FAK").Value,
                          EKEIN.ActiveRow.Cells("LEI").Value)
            End If

            ' A DollarStatus of -1 after the lookup puts the cursor back into SNR in edit mode for
            ' correction.
            If DollarStatus = -1 Then
                EKEIN.ActiveRow.Cells("SNR").Activated = True
                EKEIN.PerformAction(UltraGridAction.EnterEditMode, False, False)

            End If

        Catch exc As Exception

            ' Fehlermeldung ausgeben
            Dim ErrMsg As GL.Fehlermeldung = New GL.Fehlermeldung(New System.Diagnostics.StackTrace,
                                                                  exc, False)

        Finally
            ' Ressourcen freigeben
            If (Not cmdItem Is Nothing) Then cmdItem.Dispose()

        End Try
    End Sub

    Public Sub L_PRUEF_KA(ByVal _koa As String)

        ' This method builds its own connection from AppVar.cnnStrgKAIBS instead of using
        ' cnnPGMKAIBS. It is opened before the Try, so a failed open goes to the caller and is not
        ' reported here.
        Dim cnnKAIBS As Odbc.OdbcConnection
        cnnKAIBS = New Odbc.OdbcConnection
        cnnKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
        cnnKAIBS.Open()

        DollarStatus = 0

        Dim cmdItem As Odbc.OdbcCommand = New Odbc.OdbcCommand

        Try

            cmdItem.Parameters.Clear()
            cmdItem.Connection = cnnKAIBS
            cmdItem.CommandText =
                "SELECT * FROM KABKOA WHERE " &
                "FIRMA = ? AND " &
                "PROJEKT = ? AND " &
                "GRUPPE = ? AND " &
                "NUMMER = ?"

            cmdItem.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdItem.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' Only group "A" of the current company and project is searched.
            cmdItem.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            cmdItem.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(_koa)

            cmdItem.CommandType = CommandType.Text

            daKABKOA.SelectCommand = cmdItem
            dtKABKOA.Clear()
            ' The table is replaced by a new, empty one before filling, so no rows from the
            ' previous check remain.
            dtKABKOA = New DataTable

            daKABKOA.Fill(dtKABKOA)

            ' Not found sets DollarStatus to -1. A found cost type is stored in LetzteKostenart,
            ' and after an exception the status stays 0 and LetzteKostenart is unchanged.
            If dtKABKOA.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Die eingegebene Kostenart '" & _koa & "' ist nicht vorhanden!")

                PutItemID(ASKText, "T1", "Bitte korrigieren!")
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
                ASK()
                DollarStatus = -1

                Exit Sub

            Else

                LetzteKostenart = _koa

            End If

        Catch exc As Exception

            ' Fehlermeldung ausgeben
            Dim ErrMsg As GL.Fehlermeldung = New GL.Fehlermeldung(New System.Diagnostics.StackTrace,
                                                                  exc, False)

        Finally
            ' Ressourcen freigeben
            If Not (cmdItem Is Nothing) Then cmdItem.Dispose()
            ' The private connection is closed on every path, including the early exit for a cost
            ' type that was not found.
            cnnKAIBS.Close()

        End Try
    End Sub

End Class
