Imports Infragistics.Win
Imports GL

Partial Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Public Sub New()
        InitializeComponent()
    End Sub

    '### 05.05.2024, Standardschrift
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each ctl As Control In Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            SB_NRVON.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SB_NRBIS.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each ctl As Control In Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            SB_NRVON.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SB_NRBIS.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        ElseIf SCHRIST = "Regular" Then
            For Each ctl As Control In Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
            SB_NRVON.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            SB_NRBIS.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        End If
    End Sub

    Private Sub DD_ART_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_ART.InitializeLayout
        Try


            Dim band As UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            Dim col As UltraWinGrid.UltraGridColumn

            ' disable group headers
            band.LevelCount = 1
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")


            e.Layout.GroupByBox.Hidden = True


            ' Hide ColumnHeaders
            band.ColHeadersVisible = False

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            DD_ART.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_ART.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            For Each col In band.Columns
                col.CellActivation = UltraWinGrid.Activation.NoEdit
                col.Group = band.Groups.Item("T1")

                Select Case col.Key.ToLower
                    Case "art"
                        col.Header.Caption = "Wählen Sie die Rechnungsart"
                        col.Header.ToolTipText = ""
                        col.Width = 250
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Center
                        col.CellAppearance.ForeColor = OZANZ_FARBE_V
                        col.CellAppearance.BackColor = OZANZ_FARBE_H

                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                    Case Else
                        col.Hidden = True
                End Select
            Next

            Dim index As Integer = 0

            e.Layout.Bands(0).Columns("ART").Header.VisiblePosition() = index
            index += 1
            Dim C_TYP As Boolean = False
            Dim C_TYP_Farbe As Color = Color.Red
            For Each member As UltraWinGrid.UltraGridRow In DD_ART.Rows
                If C_TYP = True Then member.Cells("TYP").Appearance.ForeColor = C_TYP_Farbe
            Next


        Catch ex As Exception
            Dim SFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub DD_MKZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_MKZ.InitializeLayout
        Try


            Dim band As UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            Dim col As UltraWinGrid.UltraGridColumn

            ' disable group headers
            band.LevelCount = 1
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")


            e.Layout.GroupByBox.Hidden = True


            ' Hide ColumnHeaders
            band.ColHeadersVisible = False

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            DD_MKZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_MKZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            For Each col In band.Columns
                col.CellActivation = UltraWinGrid.Activation.NoEdit
                col.Group = band.Groups.Item("T1")

                Select Case col.Key.ToLower
                    Case "art"


                        col.Header.Caption = "Wählen Sie die Mengenherkunft"
                        col.Header.ToolTipText = ""
                        col.Width = 514
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Center
                        col.CellAppearance.ForeColor = OZANZ_FARBE_V
                        col.CellAppearance.BackColor = OZANZ_FARBE_H

                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                    Case Else
                        col.Hidden = True
                End Select
            Next

            Dim index As Integer = 0

            e.Layout.Bands(0).Columns("ART").Header.VisiblePosition() = index
            index += 1
            Dim C_TYP As Boolean = False
            Dim C_TYP_Farbe As Color = Color.Red
            For Each member As UltraWinGrid.UltraGridRow In DD_ART.Rows
                If C_TYP = True Then member.Cells("TYP").Appearance.ForeColor = C_TYP_Farbe
            Next


        Catch ex As Exception
            Dim SFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub


    Private Sub DD_KTR_ValueChanged(sender As Object, e As EventArgs) Handles DD_KTR.ValueChanged
        L_LESE_KT()

        If DD_KTR.Value = "" Then
            L_HOLE_BL()
        Else
            B_KTR.PerformClick()
            L_HOLE_BL()
        End If


    End Sub

    Private Sub DD_KTR_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KTR.InitializeLayout
        Try


            Dim band As UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            Dim col As UltraWinGrid.UltraGridColumn

            ' disable group headers
            band.LevelCount = 1
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True


            ' Hide ColumnHeaders
            band.ColHeadersVisible = False

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            DD_KTR.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KTR.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            For Each col In band.Columns
                col.CellActivation = UltraWinGrid.Activation.NoEdit
                col.Group = band.Groups.Item("T1")

                Select Case col.Key.ToLower
                    Case "tex"
                        col.Header.Caption = "Wählen Sie den Kostenträger."
                        col.Header.ToolTipText = ""
                        col.Width = 250
                        col.Header.Appearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.BackColor = HeaderFarbe
                        col.CellAppearance.TextHAlign = HAlign.Center
                        col.CellAppearance.ForeColor = OZANZ_FARBE_V
                        col.CellAppearance.BackColor = OZANZ_FARBE_H

                        col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col.Level = 0
                    Case Else
                        col.Hidden = True
                End Select
            Next

            Dim index As Integer = 0

            e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition() = index
            index += 1
            Dim C_TYP As Boolean = False
            Dim C_TYP_Farbe As Color = Color.Red
            For Each member As UltraWinGrid.UltraGridRow In DD_ART.Rows
                If C_TYP = True Then member.Cells("TYP").Appearance.ForeColor = C_TYP_Farbe
            Next


        Catch ex As Exception
            Dim SFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub L_ENDE()
        Me.Close()
    End Sub

    Private Sub KAL350_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint

    End Sub

    Private Sub KAL350_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call L_START()
        iBSTranslate.iBSTranslateControl(Me)
    End Sub

    Private Sub KAL350_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        If VerboteneVarianten.IndexOf("350") < 0 Then

            If tsm_TON.Checked = True Then KASOUT.SOUND(TonProgrammEnde, 1000)

            L_SETZE_VG()

            F7.BackColor = F7Farbe
            Refresh()
            Threading.Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H
            ' Opened modally, the caller disposes it after ShowDialog.
            Try
                If Not Me.Modal Then Me.Dispose()
            Catch ex As Exception
            End Try

            ' 27.07.2018
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If

        If Modal = False Then
            If Not AppVar.MENU Is Nothing Then
                AppVar.MENU.PGMEnde(Me.Name)
            End If
        End If
    End Sub

End Class
