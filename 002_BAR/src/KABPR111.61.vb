' Event handlers for a form's toolbar and menus. Two combo boxes pick named colours: F8Farbe
' becomes the flash colour for buttons, and WIFFarbe colours a combo box. Five menu entries act as
' a one-of-five choice of print program. That choice sets the F11 caption, and F11_Click turns it
' into FolgeProgramm before calling L_AUFRUF_QUICKY. Ten favourite buttons, P01 to P10, each clear
' the others, flash briefly and pass the first three characters of their text to L_FOLGE. State
' shared through fields includes F8Farbe, FolgeProgramm, LetztesDruckProgramm and LetzteVariante.
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '---------------> Events 
    Private Sub tscb_F8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscb_F8.TextChanged

        ' While KeinTrigger is True, other code can change the combo text without this handler
        ' changing F8Farbe or the combo background.
        If KeinTrigger = True Then Exit Sub

        ' F8Farbe is cleared first, so any text not in the list below (for example "Red") leaves
        ' it at the value Nothing gives it rather than at the previous colour.
        F8Farbe = Nothing

        ' The selected text is compared with fixed colour names, and the first match decides the
        ' colour.
        If tscb_F8.Text = "Blue" Then
            F8Farbe = Color.Blue
        ElseIf tscb_F8.Text = "Gray" Then
            F8Farbe = Color.Gray
        ElseIf tscb_F8.Text = "Green" Then
            F8Farbe = Color.Green
        ElseIf tscb_F8.Text = "LightBlue" Then
            F8Farbe = Color.LightBlue
        ElseIf tscb_F8.Text = "LightGray" Then
            F8Farbe = Color.LightGray
        ElseIf tscb_F8.Text = "LightGreen" Then
            F8Farbe = Color.LightGreen
        ElseIf tscb_F8.Text = "LightSeaGreen" Then
            F8Farbe = Color.LightSeaGreen
        ElseIf tscb_F8.Text = "LightYellow" Then
            F8Farbe = Color.LightYellow
        ElseIf tscb_F8.Text = "LightYellow" Then
            F8Farbe = Color.LightYellow
        ElseIf tscb_F8.Text = "Yellow" Then
            F8Farbe = Color.Yellow
        ElseIf tscb_F8.Text = "Honeydew" Then
            F8Farbe = Color.Honeydew
        ElseIf tscb_F8.Text = "MintCream" Then
            F8Farbe = Color.MintCream
        End If

        ' The combo shows its own colour as the background. F8Farbe is the same value that
        ' F11_Click and the favourite buttons flash with, so a change here takes effect on the
        ' next click.
        tscb_F8.BackColor = F8Farbe

    End Sub

    Private Sub tscb_WIF_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscb_WIF.MouseEnter

        ' This shows a status-bar hint while the pointer is over the WIF colour box. Refresh
        ' repaints at once instead of waiting for the next paint cycle.
        iBS_SetStatusText("Hintergrundfarbe der selbst definierten 'wichtigen' Felder.")
        Me.Refresh()

    End Sub

    Private Sub tscb_WIF_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscb_WIF.MouseLeave

        ' Leaving the box clears the hint again, so the status text only lasts while the pointer
        ' is over the control.
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub tscb_WIF_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscb_WIF.TextChanged

        ' This uses the same guard as the F8 combo, so text set by other code while KeinTrigger is
        ' True leaves WIFFarbe untouched.
        If KeinTrigger = True Then Exit Sub

        ' This works like the F8 list, and it also accepts "LightCoral". Unmatched text leaves
        ' WIFFarbe at the value Nothing gives it.
        WIFFarbe = Nothing

        If tscb_WIF.Text = "Blue" Then
            WIFFarbe = Color.Blue
        ElseIf tscb_WIF.Text = "Gray" Then
            WIFFarbe = Color.Gray
        ElseIf tscb_WIF.Text = "Green" Then
            WIFFarbe = Color.Green
        ElseIf tscb_WIF.Text = "LightBlue" Then
            WIFFarbe = Color.LightBlue
        ElseIf tscb_WIF.Text = "LightGray" Then
            WIFFarbe = Color.LightGray
        ElseIf tscb_WIF.Text = "LightGreen" Then
            WIFFarbe = Color.LightGreen
        ElseIf tscb_WIF.Text = "LightSeaGreen" Then
            WIFFarbe = Color.LightSeaGreen
        ElseIf tscb_WIF.Text = "LightYellow" Then
            WIFFarbe = Color.LightYellow
        ElseIf tscb_WIF.Text = "LightCoral" Then
            WIFFarbe = Color.LightCoral
        ElseIf tscb_WIF.Text = "LightYellow" Then
            WIFFarbe = Color.LightYellow
        ElseIf tscb_WIF.Text = "Yellow" Then
            WIFFarbe = Color.Yellow
        ElseIf tscb_WIF.Text = "Honeydew" Then
            WIFFarbe = Color.Honeydew
        ElseIf tscb_WIF.Text = "MintCream" Then
            WIFFarbe = Color.MintCream
        End If

        ' Only this combo's background is set from WIFFarbe here. No other handler in this file
        ' reads it.
        tscb_WIF.BackColor = WIFFarbe

    End Sub

    Private Sub tsm_DRUFA_250_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_DRUFA_250.Click

        ' Checked is read as it stands when Click runs. If it is False, the entry is checked again
        ' and the menus reopen, but the other entries and the F11 caption are left unchanged.
        If tsm_DRUFA_250.Checked = False Then
            tsm_DRUFA_250.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_DRUFA.ShowDropDown()
            Exit Sub
        End If

        ' Clearing the other four entries leaves this entry as the only checked print program.
        ' F11_Click depends on that when it tests the entries in order.
        tsm_DRUFA_255.Checked = False
        tsm_DRUFA_350.Checked = False
        tsm_DRUFA_370.Checked = False
        tsm_DRUFA_DYN.Checked = False

        ' The caption shows the number of the program that F11_Click will select as FolgeProgramm
        ' ("KAL250").
        F11.Text = "F11: Drucken [250]"

        ' The parent drop-down is shown before the DRUFA drop-down so that the submenu has an open
        ' parent and stays visible with its new check marks.
        tsm_OPTIONEN.ShowDropDown()
        tsm_DRUFA.ShowDropDown()

    End Sub

    Private Sub tsm_DRUFA_255_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_DRUFA_255.Click

        ' This follows the same pattern as the 250 entry. The caption says 255, and F11_Click maps
        ' it to "KABUR255".
        If tsm_DRUFA_255.Checked = False Then
            tsm_DRUFA_255.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_DRUFA.ShowDropDown()
            Exit Sub
        End If

        tsm_DRUFA_250.Checked = False
        tsm_DRUFA_350.Checked = False
        tsm_DRUFA_370.Checked = False
        tsm_DRUFA_DYN.Checked = False

        F11.Text = "F11: Drucken [255]"

        tsm_OPTIONEN.ShowDropDown()
        tsm_DRUFA.ShowDropDown()

    End Sub

    Private Sub tsm_DRUFA_350_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_DRUFA_350.Click

        ' This follows the same pattern for 350, which F11_Click maps to "KAL350".
        If tsm_DRUFA_350.Checked = False Then
            tsm_DRUFA_350.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_DRUFA.ShowDropDown()
            Exit Sub
        End If

        tsm_DRUFA_250.Checked = False
        tsm_DRUFA_255.Checked = False
        tsm_DRUFA_370.Checked = False
        tsm_DRUFA_DYN.Checked = False

        F11.Text = "F11: Drucken [350]"

        tsm_OPTIONEN.ShowDropDown()
        tsm_DRUFA.ShowDropDown()

    End Sub

    Private Sub tsm_DRUFA_370_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_DRUFA_370.Click

        ' This follows the same pattern for 370, which F11_Click maps to "KAL370".
        If tsm_DRUFA_370.Checked = False Then
            tsm_DRUFA_370.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_DRUFA.ShowDropDown()
            Exit Sub
        End If

        tsm_DRUFA_250.Checked = False
        tsm_DRUFA_255.Checked = False
        tsm_DRUFA_350.Checked = False
        tsm_DRUFA_DYN.Checked = False

        F11.Text = "F11: Drucken [370]"

        tsm_OPTIONEN.ShowDropDown()
        tsm_DRUFA.ShowDropDown()

    End Sub

    Private Sub tsm_DRUFA_DYN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_DRUFA_DYN.Click

        ' The dynamic entry re-checks itself and reopens the menus when Checked is False, like the
        ' fixed entries.
        If tsm_DRUFA_DYN.Checked = False Then
            tsm_DRUFA_DYN.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_DRUFA.ShowDropDown()
            Exit Sub
        End If

        tsm_DRUFA_250.Checked = False
        tsm_DRUFA_255.Checked = False
        tsm_DRUFA_350.Checked = False
        tsm_DRUFA_370.Checked = False

        ' No number appears here because in dynamic mode the target is LetztesDruckProgramm.
        ' L_DYN_AUS writes the matching number into the caption once that value is known.
        F11.Text = "F11: Drucken"

        tsm_OPTIONEN.ShowDropDown()
        tsm_DRUFA.ShowDropDown()

    End Sub

    Private Sub tsb_KAL113_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles tsb_KAL113.Click

        ' FolgeProgramm is assigned before L_AUFRUF_QUICKY is called, the same order F11_Click
        ' uses.
        FolgeProgramm = "KAL113"
        L_AUFRUF_QUICKY()

    End Sub

    Private Sub tsb_DRUCKEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_DRUCKEN.Click

        ' The toolbar print button takes the same path as the F11 key button, including the flash
        ' and the program choice.
        F11.PerformClick()

    End Sub

    Private Sub F11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles F11.Click

        ' The current background is saved so it can be restored after the flash.
        Dim Original As Color = F11.BackColor

        F11.BackColor = F8Farbe

        ' Refresh forces the flash colour to paint before Sleep blocks the UI thread for 100 ms.
        ' Without it the colour change would not be seen.
        Refresh()
        Threading.Thread.Sleep(100)

        F11.BackColor = Original

        ' The entries are tested in this order, and the first checked one wins. If none is
        ' checked, FolgeProgramm keeps whatever value it had before this click and L_AUFRUF_QUICKY
        ' is still called.
        If tsm_DRUFA_DYN.Checked = True Then
            ' In dynamic mode with no previous print program, F9 is clicked instead and
            ' L_AUFRUF_QUICKY is not reached.
            If LetztesDruckProgramm = "" Then
                F9.PerformClick()
                Exit Sub
            End If
            ' Dynamic mode reuses LetztesDruckProgramm as the target, so the caption from
            ' L_DYN_AUS and this choice name the same program.
            FolgeProgramm = LetztesDruckProgramm
        ElseIf tsm_DRUFA_250.Checked = True Then
            FolgeProgramm = "KAL250"
        ElseIf tsm_DRUFA_255.Checked = True Then
            FolgeProgramm = "KABUR255"
        ElseIf tsm_DRUFA_350.Checked = True Then
            FolgeProgramm = "KAL350"
        ElseIf tsm_DRUFA_370.Checked = True Then
            FolgeProgramm = "KAL370"
        End If

        L_AUFRUF_QUICKY()

    End Sub

    Private Sub L_DYN_AUS()

        ' This does nothing unless dynamic mode is checked and a previous print program is known.
        ' The Or evaluates both tests, which is harmless here since neither has side effects.
        If tsm_DRUFA_DYN.Checked = False Or LetztesDruckProgramm = "" Then Exit Sub

        ' Each known program name maps to its number in brackets, for example "KABUR255" gives
        ' "F11: Drucken [255]". A name not in the list leaves the caption as it was.
        If LetztesDruckProgramm = "KAL113" Then
            F11.Text = "F11: Drucken [113]"
        ElseIf LetztesDruckProgramm = "KAL250" Then
            F11.Text = "F11: Drucken [250]"
        ElseIf LetztesDruckProgramm = "KABUR255" Then
            F11.Text = "F11: Drucken [255]"
        ElseIf LetztesDruckProgramm = "KAL265" Then
            F11.Text = "F11: Drucken [265]"
        ElseIf LetztesDruckProgramm = "KAL266" Then
            F11.Text = "F11: Drucken [266]"
        ElseIf LetztesDruckProgramm = "KAL268" Then
            F11.Text = "F11: Drucken [268]"
        ElseIf LetztesDruckProgramm = "KAL350" Then
            F11.Text = "F11: Drucken [350]"
        ElseIf LetztesDruckProgramm = "KAL370" Then
            F11.Text = "F11: Drucken [370]"
        ElseIf LetztesDruckProgramm = "KAL280" Then
            F11.Text = "F11: Drucken [280]"
        ElseIf LetztesDruckProgramm = "KAL285" Then
            F11.Text = "F11: Drucken [285]"
        ElseIf LetztesDruckProgramm = "KAL380" Then
            F11.Text = "F11: Drucken [380]"
        ElseIf LetztesDruckProgramm = "KAL600" Then
            F11.Text = "F11: Drucken [600]"
        ElseIf LetztesDruckProgramm = "KAL601" Then
            F11.Text = "F11: Drucken [601]"
        ElseIf LetztesDruckProgramm = "KAL602" Then
            F11.Text = "F11: Drucken [602]"
        ElseIf LetztesDruckProgramm = "KAL603" Then
            F11.Text = "F11: Drucken [603]"
        ElseIf LetztesDruckProgramm = "KAL604" Then
            F11.Text = "F11: Drucken [604]"
        End If

    End Sub

    Private Sub mnu_PGM_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnu_PGM.ItemClicked

        ' On ebene 2, any item click in this menu also clicks F8 through PerformClick.
        If ebene = 2 Then F8.PerformClick()

    End Sub

    Private Sub ts_PGM_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ts_PGM.ItemClicked

        ' The toolbar strip applies the same ebene 2 rule as mnu_PGM.
        If ebene = 2 Then F8.PerformClick()

    End Sub

    Private Sub tsb_P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_P01.Click

        ' The wait cursor is shown while the follow-up program is started below.
        Cursor.Current = Cursors.WaitCursor

        Dim x As Integer = Cursor.Position.X

        ' Cursor.Position uses screen coordinates. The pointer keeps its horizontal position and
        ' is moved to 20 pixels from the top of the screen.
        Cursor.Position = New Point(x, 20)
        ' The other nine favourite buttons are unchecked. The clicked button's own Checked state
        ' is left as it is.
        tsb_P02.Checked = False
        tsb_P03.Checked = False
        tsb_P04.Checked = False
        tsb_P05.Checked = False
        tsb_P06.Checked = False
        tsb_P07.Checked = False
        tsb_P08.Checked = False
        tsb_P09.Checked = False
        tsb_P10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        ' This flashes in F8Farbe for 100 ms, with Refresh before and after so both colour changes
        ' are painted. The button then returns to FavoritenFarbe, not to the colour it had before
        ' the click.
        tsb_P01.BackColor = F8Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        tsb_P01.BackColor = FavoritenFarbe
        Refresh()

        Try
            ' The first three characters of the button text are the key. For a text beginning
            ' "250" this passes "250" to L_FOLGE.
            Call L_FOLGE(tsb_P01.Text.Substring(0, 3))
            ' LetzteVariante is only updated after L_FOLGE returns. If the text is shorter than
            ' three characters, Substring throws, and the empty Catch skips both statements.
            LetzteVariante = iBSInt(tsb_P01.Text.Substring(0, 3))
        Catch ex As Exception
        End Try

    End Sub

    Private Sub tsb_P01_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_P01.DoubleClick

        ' ASKText is emptied first so PutItemID builds the request from scratch. T0 to T5 are text
        ' lines, B0 to B5 are buttons, and BI is set to "I". Only T0 and B0 get content here.
        ASKText = ""
        PutItemID(ASKText, "T0", "Bitte mit der Maus nur 'einmalig' klicken!")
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

        ' DollarStatus is reset to 0 just before ASK is called.
        DollarStatus = 0
        Call ASK()

    End Sub

    ''' <summary>
    ''' This is the same sequence as tsb_P01_Click. It clears every favourite except P02, flashes
    ''' P02 and passes P02's first three characters.
    ''' </summary>
    Private Sub tsb_P02_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_P02.Click

        Cursor.Current = Cursors.WaitCursor

        Dim x As Integer = Cursor.Position.X

        Cursor.Position = New Point(x, 20)
        tsb_P01.Checked = False
        tsb_P03.Checked = False
        tsb_P04.Checked = False
        tsb_P05.Checked = False
        tsb_P06.Checked = False
        tsb_P07.Checked = False
        tsb_P08.Checked = False
        tsb_P09.Checked = False
        tsb_P10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_P02.BackColor = F8Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        tsb_P02.BackColor = FavoritenFarbe
        Refresh()

        Try
            Call L_FOLGE(tsb_P02.Text.Substring(0, 3))
            LetzteVariante = iBSInt(tsb_P02.Text.Substring(0, 3))
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' This is the same sequence for P03.
    ''' </summary>
    Private Sub tsb_P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_P03.Click

        Cursor.Current = Cursors.WaitCursor

        Dim X As Integer = Cursor.Position.X

        Cursor.Position = New Point(X, 20)
        tsb_P01.Checked = False
        tsb_P02.Checked = False
        tsb_P04.Checked = False
        tsb_P05.Checked = False
        tsb_P06.Checked = False
        tsb_P07.Checked = False
        tsb_P08.Checked = False
        tsb_P09.Checked = False
        tsb_P10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_P03.BackColor = F8Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        tsb_P03.BackColor = FavoritenFarbe
        Refresh()

        Try
            Call L_FOLGE(tsb_P03.Text.Substring(0, 3))
            LetzteVariante = iBSInt(tsb_P03.Text.Substring(0, 3))
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' This is the same sequence for P04.
    ''' </summary>
    Private Sub tsb_P04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_P04.Click

        Cursor.Current = Cursors.WaitCursor

        Dim x As Integer = Cursor.Position.X

        Cursor.Position = New Point(x, 20)
        tsb_P01.Checked = False
        tsb_P02.Checked = False
        tsb_P03.Checked = False
        tsb_P05.Checked = False
        tsb_P06.Checked = False
        tsb_P07.Checked = False
        tsb_P08.Checked = False
        tsb_P09.Checked = False
        tsb_P10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_P04.BackColor = F8Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        tsb_P04.BackColor = FavoritenFarbe
        Refresh()

        Try
            Call L_FOLGE(tsb_P04.Text.Substring(0, 3))
            LetzteVariante = iBSInt(tsb_P04.Text.Substring(0, 3))
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' This is the same sequence for P05.
    ''' </summary>
    Private Sub tsb_P05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_P05.Click

        Cursor.Current = Cursors.WaitCursor

        Dim x As Integer = Cursor.Position.X

        Cursor.Position = New Point(x, 20)
        tsb_P01.Checked = False
        tsb_P02.Checked = False
        tsb_P03.Checked = False
        tsb_P04.Checked = False
        tsb_P06.Checked = False
        tsb_P07.Checked = False
        tsb_P08.Checked = False
        tsb_P09.Checked = False
        tsb_P10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_P05.BackColor = F8Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        tsb_P05.BackColor = FavoritenFarbe
        Refresh()

        Try
            Call L_FOLGE(tsb_P05.Text.Substring(0, 3))
            LetzteVariante = iBSInt(tsb_P05.Text.Substring(0, 3))
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' This is the same sequence for P06.
    ''' </summary>
    Private Sub tsb_P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_P06.Click

        Cursor.Current = Cursors.WaitCursor

        Dim x As Integer = Cursor.Position.X

        Cursor.Position = New Point(x, 20)
        tsb_P01.Checked = False
        tsb_P02.Checked = False
        tsb_P03.Checked = False
        tsb_P04.Checked = False
        tsb_P05.Checked = False
        tsb_P07.Checked = False
        tsb_P08.Checked = False
        tsb_P09.Checked = False
        tsb_P10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_P06.BackColor = F8Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        tsb_P06.BackColor = FavoritenFarbe
        Refresh()

        Try
            Call L_FOLGE(tsb_P06.Text.Substring(0, 3))
            LetzteVariante = iBSInt(tsb_P06.Text.Substring(0, 3))
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' This is the same sequence for P07.
    ''' </summary>
    Private Sub tsb_P07_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_P07.Click

        Cursor.Current = Cursors.WaitCursor

        Dim x As Integer = Cursor.Position.X

        Cursor.Position = New Point(x, 20)
        tsb_P01.Checked = False
        tsb_P02.Checked = False
        tsb_P03.Checked = False
        tsb_P04.Checked = False
        tsb_P05.Checked = False
        tsb_P06.Checked = False
        tsb_P08.Checked = False
        tsb_P09.Checked = False
        tsb_P10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_P07.BackColor = F8Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        tsb_P07.BackColor = FavoritenFarbe
        Refresh()

        Try
            Call L_FOLGE(tsb_P07.Text.Substring(0, 3))
            LetzteVariante = iBSInt(tsb_P07.Text.Substring(0, 3))
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' This is the same sequence for P08.
    ''' </summary>
    Private Sub tsb_P08_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_P08.Click

        Cursor.Current = Cursors.WaitCursor

        Dim x As Integer = Cursor.Position.X

        Cursor.Position = New Point(x, 20)
        tsb_P01.Checked = False
        tsb_P02.Checked = False
        tsb_P03.Checked = False
        tsb_P04.Checked = False
        tsb_P05.Checked = False
        tsb_P06.Checked = False
        tsb_P07.Checked = False
        tsb_P09.Checked = False
        tsb_P10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_P08.BackColor = F8Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        tsb_P08.BackColor = FavoritenFarbe
        Refresh()

        Try
            Call L_FOLGE(tsb_P08.Text.Substring(0, 3))
            LetzteVariante = iBSInt(tsb_P08.Text.Substring(0, 3))
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' This is the same sequence for P09.
    ''' </summary>
    Private Sub tsb_P09_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_P09.Click

        Cursor.Current = Cursors.WaitCursor

        Dim x As Integer = Cursor.Position.X

        Cursor.Position = New Point(x, 20)
        tsb_P01.Checked = False
        tsb_P02.Checked = False
        tsb_P03.Checked = False
        tsb_P04.Checked = False
        tsb_P05.Checked = False
        tsb_P06.Checked = False
        tsb_P07.Checked = False
        tsb_P08.Checked = False
        tsb_P10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_P09.BackColor = F8Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        tsb_P09.BackColor = FavoritenFarbe
        Refresh()

        Try
            Call L_FOLGE(tsb_P09.Text.Substring(0, 3))
            LetzteVariante = iBSInt(tsb_P09.Text.Substring(0, 3))
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' This is the same sequence for P10, the last favourite. Each handler clears the other nine
    ''' buttons by name, so adding a button means editing all of them.
    ''' </summary>
    Private Sub tsb_P10_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsb_P10.Click

        Cursor.Current = Cursors.WaitCursor

        Dim x As Integer = Cursor.Position.X

        Cursor.Position = New Point(x, 20)
        tsb_P01.Checked = False
        tsb_P02.Checked = False
        tsb_P03.Checked = False
        tsb_P04.Checked = False
        tsb_P05.Checked = False
        tsb_P06.Checked = False
        tsb_P07.Checked = False
        tsb_P08.Checked = False
        tsb_P09.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_P10.BackColor = F8Farbe
        Refresh()
        Threading.Thread.Sleep(100)
        tsb_P10.BackColor = FavoritenFarbe
        Refresh()

        Try
            Call L_FOLGE(tsb_P10.Text.Substring(0, 3))
            LetzteVariante = iBSInt(tsb_P10.Text.Substring(0, 3))
        Catch ex As Exception
        End Try

    End Sub

End Class
