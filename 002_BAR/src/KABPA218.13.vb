' Switches the quantity source on the tssb_MH drop-down button between LV and VA quantities and
' reloads the list through L_EK_LIST, and builds a project folder path from the project record.
' The two menu handlers mirror each other: each checks its own item, unchecks the other, sets the
' button text and colours, then calls L_EK_LIST. L_HOLE_BA reads KABPRZ for PR_FIRMA and
' PROJEKT_NR and leaves its result in the shared field BAUAKTE_PROJEKT.
Imports GL
Imports System.Drawing.Color


Partial Class KABPA218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_MH_LV_Click(sender As Object, e As EventArgs) Handles tsm_MH_LV.Click
        ' An unchecked item is only checked and the drop-down reopened; the text, colours and list
        ' change only when the item is already checked.
        If tsm_MH_LV.Checked = False Then
            tsm_MH_LV.Checked = True
            tssb_MH.ShowDropDown()
        Else
            tsm_MH_LV.Checked = True
            tsm_MH_VA.Checked = False
            tssb_MH.ToolTipText = "Mengenherkunft: LV-Mengen"
            tssb_MH.Text = "Mengenherkunft: LV-Mengen"
            tssb_MH.ForeColor = Blue
            tssb_MH.BackColor = HeaderFarbe
            L_EK_LIST()
        End If
    End Sub

    Private Sub tsm_MH_VA_Click(sender As Object, e As EventArgs) Handles tsm_MH_VA.Click
        If tsm_MH_VA.Checked = False Then
            tsm_MH_VA.Checked = True
            tssb_MH.ShowDropDown()
        Else
            tsm_MH_VA.Checked = True
            tsm_MH_LV.Checked = False
            tssb_MH.ToolTipText = "Mengenherkunft: VA Mengen"
            tssb_MH.Text = "Mengenherkunft: VA Mengen"
            tssb_MH.ForeColor = Red
            tssb_MH.BackColor = HeaderFarbe
            L_EK_LIST()
        End If
    End Sub


    Private Sub L_HOLE_BA()

        If BAUAKTE = "" Then Exit Sub

        ' Cleared first, so every early exit below leaves BAUAKTE_PROJEKT empty.
        BAUAKTE_PROJEKT = ""
        Dim BAUAKTE_NR As String = ""
        Dim cmd_ibs_KABPRZ As New Odbc.OdbcCommand

        cmd_ibs_KABPRZ.Parameters.Clear()

        Try

            cmd_ibs_KABPRZ.Connection = cnnPGMKAIBS
            cmd_ibs_KABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmd_ibs_KABPRZ.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd_ibs_KABPRZ.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd_ibs_KABPRZ.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmd_ibs_KABPRZ
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            ' Only the first matching row is read.
            If dtKABPRZ.Rows.Count = 0 Then Exit Sub

            BAUAKTE_NR = iBSStr(GetItemID(CStr(dtKABPRZ.Rows(0).Item("DATEN")), "BAUAKTE"))
            ' A number shorter than four characters gives no path.
            If BAUAKTE_NR.Length < 4 Then Exit Sub

            ' With BAUAKTE "X" and number "1234", BAUAKTE_PR "A" gives "X\1234\A", while a blank
            ' BAUAKTE_PR gives "X\1234".
            If iBSStr(BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAUAKTE & "\" & BAUAKTE_NR
            Else
                BAUAKTE_PROJEKT = BAUAKTE & "\" & BAUAKTE_NR & "\" & BAUAKTE_PR
            End If


        Catch ex As Exception

            ' The error goes to Fehlermeldung and BAUAKTE_PROJEKT stays empty.
            Dim st As New System.Diagnostics.StackTrace
            Dim meldung As Fehlermeldung
            meldung = New Fehlermeldung(st, ex, False, "")
            Exit Sub

        Finally
            ' Runs on every exit from the Try, including the early Exit Sub lines.
            cmd_ibs_KABPRZ.Dispose()
        End Try

    End Sub


End Class
