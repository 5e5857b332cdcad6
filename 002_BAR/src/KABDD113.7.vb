' Finds the info-file directory in the global settings table and opens an info window. Also starts
' a remote-support client from a menu item and highlights the F7, F8 and F11 controls on hover.
' The info handler must finish its settings lookup before it creates the window; any exception
' there is reported through GL.Fehlermeldung and the window is not shown. All three hover controls
' share one bold font that is built once.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Aloaha_ZUGFeRD
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.Printing
Imports combit.ListLabel27.DataProviders
Imports GL

Partial Class KABDD113
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        Dim Zeile As DataRow

        Dim cmdKAVOR As New OdbcCommand

        cmdKAVOR.Parameters.Clear()

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            ' The lookup uses the fixed keys GLOBAL and ALLE, so the directory comes from the
            ' global settings rather than per-user ones.
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmdKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR
            ' Clearing first keeps rows from an earlier click out of this result.
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            Dim DRVOR As String = ""

            ' With no settings row, ASKText is rebuilt as a one-button message about the missing
            ' directory and shown through ASK, and the handler stops before any window is opened.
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
                PutItemID(ASKText, "BI", "F") ' Bildverzeichnis

                DollarStatus = 0
                ASK()
                Exit Sub

            End If

            ' Each row overwrites DRVOR, so if several rows match, the last one filled wins.
            For Each Zeile In dtKAVOR.Rows
                DRVOR = Zeile("DRVOR")
            Next

            ' Takes the INFO entry from DRVOR, trims it and appends a fixed subfolder, so an entry
            ' "X:\Info " becomes "X:\Info\Neustrukturierung von Positionen".
            PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim + "\Neustrukturierung von Positionen"

        Catch xx As Exception
            Dim X = New GL.Fehlermeldung(New StackTrace, xx)
            Exit Sub
        End Try

        ' Only reached when the lookup above succeeded.
        Dim INFO As New ANZINFO ' Neue Instanzierung des Formulars
        ' Because it is an owned form, the info window stays in front of this form and closes with
        ' it.
        AddOwnedForm(INFO)
        INFO.ShowInTaskbar = True
        INFO.Text = Me.Text

        Try

            INFO.Show()
            INFO.Activate()

        Catch ex As Exception
            Dim X = New GL.Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally

        End Try

    End Sub


    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs)
        ' While StartMerker is set, a change to the checked state does not run L_SCHRIST. The
        ' options drop-down is reopened so the menu stays visible after each toggle.
        If StartMerker Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub


    ''' <summary>
    ''' Created on the first hover and then reused, so repeated mouse-enter events do not each
    ''' allocate a new Font.
    ''' </summary>
    Private fntMausFett As Font

    Private Function MausFett() As Font
        If fntMausFett Is Nothing Then fntMausFett = New Font(FTAfx, 8, FontStyle.Bold)
        Return fntMausFett
    End Function

    ''' <summary>
    ''' On mouse-enter the control takes the highlight colour and the shared bold font and also gets
    ''' focus. Mouse-leave restores FTAbi and FTAf0.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = MausFett()
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    ''' <summary>
    ''' Same hover pattern as F7.
    ''' </summary>
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = MausFett()
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Same hover pattern as F7.
    ''' </summary>
    Private Sub F11_MouseEnter(sender As Object, e As EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = MausFett()
        F11.Focus()
    End Sub
    Private Sub F11_MouseLeave(sender As Object, e As EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub

End Class
