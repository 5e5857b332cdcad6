' Handles three buttons on the KABEU111 form: one picks a file path for Calvavel_AD_EIN through
' the OFD dialog, one either clears Import_aktiv or forwards to tsb_Calvavel, and one starts
' L_Cajot_Ein. L_Cajot_Ein checks that the PR and OZ input files both exist and contain "xls" in
' their text. On the first failed check it shows a warning through ASK and puts focus on that
' field. When all checks pass, it runs L_Cajot_Ein_PR and then L_Calvavel_Ein_OZ, switching which
' indicator button is visible before each, and stops as soon as DollarStatus turns negative; after
' both succeed it clicks F7.
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports GL
Imports System.IO

Partial Friend Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub B_Cajot_AD_EIN_Click(sender As Object, e As EventArgs) Handles B_Calvavel_AD_EIN.Click
        ' The dialog opens at the current value, and the field is overwritten only when the user
        ' confirms with OK, so cancelling keeps the old path.
        OFD.Filter = "Alle Dateien(*.*)|*.*"
        OFD.FileName = Calvavel_AD_EIN.Value
        If OFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Calvavel_AD_EIN.Value = OFD.FileName
        End If
    End Sub

    Private Sub B_Cajot_AB_Click(sender As Object, e As EventArgs) Handles B_Calvavel_AB.Click
        ' While an import runs, this only clears Import_aktiv. Otherwise it acts like a click on
        ' tsb_Calvavel.
        If Import_aktiv = True Then
            Import_aktiv = False
        Else
            tsb_Calvavel.PerformClick
        End If
    End Sub

    Private Sub B_Cajot_OK_Click(sender As Object, e As EventArgs) Handles B_Calvavel_OK.Click
        ' diesen Code erstmal reinnehmen, da dieser Button jetzt sichtbar ist.
        L_Cajot_Ein()
    End Sub

    Private Sub L_Cajot_Ein()
        If File.Exists(Calvavel_PR_EIN.Value) = False Then
            ASKText = ""
            ' Each warning rebuilds ASKText from empty: T0 holds the message, T1 to T5 are
            ' blanked, B0 is the single OK button with B1 to B5 blank, and BI is set to "W".
            ' DollarStatus is reset to 0 before ASK shows it.
            PutItemID (ASKText, "T0", "Die Eingabedatei '" & Calvavel_PR_EIN.Value & "' existiert nicht!.")
            PutItemID (ASKText, "T1", "")
            PutItemID (ASKText, "T2", "")
            PutItemID (ASKText, "T3", "")
            PutItemID (ASKText, "T4", "")
            PutItemID (ASKText, "T5", "")

            PutItemID (ASKText, "B0", "OK")
            PutItemID (ASKText, "B1", "")
            PutItemID (ASKText, "B2", "")
            PutItemID (ASKText, "B3", "")
            PutItemID (ASKText, "B4", "")
            PutItemID (ASKText, "B5", "")
            PutItemID (ASKText, "BI", "W")

            DollarStatus = 0
            ASK

            ' Returning here starts neither import, so the user can correct the path and press the
            ' button again.
            Calvavel_PR_EIN.Focus
            Exit Sub
        End If

        ' This substring test ignores letter case, so "xls" anywhere passes, including ".xlsx" and
        ' "XLS".
        If Calvavel_PR_EIN.Text.ToLower.IndexOf("xls") < 0 Then
            ASKText = ""
            PutItemID (ASKText, "T0", "Die Eingabedatei '" & Calvavel_PR_EIN.Value & "'  ist keine Exceldatei!")
            PutItemID (ASKText, "T1", "")
            PutItemID (ASKText, "T2", "")
            PutItemID (ASKText, "T3", "")
            PutItemID (ASKText, "T4", "")
            PutItemID (ASKText, "T5", "")

            PutItemID (ASKText, "B0", "OK")
            PutItemID (ASKText, "B1", "")
            PutItemID (ASKText, "B2", "")
            PutItemID (ASKText, "B3", "")
            PutItemID (ASKText, "B4", "")
            PutItemID (ASKText, "B5", "")
            PutItemID (ASKText, "BI", "W")

            DollarStatus = 0
            ASK

            Calvavel_PR_EIN.Focus
            Exit Sub
        End If

        ' The OZ file gets the same two checks as the PR file, in the same order, so a missing PR
        ' file is reported before any problem with the OZ file.
        If File.Exists(Calvavel_OZ_EIN.Value) = False Then
            ASKText = ""
            PutItemID (ASKText, "T0", "Die Eingabedatei '" & Calvavel_OZ_EIN.Value & "' existiert nicht!.")
            PutItemID (ASKText, "T1", "")
            PutItemID (ASKText, "T2", "")
            PutItemID (ASKText, "T3", "")
            PutItemID (ASKText, "T4", "")
            PutItemID (ASKText, "T5", "")

            PutItemID (ASKText, "B0", "OK")
            PutItemID (ASKText, "B1", "")
            PutItemID (ASKText, "B2", "")
            PutItemID (ASKText, "B3", "")
            PutItemID (ASKText, "B4", "")
            PutItemID (ASKText, "B5", "")
            PutItemID (ASKText, "BI", "W")

            DollarStatus = 0
            ASK

            Calvavel_OZ_EIN.Focus
            Exit Sub
        End If

        If Calvavel_OZ_EIN.Text.ToLower.IndexOf("xls") < 0 Then
            ASKText = ""
            PutItemID (ASKText, "T0", "Die Eingabedatei '" & Calvavel_OZ_EIN.Value & "'  ist keine Exceldatei!")
            PutItemID (ASKText, "T1", "")
            PutItemID (ASKText, "T2", "")
            PutItemID (ASKText, "T3", "")
            PutItemID (ASKText, "T4", "")
            PutItemID (ASKText, "T5", "")

            PutItemID (ASKText, "B0", "OK")
            PutItemID (ASKText, "B1", "")
            PutItemID (ASKText, "B2", "")
            PutItemID (ASKText, "B3", "")
            PutItemID (ASKText, "B4", "")
            PutItemID (ASKText, "B5", "")
            PutItemID (ASKText, "BI", "W")

            DollarStatus = 0
            ASK

            Calvavel_OZ_EIN.Focus
            Exit Sub
        End If

        ' Only one of the PR, OZ and AD indicator buttons is visible at a time; the PR one is
        ' shown while L_Cajot_Ein_PR runs, the OZ one while L_Calvavel_Ein_OZ runs.
        B_Calvavel_PR_EIN1.Visible = True
        B_Calvavel_OZ_EIN1.Visible = False

        B_Calvavel_AD_EIN1.Visible = False

        L_Cajot_Ein_PR

        ' A negative DollarStatus after the PR step skips both the OZ step and the F7 click,
        ' leaving the PR indicator visible.
        If DollarStatus < 0 Then Exit Sub

        B_Calvavel_PR_EIN1.Visible = False
        B_Calvavel_OZ_EIN1.Visible = True

        B_Calvavel_AD_EIN1.Visible = False

        Dim VU As String = DollarStatus
        L_Calvavel_Ein_OZ()

        If DollarStatus < 0 Then Exit Sub

        ' F7 is clicked only when both steps left DollarStatus at zero or above.
        F7.PerformClick()

    End Sub

End Class
