' Handles focus, hover and key events for the form's barcode field, the project-subdirectory field
' and the F3, F7 and F8 buttons. Leave handlers reset the field colours and the status text, then
' check the entered value. When a check fails, they build ASKText from keyed PutItemID entries
' (text lines T0–T5, buttons B0–B5, icon BI), set DollarStatus to 0 and call ASK. The field is
' then restored or cleaned, and focus is sent back to it. The hover handlers on the buttons share
' one lazily created bold font.
Imports System.Data.SqlClient
Imports iBSWindowsControls2.CustomControls
Imports System.Math
Imports GL
Partial Public Class KADGL920
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Holds the cached bold hover font, which stays Nothing until the first time a button is
    ''' hovered.
    ''' </summary>
    Private mHoverBoldFont As Font

    ''' <summary>
    ''' Creates the size 8 bold font from FTAfx on the first call only, then returns that same
    ''' instance to every caller, so the three buttons never build a new Font on each hover.
    ''' </summary>
    Private Function GetHoverBoldFont() As Font
        If mHoverBoldFont Is Nothing Then mHoverBoldFont = New Font(FTAfx, 8, FontStyle.Bold)
        Return mHoverBoldFont
    End Function

    ''' <summary>
    ''' Resets the display colours and clears the status text. An empty value ends here without any
    ''' check; otherwise the value goes through the numeric, length and password checks in that
    ''' order.
    ''' </summary>
    Private Sub BARCODE_Leave(sender As System.Object, e As System.EventArgs) Handles BARCODE.Leave
        Me.BARCODE.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.BARCODE.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()

        If BARCODE.Value = "" Then Exit Sub

        ' A value for which iBSLng yields 0 is treated as non-numeric, so the message is shown and
        ' the field is reset to RBarCode.
        If iBSLng(Me.BARCODE.Value) = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind nur nummerische Werte erlaubt!")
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
            PutItemID(ASKText, "BI", "!")
            '--
            DollarStatus = 0
            ASK()
            ' Puts back the barcode value held in RBarCode and returns focus, so the user has to
            ' correct the entry.
            Me.BARCODE.Value = RBarCode
            Me.BARCODE.Focus()
        End If

        ' Any length other than exactly 12 digits is rejected.
        If Me.BARCODE.TextLength <> 12 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Länge des BarCodes muß genau 12 Stellen betragen!")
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
            PutItemID(ASKText, "BI", "!")
            '--
            DollarStatus = 0
            ASK()
            Me.BARCODE.Value = RBarCode
            Me.BARCODE.Focus()
        End If

        ' A barcode change only passes when the password field holds this exact literal; any other
        ' content shows the password message and restores RBarCode.
        If Me.BARCODE_PW.Value = "else" Then
            'ok
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie müssen das Paßwort zur Änderung des Barcodes eingeben!")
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
            PutItemID(ASKText, "BI", "!")
            '--
            DollarStatus = 0
            ASK()
            Me.BARCODE.Value = RBarCode
            Me.BARCODE.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Highlights the button with the FTAbs colour and the shared bold font, and also moves focus
    ''' to it, so the hover alone changes which control has focus.
    ''' </summary>
    Private Sub F3_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F3.MouseEnter
        Me.F3.ForeColor = FTAbs
        Me.F3.Font = GetHoverBoldFont()
        Me.F3.Focus()
    End Sub

    ''' <summary>
    ''' Puts the button back to the FTAbi colour and the FTAf0 font, which undoes the hover styling.
    ''' </summary>
    Private Sub F3_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F3.MouseLeave
        Me.F3.ForeColor = FTAbi
        Me.F3.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F7.MouseEnter
        Me.F7.ForeColor = FTAbs
        Me.F7.Font = GetHoverBoldFont()
        Me.F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F7.MouseLeave
        Me.F7.ForeColor = FTAbi
        Me.F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F8.MouseEnter
        Me.F8.ForeColor = FTAbs
        Me.F8.Font = GetHoverBoldFont()
        Me.F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F8.MouseLeave
        Me.F8.ForeColor = FTAbi
        Me.F8.Font = FTAf0
    End Sub


    Private Sub BAUAKTE_PR_Enter(sender As System.Object, e As System.EventArgs) Handles BAUAKTE_PR.Enter
        Me.BAUAKTE_PR.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        Me.BAUAKTE_PR.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        Me.iBS_SetStatusText("Bauakte=Hauptverzeichnis + (eventuelles) Unterverzeichnis Projekt (-->I:\DOTNET\BAUAKTE\4711_Bezeichnung\BAUAKTE_BAR)")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up moves focus to BAUAKTE, while Down and Enter move it to ARCHIV. The other listed keys
    ''' fall through and do nothing.
    ''' </summary>
    Private Sub BAUAKTE_PR_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles BAUAKTE_PR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.BAUAKTE.Focus()
            Case Keys.Down
                Me.ARCHIV.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                Me.ARCHIV.Focus()
            ' F16 triggers the F7 button as if it had been clicked.
            Case Keys.F16
                Me.F7.PerformClick()
            Case Keys.End
        End Select
    End Sub

    Private Sub BAUAKTE_PR_Leave(sender As System.Object, e As System.EventArgs) Handles BAUAKTE_PR.Leave
        Me.BAUAKTE_PR.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        Me.BAUAKTE_PR.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.iBS_SetStatusText("")
        Me.Refresh()

        ' An empty subdirectory is allowed and skips the character check.
        If Me.BAUAKTE_PR.Value = "" Then Exit Sub

        Try
            Dim text As String = iBSStr(Me.BAUAKTE_PR.Value).Trim
            Dim lp As Integer = 0
            Dim z As String = "."
            ' Checks twelve forbidden characters in a fixed order, and only the first one found is
            ' reported.
            For i As Integer = 0 To 11
                If i = 0 Then z = "."
                If i = 1 Then z = "*"
                If i = 2 Then z = "\"
                If i = 3 Then z = "Ü"
                If i = 4 Then z = "%"
                If i = 5 Then z = "#"
                If i = 6 Then z = "="
                If i = 7 Then z = "?"
                If i = 8 Then z = "<"
                If i = 9 Then z = ">"
                If i = 10 Then z = "|"
                If i = 11 Then z = "/"

                ' IndexOf looks for the character in the trimmed text, and a result of 0 or more
                ' means the character is present.
                lp = text.IndexOf(z)
                If lp >= 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das Unterverzeichnis darf kein '" & z & "' enthalten.")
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
                    PutItemID(ASKText, "BI", "I")
                    '--
                    DollarStatus = 0
                    ASK()
                    ' Removes every occurrence of the reported character only. For example,
                    ' "Proj.A/B" becomes "ProjA/B" here, because '.' is checked first; the '/' is
                    ' caught the next time the field is left.
                    Me.BAUAKTE_PR.Value = text.Replace(z, "")
                    Me.BAUAKTE_PR.Focus()
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            ' Any exception in the check is passed to Fehlermeldung together with a new stack
            ' trace, and the handler then returns normally.
            Dim fehler As New Fehlermeldung(New Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub


End Class
