' Loads this form's data over the ODBC connection cnnPGMKAIBS and writes one value back. L_HOLE_GW
' fills the DD_GW dropdown with KASGEW rows of TYP "P", and DD_GW_InitializeLayout then reduces
' that dropdown to a single visible BEZ column. L_HOLE_PR reads the project row into dtKABPRO,
' builds the A_PROJEKT caption and the OZ digit counts, and sets the IstAuftrag flag. L_SETZE_PR
' reads the same row again and saves the SCHRITT control's value through daKABPRO. Caught failures
' are passed to GL.Fehlermeldung and not rethrown.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablen"

#End Region

#Region " L_HOLE Routinen"
    ''' <summary>
    ''' Rebuilds dtKASGEW from scratch on every call and binds it to DD_GW. Rows are sorted by BEZ1
    ''' when tsm_GEWERK is checked and by NUMMER otherwise. An empty result or an error leaves the
    ''' routine early, so DD_GW stays unbound, and an empty result also disables it.
    ''' </summary>
    Private Sub L_HOLE_GW()
        iBS_SetStatusText("Lesen der Stammgewerke...")
        '''' Alle Variablen auf Grundzustand setzen
        DD_GW.DataSource = Nothing
        ' Clearing the old source first means a reload that leaves early shows an empty dropdown
        ' rather than the previous list.
        DD_GW.DisplayLayout.ValueLists.Clear()
        Dim cmd_HOLEN As New OdbcCommand
        Try
            cmd_HOLEN.Parameters.Clear()
            cmd_HOLEN.Connection = cnnPGMKAIBS
            If tsm_GEWERK.Checked = True Then
                cmd_HOLEN.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? ORDER BY BEZ1"
            Else
                cmd_HOLEN.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? ORDER BY NUMMER"
            End If
            cmd_HOLEN.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = GW_FIRMA
            cmd_HOLEN.Parameters.Add("TYP", System.Data.Odbc.OdbcType.Char).Value = "P"
            cmd_HOLEN.CommandType = CommandType.Text
            daKASGEW.SelectCommand = cmd_HOLEN
            dtKASGEW = New DataTable
            daKASGEW.Fill(dtKASGEW)
            ' Exit Sub inside the Try still runs the Finally block, so the command is disposed on
            ' this path too.
            If dtKASGEW.Rows.Count = 0 Then
                DD_GW.Enabled = False
                Exit Sub
            End If
            ' KEY and BEZ are derived columns, filled in per row below.
            dtKASGEW.Columns.Add("KEY", GetType(System.String))
            dtKASGEW.Columns.Add("BEZ", GetType(System.String))
            For Each dtZEILE As DataRow In dtKASGEW.Rows
                ' For example, NUMMER " 12 " with BEZ1 "Maurer" gives KEY "12" and BEZ "12
                ' Maurer". A row whose NUMMER is "0" has NUMMER blanked and keeps KEY and BEZ
                ' null, so it shows no text.
                If iBSStr(dtZEILE("NUMMER")).Trim = "0" Then
                    dtZEILE("NUMMER") = ""
                Else
                    dtZEILE("KEY") = iBSStr(dtZEILE("NUMMER")).Trim
                    dtZEILE("BEZ") = iBSStr(dtZEILE("NUMMER")).Trim & " " & iBSStr(dtZEILE("BEZ1")).Trim
                End If
            Next
        Catch excEX As Exception
            Dim fhrMLD As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, excEX, False)
            Exit Sub
        Finally
            If cmd_HOLEN IsNot Nothing Then cmd_HOLEN.Dispose()
        End Try
        ' Binding is reached only when the query succeeded with rows. KEY supplies the stored
        ' value and BEZ the text the user sees.
        DD_GW.DataSource = dtKASGEW
        DD_GW.ValueMember = "KEY"
        DD_GW.DisplayMember = "BEZ"
        DD_GW.Appearance.ForeColor = FARBE_ANZ_V
        DD_GW.Appearance.BackColor = FARBE_ANZ_H
    End Sub
    ''' <summary>
    ''' Runs when DD_GW builds its layout after binding. It hides the column headers, styles the BEZ
    ''' column and hides every other column.
    ''' </summary>
    Private Sub DD_GW_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_GW.InitializeLayout
        Dim grdLAYOUT As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim clmNEU As Infragistics.Win.UltraWinGrid.UltraGridColumn

        Try
            grdLAYOUT = e.Layout.Bands(0)

            DD_GW.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_GW.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            grdLAYOUT.ColHeadersVisible = False

            For Each clmNEU In grdLAYOUT.Columns
                clmNEU.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                clmNEU.Header.Appearance.BackColor = HeaderFarbe
                clmNEU.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' Keys are compared in lower case, so "BEZ" matches. KEY, NUMMER, BEZ1 and all
                ' table columns fall to Case Else and are hidden.
                Select Case clmNEU.Key.ToLower
                    Case "bez"
                        clmNEU.Header.Caption = "Beschreibung"
                        clmNEU.Width = 200
                        clmNEU.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        clmNEU.CellAppearance.ForeColor = FARBE_ANZ_V
                        clmNEU.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        clmNEU.Hidden = True
                End Select
            Next

            ' iPOS starts at -1 and is raised once, so BEZ gets visible position 0.
            Dim iPOS As Integer = -1

            iPOS = iPOS + 1
            e.Layout.Bands(0).Columns.Item("BEZ").Header.VisiblePosition = iPOS
        Catch excEX As Exception
            Dim fhrMLD As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, excEX, False)
        End Try

    End Sub
    ''' <summary>
    ''' Reads the project selected by PR_FIRMA and PROJEKT_NR and sets form state from its first
    ''' row. A missing project or an exception closes the form.
    ''' </summary>
    Private Sub L_HOLE_PR()
        Dim cmd_HOLEN As New OdbcCommand
        Dim strNUMMER As String
        Dim strBEZ_KU As String
        Dim strBEZ_OR As String
        Dim strREF_PH As String

        cmd_HOLEN.Parameters.Clear()

        Try
            cmd_HOLEN.Connection = cnnPGMKAIBS
            cmd_HOLEN.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd_HOLEN.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd_HOLEN.Parameters.Add("NUMMER", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd_HOLEN.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd_HOLEN
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                ' The message names the project from the PROJEKT column of the first dtKAUSER row.
                ' Apart from BI, only T0 and button B0 carry text; the other fields are set empty.
                PutItemID(ASKText, "T0", "Projekt '" & iBSStr(dtKAUSER.Rows(0)("PROJEKT")) & "' nicht gefunden!")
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
                ' After the dialog the form closes and the routine ends, with the Finally block
                ' still disposing the command.
                ASK()
                Me.Close()
                Exit Sub
            End If
            strNUMMER = iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim
            strBEZ_KU = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            strBEZ_OR = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
            strREF_PH = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim
            ' The caption uses as many description parts as the last filled one needs. With NUMMER
            ' "100", KUBEZ1 "A", an empty KUBEZ2 and KUBEZ3 "R", it becomes "100 - A -  - R". With
            ' only KUBEZ1 filled, it becomes "100 - A".
            If strREF_PH <> "" Then
                A_PROJEKT.Text = strNUMMER & " - " & strBEZ_KU & " - " & strBEZ_OR & " - " & strREF_PH
            Else
                If strBEZ_OR <> "" Then
                    A_PROJEKT.Text = strNUMMER & " - " & strBEZ_KU & " - " & strBEZ_OR
                Else
                    A_PROJEKT.Text = strNUMMER & " - " & strBEZ_KU
                End If
            End If
            ' The OZ mask is appended in brackets, for example "100 - A [mask]".
            A_PROJEKT.Text = A_PROJEKT.Text & " [" & iBSStr(dtKABPRO.Rows(0)("OZ_MASKE")).Trim & "]"
            ' The digit counts per OZ level are converted with iBSInt.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))
            OZMaske = iBSStr(dtKABPRO.Rows(0)("OZ_MASKE")).Trim
            ' PROJEKT_REF and PROJEKT_REO both start from the same REFERENZ value.
            PROJEKT_REF = iBSStr(dtKABPRO.Rows(0)("REFERENZ")).Trim
            PROJEKT_REO = iBSStr(dtKABPRO.Rows(0)("REFERENZ")).Trim

            ' A stored SCHRITT of zero or less leaves the control's current value unchanged.
            If iBSInt(dtKABPRO.Rows(0)("SCHRITT")) > 0 Then SCHRITT.Value = iBSInt(dtKABPRO.Rows(0)("SCHRITT"))
        Catch excEX As Exception
            Dim fhrMLD As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, excEX, False)
            Me.Close()

            Exit Sub
        Finally
            If cmd_HOLEN IsNot Nothing Then cmd_HOLEN.Dispose()
        End Try

        ' The flag is reset first, so it is True only when the status lookup succeeds and the
        ' row's KATEGORIE is "A". A blank STATUS, no KASPST row or a failed lookup all leave it
        ' False.
        IstAuftrag = False
        If iBSStr(dtKABPRO.Rows(0)("STATUS")).Trim <> "" Then
            Dim objZUGR As New OdbcCommand
            Try
                objZUGR.Parameters.Clear()
                objZUGR.Connection = cnnPGMKAIBS
                objZUGR.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
                objZUGR.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = ST_FIRMA
                objZUGR.Parameters.Add("STATUS", System.Data.Odbc.OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(0)("STATUS")).Trim
                objZUGR.CommandType = CommandType.Text
                daKASPST.SelectCommand = objZUGR
                dtKASPST = New DataTable
                daKASPST.Fill(dtKASPST)
                If dtKASPST.Rows.Count > 0 Then
                    If iBSStr(dtKASPST.Rows(0)("KATEGORIE")).Trim = "A" Then IstAuftrag = True
                End If
            Catch excEX As Exception
                Dim fhrMLD As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, excEX, False)

                ' A failed status lookup is logged and the routine carries on. The Finally block
                ' still disposes objZUGR.
                Exit Try
            Finally
                If objZUGR IsNot Nothing Then objZUGR.Dispose()
            End Try
        End If
    End Sub
#End Region

#Region " L_SETZE Routinen"
    ''' <summary>
    ''' Saves the SCHRITT control's value. The project row is read fresh into dtKABPRO, its SCHRITT
    ''' column is set, and daKABPRO.Update writes it back. A failed read ends the routine without
    ''' writing, and a failed update is only logged.
    ''' </summary>
    Private Sub L_SETZE_PR()
        Dim cmd_HOLEN As New OdbcCommand
        cmd_HOLEN.Parameters.Clear()
        Try
            cmd_HOLEN.Connection = cnnPGMKAIBS
            cmd_HOLEN.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd_HOLEN.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd_HOLEN.Parameters.Add("NUMMER", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd_HOLEN.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd_HOLEN
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
        Catch EXC As Exception
            Dim TR As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, EXC, False)

            Exit Sub
        Finally
        End Try
        ' Only this column of the freshly read first row is changed before the update.
        dtKABPRO.Rows(0)("SCHRITT") = SCHRITT.Value
        Try
            daKABPRO.Update(dtKABPRO)
        Catch EX As Exception
            Dim TR As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, EX, False)

            Exit Try
        End Try
    End Sub
#End Region
End Class
