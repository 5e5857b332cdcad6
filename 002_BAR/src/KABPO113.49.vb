Imports GL

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_DYNDS_Click(sender As Object, e As EventArgs) Handles tsm_DYNDS.Click
        ' Reopens the options menu so it stays visible after the click.
        tsm_OPTIONEN.ShowDropDown()
        If tsm_DYNDS.Checked = True Then
            ' A CheckState of 0 is Unchecked, so rows are expanded only when the expand button is
            ' not already checked.
            If CInt(tsb_EXPAND.CheckState) = 0 Then
                OZANZ.Rows.ExpandAll(True)
                tsb_EXPAND.CheckState = CheckState.Checked
                ' The Refresh calls repaint while the UI thread sleeps, so back_16 shows for about
                ' 100 ms before up_16 settles as the final image.
                System.Threading.Thread.Sleep(100)
                tsb_EXPAND.Image = My.Resources.back_16
                Refresh()
                System.Threading.Thread.Sleep(100)
                tsb_EXPAND.Image = My.Resources.up_16
                Refresh()
            End If
            ' Cleared so item IDs from an earlier prompt do not carry into this dialog.
            ASKText = ""
'Die Baumstruktur des LV's wird dynamisch erzeugt.
'Hinweis: Dieses gilt nur für die Anzeige in der Baumstruktur, nicht für die Listanzeige!
            UFModule.PutItemID(ASKText, "T0", "Die Baumstruktur des LV's wird dynamisch erzeugt.")   'Frage an User
            UFModule.PutItemID(ASKText, "T1", "")   'Frage an User
            UFModule.PutItemID(ASKText, "T2", "Hinweis: Dieses gilt nur für die Anzeige in der Baumstruktur, nicht für die Listanzeige!")   'Frage an User
            UFModule.PutItemID(ASKText, "T3", "")   'Frage an User
            UFModule.PutItemID(ASKText, "T4", "")   'Frage an User
            UFModule.PutItemID(ASKText, "T5", "")   'Frage an User
            UFModule.PutItemID(ASKText, "B0", "OK")   'Button1
            UFModule.PutItemID(ASKText, "B1", "")   'Button2
            UFModule.PutItemID(ASKText, "B2", "")   'Button3
            UFModule.PutItemID(ASKText, "B3", "")   'Button4
            UFModule.PutItemID(ASKText, "B4", "")   'Button5
            UFModule.PutItemID(ASKText, "B5", "")   'Button6
            UFModule.PutItemID(ASKText, "BI", "I")   'Information
            DollarStatus = 0   'kein $
            Call ASK()
        End If

    End Sub

End Class
