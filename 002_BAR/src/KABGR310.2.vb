' Implements a chart form's printing, navigation, option menus, input-field behaviour and
' start-up. Printing copies a block of the form from the screen into a per-user bitmap in TMPDIR,
' and the PrintPage handler reads that file back, so the save must finish before
' PrintDocument.Print runs. The step buttons, pen selection and most option items change x0, Stift
' or menu Checked flags and then call L_GRAFIK, so those values are the state that call sees.
' L_START opens the two database connections before L_HOLE_VG, which reads or creates the user's
' preset row in KAVOR and turns its key/value string into window geometry, x0, Stift, Raster and
' checked menu items.
Imports telleRioWindowsControls2
Imports CYLARIA.ENTW
Imports VS.SHARED
Imports CYLARIA.ENTW.iBS
Imports GL
Imports GL.globals.telleRioInit
Imports GL.globals.telleRioConst
Imports GL.globals.telleRioVar

Partial Class KABGR310
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Drucken"
    ''' <summary>
    ''' Runs only when the print dialog returns OK; otherwise no image is made and nothing is
    ''' printed.
    ''' </summary>
    Private Sub tsb_DRUCKEN_Click(sender As Object, e As EventArgs) Handles tsb_DRUCKEN.Click
        ' Drucken
        Dim ERG As System.Windows.Forms.DialogResult
        Dim GRAPHIK As Bitmap
        ERG = PrintDialog.ShowDialog()
        If ERG = Windows.Forms.DialogResult.OK Then
            ' F7 stays invisible while the screen is copied and while printing runs, and is shown
            ' again only after the pause that follows Print.
            F7.Visible = False
            ' The bitmap is the form's size less 10 pixels wide and 90 high. For a 700x450 form it
            ' is 690x360, and the copy takes a 690x350 block starting 10 pixels right of and 90
            ' below the form's top-left screen corner.
            GRAPHIK = New Bitmap(Me.Width - 10, Me.Height - 90)
            Using s As Graphics = Graphics.FromImage(GRAPHIK)
                s.CopyFromScreen(Me.Location.X + 10, Me.Location.Y + 90, 0, 0, New Size(Me.Width - 10, Me.Height - 100))
            End Using
            Try
                ' Any failure to delete, including a missing file, is swallowed; Save below writes
                ' the file either way.
                IO.File.Delete(TMPDIR & "\" & AppVar.BENUTZER & "_Grafik.bmp")
            Catch ex As Exception
            End Try
            ' Save and PrintPage build the path in the same way, from TMPDIR and the user name, so
            ' each user has one image file that every print replaces.
            GRAPHIK.Save(TMPDIR & "\" & AppVar.BENUTZER & "_Grafik.bmp", Imaging.ImageFormat.Bmp)
            GRAPHIK.Dispose()
            ' Print raises PrintPage, which loads the file just saved, so Save and the Dispose
            ' before it must come first.
            PrintDocument.Print()
            Threading.Thread.Sleep(500)
            F7.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Prints one page only, because HasMorePages is left False. The saved screen image goes at the
    ''' top-left corner of the page margins.
    ''' </summary>
    Private Sub PrintDocument_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs) Handles PrintDocument.PrintPage
        'DRUCKEN
        Dim g As Graphics
        Dim GRAFIK As Image
        Dim DPOI As Point
        Dim RECT As Rectangle

        g = e.Graphics
        ' Image.FromFile keeps the file locked until the image is disposed.
        GRAFIK = Image.FromFile(TMPDIR & "\" & AppVar.BENUTZER & "_Grafik.bmp")
        DPOI = New Point(e.MarginBounds.Left, e.MarginBounds.Top)
        ' The rectangle has the image's own pixel size, so the picture is not scaled to fit the
        ' margins.
        RECT = New Rectangle(DPOI.X, DPOI.Y, GRAFIK.Width, GRAFIK.Height)
        g.DrawImage(GRAFIK, RECT)
        ' Disposing releases the file lock, so the next print can delete and overwrite the same
        ' file.
        GRAFIK.Dispose()
        g.Dispose()
    End Sub
#End Region

#Region "Zurück vorwärts"
    ''' <summary>
    ''' Lowers x0 by 100 within the steps 340, 240, 140 and 40; for example 240 becomes 140. At 40
    ''' or at any other value x0 is unchanged, but L_GRAFIK still runs.
    ''' </summary>
    Private Sub tsb_LI_Click(sender As Object, e As EventArgs) Handles tsb_LI.Click
        ' > Monate zurückblättern
        If x0 = 340 Then
            x0 = 240
        ElseIf x0 = 240 Then
            x0 = 140
        ElseIf x0 = 140 Then
            x0 = 40
        End If
        L_GRAFIK()
    End Sub
    ''' <summary>
    ''' The reverse of tsb_LI_Click: raises x0 by 100 up to 340. For example 40 becomes 140, and at
    ''' 340 x0 stays put.
    ''' </summary>
    Private Sub tsb_RE_Click(sender As Object, e As EventArgs) Handles tsb_RE.Click
        ' > Monate blättern
        If x0 = 240 Then
            x0 = 340
        ElseIf x0 = 140 Then
            x0 = 240
        ElseIf x0 = 40 Then
            x0 = 140
        End If
        L_GRAFIK()
    End Sub

#End Region

#Region "Optionen"
    Private Sub tsm_GRAFIK_Click(sender As Object, e As EventArgs) Handles tsm_GRAFIK.Click
        ' Grafik starten
        L_GRAFIK()
    End Sub

    Private Sub tsb_GRAFIK_Click(sender As Object, e As EventArgs) Handles tsb_GRAFIK.Click
        ' Grafik starten
        L_GRAFIK()
    End Sub

    ''' <summary>
    ''' Runs L_GRAFIK first and then reopens the Optionen menu, so the menu stays open after the
    ''' click.
    ''' </summary>
    Private Sub tsm_LEGENDE_Click(sender As Object, e As EventArgs) Handles tsm_LEGENDE.Click
        ' Ein-/Ausblenden der Legende
        L_GRAFIK()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Only reopens the Optionen menu; unlike the legend item it does not call L_GRAFIK.
    ''' </summary>
    Private Sub tsm_HINWEIS_Click(sender As Object, e As EventArgs) Handles tsm_HINWEIS.Click
        ' Ein-/Ausblenden des Untertitels
        tsm_OPTIONEN.ShowDropDown()
    End Sub
#End Region

#Region "Stift"
    ''' <summary>
    ''' The five pen items form one exclusive group; each handler checks its own item, unchecks the
    ''' other four and sets Stift to its number (1 to 5).
    ''' </summary>
    Private Sub tsm_01_Click(sender As Object, e As EventArgs) Handles tsm_01.Click
        ' Stiftfarbe Rot
        If tsm_01.Checked Then
        Else
            ' Reached only when the item was not checked yet, so clicking the current pen again
            ' neither changes Stift nor calls L_GRAFIK.
            tsm_01.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_STIFT.ShowDropDown()
            Stift = 1
            L_GRAFIK()
        End If
        ' Every other pen item is cleared on each click, so at most one of the five stays checked.
        tsm_02.Checked = False
        tsm_03.Checked = False
        tsm_04.Checked = False
        tsm_05.Checked = False
        ' Reopening the parent menu and then the pen submenu keeps the nested menu open after the
        ' click.
        tsm_OPTIONEN.ShowDropDown()
        tsm_STIFT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same scheme as tsm_01_Click, with Stift = 2.
    ''' </summary>
    Private Sub tsm_02_Click(sender As Object, e As EventArgs) Handles tsm_02.Click
        ' Stiftfarbe Blau
        If tsm_02.Checked Then
        Else
            tsm_02.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_STIFT.ShowDropDown()
            Stift = 2
            L_GRAFIK()
        End If
        tsm_01.Checked = False
        tsm_03.Checked = False
        tsm_04.Checked = False
        tsm_05.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_STIFT.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same scheme with Stift = 3.
    ''' </summary>
    Private Sub tsm_03_Click(sender As Object, e As EventArgs) Handles tsm_03.Click
        ' Stiftfarbe Grün
        If tsm_03.Checked Then
        Else
            tsm_03.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_STIFT.ShowDropDown()
            Stift = 3
            L_GRAFIK()
        End If
        tsm_01.Checked = False
        tsm_02.Checked = False
        tsm_04.Checked = False
        tsm_05.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_STIFT.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same scheme with Stift = 4.
    ''' </summary>
    Private Sub tsm_04_Click(sender As Object, e As EventArgs) Handles tsm_04.Click
        ' Stiftfarbe Schwarz
        If tsm_04.Checked Then
        Else
            tsm_04.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_STIFT.ShowDropDown()
            Stift = 4
            L_GRAFIK()
        End If
        tsm_01.Checked = False
        tsm_02.Checked = False
        tsm_03.Checked = False
        tsm_05.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_STIFT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same scheme with Stift = 5.
    ''' </summary>
    Private Sub tsm_05_Click(sender As Object, e As EventArgs) Handles tsm_05.Click
        ' Stiftfarbe Gelb
        If tsm_05.Checked Then
        Else
            tsm_05.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_STIFT.ShowDropDown()
            Stift = 5
            L_GRAFIK()
        End If
        tsm_01.Checked = False
        tsm_02.Checked = False
        tsm_03.Checked = False
        tsm_04.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_STIFT.ShowDropDown()
    End Sub
#End Region

#Region "Stiftfarbe"

    ''' <summary>
    ''' The three line-width items form one exclusive group. No field is set here, so the Checked
    ''' flags are the only state these handlers change before L_GRAFIK runs.
    ''' </summary>
    Private Sub tsm_STFAR_01_Click(sender As Object, e As EventArgs) Handles tsm_STFAR_01.Click
        ' H1 Stiftstärke H1
        If tsm_STFAR_01.Checked Then
        Else
            tsm_STFAR_01.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_STFAR.ShowDropDown()
        End If
        tsm_STFAR_02.Checked = False
        tsm_STFAR_03.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_STFAR.ShowDropDown()
        ' Unlike the pen handlers, L_GRAFIK runs here even when the clicked item was already
        ' checked.
        L_GRAFIK()
    End Sub

    Private Sub tsm_STFAR_02_Click(sender As Object, e As EventArgs) Handles tsm_STFAR_02.Click
        ' Stiftstärke mittel
        If tsm_STFAR_02.Checked Then
        Else
            tsm_STFAR_02.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_STFAR.ShowDropDown()
        End If
        tsm_STFAR_01.Checked = False
        tsm_STFAR_03.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_STFAR.ShowDropDown()
        L_GRAFIK()
    End Sub

    Private Sub tsm_STFAR_03_Click(sender As Object, e As EventArgs) Handles tsm_STFAR_03.Click
        ' Stiftstärke H2
        If tsm_STFAR_03.Checked Then
        Else
            tsm_STFAR_03.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_STFAR.ShowDropDown()
        End If
        tsm_STFAR_01.Checked = False
        tsm_STFAR_02.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_STFAR.ShowDropDown()
        L_GRAFIK()
    End Sub
#End Region

#Region "Füllfarbe"

    ''' <summary>
    ''' Calls L_GRAFIK and reopens the Optionen menu; this handler does not change tsm_FUELL.Checked
    ''' itself.
    ''' </summary>
    Private Sub tsm_FUELL_Click(sender As Object, e As EventArgs) Handles tsm_FUELL.Click
        L_GRAFIK()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The four fill-colour items form one exclusive group: the clicked item is checked, the other
    ''' three are cleared, and L_GRAFIK runs on every click.
    ''' </summary>
    Private Sub tsm_FUELL_01_Click(sender As Object, e As EventArgs) Handles tsm_FUELL_01.Click
        If tsm_FUELL_01.Checked Then
        Else
            tsm_FUELL_01.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_FUELL.ShowDropDown()
        End If
        tsm_FUELL_02.Checked = False
        tsm_FUELL_03.Checked = False
        tsm_FUELL_04.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_FUELL.ShowDropDown()
        L_GRAFIK()
    End Sub

    Private Sub tsm_FUELL_02_Click(sender As Object, e As EventArgs) Handles tsm_FUELL_02.Click
        If tsm_FUELL_02.Checked Then
        Else
            tsm_FUELL_02.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_FUELL.ShowDropDown()
        End If
        tsm_FUELL_01.Checked = False
        tsm_FUELL_03.Checked = False
        tsm_FUELL_04.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_FUELL.ShowDropDown()
        L_GRAFIK()
    End Sub

    Private Sub tsm_FUELL_03_Click(sender As Object, e As EventArgs) Handles tsm_FUELL_03.Click
        If tsm_FUELL_03.Checked Then
        Else
            tsm_FUELL_03.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_FUELL.ShowDropDown()
        End If
        tsm_FUELL_01.Checked = False
        tsm_FUELL_02.Checked = False
        tsm_FUELL_04.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_FUELL.ShowDropDown()
        L_GRAFIK()
    End Sub

    Private Sub tsm_FUELL_04_Click(sender As Object, e As EventArgs) Handles tsm_FUELL_04.Click
        If tsm_FUELL_04.Checked Then
        Else
            tsm_FUELL_04.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_FUELL.ShowDropDown()
        End If
        tsm_FUELL_01.Checked = False
        tsm_FUELL_02.Checked = False
        tsm_FUELL_03.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_FUELL.ShowDropDown()
        L_GRAFIK()
    End Sub
#End Region

#Region "Rastereinteilung X Achse"
    ''' <summary>
    ''' X grid items tsm_X10 and tsm_X05 exclude each other; the clicked one ends up checked and
    ''' L_GRAFIK always runs.
    ''' </summary>
    Private Sub tsm_X10_Click(sender As Object, e As EventArgs) Handles tsm_X10.Click
        If tsm_X10.Checked Then
        Else
            tsm_X10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_X.ShowDropDown()
        End If
        tsm_X05.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_X.ShowDropDown()
        L_GRAFIK()
    End Sub

    Private Sub tsm_X05_Click(sender As Object, e As EventArgs) Handles tsm_X05.Click
        If tsm_X05.Checked Then
        Else
            tsm_X05.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_X.ShowDropDown()
        End If
        tsm_X10.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_X.ShowDropDown()
        L_GRAFIK()
    End Sub
#End Region

#Region "Rastereinteilung Y Achse"
    ''' <summary>
    ''' Same two-item scheme for the Y grid, with tsm_Y10 and tsm_Y05.
    ''' </summary>
    Private Sub tsm_Y10_Click(sender As Object, e As EventArgs) Handles tsm_Y10.Click
        If tsm_Y10.Checked Then
        Else
            tsm_Y10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_Y.ShowDropDown()
        End If
        tsm_Y05.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_Y.ShowDropDown()
        L_GRAFIK()
    End Sub

    ''' <summary>
    ''' When tsm_Y05 was not checked yet, L_GRAFIK runs both inside the branch and after it.
    ''' </summary>
    Private Sub tsm_Y05_Click(sender As Object, e As EventArgs) Handles tsm_Y05.Click
        If tsm_Y05.Checked Then
        Else
            tsm_Y05.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_Y.ShowDropDown()
            L_GRAFIK()
        End If
        tsm_Y10.Checked = False
        tsm_OPTIONEN.ShowDropDown()
        tsm_Y.ShowDropDown()
        L_GRAFIK()
    End Sub
#End Region

#Region "Controls"

    ''' <summary>
    ''' Entering the field switches to the active colours and shows a hint in the status bar;
    ''' BHOEHE_Leave restores the input-field colours.
    ''' </summary>
    Private Sub BHOEHE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BHOEHE.Enter
        BHOEHE.ForeColor = FARBE_AKT_V
        BHOEHE.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Relative Bezugshöhe ( z.B. 100m, 200...).")
    End Sub

    Private Sub BHOEHE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BHOEHE.KeyDown
        ' Only Up and Enter do anything here; the other listed keys fall through with no action.
        Select Case e.KeyValue
            Case Keys.Up
                ' Up arrow keeps focus in BHOEHE itself, since it is the field that KOMMENTAR's Up
                ' key leads to.
                BHOEHE.Focus()  '** Taste:Pfeil aufwärts
                Exit Sub
            Case Keys.Down
                '** Taste:Pfeil abwärts
            Case Keys.Right
                '** Taste:Pfeil rechts
            Case Keys.Left
                '** Taste:Pfeil links
            Case Keys.PageDown
                '** Taste:Bild nach unten
            Case Keys.Home
                '** Taste:Pos1
            Case Keys.End
                '** Taste:Ende
            Case Keys.Enter, Keys.Return
                ' Enter, or Return, which has the same key value, clicks tsb_GRAFIK, whose handler
                ' calls L_GRAFIK.
                tsb_GRAFIK.PerformClick()
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Leave restores the input-field colours (FARBE_WIF_*) that L_START also sets, and clears the
    ''' status text.
    ''' </summary>
    Private Sub BHOEHE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BHOEHE.Leave
        BHOEHE.ForeColor = FARBE_WIF_V
        BHOEHE.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
    End Sub

    ''' <summary>
    ''' KOMMENTAR uses the same active colours on entry, but on leave it returns to the display
    ''' colours (FARBE_ANZ_*).
    ''' </summary>
    Private Sub KOMMENTAR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KOMMENTAR.Enter
        KOMMENTAR.ForeColor = FARBE_AKT_V
        KOMMENTAR.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Beliebiger Kommentar.")
    End Sub

    Private Sub KOMMENTAR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KOMMENTAR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ' Up moves focus back to BHOEHE; Enter has an empty case, so it does nothing in
                ' this field.
                BHOEHE.Focus()  '** Taste:Pfeil aufwärts
                Exit Sub
            Case Keys.Down
                '** Taste:Pfeil abwärts
            Case Keys.Right
                '** Taste:Pfeil rechts
            Case Keys.Left
                '** Taste:Pfeil links
            Case Keys.PageDown
                '** Taste:Bild nach unten
            Case Keys.Home
                '** Taste:Pos1
            Case Keys.End
                '** Taste:Ende
            Case Keys.Enter, Keys.Return

        End Select
    End Sub

    Private Sub KOMMENTAR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KOMMENTAR.Leave
        ' These are the same display colours L_START gives KOMMENTAR.Appearance, so the field
        ' looks the same before and after editing.
        KOMMENTAR.ForeColor = FARBE_ANZ_V
        KOMMENTAR.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub
#End Region

#Region "Startroutinen"
    ''' <summary>
    ''' Start-up sequence: connections first, then form title and status bar, then the presets from
    ''' L_HOLE_VG, then control colours and tooltips.
    ''' </summary>
    Sub L_START()
        KASOUT.START_INI()
        ' Any failure opening either connection only sets DollarStatus to -999; start-up goes on.
        ' L_HOLE_VG's query then fails into its catch, and the presets are not applied.
        Try
            ' Öffnen der Datenbankverbindung
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try
        Me.Text = Me_Text ' als Titel den Menütext des Startprogrammes
        iBS_SetStatusTextWidth(9999)                                       ' telleRio Breite der Statusanzeige auf 9999 Pixel setzen
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V                             ' telleRio Statusanzeige Schriftfarbe
        iBS_StatusStrip.BackColor = STATUS_FARBE_H                            ' telleRio Statusanzeige Hintergrundfarbe

        ' L_HOLE_VG must run after cnnPGMKAIBS is open, because its query uses that connection.
        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi
        ' Setzen der Vorgaben
        L_HOLE_VG()
        ' Standard der Controls
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        BHOEHE.ForeColor = FARBE_WIF_V
        BHOEHE.BackColor = FARBE_WIF_H
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' The forward button starts disabled; tsb_RE_Click itself still steps x0 if it is raised.
        tsb_RE.Enabled = False
        KOMMENTAR.Value = GR310_Fläche
        KOMMENTAR.Appearance.ForeColor = FARBE_ANZ_V
        KOMMENTAR.Appearance.BackColor = FARBE_ANZ_H

    End Sub

    ''' <summary>
    ''' Reads the user's preset string for this form from KAVOR, creating it with defaults when
    ''' missing. Its key/value items then drive window geometry, x0, Stift, Raster and the checked
    ''' menu items.
    ''' </summary>
    Private Sub L_HOLE_VG()
        ' Holen der Vorgaben
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            ' Commando zum Abfragen der Tabelle KAVOR
            With cmd
                .Connection = cnnPGMKAIBS
                ' The row key is the form's Name together with the user, passed as ODBC positional
                ' parameters in the order they are added.
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name()
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER

                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)                                      ' SQL Abfrage ausführen, Tabelle KAVOR

            ' The command builder derives insert, update and delete commands from the SELECT, so
            ' daKAVOR.Update below can write a new preset row.
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim VStr As String = ""
            ' The query runs a second time here; when it returns no rows, a default preset row is
            ' built and saved.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                ' Setzen der Vorgabewerte für die vorhandenen Buttons von links nach rechts
                Dim dtrK As DataRow = dtKAVOR.NewRow
                ' The defaults hold only these six keys. For a new user every other key below
                ' gives an empty lookup and takes its empty-value or fallback branch.
                PutItemID(VStr, "tsm_TT", "T")  '** Tooltipps
                PutItemID(VStr, "X_POS", "0")       '** Position des Fensters X Pos
                PutItemID(VStr, "Y_POS", "0")       '** Position des Fensters Y Pos
                PutItemID(VStr, "ME_X", "700")      '** Breite des Fensters
                PutItemID(VStr, "ME_Y", "450")      '** Höhe des Fensters
                PutItemID(VStr, "MERKER_MAX", "F")  '** Gemerktes Fenster wird maximiert geöffnet.
                With dtrK
                    .Item("DRVOR") = VStr
                    .Item("PROGRAMM") = Me.Name
                    .Item("BENUTZER") = AppVar.BENUTZER
                End With
                ' The row is added and then written through the generated insert command, so the
                ' next start finds it.
                dtKAVOR.Rows.Add(dtrK)                                ' Satz hinzufügen
                daKAVOR.Update(dtKAVOR)                               ' Datenbank aktualisieren
            Else
                ' Only the first returned row is used.
                VStr = CStr(dtKAVOR.Rows(0).Item("DRVOR"))            ' Datenbankzeile herausholen
            End If

            ' Maximieren ?
            If iBSStr(GetItemID(VStr, "MERKER_MAX")) = "T" Then
                ' When maximized, X_POS and Y_POS are not read here, so the screen check below
                ' uses whatever values those fields already hold.
                Me.WindowState = FormWindowState.Maximized   ' Maximieren
            Else
                Dim Dx As Integer = 700
                Dim Dy As Integer = 450
                Try
                    Dx = iBSInt(GetItemID(VStr, "ME_X"))
                    Dy = iBSInt(GetItemID(VStr, "ME_Y"))
                    ' Widths or heights below 200 fall back to the defaults: ME_X "150" gives 700.
                    ' A conversion error also resets both to 700x450.
                    If Dx < 200 Then Dx = 700                   ' Größe von X
                    If Dy < 200 Then Dy = 450                  ' Größe von Y
                Catch ex As Exception
                    Dx = 700 : Dy = 450
                End Try
                X_POS = iBSInt(GetItemID(VStr, "X_POS"))
                Y_POS = iBSInt(GetItemID(VStr, "Y_POS"))
                ' X_POS 0 means no stored position, so the form is centred. Otherwise the stored
                ' position and size are applied together.
                If X_POS = 0 Then
                    Me.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, Dx, Dy)
                End If
            End If

            ' The saved position is checked only against the lower-right edge of the whole virtual
            ' desktop; negative positions are not tested.
            Dim MyScreens() As System.Windows.Forms.Screen
            MyScreens = Windows.Forms.Screen.AllScreens
            Dim Size As Boolean = True
            Dim ScreenString As String = ""
            Dim monitorWidth, monitorHeight As Integer
            For Each screen As System.Windows.Forms.Screen In MyScreens
                ScreenString = ScreenString + screen.DeviceName
                monitorWidth = System.Windows.Forms.SystemInformation.VirtualScreen.Right
                monitorHeight = System.Windows.Forms.SystemInformation.VirtualScreen.Bottom
                ' The saved position is compared with the right and bottom edges of the desktop
                ' spanning all screens. With two 1920-pixel screens side by side, X_POS 2500 lies
                ' on the second screen and keeps the window there.
                If X_POS > monitorWidth Then
                    Size = False
                    Exit For
                End If
                If Y_POS > monitorHeight Then
                    Size = False
                    Exit For
                End If
            Next
            ' When the saved position lies outside the desktop, tsm_NORM is clicked in code;
            ' StartMerker is 0 during that click and -1 after it.
            If Size = False Then
                StartMerker = 0
                tsm_NORM.PerformClick()
                StartMerker = -1
            End If
            ' YB fills the height field and ANI the button text; for a new user both lookups are
            ' empty.
            BHOEHE.Value = iBSStr(GetItemID(VStr, "YB"))
            tsb_ANI.Text = iBSStr(GetItemID(VStr, "ANI"))
            ' Empty gives 140, and any value other than "340", "240", "140" or "040" gives 40. So
            ' "40" without the leading zero also ends as 40 through the last branch.
            If iBSStr(GetItemID(VStr, "X0")) = "" Then
                x0 = 140
            ElseIf iBSStr(GetItemID(VStr, "X0")) = "340" Then
                x0 = 340
            ElseIf iBSStr(GetItemID(VStr, "X0")) = "240" Then
                x0 = 240
            ElseIf iBSStr(GetItemID(VStr, "X0")) = "140" Then
                x0 = 140
            ElseIf iBSStr(GetItemID(VStr, "X0")) = "040" Then
                x0 = 40
            Else
                x0 = 40
            End If
            ' Stored pen numbers 1 to 5 set both the menu check and Stift; any other value,
            ' including empty, falls back to pen 1.
            If iBSStr(GetItemID(VStr, "STIFT")) = "1" Then
                tsm_01.Checked = True
                Stift = 1
            ElseIf iBSStr(GetItemID(VStr, "STIFT")) = "2" Then
                tsm_02.Checked = True
                Stift = 2
            ElseIf iBSStr(GetItemID(VStr, "STIFT")) = "3" Then
                tsm_03.Checked = True
                Stift = 3
            ElseIf iBSStr(GetItemID(VStr, "STIFT")) = "4" Then
                tsm_04.Checked = True
                Stift = 4
            ElseIf iBSStr(GetItemID(VStr, "STIFT")) = "5" Then
                tsm_05.Checked = True
                Stift = 5
            Else
                tsm_01.Checked = True
                Stift = 1
            End If
            ' Line width falls back to the middle item when STFAR is missing or unknown.
            If iBSStr(GetItemID(VStr, "STFAR")) = "1" Then
                tsm_STFAR_01.Checked = True
            ElseIf iBSStr(GetItemID(VStr, "STFAR")) = "2" Then
                tsm_STFAR_02.Checked = True
            ElseIf iBSStr(GetItemID(VStr, "STFAR")) = "3" Then
                tsm_STFAR_03.Checked = True
            Else
                tsm_STFAR_02.Checked = True
            End If
            ' Grid values must match "10" or "05" exactly; "5" without the zero falls back to the
            ' 10 item. The Y grid below works the same way.
            If iBSStr(GetItemID(VStr, "X")) = "10" Then
                tsm_X10.Checked = True
            ElseIf iBSStr(GetItemID(VStr, "X")) = "05" Then
                tsm_X05.Checked = True
            Else
                tsm_X10.Checked = True
            End If
            If iBSStr(GetItemID(VStr, "Y")) = "10" Then
                tsm_Y10.Checked = True
            ElseIf iBSStr(GetItemID(VStr, "Y")) = "05" Then
                tsm_Y05.Checked = True
            Else
                tsm_Y10.Checked = True
            End If
            ' The legend is shown only for "T". The subtitle below is the reverse: it is on when
            ' empty or "T" and off only for other values.
            If iBSStr(GetItemID(VStr, "LEGENDE")) = "" Then
                tsm_LEGENDE.Checked = False
            ElseIf iBSStr(GetItemID(VStr, "LEGENDE")) = "T" Then
                tsm_LEGENDE.Checked = True
            Else
                tsm_LEGENDE.Checked = False
            End If
            ' Untertitel
            If iBSStr(GetItemID(VStr, "HINWEIS")) = "" Then
                tsm_HINWEIS.Checked = True
            ElseIf iBSStr(GetItemID(VStr, "HINWEIS")) = "T" Then
                tsm_HINWEIS.Checked = True
            Else
                tsm_HINWEIS.Checked = False
            End If
            ' Füllfarbe
            If iBSStr(GetItemID(VStr, "FUELL")) = "" Then
                tsm_FUELL.Checked = False
            ElseIf iBSStr(GetItemID(VStr, "FUELL")) = "T" Then
                tsm_FUELL.Checked = True
            Else
                tsm_FUELL.Checked = False
            End If
            ' The fill items get fixed background colours on every load, so each item shows its
            ' own colour in the menu.
            tsm_FUELL_01.BackColor = Color.LightBlue
            tsm_FUELL_02.BackColor = Color.Beige
            tsm_FUELL_03.BackColor = Color.LightGreen
            tsm_FUELL_04.BackColor = Color.LightYellow
            ' Fill colour falls back to item 2 when FUELLFAR is missing or unknown.
            If iBSStr(GetItemID(VStr, "FUELLFAR")) = "1" Then
                tsm_FUELL_01.Checked = True
            ElseIf iBSStr(GetItemID(VStr, "FUELLFAR")) = "2" Then
                tsm_FUELL_02.Checked = True
            ElseIf iBSStr(GetItemID(VStr, "FUELLFAR")) = "3" Then
                tsm_FUELL_03.Checked = True
            ElseIf iBSStr(GetItemID(VStr, "FUELLFAR")) = "4" Then
                tsm_FUELL_04.Checked = True
            Else
                tsm_FUELL_02.Checked = True
            End If
            ' PIXEL empty gives Raster 50, but an unrecognised value gives 100. A new user
            ' therefore starts with 50.
            If iBSStr(GetItemID(VStr, "PIXEL")) = "" Then
                tsm_050.Checked = True
                Raster = 50
            ElseIf iBSStr(GetItemID(VStr, "PIXEL")) = "50" Then
                tsm_050.Checked = True
                Raster = 50
            ElseIf iBSStr(GetItemID(VStr, "PIXEL")) = "100" Then
                tsm_100.Checked = True
                Raster = 100
            Else
                tsm_100.Checked = True
                Raster = 100
            End If
            ' The grid item is checked only for "T"; empty or any other value leaves it unchecked.
            If iBSStr(GetItemID(VStr, "RASTER")) = "" Then
                tsm_RASTER.Checked = False
            ElseIf iBSStr(GetItemID(VStr, "RASTER")) = "T" Then
                tsm_RASTER.Checked = True
            Else
                tsm_RASTER.Checked = False
            End If

        Catch ex As Exception
            ' Any exception stops the method quietly, so the settings after the failing step keep
            ' their designer or earlier values.
            Exit Sub
        Finally
            ' Finally runs on every path, including the Exit Sub in the catch, so the command is
            ' always disposed.
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub
#End Region
End Class
