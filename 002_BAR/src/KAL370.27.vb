' Runs several input controls of a form. Pressing Enter in BA_ANZ moves focus to F8. A menu item
' opens KABKT111 modally and then reloads through L_HOLE_KT. DD_BL lists the BMP files of a folder
' the user picks, using the shared fields Pfadname_BLU for the folder and Pfadname_VAL for the
' chosen file, which the folder button, the loader and the Leave handler all read or write. A
' change in DD_KTR queries KABMEK for the current company, project and KTR, then fills the BLANZ
' grid and the sheet range fields H_BLVON and H_BLBIS.
Imports System.Data.Odbc

Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub BA_ANZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BA_ANZ.KeyDown
        ' Key codes 13, 35 and 32 are Enter, End and Space; only Enter does anything, and the
        ' other two are consumed with no action.
        Select Case e.KeyValue
            Case 13
                F8.Focus()
                Exit Select
            Case 35
                Exit Select
            Case 32
                Exit Select
        End Select
    End Sub
    Private Sub tsm_KABKT111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABKT111.Click
        Cursor.Current = Cursors.WaitCursor

        ' The company number is saved so that whatever value the dialog leaves in AppVar.FIRMA is
        ' replaced by the one in force before it opened.
        Dim savefiler As Integer = AppVar.FIRMA

        Dim KT_ As New KABKT111
        With KT_
            .ShowInTaskbar = False
            Try
                ' The form stays disabled while the modal dialog runs, and the Finally block
                ' re-enables it even when showing the dialog throws.
                Me.Enabled = False
                .ShowDialog()
                .Dispose()
            Catch ex As Exception
                Dim objST As New Diagnostics.StackTrace
                Dim objFM As New GL.Fehlermeldung(objST, ex)
                ' On an error the Finally block still runs, but the method returns before FIRMA is
                ' restored and before L_HOLE_KT is called.
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        End With

        AppVar.FIRMA = savefiler

        ' Reloads after the dialog closes so the form reflects any changes made in it.
        L_HOLE_KT()

    End Sub
    Private Sub L_HOLE_BLU()
        ' The table is rebuilt on every call, and its first row is blank so the dropdown always
        ' offers an empty choice.
        dtBLU = New DataTable
        dtBLU.Columns.Add("KEY_", GetType(String))
        dtBLU.Columns.Add("PFAD", GetType(String))
        drBLU = dtBLU.NewRow
        drBLU.Item("KEY_") = ""
        drBLU.Item("PFAD") = ""
        dtBLU.Rows.Add(drBLU)

        Dim dateiname As String = ""

        If My.Computer.FileSystem.DirectoryExists(Pfadname_BLU) Then
            ' Only files matching *.BMP directly in the folder are listed; subfolders are not
            ' searched, and a missing folder leaves just the blank row.
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(Pfadname_BLU, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*.BMP")
                dateiname = foundFile
                drBLU = dtBLU.NewRow
                ' KEY_ and PFAD both hold the trimmed full path, so the displayed text and the key
                ' are identical.
                drBLU.Item("KEY_") = GL.iBSStr(IO.Path.GetFullPath(dateiname)).Trim
                drBLU.Item("PFAD") = GL.iBSStr(IO.Path.GetFullPath(dateiname)).Trim
                dtBLU.Rows.Add(drBLU)
            Next
        End If

        DD_BL.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_BL.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        DD_BL.DataSource = dtBLU

        ' The blank row is always added, so the count is at least 1 and the stored Pfadname_VAL is
        ' always reapplied as the selection after a reload.
        If dtBLU.Rows.Count = 0 Then
        Else
            DD_BL.Value = Pfadname_VAL
        End If
    End Sub
    Private Sub B_DD_BL_Click(sender As Object, e As System.EventArgs) Handles B_DD_BL.Click

        ' With no folder chosen yet the dialog starts at the Desktop; otherwise it opens at the
        ' previously chosen folder.
        If Pfadname_BLU = "" Then
            FBD.RootFolder = Environment.SpecialFolder.Desktop
        Else
            FBD.SelectedPath = Pfadname_BLU
        End If

        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then

            ' Only on OK are the folder stored and the list reloaded; Cancel leaves both
            ' unchanged.
            Pfadname_BLU = FBD.SelectedPath
            L_HOLE_BLU()

        End If

    End Sub
    Private Sub DD_BL_Enter(sender As Object, e As System.EventArgs) Handles DD_BL.Enter
        ' Focus switches to the active colours; L_HOLE_BLU sets the display colours again when it
        ' runs.
        DD_BL.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        DD_BL.Appearance.BackColor = BAR_Global.FARBE_AKT_H

        Call iBS_SetStatusText("Unterschrift des Bauleiters (Grafik im Format 'BMP')(Druckgruppe=455).")
        Refresh()
    End Sub
    Private Sub DD_BL_Leave(sender As Object, e As System.EventArgs) Handles DD_BL.Leave
        ' The selection is written back on leaving, so the next reload of the list can restore it.
        Pfadname_VAL = DD_BL.Value

    End Sub
    Private Sub DD_BL_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_BL.InitializeLayout

        Try
            ' Only the PFAD column is shown, as wide as the dropdown itself; KEY_ and any other
            ' column are hidden.
            With e.Layout.Bands(0)

                DD_BL.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                DD_BL.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                .ColHeadersVisible = False
                Dim intLoop As Integer
                For Each Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    Spalte.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    Spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                    Spalte.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    If Spalte.Key.ToLower = "pfad" Then
                        Spalte.Header.Caption = "Bauleiter"
                        Spalte.Width = DD_BL.Width
                        Spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        Spalte.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        Spalte.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Else
                        Spalte.Hidden = True
                    End If

                Next

                ' intLoop ends at 0, so PFAD is placed in the first visible position.
                intLoop = -1
                intLoop += 1
                e.Layout.Bands(0).Columns("PFAD").Header.VisiblePosition = intLoop
            End With

        Catch ex As Exception
            Dim objST As New Diagnostics.StackTrace
            Dim objFM As New GL.Fehlermeldung(objST, ex)
            Exit Sub
        End Try

    End Sub
    Private Sub DD_KTR_ValueChanged(sender As Object, e As System.EventArgs) Handles DD_KTR.ValueChanged

        ' While StartMerker is set, value changes are ignored and nothing is queried.
        If StartMerker Then
            Exit Sub
        End If

        ' An empty selection calls L_HOLE_BL instead of querying sheets.
        If DD_KTR.Value = "" Then
            L_HOLE_BL()
        Else

            ' The value is split on "·" and only the first part is used as KTR; for example
            ' "12·ABC" yields arr(0) = "12", which GL.iBSInt turns into 12.
            Dim arr() As String = DD_KTR.Value.split("·")

            Using cmd As New Odbc.OdbcCommand

                Try
                    With cmd
                        .Connection = cnnPGMKAIBS
                        ' ODBC binds "?" placeholders by position, so the parameters must be added
                        ' in the order FIRMA, PROJEKT, KTR. Sorting by BLATT makes the first and
                        ' last rows the bounds of the sheet range.
                        .CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? ORDER BY BLATT ASC"
                        .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                        .Parameters.Add("KTR", OdbcType.Int).Value = GL.iBSInt(arr(0))
                        .CommandType = CommandType.Text
                    End With
                    daKABMEK.SelectCommand = cmd
                    dtKABMEK = New DataTable
                    daKABMEK.Fill(dtKABMEK)

                    ' With no sheets found, the grid and the sheet range are cleared.
                    If dtKABMEK.Rows.Count = 0 Then
                        BLANZ.DataSource = Nothing
                        H_BLVON.Value = ""
                        H_BLBIS.Value = ""
                        Exit Sub
                    End If

                    ' With sheets 3, 5 and 9 returned, H_BLVON becomes "3" and H_BLBIS becomes
                    ' "9".
                    H_BLVON.Value = GL.iBSStr(dtKABMEK.Rows(0).Item("BLATT")).Trim
                    H_BLBIS.Value = GL.iBSStr(dtKABMEK.Rows(dtKABMEK.Rows.Count - 1).Item("BLATT")).Trim

                    BLANZ.DataSource = Nothing
                    ' A fresh table is built for the grid; ANR stays an empty string in every row.
                    Dim dtGRID As New DataTable
                    dtGRID.Columns.Add("BNR", GetType(String))
                    dtGRID.Columns.Add("TEX", GetType(String))
                    dtGRID.Columns.Add("AKT", GetType(Boolean))
                    dtGRID.Columns.Add("T02", GetType(String))
                    dtGRID.Columns.Add("T03", GetType(String))
                    dtGRID.Columns.Add("BKZ", GetType(String))
                    dtGRID.Columns.Add("ANR", GetType(String))

                    Dim BNR_Int As String = ""
                    Dim BNRvon_Int As String = ""
                    Dim BNRbis_Int As String = ""
                    Dim TEX_Int As String = ""
                    Dim T02_Int As String = ""
                    Dim T03_Int As String = ""
                    Dim AKT_Int As Boolean = True
                    Dim BKZ_Akt As String
                    Dim ANR_Int As String = ""

                    ' A row with none of the four flags gets "".
                    BKZ_Akt = ""
                    For x As Integer = 0 To dtKABMEK.Rows.Count - 1

                        If x = 0 Then
                            BNRvon_Int = GL.iBSStr(dtKABMEK.Rows(x).Item("BLATT")).Trim
                        Else
                            BNRbis_Int = GL.iBSStr(dtKABMEK.Rows(x).Item("BLATT")).Trim
                        End If

                        BNR_Int = GL.iBSStr(dtKABMEK.Rows(x).Item("BLATT")).Trim
                        TEX_Int = GL.iBSStr(dtKABMEK.Rows(x).Item("TEXT_01")).Trim
                        T02_Int = GL.iBSStr(dtKABMEK.Rows(x).Item("TEXT_02")).Trim
                        T03_Int = GL.iBSStr(dtKABMEK.Rows(x).Item("TEXT_03")).Trim
                        If GL.iBSBool(dtKABMEK.Rows(x).Item("AKTIV_KZ")) Then
                            AKT_Int = True
                        Else
                            AKT_Int = False
                        End If
                        ' The flags are checked in the order FA, LV, VA, GS and the first one set
                        ' wins, so a row with both LV_MENGE and GS_MENGE set gets "LV".
                        If GL.iBSBool(dtKABMEK.Rows(x).Item("FA_MENGE")) Then
                            BKZ_Akt = "FA"
                        ElseIf GL.iBSBool(dtKABMEK.Rows(x).Item("LV_MENGE")) Then
                            BKZ_Akt = "LV"
                        ElseIf GL.iBSBool(dtKABMEK.Rows(x).Item("VA_MENGE")) Then
                            BKZ_Akt = "VA"
                        ElseIf GL.iBSBool(dtKABMEK.Rows(x).Item("GS_MENGE")) Then
                            BKZ_Akt = "GS"
                        Else
                            BKZ_Akt = ""
                        End If
                        ' The values are passed positionally, so they must follow the column order
                        ' defined above.
                        dtGRID.Rows.Add(BNR_Int, TEX_Int, AKT_Int, T02_Int, T03_Int, BKZ_Akt, ANR_Int)
                    Next

                    BLANZ.Show()
                    BLANZ.DataSource = dtGRID

                Catch ex As Exception
                    ' Query or fill errors are reported through GL.Fehlermeldung; the grid and
                    ' range keep whatever state they had reached.
                    Dim objST As New Diagnostics.StackTrace
                    Dim objFM As New GL.Fehlermeldung(objST, ex)
                End Try
            End Using
        End If
    End Sub

End Class
