' This partial form class finishes a background batch load, handles a few toolbar menu events and
' manages ten favourite-function slots per user. When the batch completes, any stored batch
' message is shown, the two grids are rebound and the progress display is switched off. L_HOLE_FF
' fills ten combo boxes with the same function names, then reads the user's KAVOR row for this
' form and shows or hides each favourite toolbar button from the values stored in its DRVOR text.
' L_SETZE_FF writes the combo selections back into that same row, and L_FOLGE turns a function
' name into a click on the matching menu item. So the strings added in L_HOLE_FF, stored in DRVOR
' and compared in L_FOLGE must match exactly.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports System.Math
Imports System.ComponentModel
Imports GL

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when the BackgroundWorker finishes. It reports BatchMeldung, rebinds the MA and TL
    ''' grids to either grouped or flat data, and finally clears StartBatch and calls
    ''' L_PB_ANZ("AUS", 0) on every exit path.
    ''' </summary>
    Private Sub BGW_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
        If BatchMeldung <> "" Then
            ' ASKText is built from scratch as a keyed string. Texts go under T0 to T5, buttons
            ' under B0 to B5, and BI is set to W. Emptying it first keeps keys from an earlier
            ' dialog from being carried over.
            ASKText = ""
            PutItemID(ASKText, "T0", BatchMeldung)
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
            DollarStatus = 0
            ASK()
        End If
        CB_MA.Enabled = True
        Try
            ' If either magru or matre is set, the grid binds to the DataSet DS_MA; otherwise it
            ' binds to the flat table dtKASMAT_ALL.
            If magru Or matre Then
                MAANZ.DataSource = DS_MA
            Else
                MAANZ.DataSource = dtKASMAT_ALL
            End If
        Catch ex As Exception
            StartBatch = False
            L_PB_ANZ("AUS", 0)
            Exit Sub
        End Try
        CB_TL.Enabled = True
        Try
            ' Same choice for the TL grid: tlgru or tltre selects DS_TL, otherwise the flat table
            ' dtKASTL_ALL.
            If tlgru Or tltre Then
                TLANZ.DataSource = DS_TL
            Else
                TLANZ.DataSource = dtKASTL_ALL
            End If
        Catch ex As Exception
            StartBatch = False
            L_PB_ANZ("AUS", 0)
            Exit Sub
        End Try
        ' Normal completion ends with the same reset as the error paths, so the form leaves batch
        ' mode however the binding went.
        StartBatch = False
        L_PB_ANZ("AUS", 0)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Clicking this item only reopens the options drop-down.
    ''' </summary>
    Private Sub tsm_BATCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BATCH.Click
        Me.tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_Textsuche_KeyDown(sender As Object, e As KeyEventArgs) Handles tsm_Textsuche.KeyDown
        ' P_SORT is set on every key press in the search box, but the list is rebuilt through
        ' L_OZ_LIST only when Enter is pressed.
        P_SORT = "TEXTSUCHE"
        Select Case e.KeyValue
            Case Keys.Enter
                L_OZ_LIST()
        End Select
    End Sub

    ''' <summary>
    ''' Like tsm_BATCH, this only reopens the options drop-down.
    ''' </summary>
    Private Sub tsm_VPN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_VNP.Click
        Me.tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_PPN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_PNP.Click
        Me.tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Loads the favourite configuration. The combos must be filled before their Text is set from
    ''' the stored values below, so that each stored name matches an existing entry.
    ''' </summary>
    Public Sub L_HOLE_FF()
        tscb_FXX_01.Items.Clear()
        ' "Keine Funktion" is the first entry and the value used below for an empty or disabled
        ' slot. The texts in this list are the exact keys that L_FOLGE compares against.
        tscb_FXX_01.Items.Add("Keine Funktion")
        tscb_FXX_01.Items.Add("Mittellohnberechnung")
        tscb_FXX_01.Items.Add("Baustellengemeinkosten")
        tscb_FXX_01.Items.Add("Projektsummen/Zuschlagsfaktoren")
        tscb_FXX_01.Items.Add("Preisaktualisierung/Suchen nach EKT's")
        tscb_FXX_01.Items.Add("Positionsumsatzabgaben")
        tscb_FXX_01.Items.Add("Umlageverteilung-->Positionen")
        tscb_FXX_01.Items.Add("Zielwertsuche")
        tscb_FXX_01.Items.Add("Nachtragsoptimierung")
        tscb_FXX_01.Items.Add("Positionsfaktoren")
        tscb_FXX_01.Items.Add("Referenzprojekte")
        tscb_FXX_01.Items.Add("Projektwechsel")
        tscb_FXX_01.Items.Add("Positionsverwaltung")
        tscb_FXX_01.Items.Add("Kopieren von Positionen")
        tscb_FXX_01.Items.Add("Kostenabgleich von Positionen")
        tscb_FXX_01.Items.Add("Umbenennen Positionen")
        tscb_FXX_01.Items.Add("Globaländerungen Positionen")
        tscb_FXX_01.Items.Add("Sammeländerung Positionen")
        tscb_FXX_01.Items.Add("Suchen Positionen")
        tscb_FXX_01.Items.Add("Drucken Positionen")
        tscb_FXX_01.Items.Add("Drucken Angebot")
        tscb_FXX_01.Items.Add("Drucken Urkalkulation")
        tscb_FXX_01.Items.Add("Drucken EFB 1a")
        tscb_FXX_01.Items.Add("Drucken EFB 2")
        tscb_FXX_01.Items.Add("Drucken Nachunternehmerleistungen")

        tscb_FXX_01.BackColor = FavoritenFarbe
        tscb_FXX_02.BackColor = FavoritenFarbe
        tscb_FXX_03.BackColor = FavoritenFarbe
        tscb_FXX_04.BackColor = FavoritenFarbe
        tscb_FXX_05.BackColor = FavoritenFarbe
        tscb_FXX_06.BackColor = FavoritenFarbe
        tscb_FXX_07.BackColor = FavoritenFarbe
        tscb_FXX_08.BackColor = FavoritenFarbe
        tscb_FXX_09.BackColor = FavoritenFarbe
        tscb_FXX_10.BackColor = FavoritenFarbe

        ' Slots 2 to 10 get a copy of slot 1's list in the same order, so all ten combos offer
        ' identical choices.
        tscb_FXX_02.Items.Clear()
        tscb_FXX_03.Items.Clear()
        tscb_FXX_04.Items.Clear()
        tscb_FXX_05.Items.Clear()
        tscb_FXX_06.Items.Clear()
        tscb_FXX_07.Items.Clear()
        tscb_FXX_08.Items.Clear()
        tscb_FXX_09.Items.Clear()
        tscb_FXX_10.Items.Clear()
        For Each Zeile As String In tscb_FXX_01.Items
            tscb_FXX_02.Items.Add(Zeile)
            tscb_FXX_03.Items.Add(Zeile)
            tscb_FXX_04.Items.Add(Zeile)
            tscb_FXX_05.Items.Add(Zeile)
            tscb_FXX_06.Items.Add(Zeile)
            tscb_FXX_07.Items.Add(Zeile)
            tscb_FXX_08.Items.Add(Zeile)
            tscb_FXX_09.Items.Add(Zeile)
            tscb_FXX_10.Items.Add(Zeile)
        Next

        ' ODBC binds the "?" placeholders by position, so the PROGRAMM parameter must be added
        ' before BENUTZER.
        Dim KAVORcmd As New OdbcCommand
        KAVORcmd.Parameters.Clear()

        Try
            KAVORcmd.Connection = cnnPGMKAIBS
            KAVORcmd.CommandText = "SELECT * FROM KAVOR" &
                   " WHERE PROGRAMM = ? and BENUTZER = ?"
            KAVORcmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            KAVORcmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            KAVORcmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = KAVORcmd
            ' The table is cleared before Fill so that rows from an earlier load are not kept
            ' alongside the new one.
            dtKAVOR.Clear()
            With dtKAVOR
                daKAVOR.Fill(dtKAVOR)
                ' Only the first returned row is used. If the user has no KAVOR row for this form,
                ' Rows(0) throws, the Catch reports it, and no slot's Text or button visibility is
                ' set by this call.
                Dim AU0 As String = .Rows(0).Item("DRVOR")
                ' An empty value and "Keine Funktion" are handled the same way: the combo shows
                ' "Keine Funktion" and both the toolbar button and its separator are hidden. Any
                ' other value is shown, and the button becomes visible with that name as its
                ' tooltip. For example, FXX_03 = "Drucken Angebot" makes tsb_F03 visible with the
                ' tooltip "Drucken Angebot".
                If iBSStr(GetItemID(AU0, "FXX_01")) = "" Then
                    tscb_FXX_01.Text = "Keine Funktion"
                    tsb_F01.Visible = False
                    tss_F01.Visible = False
                ElseIf iBSStr(GetItemID(AU0, "FXX_01")) = "Keine Funktion" Then
                    tscb_FXX_01.Text = "Keine Funktion"
                    tsb_F01.Visible = False
                    tss_F01.Visible = False
                Else
                    tscb_FXX_01.Text = iBSStr(GetItemID(AU0, "FXX_01"))
                    tsb_F01.Visible = True
                    tsb_F01.ToolTipText = tscb_FXX_01.Text
                    tss_F01.Visible = True
                    tsb_F01.BackColor = FavoritenFarbe
                End If
                ' Slots 2 to 10 repeat the slot 1 logic, each with its own FXX_nn key, combo,
                ' tsb_Fnn button and tss_Fnn separator.
                If iBSStr(GetItemID(AU0, "FXX_02")) = "" Then
                    tscb_FXX_02.Text = "Keine Funktion"
                    tsb_F02.Visible = False
                    tss_F02.Visible = False
                ElseIf iBSStr(GetItemID(AU0, "FXX_02")) = "Keine Funktion" Then
                    tscb_FXX_02.Text = "Keine Funktion"
                    tsb_F02.Visible = False
                    tss_F02.Visible = False
                Else
                    tscb_FXX_02.Text = iBSStr(GetItemID(AU0, "FXX_02"))
                    tsb_F02.Visible = True
                    tsb_F02.ToolTipText = tscb_FXX_02.Text
                    tss_F02.Visible = True
                    tsb_F02.BackColor = FavoritenFarbe
                End If
                If iBSStr(GetItemID(AU0, "FXX_03")) = "" Then
                    tscb_FXX_03.Text = "Keine Funktion"
                    tsb_F03.Visible = False
                    tss_F03.Visible = False
                ElseIf iBSStr(GetItemID(AU0, "FXX_03")) = "Keine Funktion" Then
                    tscb_FXX_03.Text = "Keine Funktion"
                    tsb_F03.Visible = False
                    tss_F03.Visible = False
                Else
                    tscb_FXX_03.Text = iBSStr(GetItemID(AU0, "FXX_03"))
                    tsb_F03.Visible = True
                    tsb_F03.ToolTipText = tscb_FXX_03.Text
                    tss_F03.Visible = True
                    tsb_F03.BackColor = FavoritenFarbe
                End If
                If iBSStr(GetItemID(AU0, "FXX_04")) = "" Then
                    tscb_FXX_04.Text = "Keine Funktion"
                    tsb_F04.Visible = False
                    tss_F04.Visible = False
                ElseIf iBSStr(GetItemID(AU0, "FXX_04")) = "Keine Funktion" Then
                    tscb_FXX_04.Text = "Keine Funktion"
                    tsb_F04.Visible = False
                    tss_F04.Visible = False
                Else
                    tscb_FXX_04.Text = iBSStr(GetItemID(AU0, "FXX_04"))
                    tsb_F04.Visible = True
                    tsb_F04.ToolTipText = tscb_FXX_04.Text
                    tss_F04.Visible = True
                    tsb_F04.BackColor = FavoritenFarbe
                End If
                If iBSStr(GetItemID(AU0, "FXX_05")) = "" Then
                    tscb_FXX_05.Text = "Keine Funktion"
                    tsb_F05.Visible = False
                    tss_F05.Visible = False
                ElseIf iBSStr(GetItemID(AU0, "FXX_05")) = "Keine Funktion" Then
                    tscb_FXX_05.Text = "Keine Funktion"
                    tsb_F05.Visible = False
                    tss_F05.Visible = False
                Else
                    tscb_FXX_05.Text = iBSStr(GetItemID(AU0, "FXX_05"))
                    tsb_F05.Visible = True
                    tsb_F05.ToolTipText = tscb_FXX_05.Text
                    tss_F05.Visible = True
                    tsb_F05.BackColor = FavoritenFarbe
                End If
                If iBSStr(GetItemID(AU0, "FXX_06")) = "" Then
                    tscb_FXX_06.Text = "Keine Funktion"
                    tsb_F06.Visible = False
                    tss_F06.Visible = False
                ElseIf iBSStr(GetItemID(AU0, "FXX_06")) = "Keine Funktion" Then
                    tscb_FXX_06.Text = "Keine Funktion"
                    tsb_F06.Visible = False
                    tss_F06.Visible = False
                Else
                    tscb_FXX_06.Text = iBSStr(GetItemID(AU0, "FXX_06"))
                    tsb_F06.Visible = True
                    tsb_F06.ToolTipText = tscb_FXX_06.Text
                    tss_F06.Visible = True
                    tsb_F06.BackColor = FavoritenFarbe
                End If
                If iBSStr(GetItemID(AU0, "FXX_07")) = "" Then
                    tscb_FXX_07.Text = "Keine Funktion"
                    tsb_F07.Visible = False
                    tss_F07.Visible = False
                ElseIf iBSStr(GetItemID(AU0, "FXX_07")) = "Keine Funktion" Then
                    tscb_FXX_07.Text = "Keine Funktion"
                    tsb_F07.Visible = False
                    tss_F07.Visible = False
                Else
                    tscb_FXX_07.Text = iBSStr(GetItemID(AU0, "FXX_07"))
                    tsb_F07.Visible = True
                    tsb_F07.ToolTipText = tscb_FXX_07.Text
                    tss_F07.Visible = True
                    tsb_F07.BackColor = FavoritenFarbe
                End If
                If iBSStr(GetItemID(AU0, "FXX_08")) = "" Then
                    tscb_FXX_08.Text = "Keine Funktion"
                    tsb_F08.Visible = False
                    tss_F08.Visible = False
                ElseIf iBSStr(GetItemID(AU0, "FXX_08")) = "Keine Funktion" Then
                    tscb_FXX_08.Text = "Keine Funktion"
                    tsb_F08.Visible = False
                    tss_F08.Visible = False
                Else
                    tscb_FXX_08.Text = iBSStr(GetItemID(AU0, "FXX_08"))
                    tsb_F08.Visible = True
                    tsb_F08.ToolTipText = tscb_FXX_08.Text
                    tss_F08.Visible = True
                    tsb_F08.BackColor = FavoritenFarbe
                End If
                If iBSStr(GetItemID(AU0, "FXX_09")) = "" Then
                    tscb_FXX_09.Text = "Keine Funktion"
                    tsb_F09.Visible = False
                    tss_F09.Visible = False
                ElseIf iBSStr(GetItemID(AU0, "FXX_09")) = "Keine Funktion" Then
                    tscb_FXX_09.Text = "Keine Funktion"
                    tsb_F09.Visible = False
                    tss_F09.Visible = False
                Else
                    tscb_FXX_09.Text = iBSStr(GetItemID(AU0, "FXX_09"))
                    tsb_F09.Visible = True
                    tsb_F09.ToolTipText = tscb_FXX_09.Text
                    tss_F09.Visible = True
                    tsb_F09.BackColor = FavoritenFarbe
                End If
                ' Last slot. There are exactly ten FXX keys, so adding an eleventh slot means
                ' extending this method, L_SETZE_FF and the designer controls.
                If iBSStr(GetItemID(AU0, "FXX_10")) = "" Then
                    tscb_FXX_10.Text = "Keine Funktion"
                    tsb_F10.Visible = False
                    tss_F10.Visible = False
                ElseIf iBSStr(GetItemID(AU0, "FXX_10")) = "Keine Funktion" Then
                    tscb_FXX_10.Text = "Keine Funktion"
                    tsb_F10.Visible = False
                    tss_F10.Visible = False
                Else
                    tscb_FXX_10.Text = iBSStr(GetItemID(AU0, "FXX_10"))
                    tsb_F10.Visible = True
                    tsb_F10.ToolTipText = tscb_FXX_10.Text
                    tss_F10.Visible = True
                    tsb_F10.BackColor = FavoritenFarbe
                End If
            End With
        Catch ex As Exception
            ' A failure in the query or in the slot setup is reported through Fehlermeldung with
            ' the current stack trace, and the method returns normally. The Finally disposes the
            ' command in every case.
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
        Finally
            KAVORcmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the ten combo selections. It reloads the same row as L_HOLE_FF, so that row has to
    ''' exist already.
    ''' </summary>
    Private Sub L_SETZE_FF()
        Dim KAVORcmd As New OdbcCommand
        KAVORcmd.Parameters.Clear()

        Try
            KAVORcmd.Connection = cnnPGMKAIBS
            KAVORcmd.CommandText = "SELECT * FROM KAVOR" &
                   " WHERE PROGRAMM = ? and BENUTZER = ?"
            KAVORcmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            KAVORcmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            KAVORcmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = KAVORcmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete statements from the SELECT
            ' just set on daKAVOR. Passing True makes it use column names as parameter names.
            Dim cmb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmb.GetDeleteCommand(True)
            With dtKAVOR
                ' The DRVOR text is read from the first row, changed locally and written back
                ' below. As in L_HOLE_FF, an empty result throws at Rows(0) and nothing is saved.
                Dim AU0 As String = .Rows(0).Item("DRVOR")
                Dim dr As DataRow = .Rows(0)
                ' Each combo's current Text is stored under its FXX_nn key. Whatever the user
                ' picked, including "Keine Funktion", is what L_HOLE_FF will read on the next
                ' load.
                PutItemID(AU0, "FXX_01", tscb_FXX_01.Text)
                PutItemID(AU0, "FXX_02", tscb_FXX_02.Text)
                PutItemID(AU0, "FXX_03", tscb_FXX_03.Text)
                PutItemID(AU0, "FXX_04", tscb_FXX_04.Text)
                PutItemID(AU0, "FXX_05", tscb_FXX_05.Text)
                PutItemID(AU0, "FXX_06", tscb_FXX_06.Text)
                PutItemID(AU0, "FXX_07", tscb_FXX_07.Text)
                PutItemID(AU0, "FXX_08", tscb_FXX_08.Text)
                PutItemID(AU0, "FXX_09", tscb_FXX_09.Text)
                PutItemID(AU0, "FXX_10", tscb_FXX_10.Text)
                ' Writing the changed string back into the row marks the row modified, so
                ' daKAVOR.Update sends it through the generated UpdateCommand.
                dr.Item("DRVOR") = AU0
                ' PROGRAMM and BENUTZER are set to the same values used in the WHERE clause of the
                ' SELECT.
                dr.Item("PROGRAMM") = Me.Name
                dr.Item("BENUTZER") = AppVar.BENUTZER
                daKAVOR.Update(dtKAVOR)
            End With
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
        Finally
            KAVORcmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches a favourite function name to its menu item by calling PerformClick. The names are
    ''' compared as exact strings against the texts offered in L_HOLE_FF.
    ''' </summary>
    Private Sub L_FOLGE(ByVal _fkt As String)
        ' The wait cursor is set before the menu handler runs.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If _fkt = "Mittellohnberechnung" Then
            tsm_KABML220.PerformClick()
        ElseIf _fkt = "Baustellengemeinkosten" Then
            tsm_KABUB220.PerformClick()
        ElseIf _fkt = "Projektsummen/Zuschlagsfaktoren" Then
            tsm_KABZG220.PerformClick()
        ElseIf _fkt = "Positionsumsatzabgaben" Then
            tsm_KABPU220.PerformClick()
        ElseIf _fkt = "Umlageverteilung-->Positionen" Then
            tsm_KABUM218.PerformClick()
        ElseIf _fkt = "Preisaktualisierung/Suchen nach EKT's" Then
            tsm_KABPA218.PerformClick()
        ElseIf _fkt = "Zielwertsuche" Then
            tsm_KABZW215.PerformClick()
        ElseIf _fkt = "Nachtragsoptimierung" Then
            tsm_KABNO220.PerformClick()
        ElseIf _fkt = "Positionsfaktoren" Then
            tsm_KABPF220.PerformClick()
        ElseIf _fkt = "Referenzprojekte" Then
            tsm_PRSUCH.PerformClick()
        ElseIf _fkt = "Projektwechsel" Then
            tsm_PRNEU.PerformClick()
        ElseIf _fkt = "Projektkostenarten" Then
            tsm_KABKA111.PerformClick()
        ElseIf _fkt = "Positionsverwaltung" Then
            tsm_KABPO113.PerformClick()
        ElseIf _fkt = "Kopieren von Positionen" Then
            tsm_KABKO113.PerformClick()
        ElseIf _fkt = "Kostenabgleich von Positionen" Then
            tsm_KABKA215.PerformClick()
        ElseIf _fkt = "Umbenennen Positionen" Then
            tsm_KABUP113.PerformClick()
        ElseIf _fkt = "Globaländerungen Positionen" Then
            tsm_KABGL113.PerformClick()
        ElseIf _fkt = "Sammeländerung Positionen" Then
            tsm_KABSA113.PerformClick()
        ElseIf _fkt = "Suchen Positionen" Then
            tsm_POSUCH1.PerformClick()
        ElseIf _fkt = "Drucken Positionen" Then
            tsm_KAL113.PerformClick()
        ElseIf _fkt = "Drucken Angebot" Then
            tsm_KAL250.PerformClick()
        ElseIf _fkt = "Drucken Urkalkulation" Then
            tsm_KAL255.PerformClick()
        ElseIf _fkt = "Drucken EFB 1a" Then
            tsm_KAL265.PerformClick()
        ElseIf _fkt = "Drucken EFB 2" Then
            tsm_KAL266.PerformClick()
        ElseIf _fkt = "Drucken Nachunternehmerleistungen" Then
            tsm_KAL268.PerformClick()
        Else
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
            DollarStatus = 0
            ASK()
            Exit Sub
        End If
    End Sub
End Class
