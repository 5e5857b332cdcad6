' The grid RBANZ is set up as a one-column picture list, and an options menu switches an input row
' between two arrangements. When the grid lays itself out, every column but BILD is hidden, only
' one row can be selected at a time, and each row's BILD code picks a PNG from a per-user
' temporary folder as the cell background. Clicking tsm_RF_REB shows or hides FNR and its label,
' shifts TERM, KZ, KOM_9 and FAKTOR by 40 pixels, and renumbers the tab order to match. Both menu
' handlers end by reopening the tsm_OPTIONEN drop-down.
Imports CYLARIA.ENTW

Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when RBANZ initializes its layout. All grid setup sits in the Try. If any step throws,
    ''' the sub exits before the picture loop, so no row gets a background.
    ''' </summary>
    Private Sub RBANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles RBANZ.InitializeLayout
        Try
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            ' One level and one group whose header is hidden put every column on a single line in
            ' one unlabeled group. The loop below assigns each column to T1.
            band.LevelCount = 1
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")

            ' Hides the group-by box, fits the columns to the grid width and draws no filler rows
            ' below the data.
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = False

            ' Clicking any cell selects its whole row, and MaxSelectedRows below limits the
            ' selection to one row. Row selectors show the row index and the play_16 icon on
            ' silver. Their header shows a column-chooser button with docs_32.
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
            e.Layout.Override.RowSelectorAppearance.Image = My.Resources.play_16
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnCellActivate
            e.Layout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Etched

            ' Row height comes from RBANZ_ZH and the active-cell border from
            ' ActiveCellBorderThickness. Column headers are hidden, so only the pictures are seen.
            RBANZ.DisplayLayout.Override.DefaultRowHeight = RBANZ_ZH
            RBANZ.DisplayLayout.Bands(0).ColHeadersVisible = False
            RBANZ.AllowDrop = False
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness

            ' BILD is drawn as an edit-button cell. This is the only column-specific style set
            ' here.
            RBANZ.DisplayLayout.Bands(0).Columns("BILD").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton

            Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn
            ' Every column becomes read-only and joins group T1. Keys are compared in lower case,
            ' so "BILD" matches "bild". BILD alone stays visible, on level 0 and skipped by Tab.
            ' Every other column is hidden and excluded from the column chooser, so the chooser
            ' button cannot show it again.
            For Each column In band.Columns
                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                column.Group = band.Groups("T1")
                Select Case column.Key.ToLower
                    Case "bild"
                        column.Level = 0
                        column.TabStop = False
                    Case Else
                        column.Hidden = True
                        column.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                End Select
            Next

            ' Puts BILD in the first visible position.
            Dim COL As Integer = 0
            e.Layout.Bands(0).Columns("BILD").Header.VisiblePosition = COL
            COL = COL + 1


        Catch ex As Exception
            ' The exception and a stack trace taken at this point are handed to GL.Fehlermeldung.
            ' Exit Sub then skips the picture loop.
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Exit Sub
        End Try

        ' Each row's BILD value is compared with the two-digit codes 01 to 15 and 20 to 25. A
        ' match loads the file with the same code from the folder TMPDIR & "REB_" &
        ' AppVar.BENUTZER: for example "07" loads F07.PNG there. The picture is centered and
        ' stretched over the cell. Any other value leaves the cell without a picture.
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each row In RBANZ.Rows

            If row.Cells("BILD").Value = "01" Then
                ' Image.FromFile reads the file anew for every matching row, so the PNG must exist
                ' at this path when the layout is initialized.
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F01.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "02" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F02.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "03" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F03.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "04" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F04.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "05" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F05.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "06" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F06.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "07" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F07.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "08" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F08.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "09" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F09.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "10" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F10.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "11" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F11.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "12" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F12.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "13" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F13.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "14" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F14.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "15" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F15.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched

            ElseIf row.Cells("BILD").Value = "20" Then
                ' No branch exists for codes 16 to 19, so rows with those values fall through with
                ' no picture.
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F20.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "21" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F21.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "22" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F22.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "23" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F23.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "24" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F24.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            ElseIf row.Cells("BILD").Value = "25" Then
                row.Cells("BILD").Appearance.ImageBackground = Image.FromFile(TMPDIR & "REB_" & AppVar.BENUTZER & "\F25.PNG")
                row.Cells("BILD").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                row.Cells("BILD").Appearance.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
            End If

        Next

    End Sub


    ''' <summary>
    ''' Branches on tsm_RF_REB.Checked as it reads when Click fires. The checked branch inserts FNR
    ''' in front of TERM and the other branch removes it. Each branch reverses the other's moves, so
    ''' positions stay consistent only while the two alternate.
    ''' </summary>
    Private Sub tsm_RF_REB_Click(sender As System.Object, e As System.EventArgs) Handles tsm_RF_REB.Click
        If tsm_RF_REB.Checked Then
            FNR.Visible = True
            B_FNR.Visible = True
            ' FNR must copy TERM's position before TERM moves. Example: with TERM at X=100 and
            ' width 200, FNR and B_FNR take X=100, and TERM moves to 140 and shrinks to 160, so
            ' its right edge stays at 300.
            B_FNR.Location = New Point(B_TERM.Location.X, B_TERM.Location.Y)
            FNR.Location = New Point(TERM.Location.X, TERM.Location.Y)
            B_TERM.Location = New Point(B_FNR.Location.X + 40, B_FNR.Location.Y)
            TERM.Location = New Point(FNR.Location.X + 40, FNR.Location.Y)
            TERM.Width = TERM.Width - 40
            B_TERM.Width = B_TERM.Width - 40
            ' The formula-number menu item can be used only while FNR is shown.
            tsm_FORMELNUMMER.Enabled = True

            ' Only this branch touches CB_FH. Hiding FNR leaves the box as it is.
            CB_FH.Checked = True  'FH STARK ABRECHNEN

            ' KZ takes KOM_9's spot and KOM_9 moves 40 to the right. For example, with KOM_9 at
            ' 300, KZ goes to 300 and KOM_9 to 340. FAKTOR also moves 40 right to keep its
            ' spacing.
            B_KZ.Location = New Point(B_KOM_9.Location.X, B_KOM_9.Location.Y)
            KZ.Location = New Point(KOM_9.Location.X, KOM_9.Location.Y)
            B_KOM_9.Location = New Point(B_KZ.Location.X + 40, B_KZ.Location.Y)
            KOM_9.Location = New Point(KZ.Location.X + 40, KZ.Location.Y)

            B_FAKTOR.Location = New Point(B_FAKTOR.Location.X + 40, B_FAKTOR.Location.Y)
            FAKTOR.Location = New Point(FAKTOR.Location.X + 40, FAKTOR.Location.Y)

        Else
            FNR.Visible = False
            B_FNR.Visible = False
            ' TERM returns to FNR's position and regains 40 of width, undoing the checked branch:
            ' from X=140 and width 160 back to 100 and 200. FNR keeps its position while hidden,
            ' and the lines below use it as a reference.
            B_TERM.Location = New Point(B_FNR.Location.X, B_FNR.Location.Y)
            TERM.Location = New Point(FNR.Location.X, FNR.Location.Y)
            TERM.Width = TERM.Width + 40
            B_TERM.Width = B_TERM.Width + 40
            ' If the formula-number option was selected, the selection switches to tsm_TERM before
            ' the item is disabled, so the checked option is never the disabled one.
            If tsm_FORMELNUMMER.Checked Then
                tsm_FORMELNUMMER.Checked = False
                tsm_TERM.Checked = True
            End If

            tsm_FORMELNUMMER.Enabled = False

            ' KOM_9 and FAKTOR move 40 back to the left, for example KOM_9 from 340 to 300.
            B_KOM_9.Location = New Point(B_KOM_9.Location.X - 40, B_KOM_9.Location.Y)
            KOM_9.Location = New Point(KOM_9.Location.X - 40, KOM_9.Location.Y)

            B_FAKTOR.Location = New Point(B_FAKTOR.Location.X - 40, B_FAKTOR.Location.Y)
            FAKTOR.Location = New Point(FAKTOR.Location.X - 40, FAKTOR.Location.Y)

            ' KZ is not returned to its earlier spot. It is placed 40 pixels left of FNR's hidden
            ' position, just before TERM: with FNR at 100, KZ goes to 60.
            B_KZ.Location = New Point(B_FNR.Location.X - 40, B_FNR.Location.Y)
            KZ.Location = New Point(FNR.Location.X - 40, FNR.Location.Y)

        End If

        ' Tab order follows the arrangement. With FNR shown, BLATT, KZ, KOM_9, FAKTOR, FNR, TERM
        ' and ADRESSE get 20 to 26. Without FNR, KZ comes after FAKTOR, and the six other controls
        ' get 20 to 25 with FNR left out.
        If tsm_RF_REB.Checked Then
            BLATT.TabStop = True : BLATT.TabIndex = 20
            KZ.TabStop = True : KZ.TabIndex = 21
            KOM_9.TabStop = True : KOM_9.TabIndex = 22
            FAKTOR.TabStop = True : FAKTOR.TabIndex = 23
            FNR.TabStop = True : FNR.TabIndex = 24
            TERM.TabStop = True : TERM.TabIndex = 25
            ADRESSE.TabStop = True : ADRESSE.TabIndex = 26
        Else
            BLATT.TabStop = True : BLATT.TabIndex = 20
            KOM_9.TabStop = True : KOM_9.TabIndex = 21
            FAKTOR.TabStop = True : FAKTOR.TabIndex = 22
            KZ.TabStop = True : KZ.TabIndex = 23
            TERM.TabStop = True : TERM.TabIndex = 24
            ADRESSE.TabStop = True : ADRESSE.TabIndex = 25
        End If

        ' Reopens the options menu, which the click closed, so several options can be changed one
        ' after another.
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Only reopens the options drop-down and does nothing else.
    ''' </summary>
    Private Sub tsm_F00_Click(sender As System.Object, e As System.EventArgs) Handles tsm_F00.Click
        tsm_OPTIONEN.ShowDropDown()

    End Sub

End Class
