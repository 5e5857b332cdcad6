' Backs up the local folders C:\BAU, C:\DOTNET and C:\DOS to the first ready drive found, and
' starts the form by opening two database connections. F8_Click picks the drive and hands it to
' L_DASI. L_DASI asks for confirmation and then copies the folders one by one, writing progress to
' TEXT_ANZ and the status bar. DollarStatus carries the dialog result and records a connection
' failure in L_START. When the form is first shown, it clicks the tsb_FTP_BAR toolbar button by
' code.
Imports System.Math
Imports System.IO
Imports System.Threading
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports VB = Microsoft.VisualBasic
Imports Aloaha_ZUGFeRD
Imports Ionic.Zip
Imports Infragistics.Documents.Excel
Imports GL

Partial Public Class FTP999
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vom Windows Form-Designer generierter Code"

#End Region

    Private Sub L_DASI(_lw As String)
        ' The dialog is built in ASKText from ID/value pairs: text lines T0–T5, buttons B0–B5, and
        ' the BI entry.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die Verzeichnisse 'BAU', 'DOTNET' und 'DOS' werden jetzt auf Laufwerk '" & _lw & "' gesichert!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Bitte auch darauf achten, das Outlook beendet wurde!")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "OK + FTP")
        PutItemID(ASKText, "B2", "Abbruch")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")

        ' DollarStatus is reset before ASK, so the value read afterwards comes only from this
        ' dialog.
        DollarStatus = 0

        ASK()
        ' Values above 2 end the method without copying. A value of 2 shows the Outlook reminder
        ' first and then copies. Lower values copy at once.
        If DollarStatus > 2 Then
            Exit Sub
        End If
        If DollarStatus = 2 Then MessageBox.Show("Jetzt OUTLOOK beenden!", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)


        Cursor.Current = Cursors.WaitCursor
        TEXT_ANZ.Value = "Start der Datensicherung auf Laufwerk '" & _lw & "' " & DateTime.Now & vbCrLf
        Refresh()
        iBS_SetStatusText("Start der Datensicherung auf Laufwerk '" & _lw & "' " & DateTime.Now)
        Refresh()


        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Kopiere BAU-->" & _lw
        Refresh()
        iBS_SetStatusText("Kopiere BAU-->" & _lw)
        Refresh()
        ' Each folder is copied in its own Try, so a failure is reported through Fehlermeldung and
        ' the next folder is still copied. With overwrite set to True, existing target files are
        ' replaced.
        Try
            Microsoft.VisualBasic.FileIO.FileSystem.CopyDirectory("C:\BAU", (_lw & ":\BAU"), True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Kopiere DOTNET-->" & _lw
        Refresh()
        iBS_SetStatusText("Kopiere DOTNET-->" & _lw)
        Refresh()
        Try
            Microsoft.VisualBasic.FileIO.FileSystem.CopyDirectory("C:\DOTNET", (_lw & ":\DOTNET"), True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try
        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & "Kopiere DOS-->" & _lw
        Refresh()
        iBS_SetStatusText("Kopiere DOS-->" & _lw)
        Refresh()
        Try
            Microsoft.VisualBasic.FileIO.FileSystem.CopyDirectory("C:\DOS", (_lw & ":\DOS"), True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try

        TEXT_ANZ.Value = TEXT_ANZ.Value & vbCrLf & vbCrLf & "Ende der Datensicherung " & DateTime.Now
        Refresh()
        iBS_SetStatusText("Ende der Datensicherung " & DateTime.Now)
        Refresh()

    End Sub

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        'DS auf externes Laufwerk sichern
        F8.BackColor = F8Farbe
        Refresh()
        Thread.Sleep(200)
        F8.BackColor = F8_FARBE_H
        Refresh()

        ' If a copy is flagged as active, the click only clears that flag and does no backup.
        If Kopieren_Aktiv Then
            Kopieren_Aktiv = False
            Exit Sub
        End If


        ' Drives are tried in the order D, F, G, H, I, K, L, M, skipping E and J. For example, if
        ' D is not ready and F is ready, F is used. If M is not ready either, the message is shown
        ' and nothing is copied.
        Dim l As String = "D"
LA:     Dim dr As New IO.DriveInfo(l & ":\")
        If dr.IsReady = False Then
            If l = "D" Then
                l = "F"
                GoTo LA
            End If
            If l = "F" Then
                l = "G"
                GoTo LA
            End If
            If l = "G" Then
                l = "H"
                GoTo LA
            End If
            If l = "H" Then
                l = "I"
                GoTo LA
            End If
            If l = "I" Then
                l = "K"
                GoTo LA
            End If
            If l = "K" Then
                l = "L"
                GoTo LA
            End If
            If l = "L" Then
                l = "M"
                GoTo LA
            End If
            MessageBox.Show("Kein Laufwerk 'F:...M:' gefunden!", "Achtung !", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim f As New IO.FileInfo("E:\XCOPY_LISTE_" & l)
        ' The E:\XCOPY_LISTE_ file for the chosen letter is deleted first. If the delete throws,
        ' L_DASI is skipped.
        Try
            If f.Exists = True Then f.Delete()
            L_DASI(l)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f2 As New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub

    Sub L_START()

        KASOUT.START_INI()
        L_SCHRIST()

        UPB.Hide()

        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        ' CN aufbauen
        Try
            ' Both connections share one Try. If the first fails, the second is not opened, and
            ' DollarStatus becomes -999. L_HOLE_VG still runs afterwards.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            DollarStatus = -999
        End Try

        L_HOLE_VG()

        ' Substring(0, 5) keeps hours and minutes, for example "14:05:33" becomes "14:05", when
        ' the culture's long time format begins with hh:mm.
        Text = Me_Text & " [" & DateTime.Now.ToLongDateString & " / " & DateTime.Now.ToLongTimeString.Substring(0, 5) & "]"

        iBS_SetStatusTextWidth(9999)

    End Sub

    Private Sub ME_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' The toolbar button is selected and clicked by code, so its handler runs as soon as the
        ' form appears.
        tsb_FTP_BAR.Select()
        tsb_FTP_BAR.PerformClick()

    End Sub

End Class
