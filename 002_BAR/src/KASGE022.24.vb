' Finds print templates in the template folder and offers them in a dropdown. L_HOLE_DV scans
' DRUCKVORLAGEN for top-level files matching GE022*.LST, puts one row per file into the shared
' table dtAnzeige and binds that table to DD_DV; if no file is found it shows a message through
' ASK instead. DD_DV_InitializeLayout styles the dropdown's grid so that only the KOMM column
' shows. DD_DV_ValueChanged toggles the dropdown when the value changes, unless StartMerker is
' set.
Option Explicit On
Option Infer Off
Imports System.Data.SqlClient
Imports CYLARIA.ENTW.iBS
Imports System.IO
Imports GL.GLModule
Imports GL.UFModule
Imports GL.DBModule

Partial Class KASGE022
    Inherits iBSForm

#Region " Vom Windows Form-Designer generierter Code "

#End Region


    '---------------------------------------- L_Hole_DV --------------------------------
    Private Sub L_HOLE_DV()
        ' Takes the KOMM text of the first file found and becomes the default selection at the
        ' end.
        Dim Vorbelegung As String = ""

        ' The table is rebuilt on each call, so rows from an earlier call are dropped.
        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("KEY_", GetType(System.String))
        dtAnzeige.Columns.Add("TEXT", GetType(System.String))
        dtAnzeige.Columns.Add("PFAD", GetType(System.String))
        dtAnzeige.Columns.Add("VERZ", GetType(System.String))
        dtAnzeige.Columns.Add("KOMM", GetType(System.String))

        Dim datei As String = ""
        Dim journal As String = ""
        Dim remark As String = ""
        Dim AnzDV As Integer = 0

        Dim mykomm As New GL.LLKommentar

        If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) Then
            For Each datei In My.Computer.FileSystem.GetFiles _
           (DRUCKVORLAGEN, FileIO.SearchOption.SearchTopLevelOnly, "GE022*.LST")


                drAnzeige = dtAnzeige.NewRow
                ' For a file "GE022_Liste.LST" the key becomes "GE022_Liste".
                drAnzeige.Item("KEY_") = iBSStr(Path.GetFileNameWithoutExtension(datei)).Trim
                drAnzeige.Item("TEXT") = "Drucken der Geräte"
                drAnzeige.Item("PFAD") = iBSStr(datei).Trim
                drAnzeige.Item("VERZ") = Path.GetDirectoryName(datei)


                ' journal is never assigned in this method, so this branch always runs and KOMM
                ' equals KEY_; that is why the KOMM-based default also matches the KEY_ value
                ' member.
                If iBSStr(journal).Trim = "" Then
                    drAnzeige.Item("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(datei)).Trim
                Else
                    drAnzeige.Item("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(datei)).Trim & "-->" & iBSStr(journal).Trim
                End If

                dtAnzeige.Rows.Add(drAnzeige)
                AnzDV += 1

                ' Only the first file sets the default; the order is whatever GetFiles returns.
                If Vorbelegung = "" Then Vorbelegung = drAnzeige.Item("KOMM")

                ' Status text and Refresh run for each file, so the form shows progress while
                ' scanning.
                Me.iBS_SetStatusText("Lesen der Druckvorlagen...(" & iBSStr(datei).Trim & ")")
                Me.Refresh()

            Next
        End If
        ' Also reached when the template folder does not exist.
        If AnzDV = 0 Then               'keine Druckvorlagen vorhanden --> Meldung
            ASKText = "" : PutItemID(ASKText, "T0", "Für dieses Programm existiert 'noch' keine Druckvorlage!")
            PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "Benötigte Druckvorlage: 'GE022.LST'")
            PutItemID(ASKText, "T3", "") : PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "") : PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0 : ASK()

        Else
            DD_DV.Appearance.ForeColor = FARBE_ANZ_V
            DD_DV.Appearance.BackColor = FARBE_ANZ_H
            DD_DV.DataSource = dtAnzeige
            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"
            ' A value that is already selected is kept; the default applies only when the dropdown
            ' is empty.
            If DD_DV.Value = "" Then DD_DV.Value = Vorbelegung

            GE_VON.Focus()
        End If

    End Sub
    '---------------------------------------------------------------------------------
    Private Sub DD_DV_ValueChanged(sender As Object, e As EventArgs) Handles DD_DV.ValueChanged
        ' Skips toggling while StartMerker is set, such as when the default value is set during
        ' loading.
        If StartMerker Then Exit Sub
        DD_DV.ToggleDropdown()
    End Sub


    Private Sub DD_DV_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
        Try
            Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            Band.ColHeadersVisible = False
            Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
            ' Each column except KOMM is hidden; KOMM is shown 500 wide.
            For Each col In Band.Columns

                col.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                col.Header.Appearance.BackColor = HeaderFarbe
                col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case col.Key.ToLower()
                    Case "komm"            'Kommentar
                        col.Header.Caption = "Kommentar"
                        col.Width = 500
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H


                    Case Else
                        col.Hidden = True

                End Select
            Next
            Dim Position As Integer = -1

            ' Position starts at -1, so the increment places KOMM at visible position 0.
            Position += 1 : e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = Position


        Catch ex As Exception
            ' Any error is passed with the stack trace to GL.Fehlermeldung and not rethrown, so a
            ' failure leaves the styling unfinished.
            Dim mytrace As New StackTrace
            Dim myerror As New GL.Fehlermeldung(mytrace, ex, False, "")
        End Try

    End Sub

End Class
