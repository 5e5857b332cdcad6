' Handles the menu, toolbar, splitter, type-list, search and external-program events of the
' KABRK300 form. Menu items open the KAL380 and KABBU300 dialogs modally while this form is
' disabled, then reload the invoice list through L_ANZ_RK. The StartMerker flag blocks the
' splitter, layout and type-change reactions during startup, and it is cleared the first time
' DD_TYP gets focus. The DD_TYP choice decides which number label is shown and whether DD_BKR and
' DD_ART can be used, then reloads the list through L_RK_LIST. The search box either filters
' dvFIPERS for the FIANZ grid directly or raises B_SUCH, depending on whether FIANZ is visible.
Option Explicit On

Imports System.Data
Imports System.Drawing.Color
Imports System.ComponentModel
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinToolTip
Imports GL


Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '######################################################

    '25.06.07

#Region "Menü-Steuerung"
    ''' <summary>
    ''' Opens KAL380 with the current type, the DD_BKR value, RNR_DoKlick and the show-all flag.
    ''' After the dialog closes, it clears the row marks, clicks B_ALLES, and hands the remembered
    ''' RENR back to L_ANZ_RK if a row still carries it.
    ''' </summary>
    Private Sub tsm_KAL380_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_KAL380.Click


        Cursor.Current = Cursors.WaitCursor

        Dim BK As Integer = 0
        Dim RK As Integer = 0
        Dim MR As String = ""

        ' Brückenkonto für die Auswahlliste setzen
        '19.03.2008
        Dim TSTR() As String
        ' For type "R", DD_BKR holds a dotted pair: "12.3" splits into BK = 12 and RK = 3 through
        ' iBSInt. DD_BKR must contain a dot here, because TSTR(1) is read.
        If DD_TYP.Value = "R" Then
            TSTR = DD_BKR.Value.split("."c)
            BK = iBSInt(TSTR(0))
            RK = iBSInt(TSTR(1))
        End If

        ' Markierte ReNummer bestimmen
        MR = ""
        ' Möglichkeit 1
        For Each TR As UltraGridRow In RKANZ.Rows
            ' If several rows are selected, MR ends up with the RENR of the last one in grid
            ' order. If none is selected, MR stays "".
            If TR.Selected Then
                Try
                    MR = CStr(TR.Cells("RENR").Value)
                Catch
                    MR = CStr(TR.Cells("RENR").Value)
                End Try
            End If
        Next

        ' Deklarieren Formular
        Dim KAL380 As New KAL380

        ' Variable übergeben
        Me.AddOwnedForm(KAL380)
        ' These values must be set before ShowDialog. KABRK300_ANZ is "A" when tsm_ALLES is
        ' checked and empty otherwise.
        KAL380.KABRK300_TYP = CStr(DD_TYP.Value)
        KAL380.KABRK300_BKR = CStr(DD_BKR.Value)
        KAL380.KABRK300_RNR = RNR_DoKlick

        If tsm_ALLES.Checked = True Then
            KAL380.KABRK300_ANZ = "A"
        Else
            KAL380.KABRK300_ANZ = ""
        End If

        KAL380.ShowInTaskbar = False

        ' The Finally re-enables this form even when ShowDialog throws. The Exit Sub in Catch then
        ' skips the unmarking, the B_ALLES reset and the reselection below.
        Try
            Enabled = False
            KAL380.ShowDialog()
            KAL380.Activate()
            KAL380.Dispose()
        Catch ex As Exception
            Dim fms As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try

        ' Markierung wieder weg nehmen
        For Each TR As UltraGridRow In RKANZ.Rows
            If TR.Selected Then
                TR.Selected = False
            End If
        Next

        ' "Alle" wieder einschalten.
        B_ALLES.PerformClick()


        ' ReNummer wieder selektieren oder erste Zeile
        For Each TR As UltraGridRow In RKANZ.Rows
            ' Compares against MR captured before the dialog opened. Exit For stops at the first
            ' match, so L_ANZ_RK runs at most once.
            If TR.Cells("RENR").Value = MR Then
                ' wenn Dialog mit Ja abgebrochen wurde
                L_ANZ_RK(MR)
                Exit For
            End If
        Next
        H_RNR.Focus()
        KAL380.Focus()
    End Sub

    ''' <summary>
    ''' Opens KABBU300 modally, passing only the DD_BKR value. Afterwards it reloads through
    ''' L_ANZ_RK with the current H_RNR value. An exception exits before that reload.
    ''' </summary>
    Private Sub tsm_KABBU300_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_KABBU300.Click

        Cursor.Current = Cursors.WaitCursor

        ' Deklarieren Formular
        Dim KABBU300 As New KABBU300
        KABBU300.KABRK300_BKR = CStr(DD_BKR.Value)
        KABBU300.ShowInTaskbar = False

        Try
            Enabled = False
            KABBU300.ShowDialog()
            KABBU300.Dispose()
        Catch ex As Exception
            Dim fms As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try


        '13.06.2012
        L_ANZ_RK(CStr(H_RNR.Value))
    End Sub

#End Region

#Region "Splitter-Steuerung"
    Private Sub SPLITTER_HOR_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SPLITTER_HOR.SplitterMoved
        ' Splitter moves caused by layout setup during startup are not reported.
        If StartMerker Then Exit Sub
        ' Puts the current horizontal distance in the status bar so it can be compared with the
        ' default named in the text.
        iBS_SetStatusText("Splitterdistance Horizontal [Standardwert = 540 bei 1920 x 1080!] = " & CStr(SPLITTER_HOR.SplitterDistance))
    End Sub

#End Region

#Region "Toolbar-Steuerung"

    ''' <summary>
    ''' The toolbar button forwards to the menu item, so both share one code path and the
    ''' StartMerker check.
    ''' </summary>
    Private Sub tsb_NORM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click

        If StartMerker Then Exit Sub

        ' A SCREEN_HOR above 1910 only resets the splitters to 1185/1185/290. A narrower screen
        ' gets 800/800/232 instead, and the form is placed at 0,0 with 1280 x 1024, maximized, and
        ' L_SETZE_VG is called. Both branches keep mima_hor equal to the SPLITTER_HOR distance of
        ' 370.
        If SCREEN_HOR > 1910 Then
            ' hier setzen wir die Startgröße für die Splitter
            SPLITTER_HOR.SplitterDistance = 370 '25.06.07
            mima_hor = 370 '25.06.07
            SPLITTER_OVT.SplitterDistance = 1185
            SPLITTER_UVT.SplitterDistance = 1185
            SPLITTER_URE.SplitterDistance = 290
        Else
            ' hier setzen wir die Startgröße
            SPLITTER_HOR.SplitterDistance = 370 '25.06.07
            mima_hor = 370 '25.06.07
            SPLITTER_OVT.SplitterDistance = 800
            SPLITTER_UVT.SplitterDistance = 800
            SPLITTER_URE.SplitterDistance = 232
            x_pos = 0
            y_pos = 0
            Width = 1280
            Height = 1024
            WindowState = FormWindowState.Maximized
            SetDesktopBounds(x_pos, y_pos, Width, Height)
            L_SETZE_VG()
        End If


    End Sub
    Private Sub tsb_CALC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub


    ''' <summary>
    ''' Forwards to the click handler of F12.
    ''' </summary>
    Private Sub tsb_LOESCHEN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_LOESCHEN.Click
        F12.PerformClick()
    End Sub

    Private Sub tsm_TT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_TT.Click

        ' The tooltip component follows the checked state of the menu item. The options drop-down
        ' is then shown again, so the menu stays open after the click.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If

        '09.11.2011
        tsm_OPTIONEN.ShowDropDown()

    End Sub

#End Region

#Region "Listen-Steuerung"

    ''' <summary>
    ''' Ignored during startup. "A" and "W" disable DD_BKR and DD_ART. Every other type, including
    ''' "R", enables them and shows the invoice-number label.
    ''' </summary>
    Private Sub DD_TYP_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_TYP.ValueChanged

        If StartMerker Then
            Exit Sub
        End If

        ' All three labels are hidden first, so exactly one of them is visible after the branch
        ' below.
        LB_Rechnungsnummer.Hide()
        LB_Angebotnummer.Hide()
        LB_Wartesaalnummer.Hide()

        ' Rechnung...
        If DD_TYP.Value = "A" Then
            LB_Angebotnummer.Show()
            DD_BKR.Enabled = False
            DD_ART.Enabled = False
            ' 04.12.2012 Warteraum
        ElseIf DD_TYP.Value = "W" Then
            LB_Wartesaalnummer.Show()
            DD_BKR.Enabled = False
            DD_ART.Enabled = False
        Else
            LB_Rechnungsnummer.Show()
            DD_BKR.Enabled = True
            DD_ART.Enabled = True
        End If

        ' dieser Blödsinn von Infragistics... 
        If DD_TYP.Value = "A" _
                Or DD_TYP.Value = "W" Then
            ' For "A" and "W", DD_BKR is forced to "0.0". If the type later changes back to "R",
            ' that value splits into BK = 0 and RK = 0.
            DD_BKR.Value = "0.0"
        End If

        ' The list is reloaded for every type, after the controls have been adjusted.
        L_RK_LIST()


    End Sub

    Private Sub DD_TYP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_TYP.Enter
        iBS_SetStatusText("Wählen Sie den Typ: Rechnung,...")
        ' The first entry into DD_TYP ends the startup phase. From then on, the splitter, tsm_NORM
        ' and ValueChanged handlers react.
        If StartMerker Then StartMerker = False
    End Sub

    Private Sub DD_TYP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DD_TYP.KeyDown
        Select Case e.KeyValue

            Case Keys.End

        End Select

        ' Only Enter (13), Tab (9) and Down arrow (40) continue. Every other key leaves
        ' immediately.
        If e.KeyValue = 13 Or e.KeyValue = 9 Or e.KeyValue = 40 Then

        Else
            Exit Sub

        End If

        ' An empty type defaults to "R" before the field is recoloured and the status text is
        ' cleared.
        If DD_TYP.Value = "" Then
            DD_TYP.Value = "R"
        End If

        DD_TYP.Appearance.ForeColor = FARBE_WIF_V
        DD_TYP.Appearance.BackColor = FARBE_WIF_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    Private Sub DD_TYP_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_TYP.Leave

    End Sub

#End Region


#Region "LISTEN-STEUERUNG"

    Private Sub DD_TYP_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_TYP.MouseHover

        ' While ebene is above 1, hovering over the type list shows a one-button notice. ASKText
        ' is built as keyed items: T0–T5 for text lines, B0–B5 for buttons and BI for the icon.
        ' DollarStatus is reset to 0 before ASK is called.
        If ebene > 1 Then

            ASKText = ""

            PutItemID(ASKText, "T0", "Beenden Sie bitte zuerst den Vorgang mit F7 oder F8!")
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
            PutItemID(ASKText, "BI", "!")

            DollarStatus = 0

            ASK()

        End If

    End Sub

    ''' <summary>
    ''' Every column except "bez" is hidden. "bez" becomes the only visible, read-only, unfiltered,
    ''' left-aligned column in group T1, with width 200. The key is lowercased, so a column keyed
    ''' "BEZ" matches. The later Columns("BEZ") lookup needs that column, and an error there is
    ''' reported through Fehlermeldung.
    ''' </summary>
    Private Sub DD_TYP_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_TYP.InitializeLayout


        Try
            ' Setzt die Bandbreite
            With e.Layout.Bands(0)

                ' Bildanzahl der Ebenen
                .LevelCount = 1

                ' Spaltengruppen
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True

                .ColHeadersVisible = False

                ' Set the auto-fit style to ResizeAllColumns
                ' to fill the whole grid control with columns.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

                ' Setzt die Eigenschaft auf True, um die
                ' Auflistung leerer Zeilen zu ermöglichen.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' Nebenstehende Auflistung antwortet auf
                ' jedes Spaltenobjekt. Formatieren Sie
                ' den Eigenschaftensatz der Spalte mit der
                ' gewünschten Formatvorlage für Spaltenüberschriften
                For Each c As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                    c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

                    c.Group = .Groups("T1")

                    Select Case c.Key.ToLower()

                        ' Da Bez wegen der Gruppe und des Alignt? vorhanden sein muss.
                        Case "bez"

                            c.Header.Caption = ""

                            c.Header.ToolTipText = "Typ: Rechnung... ."

                            ' Setzt die Spaltenbreite
                            c.Width = 200

                            ' Text linksbündig und Hintergrund Graustufe
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            ' Text linksbündig
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H

                            ' Zeilefiltersteuerung
                            c.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False


                            c.Level = 0


                        Case Else
                            c.Hidden = True

                    End Select

                Next c

                ' x only places "BEZ" at visible position 0. The increment has no further effect.
                Dim x As Integer = 0
                ' Hier Column ein - aus schalten.
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = x
                x = x + 1

            End With


        Catch ex As Exception
            Dim fms As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Same layout as the DD_TYP list: only "bez" stays visible, and only the tooltip text differs.
    ''' </summary>
    Private Sub DD_ART_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_ART.InitializeLayout


        Try
            ' Setzt die Bandbreite
            With e.Layout.Bands(0)

                ' Bildanzahl der Ebenen
                .LevelCount = 1

                ' Spaltengruppen
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True

                .ColHeadersVisible = False

                ' Set the auto-fit style to ResizeAllColumns
                ' to fill the whole grid control with columns.
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

                ' Setzt die Eigenschaft auf True, um die
                ' Auflistung leerer Zeilen zu ermöglichen.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' Nebenstehende Auflistung antwortet auf
                ' jedes Spaltenobjekt. Formatieren Sie
                ' den Eigenschaftensatz der Spalte mit der
                ' gewünschten Formatvorlage für Spaltenüberschriften
                For Each c As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns

                    c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

                    c.Group = .Groups("T1")

                    Select Case c.Key.ToLower()

                        ' Da Bez wegen der Gruppe und des Alignt? vorhanden sein muss.
                        Case "bez"

                            c.Header.Caption = ""

                            c.Header.ToolTipText = "ArtRechnung... ."

                            ' Setzt die Spaltenbreite
                            c.Width = 200

                            ' Text linksbündig und Hintergrund Graustufe
                            c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            c.Header.Appearance.BackColor = HeaderFarbe
                            ' Text linksbündig
                            c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            c.CellAppearance.ForeColor = OZANZ_FARBE_V
                            c.CellAppearance.BackColor = OZANZ_FARBE_H

                            ' Zeilefiltersteuerung
                            c.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False


                            c.Level = 0


                        Case Else
                            c.Hidden = True

                    End Select

                Next c

                Dim x As Integer = 0
                ' Hier Column ein - aus schalten.
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = x
                x = x + 1

            End With


        Catch ex As Exception
            Dim fms As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

#End Region

#Region "Favi-Steuerung"
    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click

        ' The AppVar.BENUTZER value decides whether the master or the client routine of KAS111 is
        ' called. The two menu items below call each routine directly.
        If AppVar.BENUTZER = "xy" Then
            KAS111.KAS111_FASTVIEWER_MASTER()
        Else
            KAS111.KAS111_FASTVIEWER_CLIENT()
        End If

    End Sub

    Private Sub tsm_FastMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FastMaster.Click

        KAS111.KAS111_FASTVIEWER_MASTER()

    End Sub

    Private Sub tsm_FastClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FastClient.Click

        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
#End Region

#Region "UEDIT-Menü"
    Private Sub tsm_Explorer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_Explorer.Click
        ' Each program item below starts a fixed executable path. If the file is missing,
        ' Process.Start throws and the error goes to Fehlermeldung.
        Dim proc As New Process
        Try
            proc.StartInfo.FileName = "C:\windows\Explorer.exe"
            proc.Start()
        Catch ex As Exception
            Dim fms As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub tsm_FileZilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FileZilla.Click

        Dim proc As New Process

        Try
            ' Same pattern with a fixed path under Program Files (x86).
            proc.StartInfo.FileName = "C:\Program Files (x86)\FileZilla FTP Client\filezilla.exe"
            proc.Start()
        Catch ex As Exception
            Dim fms As New Fehlermeldung(New StackTrace, ex, False, "")

        End Try

    End Sub

    Private Sub tsm_UltraEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_UltraEdit.Click
        Dim proc As New Process
        Try
            ' Same pattern. Nothing is passed as an argument to the started program.
            proc.StartInfo.FileName = "C:\Program Files (x86)\UltraEdit\UEDIT32.EXE"
            proc.Start()

        Catch ex As Exception
            Dim fms As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    Private Sub tsm_SQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SQL.Click
        Dim proc As New Process
        Try
            ' Same pattern. The process is started and not waited for.
            proc.StartInfo.FileName = "C:\oracle\SQLDeveloper\sqldeveloper.exe"
            proc.Start()
        Catch ex As Exception
            Dim fms As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub tsm_DOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_DOS.Click
        Dim proc As New Process
        Try
            ' Opens a command prompt with the same start pattern.
            proc.StartInfo.FileName = "C:\WINDOWS\system32\cmd.exe"
            proc.Start()
        Catch ex As Exception
            Dim fms As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub tsm_PicPick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_PicPick.Click
        Dim proc As New Process
        Try
            ' Same start pattern as the items above.
            proc.StartInfo.FileName = "C:\Program Files (x86)\PicPick\picpick.exe"
            proc.Start()
        Catch ex As Exception
            Dim fms As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

#End Region

#Region "INFO-Steuerung"
    ''' <summary>
    ''' Reads the KAVOR row for PROGRAMM "GLOBAL" and BENUTZER "ALLE". If no row exists, it warns
    ''' and stops. Otherwise the INFO item from DRVOR, trimmed and followed by "\300
    ''' Allgemeinfaktura", becomes PROGRAMM_INFO, and an ANZINFO window titled like this form opens.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click

        Dim CMD As New OdbcCommand
        CMD.Parameters.Clear()

        Try
            CMD.Connection = cnnPGMKAIBS
            ' ODBC binds the ? markers by position, so the two Parameters.Add calls must stay in
            ' the same order as the markers.
            CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            CMD.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            CMD.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            CMD.CommandType = CommandType.Text
            daKAVOR.SelectCommand = CMD
            ' dtKAVOR is cleared before Fill, so the row count below reflects only this query.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim X1 As String = ""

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
                PutItemID(ASKText, "BI", "W")

                DollarStatus = 0

                ASK()

                Exit Sub

            End If

            ' If several rows match, only the first is used. DRVOR is read as key/value text for
            ' GetItemID.
            X1 = CStr(dtKAVOR.Rows(0).Item("DRVOR"))

            '30.10.2008
            Dim TXT() As String
            TXT = Me.Text.Split("["c)

            PROGRAMM_INFO = iBSStr(GetItemID(X1, "INFO")).Trim & "\300 Allgemeinfaktura"


        Catch ex As Exception
            Dim fms As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' The command is disposed on every path, including the early Exit Sub when no row
            ' exists.
            If CMD IsNot Nothing Then
                CMD.Dispose()
            End If
        End Try

        Dim INFO As New ANZINFO
        'Das owner Property festlegen.
        Me.AddOwnedForm(INFO)
        ' Unlike KAL380, this window is shown modeless and in the taskbar, so this form stays
        ' usable while it is open.
        INFO.ShowInTaskbar = True
        INFO.Text = Me.Text

        Try
            INFO.Show()
            INFO.Activate()
        Catch ex As Exception
            Dim fms As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try


    End Sub


#End Region

#Region "TASTATURKOMBINATIONEN"

    ''' <summary>
    ''' Keyboard shortcut items that only move focus.
    ''' </summary>
    Private Sub tsm_N_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_N.Click
        'Liste
        RKANZ.Focus()
    End Sub

    Private Sub tsm_F_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_F.Click
        'Suchfeldfocus
        SUEIN.Focus()
    End Sub

    ''' <summary>
    ''' Clears the search text and returns focus to H_RNR. Clearing it raises SUEIN_TextChanged with
    ''' an empty value.
    ''' </summary>
    Private Sub tsm_X_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_X.Click
        'Man holt von der Suche aufs Formular zurück.
        SUEIN.Value = ""
        H_RNR.Focus()
    End Sub

#End Region

#Region "SUCHEN"

    ''' <summary>
    ''' Has two modes. While FIANZ is visible, dvFIPERS is filtered directly on each change.
    ''' Otherwise the search is run through B_SUCH once enough text has been typed.
    ''' </summary>
    Private Sub SUEIN_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SUEIN.TextChanged



        If FIANZ.Visible Then

            ' zu durchsuchende Grid = FIANZ --->

            Dim SQL As String = iBSStr(SUEIN.Text).Trim

            Dim VB As Boolean = True

            ' An emptied search box calls SUCHEN with "" and False, which shows all entries again.
            If SQL = "" Then

                ' Beim löschen des Suchfeldes dann alles anzeigen.

                SUCHEN(dvFIPERS, "", False)

            Else

                ' A leading "#" sets VB to True and strips the character: "#abc" searches "abc"
                ' with True, "abc" searches with False. A lone "#" does nothing.
                If SQL.Substring(0, 1) = "#" Then

                    Dim SQLLEN As Integer = SQL.Length

                    If SQLLEN = 1 Then
                        Exit Sub
                    End If


                    VB = True
                    SQL = SQL.Substring(1, SQLLEN - 1)

                Else

                    VB = False

                End If


                SUCHEN(dvFIPERS, SQL, VB) ' So oder so

                ' FIANZ is rebound to dvFIPERS after a non-empty search, but not after the empty
                ' case above.
                FIANZ.DataSource = dvFIPERS

            End If

        Else

            ' The second mode runs only while SUEIN_AKTIV is set and at least SUEIN_AB characters
            ' are present. For example, with SUEIN_AB = 3, searching begins with the third
            ' character.
            If SUEIN_AKTIV = False Then Exit Sub

            Dim SUEINLEN As Integer = SUEIN.TextLength

            If SUEIN_AB > SUEINLEN Then Exit Sub

            B_SUCH.PerformClick()

            ' B_SUCH may move focus, so focus is returned and the caret is placed at the end,
            ' letting typing continue where it left off.
            SUEIN.Focus()
            SUEIN.SelectionStart = SUEIN.TextLength

        End If

    End Sub

#End Region


End Class
