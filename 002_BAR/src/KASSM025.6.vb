' Handles part of the KASSM025 form's menu and button behaviour. The INFO menu item reads the
' global settings row from KAVOR, builds the info path from it, and then opens an owned ANZINFO
' window. Other menu items start the FastViewer client or put the form back to a fixed normal size
' at the top-left corner. Hovering over F7 or F8 highlights the button and focuses it, using a
' bold font that is created once and then shared by both buttons.
Imports System.Data.Odbc
Imports GL
Imports System.Net.Dns
Imports Infragistics.Win

Partial Public Class KASSM025
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Common Typed OdbcConnections, OdbcCommands, OdbcDataAdapters and DataTables

    Private _FTAfett As Font

    ''' <summary>
    ''' Creates the bold font on first use and then returns that same instance each time, so
    ''' hovering never allocates a new Font.
    ''' </summary>
    Private Function FettFont() As Font
        If _FTAfett Is Nothing Then _FTAfett = New Font(FTAfx, 8, FontStyle.Bold)
        Return _FTAfett
    End Function


    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim myCmd As OdbcCommand = New OdbcCommand

        myCmd.Parameters.Clear()
        Using myCmd
            Try
                ' Looks up the row for PROGRAMM "GLOBAL" and BENUTZER "ALLE"; its DRVOR column
                ' holds the item string that contains the INFO directory.
                myCmd.Connection = cnnPGMKAIBS
                myCmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                myCmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                myCmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

                myCmd.CommandType = CommandType.Text

                daKAVOR.SelectCommand = myCmd

                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim G_USER As String = ""
                ' gibt es dazu einen Eintrag in KAVOR ?
                If dtKAVOR.Rows.Count = 0 Then
                    ' Builds the message box description item by item: T0 carries the text, B0
                    ' adds a single OK button, and the other slots stay empty. Exit Sub then
                    ' leaves before the info window is created, and the Using block still disposes
                    ' the command.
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
                    Exit Sub
                End If

                ' Only the first matching row is used. For example, an INFO item of "X:\Info "
                ' becomes "X:\Info\025 Stammdatenmasken" after trimming and appending.
                G_USER = dtKAVOR.Rows(0).Item("DRVOR")
                PROGRAMM_INFO = iBSStr(GetItemID(G_USER, "INFO")).Trim & "\025 Stammdatenmasken"
            Catch ex As Exception
            End Try
        End Using

        ' neues Fenster aktivieren
        '==============================

        Dim AIForm As ANZINFO = New ANZINFO
        ' Making ANZINFO an owned form ties it to this form, so it is minimized and closed
        ' together with it.
        Me.AddOwnedForm(AIForm)
        AIForm.ShowInTaskbar = True
        With AIForm
            .Text = "Stammdatenmasken"
        End With

        Try
            AIForm.Show()
            AIForm.Activate()
        Catch ex As Exception
            Dim myTrace As New StackTrace
            Dim myFehler As New GL.Fehlermeldung(myTrace, ex)
        End Try

    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub


    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        x_pos = 0
        y_pos = 0
        Me.WindowState = FormWindowState.Normal
        ' Both position fields are reset to 0 first, so the window always lands at the desktop
        ' origin with a size of 685 by 744.
        Me.SetDesktopBounds(x_pos, y_pos, 685, 744)
    End Sub


    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = FettFont()
        ' Hovering also moves the keyboard focus to the button, so Enter or Space acts on the
        ' highlighted button.
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        ' Restores the colour and the regular font that MouseEnter replaced.
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = FettFont()
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

End Class
