' Handles the F3 button by copying the rows marked in the TLEKT grid. With no row marked, it shows
' a one-button warning through ASK. Otherwise it stores the active ROANZ row's OZ in LP_AKT or
' LP_REF, depending on whether PROJEKT_REF equals PROJEKT_NR. It then passes each marked row's TNR
' to L_TL_COPY under a progress bar, clears the marks, and runs F2 when tsm_NFE is checked.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Friend WithEvents tsm_I_Beck As ToolStripMenuItem
    Private WithEvents rechner1 As rechnen


    Private Sub F3_Click(sender As Object, e As EventArgs) Handles F3.Click
        Dim Z1 As Integer = 0
        Try
            Dim row As UltraGridRow
            For Each row In TLEKT.Rows
                ' An exception while reading cells ends the count early and is swallowed, so Z1
                ' holds only the rows counted before it.
                If row.Cells("MAR").Value = True Then Z1 += 1
            Next
        Catch ex As Exception
        End Try
        If Z1 = 0 Then
            ' ASKText is rebuilt from empty, with the message in T0, a single OK button in B0 and
            ' all other fields blank.
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Teilleistung markiert!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            Call ASK()
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' The original color is kept to restore at the end; the refresh and short sleep let
            ' the green highlight appear before the copying starts.
            Dim COL As Color = F3.BackColor
            F3.BackColor = Color.LightGreen
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            If PROJEKT_REF = PROJEKT_NR Then
                LP_AKT = iBSStr(ROANZ.ActiveRow.Cells("OZ").Value)
            Else
                LP_REF = iBSStr(ROANZ.ActiveRow.Cells("OZ").Value)
            End If

            ' Z1 sizes the progress bar, because the loop below steps it once per marked row.
            Call L_PB_ANZ("EIN", Z1)
            ' An exception skips only the row it occurs on; the progress bar is still switched off and
            ' the marks cleared below.
            Dim row As UltraGridRow
            For Each row In TLEKT.Rows
                Try
                    If row.Cells("MAR").Value = True Then
                        UPB.PerformStep()
                        L_TL_COPY(iBSInt(row.Cells("TNR").Value))
                    End If
                Catch ex As Exception
                    Dim fehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                End Try
            Next
            Call L_PB_ANZ("AUS", Z1)
            Dim row2 As UltraGridRow
            For Each row2 In TLEKT.Rows
                Try
                    ' Marks are reset to 0 only after all copies are done, so the next F3 starts
                    ' with nothing selected.
                    If row2.Cells("MAR").Value = True Then row2.Cells("MAR").Value = 0
                Catch ex As Exception
                End Try
            Next
            F3.BackColor = COL
            TL_FAK.Value = ""
            If tsm_NFE.Checked = True Then F2.PerformClick()
        End If
    End Sub

End Class
