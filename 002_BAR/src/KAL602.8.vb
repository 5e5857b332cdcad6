' Handles the KAL602 form's buttons, menus and option boxes. F8 runs a check and then printing,
' while a right-click on F8 goes through F5 with the designer flag set. The five output checkboxes
' act as one exclusive choice, and CB_BA is tied to PDF output when BAUAKTE is set. Before
' printing, a count of target-EP positions left by L_NR in BAR_Global can stop the run through an
' ASK dialog. The info menu builds BAR_Global.PROGRAMM_INFO from a global KAVOR settings row and
' then opens ANZINFO.
Imports BUCHEN.VERWALTEN
Imports Microsoft.VisualBasic
Imports System.Math
Imports Infragistics.Win
Imports CYLARIA.ENTW.iBS
Imports GL
Imports iBS.WINDOWS.UI.Controls

Imports System.Windows.Forms
Imports System.Data
Imports System.Data.Odbc
Imports BAR.BAR_Global
Imports iBSGLModule.DAL
Imports iBSGLModule.BEL
Imports iBSGLModule.VT
Imports iBSGLModule.GridStyle
Imports iBSGLModule.ALOAHA
Imports iBSGLModule.VOKU
Imports iBSGLModule.PAAGRI
Imports iBS.WINDOWS.UI.EventsServer
Imports iBS.WINDOWS.UI.FormManagement
Imports iBS.WINDOWS.UI.FormBase
Imports iBS.COMMON.Data
Imports iBS.COMMON.Extensions
Imports iBSGLModule.UF
Imports iBSGLModule.PaaGri_Utils

Partial Public Class KAL602
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub F8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.Click

        ' Cleared here as well, so a left-click always prints rather than opening the designer,
        ' even if a right-click set the flag earlier.
        LLDesignerAufrufen = False

        ' Flashes the button. Refresh paints the first colour before the UI thread sleeps; without
        ' it, only the second colour would ever be seen.
        F8.BackColor = BAR_Global.F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F8.BackColor = BAR_Global.F8_FARBE_H

        L_SETZE_VG()
        'AUF ZIEL-EP-POSITIONEN PRÜFEN
        BAR_Global.AnzahlZielEP = 0
        L_NR()
        If BAR_Global.AnzahlZielEP > 0 Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Das Projekt enthält '" & CStr(BAR_Global.AnzahlZielEP) & "' Positionen mit Ziel-EP's!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "Soll die Liste trotz eventueller daraus resultierenden Differenzen erzeugt werden?")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "?")
            ' ASK reports the user's answer through DollarStatus. Any value above 1 ends the
            ' handler, and nothing is printed.
            BAR_Global.DollarStatus = 0
            ASK()
            ' Reset after the dialog, so a later run does not start from a stale count.
            BAR_Global.AnzahlZielEP = 0
            If BAR_Global.DollarStatus > 1 Then Exit Sub
        End If

        L_DRUCKEN()
        ' Both connections are closed and the form is closed only after L_DRUCKEN. An early Exit
        ' Sub above leaves the form and its connections open.
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
        Close()

    End Sub

    ''' <summary>
    ''' The right button enables F5 and clicks it with LLDesignerAufrufen set to True. The left
    ''' button falls through to clear the flag and click F8. Any other button does nothing.
    ''' </summary>
    Private Sub F8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles F8.MouseDown
        Select Case e.Button
            Case MouseButtons.Right
                F5.Enabled = True
                LLDesignerAufrufen = True
                F5.PerformClick()
                Exit Sub
            Case MouseButtons.Left

            Case Else
                Exit Sub
        End Select
        LLDesignerAufrufen = False
        F8.PerformClick()
    End Sub

    Private Sub tsm_ENDE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        L_ENDE()
    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub CB_PDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_PDF.Click
        ' Click fires after the CheckBox has already toggled. So False here means the user tried
        ' to clear the only selected box, and it is set again so that one output type stays
        ' chosen.
        If CB_PDF.Checked = False Then
            CB_PDF.Checked = True
        Else
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            ' With no BAUAKTE, CB_BA keeps its current enabled state.
            If BAR_Global.BAUAKTE = "" Then
                Exit Sub
            End If
            ' CB_PDF is always checked in this branch, so CB_BA ends up enabled whenever BAUAKTE
            ' is set.
            If CB_PDF.Checked = True Then
                CB_BA.Enabled = True
            Else
                CB_BA.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same exclusive pattern as CB_PDF. Preview disables CB_BA, but only when BAUAKTE is set.
    ''' </summary>
    Private Sub CB_VOR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_VOR.Click
        If CB_VOR.Checked = False Then
            CB_VOR.Checked = True
        Else
            CB_PDF.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_EXL.Checked = False
            If BAR_Global.BAUAKTE = "" Then
                Exit Sub
            End If
            CB_BA.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Selecting this box clears the other four and always disables CB_BA, whatever BAUAKTE holds.
    ''' </summary>
    Private Sub CB_DRD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_DRD.Click
        If CB_DRD.Checked = False Then
            CB_DRD.Checked = True
        Else
            CB_DRW.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            CB_BA.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same exclusive pattern as CB_DRD: the other four boxes are cleared and CB_BA is disabled.
    ''' </summary>
    Private Sub CB_DRW_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_DRW.Click
        If CB_DRW.Checked = False Then
            CB_DRW.Checked = True
        Else
            CB_DRD.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            CB_BA.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same exclusive pattern. Excel output also disables CB_BA.
    ''' </summary>
    Private Sub CB_EXL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_EXL.Click
        If CB_EXL.Checked = False Then
            CB_EXL.Checked = True
        Else
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_BA.Enabled = False
        End If
    End Sub

    Private Sub tsm_INFO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click

        Dim OdbcCmdOpen As New OdbcCommand
        ' Reads the one global settings row, keyed by PROGRAMM "GLOBAL" and BENUTZER "ALLE", into
        ' dtKAVOR through daKAVOR.
        OdbcCmdOpen.Parameters.Clear()
        Try
            With OdbcCmdOpen
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                .CommandType = CommandType.Text
                daKAVOR.SelectCommand = OdbcCmdOpen
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim MERKER As String = ""
                ' With no settings row there is no directory, so a message is shown and ANZINFO is
                ' not opened.
                If dtKAVOR.Rows.Count = 0 Then
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                    PutItemID(BAR_Global.ASKText, "T1", "")
                    PutItemID(BAR_Global.ASKText, "T2", "")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "F")
                    BAR_Global.DollarStatus = 0
                    ASK()
                    Exit Sub
                End If
                ' Only the first row is used. Its DRVOR column holds packed items, and GetItemID
                ' extracts the "INFO" item. The trimmed directory, a backslash and a fixed file
                ' name become BAR_Global.PROGRAMM_INFO.
                MERKER = CStr(dtKAVOR.Rows(0)("DRVOR"))
                BAR_Global.PROGRAMM_INFO = iBSStr((GetItemID(MERKER, "INFO"))).Trim & "\" & "602 Anlage 4.2 DB Angaben zur Preisermittlung "
            End With
        Catch ex As Exception
            ' A failed query or a missing column is reported through Fehlermeldung, and the info
            ' window is not opened.
            Dim trace As New StackTrace
            Dim Fehler As New Fehlermeldung(trace, ex, False, "")
            Exit Sub
        Finally
            ' Runs on every path, including both Exit Sub cases above, so the command is always
            ' disposed.
            OdbcCmdOpen.Dispose()
        End Try

        Dim ANZINFO As New ANZINFO

        ' As an owned form, ANZINFO stays above this form and closes with it. It takes this form's
        ' caption.
        AddOwnedForm(ANZINFO)

        ANZINFO.ShowInTaskbar = True
        ANZINFO.Text = Me.Text
        Try
            ANZINFO.Show()
            ANZINFO.Activate()
        Catch ex As Exception
            Dim trace As New StackTrace
            Dim Fehler As New Fehlermeldung(trace, ex, False, "")
            Exit Sub
        Finally
        End Try

    End Sub

    Private Sub tsm_FAVI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_Meldung_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_Meldung.Click
        ' Reopens the options dropdown, so the menu stays available.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsb_NORM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()

    End Sub

    Private Sub tsm_NORM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
        ' Resets the shared position fields, then restores the window to the top-left corner at
        ' 761 by 570 pixels.
        x_pos = 0
        y_pos = 0
        Me.WindowState = FormWindowState.Normal
        SetDesktopBounds(x_pos, y_pos, 761, 570)
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is set, the change is ignored. Setting the checkbox in code then does
        ' not run L_SCHRIST.
        If StartMerker Then Exit Sub
        L_SCHRIST()
        ' Reopens the dropdown after the change, so further options can be toggled without opening
        ' the menu again.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private _FTAfett As Font

    ''' <summary>
    ''' Built on first use from FTAfx at 8 pt bold and cached in _FTAfett. Later hovers reuse that
    ''' one instance instead of creating a new Font each time.
    ''' </summary>
    Private Function FettFont() As Font
        If _FTAfett Is Nothing Then _FTAfett = New Font(FTAfx, 8, FontStyle.Bold)
        Return _FTAfett
    End Function

    Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        ' One bold 8 pt font serves every hover. Focus follows the mouse onto the button.
        F5.Font = FettFont()
        F5.Focus()
    End Sub
    Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
        ' Leaving restores the regular colour and FTAf0, undoing what MouseEnter set.
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Same hover behaviour as F5: highlight colour, the shared bold font, and focus moved to the
    ''' button.
    ''' </summary>
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = FettFont()
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Same hover behaviour for F8. Focus moving here means the keyboard acts on F8 after a hover.
    ''' </summary>
    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = FettFont()
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

End Class
