' Loads and saves per-project settings for the company in PR_FIRMA and the project in PROJEKT_AKT,
' held in two tables: KABPRO columns EPAUF_KA1 to EPAUF_KA6, EPAUF_STD and EPAUF_VER, and the
' KABPRZ text column DATEN, which holds the flags EFB and KA0 as keyed items read by GetItemID and
' written by PutItemID. L_ANZ fills the controls from both rows. L_SPEICHERN writes them back,
' creates the KABPRZ row if it is missing, then calls L_SETZE_VG and closes the form. L_HOLE_KA
' binds the KAANZ grid to the group "A" rows of KABKOA, and the key handlers drive cell movement
' in that grid. Each method reuses the form-level adapters and tables, reselecting before it reads
' or writes.
Imports Infragistics
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports GL
Imports GL.Reporting.LL
Imports GL.Reporting

Partial Friend Class KABEA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Rereads the KABPRO row before changing it, so the update is based on current data. Any
    ''' exception in the three guarded blocks is reported through GL.Fehlermeldung and ends the
    ''' method early, which leaves the form open.
    ''' </summary>
    Public Sub L_SPEICHERN()
        Dim MyCmd As New Odbc.OdbcCommand
        Dim STR_CMD As String

        MyCmd.Parameters.Clear()

        Try
            MyCmd.Connection = cnnPGMKAIBS
            MyCmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            MyCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            MyCmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            MyCmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = MyCmd

            ' A fresh table makes sure that Rows(0) is the row just read and not one left over
            ' from an earlier fill.
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

        Catch ex As Exception
            Dim st As New StackTrace
            Dim LError As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            MyCmd.Dispose()
        End Try

        Try

            ' Rows(0) assumes the project row exists. An empty result throws, the catch below
            ' reports it, and nothing is saved.
            dtKABPRO.Rows(0).Item("EPAUF_KA1") = EPAUF_KA1.Value
            dtKABPRO.Rows(0).Item("EPAUF_KA2") = EPAUF_KA2.Value
            dtKABPRO.Rows(0).Item("EPAUF_KA3") = EPAUF_KA3.Value
            dtKABPRO.Rows(0).Item("EPAUF_KA4") = EPAUF_KA4.Value
            dtKABPRO.Rows(0).Item("EPAUF_KA5") = EPAUF_KA5.Value
            dtKABPRO.Rows(0).Item("EPAUF_KA6") = EPAUF_KA6.Value

            If CB_EPAUF_STD.Checked = True Then
                ' The checkbox goes through iBSDBBool; L_ANZ reads the value back with iBSBool.
                dtKABPRO.Rows(0).Item("EPAUF_STD") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0).Item("EPAUF_STD") = iBSDBBool(False)
            End If

            dtKABPRO.Rows(0).Item("EPAUF_VER") = EPAUF_VER.Value

            'UPDATE Tabelle
            daKABPRO.Update(dtKABPRO)

        Catch ex As Exception
            Dim st As New StackTrace
            Dim LError As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        ' Starting from an empty string means that a newly created row gets only the two default
        ' items.
        STR_CMD = ""
        Dim MyCmd2 = New Odbc.OdbcCommand

        MyCmd2.Parameters.Clear()

        Try
            MyCmd2.Connection = cnnPGMKAIBS
            MyCmd2.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            MyCmd2.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            MyCmd2.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            MyCmd2.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = MyCmd2

            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            ' The row count returned by this Fill decides the branch. Zero means the project has
            ' no KABPRZ row yet.
            If daKABPRZ.Fill(dtKABPRZ) = 0 Then

                Dim MyRow As DataRow
                MyRow = dtKABPRZ.NewRow

                ' PutItemID is called for its effect on STR_CMD, which then becomes the DATEN
                ' value of the new row, with both flags set to "F".
                PutItemID(STR_CMD, "EFB", "F")
                PutItemID(STR_CMD, "KA0", "F")

                MyRow.Item("DATEN") = STR_CMD
                MyRow.Item("FIRMA") = PR_FIRMA
                MyRow.Item("PROJEKT") = PROJEKT_AKT

                dtKABPRZ.Rows.Add(MyRow)
                daKABPRZ.Update(dtKABPRZ)

                ' After the insert, the row is selected again so that dtKABPRZ holds the stored
                ' row that the update further down changes.
                MyCmd2.Parameters.Clear()
                MyCmd2.Connection = cnnPGMKAIBS
                MyCmd2.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                MyCmd2.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                MyCmd2.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                MyCmd2.CommandType = CommandType.Text
                daKABPRZ.SelectCommand = MyCmd2

                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)

                STR_CMD = dtKABPRZ.Rows(0).Item("DATEN")

            Else
                STR_CMD = dtKABPRZ.Rows(0).Item("DATEN")
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim LError As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            MyCmd2.Dispose()
        End Try

        ' The checkbox states replace the EFB and KA0 items, as "T" or "F", in the DATEN text just
        ' read.
        If CB_EFB.Checked = True Then
            PutItemID(STR_CMD, "EFB", "T")
        Else
            PutItemID(STR_CMD, "EFB", "F")
        End If

        If CB_KA0.Checked = True Then
            PutItemID(STR_CMD, "KA0", "T")
        Else
            PutItemID(STR_CMD, "KA0", "F")
        End If

        ' This write sits outside any Try, so a failure here is not handled by GL.Fehlermeldung
        ' the way the earlier steps are.
        dtKABPRZ.Rows(0).Item("DATEN") = STR_CMD
        daKABPRZ.Update(dtKABPRZ)

        ' This is reached only when every guarded step succeeded, so the form closes only after
        ' both tables were written.
        L_SETZE_VG()

        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the stored settings of the current project. If the KABPRO row is missing, Rows(0)
    ''' throws outside any Try.
    ''' </summary>
    Public Sub L_ANZ()
        Dim MyCmd As New Odbc.OdbcCommand

        MyCmd.Parameters.Clear()

        Try
            MyCmd.Connection = cnnPGMKAIBS
            MyCmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            MyCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            MyCmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            MyCmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = MyCmd

            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

        Catch ex As Exception
            Dim st As New StackTrace
            Dim LError As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            MyCmd.Dispose()
        End Try

        ' Every field gets the display colours FARBE_ANZ_V and FARBE_ANZ_H. Its value is converted
        ' with iBSStr and trimmed.
        EPAUF_KA1.Appearance.ForeColor = FARBE_ANZ_V
        EPAUF_KA1.Appearance.BackColor = FARBE_ANZ_H
        EPAUF_KA1.Value = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA1")).Trim

        EPAUF_KA2.Appearance.ForeColor = FARBE_ANZ_V
        EPAUF_KA2.Appearance.BackColor = FARBE_ANZ_H
        EPAUF_KA2.Value = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA2")).Trim

        EPAUF_KA3.Appearance.ForeColor = FARBE_ANZ_V
        EPAUF_KA3.Appearance.BackColor = FARBE_ANZ_H
        EPAUF_KA3.Value = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA3")).Trim

        EPAUF_KA4.Appearance.ForeColor = FARBE_ANZ_V
        EPAUF_KA4.Appearance.BackColor = FARBE_ANZ_H
        EPAUF_KA4.Value = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA4")).Trim

        EPAUF_KA5.Appearance.ForeColor = FARBE_ANZ_V
        EPAUF_KA5.Appearance.BackColor = FARBE_ANZ_H
        EPAUF_KA5.Value = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA5")).Trim

        EPAUF_KA6.Appearance.ForeColor = FARBE_ANZ_V
        EPAUF_KA6.Appearance.BackColor = FARBE_ANZ_H
        EPAUF_KA6.Value = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_KA6")).Trim

        If iBSBool(dtKABPRO.Rows(0).Item("EPAUF_STD")) Then
            CB_EPAUF_STD.Checked = True
        Else
            CB_EPAUF_STD.Checked = False
        End If

        EPAUF_VER.Appearance.ForeColor = FARBE_ANZ_V
        EPAUF_VER.Appearance.BackColor = FARBE_ANZ_H

        ' An empty EPAUF_VER falls back to the KA1 value. For example, a stored "" with EPAUF_KA1
        ' "AB" shows "AB", and the next save stores "AB".
        If iBSStr(dtKABPRO.Rows(0).Item("EPAUF_VER")).Trim = "" Then
            EPAUF_VER.Value = EPAUF_KA1.Value
        Else
            EPAUF_VER.Value = iBSStr(dtKABPRO.Rows(0).Item("EPAUF_VER")).Trim
        End If

        Dim MyCmd2 = New Odbc.OdbcCommand

        MyCmd2.Parameters.Clear()

        Try
            MyCmd2.Connection = cnnPGMKAIBS
            MyCmd2.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            MyCmd2.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            MyCmd2.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            MyCmd2.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = MyCmd2

            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            ' Without a KABPRZ row, CB_EFB and CB_KA0 keep their current states. L_SPEICHERN
            ' creates the row when the user saves.
            If daKABPRZ.Fill(dtKABPRZ) = 0 Then

                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim LError As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            MyCmd2.Dispose()
        End Try

        Dim STR_CMD As String

        STR_CMD = dtKABPRZ.Rows(0).Item("DATEN")

        ' Only an exact "T" after trimming checks the box. A missing item or any other text leaves
        ' it unchecked.
        If iBSStr(GetItemID(STR_CMD, "EFB")).Trim = "T" Then
            CB_EFB.Checked = True
        Else
            CB_EFB.Checked = False
        End If

        If iBSStr(GetItemID(STR_CMD, "KA0")).Trim = "T" Then
            CB_KA0.Checked = True
        Else
            CB_KA0.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Detaching the grid first avoids binding during the refill. The grid is rebound even after an
    ''' error, to whatever dtKABKOA holds at that point.
    ''' </summary>
    Private Sub L_HOLE_KA()
        KAANZ.DataSource = Nothing

        Dim MyCmd = New Odbc.OdbcCommand

        Try
            MyCmd.Connection = cnnPGMKAIBS
            MyCmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
            MyCmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            MyCmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            ' Only group "A" accounts are shown, ordered by NUMMER.
            MyCmd.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            MyCmd.CommandType = CommandType.Text
            daKABKOA.SelectCommand = MyCmd

            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

        Catch ex As Exception
            Dim st As New StackTrace
            Dim LError As New GL.Fehlermeldung(st, ex, False, "")
        Finally
            MyCmd.Dispose()
        End Try

        KAANZ.DataSource = dtKABKOA

    End Sub

#Region "KAANZ"
    ''' <summary>
    ''' While StartMerker is set, keys are not intercepted. Otherwise, navigation keys are turned
    ''' into grid actions and marked handled so that the grid's own handling does not also run. All
    ''' other keys pass through.
    ''' </summary>
    Private Sub KAANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles KAANZ.KeyDown
        If StartMerker Then Exit Sub

        Select Case e.KeyValue
            Case 38 'pfeil nach oben
                KAANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case 40 'pfeil nach unten
                KAANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case 39 'pfeil nach rechts
                KAANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
            Case 37 'pfeil nach links
                KAANZ.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
            Case 34 'page down
                KAANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case 33 'page up
                KAANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
                e.Handled = True
            Case 36 'pos1
                KAANZ.PerformAction(UltraGridAction.FirstColumn, False, False)
                e.Handled = True
            Case 35 'end
                KAANZ.PerformAction(UltraGridAction.LastColumn, False, False)
                e.Handled = True
            ' Enter has an empty case. e.Handled stays False, so the grid handles it by default.
            Case 13 'Enter
        End Select
    End Sub

    ''' <summary>
    ''' A double-click moves on to the next cell, the same as the right arrow.
    ''' </summary>
    Private Sub KAANZ_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles KAANZ.MouseDoubleClick
        KAANZ.PerformAction(UltraGridAction.NextCellByTab, False, False)
    End Sub
#End Region

End Class
