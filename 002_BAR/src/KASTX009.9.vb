' Handles the form's events: F11 and F12 turn bold, change colour and take focus while the mouse
' is over them, a timer writes the date and time to the status bar, and a toolbar button copies
' the text block to the clipboard as plain text, then builds a confirmation from keyed entries in
' ASKText and passes it to ASK.
Imports combit.Reporting
Imports GL

Partial Friend Class KASTX009
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub F11_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        ' A new bold font is made on each enter, and leaving sets the shared FTAf0 font.
        F11.Font = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub

    Private Sub F12_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = New System.Drawing.Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        F12.Focus()
    End Sub

    Private Sub F12_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Substring(0, 5) keeps hours and minutes when the hour has two digits, so 14:07:33
        ' becomes 14:07.
        MyBase.iBS_SetStatusText("[" & System.DateTime.Now.ToLongDateString() & " / " & _
                         System.DateTime.Now.ToLongTimeString.Substring(0, 5) & "]")
        Me.Refresh()
    End Sub

    Private Sub tsb_ZWAB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_ZWAB.Click

        ' Assigning the RTF to a RichTextBox and reading Text back drops all formatting, so only
        ' plain text goes to the clipboard. An empty result is not set, as SetText refuses it.
        RichTextBox.Rtf = RTF_TEXT.Content
        If RichTextBox.Text <> "" Then Clipboard.SetText(RichTextBox.Text)

        ' ASKText is emptied first so the entries start fresh, and unused text lines and buttons
        ' are set to empty explicitly.
        ASKText = ""
        PutItemID(ASKText, "T0", "Der Textbaustein wurde in die Zwischenablage übernommen und")
        PutItemID(ASKText, "T1", "kann dort mit 'Strg+V' an beliebiger Stellen eingefügt werden!")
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

        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0

        ASK()

    End Sub

End Class
