' Adds to the KABTK215 form the handling of ten favorite slots, a per-user registration of the
' open project, and menu entries that open dialogs. Each slot pairs a combo box tscb_FXX_nn with a
' button tsb_Fnn. Leaving any combo box writes all ten texts into the DRVOR string of this form's
' KAVOR row through L_SETZE_FF. Clicking a button passes the paired combo text to L_FOLGE, which
' clicks the matching menu item. L_ANMELDEN works on KAVOR rows with PROGRAMM '210START': it warns
' when another user has the same PROJEKT_NR and stores the current project, while L_ABMELDEN
' deletes such a row. The shared daKAVOR and dtKAVOR are given a new select command and command
' builder by each method that uses them, so no method relies on a setup left by another.
#Region "Imports"
Imports System.Math
Imports Microsoft.Win32
Imports GL
#End Region

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Subs"


#Region "L_SETZE_FF"
    ''' <summary>
    ''' Saves the texts of all ten favorite combo boxes into the KAVOR row keyed by this form's Name
    ''' and the current user. The row must already exist. If the select returns nothing, Rows(0)
    ''' throws, the catch hands the exception to Fehlermeldung and nothing is written. Only the
    ''' first returned row is changed.
    ''' </summary>
    Private Sub L_SETZE_FF()

        ' A new command is made on each call and disposed in Finally. daKAVOR and dtKAVOR are
        ' shared with L_ANMELDEN and are reused.
        Dim cmdKAVOR As New Odbc.OdbcCommand

        cmdKAVOR.Parameters.Clear()

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            ' ODBC parameters are positional, so the Add calls below must follow the order of the
            ' ? placeholders: PROGRAMM first, then BENUTZER.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            ' Keying by Me.Name gives each form that stores favorites this way its own row per
            ' user.
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER

            cmdKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR

            ' Clearing first keeps rows from an earlier fill of the shared table out of the later
            ' Update.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete statements from the select just
            ' assigned. Passing True names their parameters after the columns. Without an
            ' UpdateCommand, daKAVOR.Update could not send the modified row.
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            ' Zeile is a local copy of the keyed DRVOR string. Each PutItemID call puts one slot's
            ' text under FXX_01 to FXX_10, and the copy is then written back into the row.
            Dim Zeile As String = dtKAVOR.Rows(0)!DRVOR
            Dim myRow As System.Data.DataRow = dtKAVOR.Rows(0)

            PutItemID(Zeile, "FXX_01", tscb_FXX_01.Text)
            PutItemID(Zeile, "FXX_02", tscb_FXX_02.Text)
            PutItemID(Zeile, "FXX_03", tscb_FXX_03.Text)
            PutItemID(Zeile, "FXX_04", tscb_FXX_04.Text)
            PutItemID(Zeile, "FXX_05", tscb_FXX_05.Text)
            PutItemID(Zeile, "FXX_06", tscb_FXX_06.Text)
            PutItemID(Zeile, "FXX_07", tscb_FXX_07.Text)
            PutItemID(Zeile, "FXX_08", tscb_FXX_08.Text)
            PutItemID(Zeile, "FXX_09", tscb_FXX_09.Text)
            PutItemID(Zeile, "FXX_10", tscb_FXX_10.Text)

            ' Assigning DRVOR marks the row as modified. PROGRAMM and BENUTZER receive the same
            ' values the select used, so the row keeps its key.
            myRow.Item("DRVOR") = Zeile
            myRow.Item("PROGRAMM") = Me.Name
            myRow.Item("BENUTZER") = AppVar.BENUTZER

            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ' Every error, including the missing-row case, is reported through Fehlermeldung and
            ' does not reach the LostFocus handler that called this method.
            Dim Meldung As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try

    End Sub
#End Region

#Region "Sub L_FOLGE"
    ''' <summary>
    ''' Maps a favorite text to a menu item and simulates its click, so a favorite runs the same
    ''' handler as the menu entry. The whole caption must match. For example, 'Zielwertsuche' clicks
    ''' tsm_KABZW215, while any other text, including an empty slot, goes to Case Else.
    ''' </summary>
    Private Sub L_FOLGE(ByVal _fkt As String)

        ' The wait cursor is set before PerformClick starts an action that may take time.
        Cursor.Current = Cursors.WaitCursor

        Select Case _fkt

            Case "Mittellohnberechnung"
                tsm_KABML220.PerformClick()
            Case "Baustellengemeinkosten"
                tsm_KABUB220.PerformClick()
            Case "Projektsummen/Zuschlagsfaktoren"
                tsm_KABZG220.PerformClick()
            Case "Positionsumsatzabgaben"
                tsm_KABPU220.PerformClick()
            Case "Umlageverteilung-->Positionen"
                tsm_KABUM218.PerformClick()
            Case "Preisaktualisierung/Suchen nach EKT's"
                tsm_KABPA218.PerformClick()
            Case "Zielwertsuche"
                tsm_KABZW215.PerformClick()
            Case "Nachtragsoptimierung"
                tsm_KABNO220.PerformClick()
            Case "Positionsfaktoren"
                tsm_KABPF220.PerformClick()
            Case "Referenzprojekte"
                tsm_PRSUCH.PerformClick()
            Case "Projektwechsel"
                tsm_PRNEU.PerformClick()
            Case "Projektkostenarten"
                tsm_KABKA111.PerformClick()
            Case "Positionsverwaltung"
                tsm_KABPO113.PerformClick()
            Case "Kopieren von Positionen"
                tsm_KABKO113.PerformClick()
            Case "Kostenabgleich von Positionen"
                tsm_KABKA215.PerformClick()
            Case "Umbenennen Positionen"
                tsm_KABUP113.PerformClick()
            Case "Globaländerungen Positionen"
                tsm_KABGL113.PerformClick()
            Case "Sammeländerung Positionen"
                tsm_KABSA113.PerformClick()
            Case "Suchen Positionen"
                tsm_POSUCH1.PerformClick()
            Case "Drucken Positionen"
                tsm_KAL113.PerformClick()
            Case "Drucken Angebot"
                tsm_KAL250.PerformClick()
            Case "Drucken Urkalkulation"
                tsm_KAL255.PerformClick()
            Case "Drucken EFB 1a"
                tsm_KAL265.PerformClick()
            Case "Drucken EFB 2"
                tsm_KAL266.PerformClick()
            Case "Drucken Nachunternehmerleistungen"
                tsm_KAL268.PerformClick()


            ' An unknown text builds a one-button message. T0 names the missing function, the
            ' other T and B entries are emptied, B0 is OK and BI is W.
            Case Else

                ' ASKText is shared and is emptied here, so entries from an earlier message do not
                ' carry over into this one.
                ASKText = ""

                PutItemID(ASKText, "T0", "Die Funktion '" & _fkt & "' ist nicht vorhanden!")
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
                PutItemID(ASKText, "BI", "W")

                ' The reset keeps a DollarStatus value left by an earlier dialog from being read
                ' as this message's result.
                DollarStatus = 0

                ASK()

        End Select


    End Sub
#End Region

#End Region

#Region "Funktionen"

#Region "Sprachauswahl"

#Region "Sprachauswahl1"
    ''' <summary>
    ''' Leaving any slot's combo box saves all ten slots, not only this one. L_SETZE_FF runs before
    ''' L_HOLE_FF, so L_HOLE_FF is called after the row has been written.
    ''' </summary>
    Private Sub tscb_FXX_01_LostFocus(sender As Object, e As EventArgs) Handles tscb_FXX_01.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub
#End Region

#Region "tsb_F01_Click"
    ''' <summary>
    ''' Runs favorite slot 1: it unchecks the other nine buttons, plays the favorite sound, briefly
    ''' flashes this button and then starts the function named in tscb_FXX_01.
    ''' </summary>
    Private Sub tsb_F01_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F01.Click

        Cursor.Current = Cursors.WaitCursor

        ' The other nine favorite buttons are cleared so they are not left shown as checked. This
        ' button's own Checked state is left as the click sets it.
        tsb_F02.Checked = False
        tsb_F03.Checked = False
        tsb_F04.Checked = False
        tsb_F05.Checked = False
        tsb_F06.Checked = False
        tsb_F07.Checked = False
        tsb_F08.Checked = False
        tsb_F09.Checked = False
        tsb_F10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        ' The flash sets F8Farbe, paints it at once with Refresh, blocks the UI thread for 100 ms
        ' and then restores FavoritenFarbe. Without the Refresh calls, both colour changes would
        ' fall within one pass of the message loop and no flash would be seen.
        tsb_F01.BackColor = F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F01.BackColor = FavoritenFarbe
        Refresh()

        ' The paired combo box's text selects the action, so an empty or mistyped slot ends in the
        ' 'nicht vorhanden' message.
        L_FOLGE(tscb_FXX_01.Text)

    End Sub
#End Region

#Region "Sprachauswahl2"
    ''' <summary>
    ''' Same save-then-L_HOLE_FF order as slot 1.
    ''' </summary>
    Private Sub tscb_FXX_02_LostFocus(sender As Object, e As EventArgs) Handles tscb_FXX_02.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub
#End Region

#Region "tsb_F02_Click"
    ''' <summary>
    ''' Slot 2 follows the pattern of slot 1, with tsb_F02 flashed and tscb_FXX_02 selecting the
    ''' function.
    ''' </summary>
    Private Sub tsb_F02_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F02.Click

        Cursor.Current = Cursors.WaitCursor

        tsb_F01.Checked = False
        tsb_F03.Checked = False
        tsb_F04.Checked = False
        tsb_F05.Checked = False
        tsb_F06.Checked = False
        tsb_F07.Checked = False
        tsb_F08.Checked = False
        tsb_F09.Checked = False
        tsb_F10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_F02.BackColor = F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F02.BackColor = FavoritenFarbe
        Refresh()

        L_FOLGE(tscb_FXX_02.Text)

    End Sub
#End Region

#Region "Sprachauswahl3"
    Private Sub tscb_FXX_03_LostFocus(sender As Object, e As EventArgs) Handles tscb_FXX_03.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub
#End Region

#Region "tsb_F03_Click"
    ''' <summary>
    ''' Slot 3: same pattern, with tsb_F03 and tscb_FXX_03.
    ''' </summary>
    Private Sub tsb_F03_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F03.Click

        Cursor.Current = Cursors.WaitCursor

        tsb_F01.Checked = False
        tsb_F02.Checked = False
        tsb_F04.Checked = False
        tsb_F05.Checked = False
        tsb_F06.Checked = False
        tsb_F07.Checked = False
        tsb_F08.Checked = False
        tsb_F09.Checked = False
        tsb_F10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_F03.BackColor = F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F03.BackColor = FavoritenFarbe
        Refresh()

        L_FOLGE(tscb_FXX_03.Text)

    End Sub
#End Region

#Region "Sprachauswahl4"
    Private Sub tscb_FXX_04_LostFocus(sender As Object, e As EventArgs) Handles tscb_FXX_04.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub
#End Region

#Region "tsb_F04_Click"
    ''' <summary>
    ''' Slot 4: same pattern, with tsb_F04 and tscb_FXX_04.
    ''' </summary>
    Private Sub tsb_F04_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F04.Click

        Cursor.Current = Cursors.WaitCursor

        tsb_F01.Checked = False
        tsb_F02.Checked = False
        tsb_F03.Checked = False
        tsb_F05.Checked = False
        tsb_F06.Checked = False
        tsb_F07.Checked = False
        tsb_F08.Checked = False
        tsb_F09.Checked = False
        tsb_F10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_F04.BackColor = F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F04.BackColor = FavoritenFarbe
        Refresh()

        L_FOLGE(tscb_FXX_04.Text)

    End Sub
#End Region

#Region "Sprachauswahl5"
    Private Sub tscb_FXX_05_LostFocus(sender As Object, e As EventArgs) Handles tscb_FXX_05.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub
#End Region

#Region "tsb_F05_Click"
    ''' <summary>
    ''' Slot 5: same pattern, with tsb_F05 and tscb_FXX_05.
    ''' </summary>
    Private Sub tsb_F05_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F05.Click

        Cursor.Current = Cursors.WaitCursor

        tsb_F01.Checked = False
        tsb_F02.Checked = False
        tsb_F03.Checked = False
        tsb_F04.Checked = False
        tsb_F06.Checked = False
        tsb_F07.Checked = False
        tsb_F08.Checked = False
        tsb_F09.Checked = False
        tsb_F10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_F05.BackColor = F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F05.BackColor = FavoritenFarbe
        Refresh()

        L_FOLGE(tscb_FXX_05.Text)

    End Sub
#End Region

#Region "Sprachauswahl6"
    Private Sub tscb_FXX_06_LostFocus(sender As Object, e As EventArgs) Handles tscb_FXX_06.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub
#End Region

#Region "tsb_F06_Click"
    ''' <summary>
    ''' Slot 6: same pattern, with tsb_F06 and tscb_FXX_06.
    ''' </summary>
    Private Sub tsb_F06_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F06.Click

        Cursor.Current = Cursors.WaitCursor

        tsb_F01.Checked = False
        tsb_F02.Checked = False
        tsb_F03.Checked = False
        tsb_F04.Checked = False
        tsb_F05.Checked = False
        tsb_F07.Checked = False
        tsb_F08.Checked = False
        tsb_F09.Checked = False
        tsb_F10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_F06.BackColor = F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F06.BackColor = FavoritenFarbe
        Refresh()

        L_FOLGE(tscb_FXX_06.Text)

    End Sub
#End Region

#Region "Sprachauswahl7"
    Private Sub tscb_FXX_07_LostFocus(sender As Object, e As EventArgs) Handles tscb_FXX_07.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub
#End Region

#Region "tsb_F07_Click"
    ''' <summary>
    ''' Slot 7: same pattern, with tsb_F07 and tscb_FXX_07.
    ''' </summary>
    Private Sub tsb_F07_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F07.Click

        Cursor.Current = Cursors.WaitCursor

        tsb_F01.Checked = False
        tsb_F02.Checked = False
        tsb_F03.Checked = False
        tsb_F04.Checked = False
        tsb_F05.Checked = False
        tsb_F06.Checked = False
        tsb_F08.Checked = False
        tsb_F09.Checked = False
        tsb_F10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_F07.BackColor = F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F07.BackColor = FavoritenFarbe
        Refresh()

        L_FOLGE(tscb_FXX_07.Text)

    End Sub
#End Region

#Region "Sprachauswahl8"
    Private Sub tscb_FXX_08_LostFocus(sender As Object, e As EventArgs) Handles tscb_FXX_08.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub
#End Region

#Region "tsb_F08_Click"
    ''' <summary>
    ''' Slot 8: same pattern, with tsb_F08 and tscb_FXX_08.
    ''' </summary>
    Private Sub tsb_F08_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F08.Click

        Cursor.Current = Cursors.WaitCursor

        tsb_F01.Checked = False
        tsb_F02.Checked = False
        tsb_F03.Checked = False
        tsb_F04.Checked = False
        tsb_F05.Checked = False
        tsb_F06.Checked = False
        tsb_F07.Checked = False
        tsb_F09.Checked = False
        tsb_F10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_F08.BackColor = F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F08.BackColor = FavoritenFarbe
        Refresh()

        L_FOLGE(tscb_FXX_08.Text)

    End Sub
#End Region

#Region "Sprachauswahl9"
    Private Sub tscb_FXX_09_LostFocus(sender As Object, e As EventArgs) Handles tscb_FXX_09.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub
#End Region

#Region "tsb_F09_Click"
    ''' <summary>
    ''' Slot 9: same pattern, with tsb_F09 and tscb_FXX_09.
    ''' </summary>
    Private Sub tsb_F09_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F09.Click

        Cursor.Current = Cursors.WaitCursor

        tsb_F01.Checked = False
        tsb_F02.Checked = False
        tsb_F03.Checked = False
        tsb_F04.Checked = False
        tsb_F05.Checked = False
        tsb_F06.Checked = False
        tsb_F07.Checked = False
        tsb_F08.Checked = False
        tsb_F10.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_F09.BackColor = F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F09.BackColor = FavoritenFarbe
        Refresh()

        L_FOLGE(tscb_FXX_09.Text)

    End Sub
#End Region

#Region "Sprachauswahl10"
    Private Sub tscb_FXX_10_LostFocus(sender As Object, e As EventArgs) Handles tscb_FXX_10.LostFocus
        L_SETZE_FF()
        L_HOLE_FF()
    End Sub
#End Region

#Region "tsb_F10_Click"
    ''' <summary>
    ''' Slot 10: same pattern, with tsb_F10 and tscb_FXX_10.
    ''' </summary>
    Private Sub tsb_F10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_F10.Click

        Cursor.Current = Cursors.WaitCursor

        tsb_F01.Checked = False
        tsb_F02.Checked = False
        tsb_F03.Checked = False
        tsb_F04.Checked = False
        tsb_F05.Checked = False
        tsb_F06.Checked = False
        tsb_F07.Checked = False
        tsb_F08.Checked = False
        tsb_F09.Checked = False

        Call SOUND(TonProgrammFavorit, 0)

        tsb_F10.BackColor = F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        tsb_F10.BackColor = FavoritenFarbe
        Refresh()

        L_FOLGE(tscb_FXX_10.Text)

    End Sub
#End Region

#End Region

#Region "ToolStripButton"

#Region "tsb_POSR_Click"
    ''' <summary>
    ''' The toolbar button forwards to F5's click handler, so both run one code path.
    ''' </summary>
    Private Sub tsb_POSR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_POSR.Click
        F5.PerformClick()
    End Sub
#End Region

#Region "tsb_POSV_Click"
    ''' <summary>
    ''' The toolbar button forwards to F6's click handler in the same way.
    ''' </summary>
    Private Sub tsb_POSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_POSV.Click
        F6.PerformClick()
    End Sub
#End Region

#Region "tsb_F8_Click"
    ''' <summary>
    ''' PerformClick returns only after F8's click handler has finished. The stop image is therefore
    ''' set for the duration of that handler, and opts_16 is set again afterwards.
    ''' </summary>
    Private Sub tsb_F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_F8.Click

        tsb_F8.Image = My.Resources.stop_16
        F8.PerformClick()
        tsb_F8.Image = My.Resources.opts_16

    End Sub
#End Region

#End Region

#Region "Vorgabezeiten"

#Region "tst_T1_LostFocus"
    ''' <summary>
    ''' Each of the ten T fields calls L_SETZE_VG when it loses focus, so a value is stored when the
    ''' user leaves the field, not on each keystroke.
    ''' </summary>
    Private Sub tst_T1_LostFocus(sender As Object, e As EventArgs) Handles tst_T1.LostFocus
        L_SETZE_VG()
    End Sub
#End Region

#Region "tst_T2_LostFocus"
    Private Sub tst_T2_LostFocus(sender As Object, e As EventArgs) Handles tst_T2.LostFocus
        L_SETZE_VG()
    End Sub
#End Region

#Region "tst_T3_LostFocus"
    Private Sub tst_T3_LostFocus(sender As Object, e As EventArgs) Handles tst_T3.LostFocus
        L_SETZE_VG()
    End Sub
#End Region

#Region "tst_T4_LostFocus"
    Private Sub tst_T4_LostFocus(sender As Object, e As EventArgs) Handles tst_T4.LostFocus
        L_SETZE_VG()
    End Sub
#End Region

#Region "tst_T5_LostFocus"
    Private Sub tst_T5_LostFocus(sender As Object, e As EventArgs) Handles tst_T5.LostFocus
        L_SETZE_VG()
    End Sub
#End Region

#Region "tst_T6_LostFocus"
    Private Sub tst_T6_LostFocus(sender As Object, e As EventArgs) Handles tst_T6.LostFocus
        L_SETZE_VG()
    End Sub
#End Region

#Region "tst_T7_LostFocus"
    Private Sub tst_T7_LostFocus(sender As Object, e As EventArgs) Handles tst_T7.LostFocus
        L_SETZE_VG()
    End Sub
#End Region

#Region "tst_T8_LostFocus"
    Private Sub tst_T8_LostFocus(sender As Object, e As EventArgs) Handles tst_T8.LostFocus
        L_SETZE_VG()
    End Sub
#End Region

#Region "tst_T9_LostFocus"
    Private Sub tst_T9_LostFocus(sender As Object, e As EventArgs) Handles tst_T9.LostFocus
        L_SETZE_VG()
    End Sub
#End Region

#Region "tst_T0_LostFocus"
    Private Sub tst_T0_LostFocus(sender As Object, e As EventArgs) Handles tst_T0.LostFocus
        L_SETZE_VG()
    End Sub
#End Region

#End Region

#Region "DropDownEvents"

    ''' <summary>
    ''' The menu entry forwards to tsb_LOE_TL, so menu and button share one handler.
    ''' </summary>
    Private Sub tsm_LOE_TL_Click(sender As Object, e As EventArgs) Handles tsm_LOE_TL.Click
        tsb_LOE_TL.PerformClick()
    End Sub

    ''' <summary>
    ''' The parent drop-down tsm_OPTIONEN is opened before tsm_EKT's, so the nested menu is shown
    ''' from an open parent.
    ''' </summary>
    Private Sub tsm_EKT_TEXT_Click(sender As Object, e As EventArgs) Handles tsm_EKT_TEXT.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EKT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Records which project each user has open, in KAVOR rows with PROGRAMM '210START' whose DRVOR
    ''' carries PROJEKT_NR. The first pass reads every such row. At the first row of another user
    ''' with the same PROJEKT_NR, it shows a warning that offers to log that user off. The second
    ''' pass inserts or updates the current user's row with PROJEKT_NR. Both catches are empty, so
    ''' the second pass runs even if the first fails, and failures are not reported.
    ''' </summary>
    Private Sub L_ANMELDEN()

        ' Cleared so that a result from an earlier dialog cannot trigger L_ABMELDEN below.
        DollarStatus = 0

        Dim _DRVOR As String = ""
        Dim cmdKAVOR As New Odbc.OdbcCommand

        cmdKAVOR.Parameters.Clear()

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            ' All users' '210START' rows are read. Ordering by BENUTZER makes the conflict
            ' reported the one with the lowest BENUTZER value.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? ORDER BY BENUTZER"

            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"

            cmdKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' Fill returns the number of rows it added. With zero, the conflict loop is skipped.
            If daKAVOR.Fill(dtKAVOR) > 0 Then
                For I As Integer = 0 To dtKAVOR.Rows.Count - 1
                    _DRVOR = dtKAVOR.Rows(I)!DRVOR
                    ' A row conflicts when its trimmed PROJEKT_NR equals this form's PROJEKT_NR
                    ' and its trimmed BENUTZER differs from the current user. Example: rows A/P1
                    ' and B/P1, with current user A on P1, match only B's row.
                    If PROJEKT_NR = iBSStr(GetItemID(_DRVOR, "PROJEKT_NR")).Trim And
                        AppVar.BENUTZER <> iBSStr(dtKAVOR.Rows(I)!BENUTZER).Trim Then

                        ' The warning names the other user and the project. B1 offers to log that
                        ' user off, next to the OK button.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "In einem Kalkulationsprogramm [210, 213, 215 oder 220] arbeitet der Anwender:")
                        PutItemID(ASKText, "T1", "'" & iBSStr(dtKAVOR.Rows(I)!BENUTZER).Trim & "'")
                        PutItemID(ASKText, "T2", "ebenfalls in diesem Projekt [" & PROJEKT_NR & "]!")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "Benutzer '" & iBSStr(dtKAVOR.Rows(I)!BENUTZER).Trim & "' abmelden.")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "!")

                        DollarStatus = 0

                        ASK()

                        ' A DollarStatus of 2 after ASK deletes that user's '210START' row via
                        ' L_ABMELDEN. Any other value leaves the row in place.
                        If DollarStatus = 2 Then
                            L_ABMELDEN(iBSStr(dtKAVOR.Rows(I)!BENUTZER).Trim)
                        End If
                        ' Exit For stops after the first conflict, so each call shows at most one
                        ' warning.
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception

        Finally

        End Try

        ' The same command object is reused for the second query, so its old parameters are
        ' removed before new ones are added.
        cmdKAVOR.Parameters.Clear()

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER

            cmdKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder is created after this select is assigned, so its statements target the
            ' current user's '210START' row.
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            ' A missing registration is inserted. An existing one gets the current PROJEKT_NR.
            If daKAVOR.Fill(dtKAVOR) = 0 Then


                ' NewRow takes its columns from the schema loaded by the fill, so a row can be
                ' built even when the select found none.
                Dim myRow As System.Data.DataRow = dtKAVOR.NewRow

                ' _DRVOR still holds a string from the first pass and is emptied, so the new row's
                ' DRVOR starts with PROJEKT_NR alone.
                _DRVOR = ""
                PutItemID(_DRVOR, "PROJEKT_NR", PROJEKT_NR)
                myRow.Item("DRVOR") = _DRVOR
                myRow.Item("PROGRAMM") = "210START"
                myRow.Item("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(myRow)

                daKAVOR.Update(dtKAVOR)
            Else
                ' Starting from the stored DRVOR keeps its other entries while PROJEKT_NR is set
                ' to the current project.
                _DRVOR = iBSStr(dtKAVOR.Rows(0).Item("DRVOR"))
                PutItemID(_DRVOR, "PROJEKT_NR", PROJEKT_NR)
                dtKAVOR.Rows(0).Item("DRVOR") = _DRVOR
                daKAVOR.Update(dtKAVOR)
            End If

        Catch ex As Exception

        Finally
            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the given user's '210START' row, which ends that user's entry in the check in
    ''' L_ANMELDEN. The delete runs directly through ExecuteNonQuery, not through daKAVOR, so
    ''' dtKAVOR is not changed. The catch is empty, so a failed delete passes silently.
    ''' </summary>
    Private Sub L_ABMELDEN(ByVal _user As String)

        Dim cmdKAVOR As New Odbc.OdbcCommand

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS

            cmdKAVOR.Parameters.Clear()

            cmdKAVOR.CommandText = "DELETE FROM KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"

            ' BENUTZER is added before PROGRAMM to match the order of the placeholders in the
            ' DELETE.
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = _user
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"

            cmdKAVOR.CommandType = CommandType.Text

            cmdKAVOR.ExecuteNonQuery()

        Catch ex As Exception

        Finally
            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Opens KABGO115 as a modal dialog while this form is disabled. Dispose is called explicitly
    ''' because a form shown with ShowDialog is not disposed when it closes. Finally re-enables this
    ''' form even if showing the dialog throws.
    ''' </summary>
    Private Sub tsm_KABGO115_Click(sender As Object, e As EventArgs) Handles tsm_KABGO115.Click

        Cursor.Current = Cursors.WaitCursor

        Dim f_new As New KABGO115
        f_new.ShowInTaskbar = False
        Try
            Me.Enabled = False
            f_new.ShowDialog()
            f_new.Dispose()
        Catch ex As Exception

        Finally
            Me.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Same modal pattern for KAL280.
    ''' </summary>
    Private Sub tsm_KAL280_Click(sender As Object, e As EventArgs) Handles tsm_KAL280.Click

        Cursor.Current = Cursors.WaitCursor

        Dim f_new As New KAL280
        f_new.ShowInTaskbar = False
        Try
            Me.Enabled = False
            f_new.ShowDialog()
            f_new.Dispose()
        Catch ex As Exception

        Finally
            Me.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Same modal pattern for KAL285.
    ''' </summary>
    Private Sub tsm_KAL285_Click(sender As Object, e As EventArgs) Handles tsm_KAL285.Click

        Cursor.Current = Cursors.WaitCursor

        Dim f_new As New KAL285
        f_new.ShowInTaskbar = False
        Try
            Me.Enabled = False
            f_new.ShowDialog()
            f_new.Dispose()
        Catch ex As Exception

        Finally
            Me.Enabled = True
        End Try

    End Sub


#End Region

#End Region

End Class
