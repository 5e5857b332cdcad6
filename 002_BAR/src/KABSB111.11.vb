' Handles the form's menu and label events. The INFO item looks up the GLOBAL/ALLE row in KAVOR,
' builds a cover-sheet path from its INFO entry into PROGRAMM_INFO, and opens an owned ANZINFO
' window. The FAVI item hands off to KAS111. MW01 to MW10 act as a single-choice group,
' tsm_SCHRIST reruns L_SCHRIST unless StartMerker is set, and F7/F8 switch between a bold hover
' font and FTAf0.
Imports GL
Imports System.Data.Odbc

Partial Class KABSB111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' PROGRAMM_INFO is set before ANZINFO is created. A missing settings row or any exception
    ''' returns early, so the window opens only when the path was built.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click


        Dim QUERY As New Odbc.OdbcCommand

        QUERY.Parameters.Clear()
        'Die Datenbindung wird eingerichtet
        QUERY.Connection = cnnPGMKAIBS

        Try

            ' ODBC binds "?" placeholders by position, not by parameter name, so the two Add calls
            ' must stay in the same order as the placeholders.
            QUERY.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"


            QUERY.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"

            QUERY.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

            QUERY.CommandType = CommandType.Text
            'Der Befehl wird zugewiesen
            daKAVOR.SelectCommand = QUERY
            'Die Tabelle wird mit DAten gefüllt
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim Dr As String = ""


            ' With no settings row, a message is built in ASKText through PutItemID. Only T0 holds
            ' text, B0 holds the single "OK" button, and BI is "F". DollarStatus is reset to 0
            ' before ASK shows it.
            If dtKAVOR.Rows.Count = 0 Then


                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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

                ASK()

                Return

            Else
                ' Only the first matching row is used. A DBNull in DRVOR makes CStr throw, which
                ' lands in the Catch below.
                Dr = CStr(dtKAVOR.Rows(0).Item("DRVOR"))

            End If

            ' GetItemID pulls the INFO entry out of the DRVOR text. For example, " D:\INFO " gives
            ' "D:\INFO\Deckblatt" after Trim.
            PROGRAMM_INFO = iBSStr(GetItemID(Dr, "INFO")).Trim & "\Deckblatt"

        Catch ex As Exception
            ' The error is reported through Fehlermeldung, and the Return skips opening the
            ' window.
            Dim x As New Fehlermeldung(New StackTrace(), ex, False, "")
            Return
        Finally
            ' Finally also runs on both Return paths, so the command is disposed whether the
            ' lookup succeeds, finds nothing or fails.
            If QUERY IsNot Nothing Then
                QUERY.Dispose()
            End If

        End Try


        ' This point is reached only when the lookup completed. As an owned form, ANZINFO stays
        ' above this form and is minimized and closed with it.
        Dim Frm As New ANZINFO
        AddOwnedForm(Frm)
        Frm.ShowInTaskbar = True
        Frm.Text = "Deckblatt"

        Try
            ' Show is non-modal, so this handler returns while the window stays open.
            Frm.Show()
            Frm.Activate()

        Catch ex As Exception
            Dim x As New Fehlermeldung(New StackTrace(), ex, False, "")
            Return
        Finally

        End Try

    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    ''' <summary>
    ''' If the item reads unchecked when the handler runs, it is set checked again and the others
    ''' are left alone, so the group never ends up empty. Otherwise the nine other items are
    ''' cleared, leaving this one as the only checked entry.
    ''' </summary>
    Private Sub MW01_Click(sender As Object, e As MouseEventArgs) Handles MW01.Click

        If MW01.Checked = False Then MW01.Checked = True : Return

        MW02.Checked = False
        MW03.Checked = False
        MW04.Checked = False
        MW05.Checked = False
        MW06.Checked = False
        MW07.Checked = False
        MW08.Checked = False
        MW09.Checked = False
        MW10.Checked = False

    End Sub

    ''' <summary>
    ''' Same rule as MW01_Click. Each of the ten handlers clears every item except its own, so
    ''' adding an item means updating all of them.
    ''' </summary>
    Private Sub MW02_Click(sender As Object, e As MouseEventArgs) Handles MW02.Click
        If MW02.Checked = False Then MW02.Checked = True : Return

        MW01.Checked = False
        MW03.Checked = False
        MW04.Checked = False
        MW05.Checked = False
        MW06.Checked = False
        MW07.Checked = False
        MW08.Checked = False
        MW09.Checked = False
        MW10.Checked = False
    End Sub

    Private Sub MW03_Click(sender As Object, e As MouseEventArgs) Handles MW03.Click
        If MW03.Checked = False Then MW03.Checked = True : Exit Sub

        MW01.Checked = False
        MW02.Checked = False
        MW04.Checked = False
        MW05.Checked = False
        MW06.Checked = False
        MW07.Checked = False
        MW08.Checked = False
        MW09.Checked = False
        MW10.Checked = False
    End Sub

    Private Sub MW04_Click(sender As Object, e As MouseEventArgs) Handles MW04.Click
        If MW04.Checked = False Then MW04.Checked = True : Exit Sub

        MW01.Checked = False
        MW02.Checked = False
        MW03.Checked = False
        MW05.Checked = False
        MW06.Checked = False
        MW07.Checked = False
        MW08.Checked = False
        MW09.Checked = False
        MW10.Checked = False
    End Sub

    Private Sub MW05_Click(sender As Object, e As MouseEventArgs) Handles MW05.Click
        If MW05.Checked = False Then MW05.Checked = True : Exit Sub

        MW01.Checked = False
        MW02.Checked = False
        MW03.Checked = False
        MW04.Checked = False
        MW06.Checked = False
        MW07.Checked = False
        MW08.Checked = False
        MW09.Checked = False
        MW10.Checked = False
    End Sub

    Private Sub MW06_Click(sender As Object, e As MouseEventArgs) Handles MW06.Click
        If MW06.Checked = False Then MW06.Checked = True : Exit Sub

        MW01.Checked = False
        MW02.Checked = False
        MW03.Checked = False
        MW04.Checked = False
        MW05.Checked = False
        MW07.Checked = False
        MW08.Checked = False
        MW09.Checked = False
        MW10.Checked = False
    End Sub

    Private Sub MW07_Click(sender As Object, e As MouseEventArgs) Handles MW07.Click
        If MW07.Checked = False Then MW07.Checked = True : Exit Sub

        MW01.Checked = False
        MW02.Checked = False
        MW03.Checked = False
        MW04.Checked = False
        MW05.Checked = False
        MW06.Checked = False
        MW08.Checked = False
        MW09.Checked = False
        MW10.Checked = False
    End Sub

    Private Sub MW08_Click(sender As Object, e As MouseEventArgs) Handles MW08.Click
        If MW08.Checked = False Then MW08.Checked = True : Exit Sub

        MW01.Checked = False
        MW02.Checked = False
        MW03.Checked = False
        MW04.Checked = False
        MW05.Checked = False
        MW06.Checked = False
        MW07.Checked = False
        MW09.Checked = False
        MW10.Checked = False
    End Sub

    Private Sub MW09_Click(sender As Object, e As MouseEventArgs) Handles MW09.Click
        If MW09.Checked = False Then MW09.Checked = True : Exit Sub

        MW01.Checked = False
        MW02.Checked = False
        MW03.Checked = False
        MW04.Checked = False
        MW05.Checked = False
        MW06.Checked = False
        MW07.Checked = False
        MW08.Checked = False
        MW10.Checked = False
    End Sub

    Private Sub MW10_Click(sender As Object, e As MouseEventArgs) Handles MW10.Click
        If MW10.Checked = False Then MW10.Checked = True : Exit Sub

        MW01.Checked = False
        MW02.Checked = False
        MW03.Checked = False
        MW04.Checked = False
        MW05.Checked = False
        MW06.Checked = False
        MW07.Checked = False
        MW08.Checked = False
        MW09.Checked = False
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        ' Changes made while StartMerker is True do not run L_SCHRIST.
        If StartMerker = True Then Exit Sub

        L_SCHRIST()

        ' Reopens the OPTIONEN drop-down so the menu is visible again after the toggle.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Hovering shows an 8-point bold font from FTAfx and moves keyboard focus to F7. Each enter
    ''' creates a new Font object, which MouseLeave disposes.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter

        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()

    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave

        ' The hover font is kept so it can be disposed after FTAf0 is restored. The IsNot check
        ' stops the shared FTAf0 from being disposed when no hover font was set.
        Dim AltFont As Font = F7.Font
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
        If AltFont IsNot FTAf0 Then AltFont.Dispose()

    End Sub

    ''' <summary>
    ''' Mirrors the F7 hover handling: each enter creates a bold font that F8_MouseLeave disposes.
    ''' </summary>
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter

        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()

    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave

        ' The old font is captured before the swap. Disposing it only when it is not FTAf0
        ' protects the shared font.
        Dim AltFont As Font = F8.Font
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
        If AltFont IsNot FTAf0 Then AltFont.Dispose()

    End Sub
End Class
