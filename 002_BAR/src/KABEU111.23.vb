' Shows only the AD button, reports which Excel sheet is opening, repaints, then blocks five
' seconds.
Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_Cajot_Ein_AD()

        B_Calvavel_OZ_EIN1.Visible = False
        B_Calvavel_PR_EIN1.Visible = False
        B_Calvavel_AD_EIN1.Visible = True
        MyBase.iBS_SetStatusText("Öffnen des Excelsheets '" & Calvavel_AD_EIN.Value & "' aktiv...")
        ' Repaint before sleeping so the status text appears during the pause.
        Me.Refresh()
        System.Threading.Thread.Sleep(5000)

    End Sub

End Class
