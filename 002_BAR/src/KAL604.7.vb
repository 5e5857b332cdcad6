' Event handlers of the KAL604 form for its menu, tool bar and function buttons. Five output
' checkboxes (CB_PDF, CB_VOR, CB_DRD, CB_DRW, CB_EXL) act as one exclusive choice, and CB_BA is
' enabled only for PDF when BAUAKTE is set. The info entry reads the global KAVOR settings to
' build a help file path before opening an ANZINFO window. F5, F7 and F8 share a hover highlight,
' and a right click on F8 runs F5 with LLDesignerAufrufen set.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.SqlClient
Partial Public Class KAL604
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Right click enables F5, sets LLDesignerAufrufen and clicks F5; left click falls through to
    ''' clear the flag and raise F8's Click; every other button does nothing.
    ''' </summary>
    Private Sub F8_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles F8.MouseDown
        Select Case e.Button
            Case MouseButtons.Right
                F5.Enabled = True
                LLDesignerAufrufen = True
                F5.PerformClick()
                Exit Sub
            Case MouseButtons.Left
            Case MouseButtons.Middle
                Exit Sub
            Case MouseButtons.None
                Exit Sub
            Case Else
                Exit Sub
        End Select


        ' Reset so a flag left True by an earlier right click does not stay True for this F8
        ' click.
        LLDesignerAufrufen = False
        F8.PerformClick()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As System.EventArgs) Handles tsm_ENDE.Click
        L_ENDE()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        BAR_Subs.RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        GL.GLModule.HardCopy(Me)
    End Sub

    ''' <summary>
    ''' If the click leaves CB_PDF unchecked it is checked again, so a box cannot be cleared by
    ''' clicking it; otherwise the other four choices are cleared, as in the four handlers below.
    ''' </summary>
    Private Sub CB_PDF_Click(sender As Object, e As EventArgs) Handles CB_PDF.Click
        If Not CB_PDF.Checked Then
            CB_PDF.Checked = True
        Else
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False


            ' With no BAUAKTE, CB_BA keeps whatever enabled state it had.
            If BAUAKTE = "" Then
                Exit Sub
            End If
            ' CB_PDF is always checked in this branch, so CB_BA is enabled.
            If CB_PDF.Checked = True Then

                CB_BA.Enabled = True
            Else
                CB_BA.Enabled = False
            End If

        End If
    End Sub

    Private Sub CB_VOR_Click(sender As Object, e As EventArgs) Handles CB_VOR.Click
        If CB_VOR.Checked = False Then
            CB_VOR.Checked = True
        Else
            CB_PDF.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_EXL.Checked = False


            ' As for PDF, CB_BA is changed only when BAUAKTE is set; DRD, DRW and EXL disable it
            ' unconditionally.
            If BAUAKTE = "" Then
                Exit Sub
            End If

            CB_BA.Enabled = False
        End If
    End Sub

    Private Sub CB_DRD_Click(sender As Object, e As EventArgs) Handles CB_DRD.Click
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

    Private Sub CB_DRW_Click(sender As Object, e As EventArgs) Handles CB_DRW.Click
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

    Private Sub CB_EXL_Click(sender As Object, e As EventArgs) Handles CB_EXL.Click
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

    ''' <summary>
    ''' Looks up the KAVOR row for PROGRAMM 'GLOBAL' and BENUTZER 'ALLE' on the cnnPGMKAIBS
    ''' connection, through the form's daKAVOR and dtKAVOR.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim dcmd As New Odbc.OdbcCommand
        dcmd.Parameters.Clear()
        Try
            dcmd.Connection = cnnPGMKAIBS
            dcmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            dcmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            dcmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

            dcmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = dcmd

            ' Cleared first so rows from an earlier fill of the shared dtKAVOR are not mixed in.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim stengineINFO As String = ""
            ' Without that row a one-button message is shown through ASK: T0 holds the text, B0
            ' the only button caption, the other T and B keys are set empty and BI to 'F'.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                GL.UFModule.PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                GL.UFModule.PutItemID(ASKText, "T1", "")
                GL.UFModule.PutItemID(ASKText, "T2", "")
                GL.UFModule.PutItemID(ASKText, "T3", "")
                GL.UFModule.PutItemID(ASKText, "T4", "")
                GL.UFModule.PutItemID(ASKText, "T5", "")

                GL.UFModule.PutItemID(ASKText, "B0", "OK")
                GL.UFModule.PutItemID(ASKText, "B1", "")
                GL.UFModule.PutItemID(ASKText, "B2", "")
                GL.UFModule.PutItemID(ASKText, "B3", "")
                GL.UFModule.PutItemID(ASKText, "B4", "")
                GL.UFModule.PutItemID(ASKText, "B5", "")

                GL.UFModule.PutItemID(ASKText, "BI", "F")

                DollarStatus = 0
                ASK()

                Exit Sub
            Else
                ' Only the first row's DRVOR is used; its INFO item supplies the folder.
                stengineINFO = dtKAVOR.Rows(0).Item("DRVOR")

            End If

            ' Trimmed folder plus a fixed file name tail; for folder 'X:\Info ' the result is
            ' 'X:\Info\602 Anlage 4.2 DB Angaben zur Preisermittlung ', trailing space included.
            PROGRAMM_INFO = GL.GLModule.iBSStr(GL.UFModule.GetItemID(stengineINFO, "INFO")).Trim & "\602 Anlage 4.2 DB Angaben zur Preisermittlung "
        Catch ex As Exception
            Dim FF As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            dcmd.Dispose()
        End Try
        ' An exception while reading the settings is reported, and no help window opens.
        Dim fo As New ANZINFO

        ' Owned by this form and titled with its caption.
        AddOwnedForm(fo)
        fo.ShowInTaskbar = True
        fo.Text = Text

        Try
            Call fo.Show()
            fo.Activate()
        Catch ex As Exception
            Dim FF As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
        End Try
    End Sub

    Private Sub tsm_FAVI_Click(sender As System.Object, e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_Meldung_Click(sender As Object, e As EventArgs) Handles tsm_Meldung.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The tool-bar button delegates to the menu entry so both run the same code.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As System.Object, e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        ' Resets the stored position and places the restored window at the desktop origin with a
        ' fixed 761 by 570 size.
        x_pos = 0
        y_pos = 0

        WindowState = FormWindowState.Normal
        SetDesktopBounds(x_pos, y_pos, 761, 570)
    End Sub

    ''' <summary>
    ''' While StartMerker is True the change is ignored, so setting the check in code then does not
    ''' run L_SCHRIST; afterwards the tsm_OPTIONEN drop-down is reopened.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then
            Exit Sub
        End If
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Bold 8-point variant of FTAfx, created on the first hover and then shared by F5, F7 and F8.
    ''' </summary>
    Private _FTAfett As Font

    Private Function FettFont() As Font
        If _FTAfett Is Nothing Then _FTAfett = New Font(FTAfx, 8, FontStyle.Bold)
        Return _FTAfett
    End Function

    Private Sub F5_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F5.MouseEnter
        ' Hover highlight uses one bold 8-point font and the FTAbs colour. Focus moves to the button
        ' so Enter triggers it. F7 and F8 repeat this pattern.
        F5.ForeColor = FTAbs
        F5.Font = FettFont()
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F5.MouseLeave
        ' Leaving restores the FTAbi colour and the FTAf0 font.
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = FettFont()
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = FettFont()
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

End Class
