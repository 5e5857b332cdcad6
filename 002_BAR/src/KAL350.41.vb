' Event handlers for an invoice entry form. They move keyboard focus through the header fields in
' the order H_BNR, DD_ART, SB_ARNR when it applies, DD_MKZ, H_DATUM and H_LDATUM. Each field is
' recoloured while it has focus and gets a hint in the status bar. The output-format check boxes
' and three menu items act as exclusive choices. Leaving H_BNR looks the number up in KABPRA
' through cnnPGMKAIBS and reloads a single match, and changing DD_ART fills in defaults chosen by
' the invoice type. A comment typed for a print template is written into its .LST file after the
' user confirms it through ASK.
Option Explicit On

Imports System.Data.Odbc
Imports GL
Imports GL.iBSVariable.GLDLLVar

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub F8_MouseDown(sender As Object, e As MouseEventArgs) Handles F8.MouseDown
        Select Case e.Button
            Case MouseButtons.Right
                ' A right click turns on the designer flag and runs F5 instead of F8. The flag is
                ' set before PerformClick so it is already in place when the click handler runs.
                ' F5 stays disabled, and its click does nothing, without the designer right.
                F5.Enabled = AppVar.ADMINISTRATOR Or AppVar.LL_MitDesigner
                LLDesignerAufrufen = True
                F5.PerformClick()
                Exit Sub
            ' A left click falls out of the Select to clear the designer flag, so a flag left set
            ' by an earlier right click cannot carry into a normal F8 run. Any other button exits
            ' without clicking anything.
            Case MouseButtons.Left

            Case Else
                Exit Sub
        End Select
        LLDesignerAufrufen = False
        F8.PerformClick()
    End Sub


    ''' <summary>
    ''' While the comment box has focus it takes over DD_DV's slot: DD_DV is hidden, and the box
    ''' moves to DD_DV's left edge and grows by DD_DV's width. DRUVOR_KOM_Leave resets it to fixed
    ''' values, so the layout only returns to its designer state if that state is x 358 and width
    ''' 200.
    ''' </summary>
    Private Sub DRUVOR_KOM_Enter(sender As Object, e As EventArgs) Handles DRUVOR_KOM.Enter
        L_SCHALTEN()
        DD_DV.Hide()
        DRUVOR_KOM.Location = New Point(DD_DV.Location.X, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = DD_DV.Width + DRUVOR_KOM.Width
        LB_Druckvorlagen.Text = "Kommentar zu der aktuellen Druckvorlage"
        DRUVOR_KOM.Appearance.ForeColor = FARBE_AKT_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Zusatzkommentar für diese Druckvorlage eingeben, dann mit 'Enter' auslösen.")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up, Down and Enter all send focus to F8. Leaving the box this way raises DRUVOR_KOM_Leave,
    ''' which asks whether to save the comment. The other cases do nothing and e.Handled is never
    ''' set, so the control still gets its normal key handling.
    ''' </summary>
    Private Sub DRUVOR_KOM_KeyDown(sender As Object, e As KeyEventArgs) Handles DRUVOR_KOM.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                F8.Focus()
            Case Keys.Down
                F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                F8.Focus()
            Case Keys.End
            Case Else
        End Select
    End Sub

    Private Sub DRUVOR_KOM_Leave(sender As Object, e As EventArgs) Handles DRUVOR_KOM.Leave
        ' The part of DD_DV's value before the first '-->' is taken as the template name, so
        ' 'Rechnung-->Standard' gives 'Rechnung'. A value without the separator is used whole.
        Dim Retvalue As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        ' The position and width are set to fixed values rather than by reversing the Enter
        ' arithmetic, so repeated enter and leave cycles never keep widening the box.
        DRUVOR_KOM.Location = New Point(358, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = 200
        DD_DV.Show()
        LB_Druckvorlagen.Text = "Druckvorlagen"
        ' ASK takes its texts T0 to T5, buttons B0 to B5 and the BI entry from ASKText. The string
        ' is cleared first so entries from an earlier dialog are dropped, and slots not needed
        ' here are still written, with empty text.
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der eingegebene Kommentar")
        PutItemID(ASKText, "T1", "'" & DRUVOR_KOM.Text & "'")
        PutItemID(ASKText, "T2", "in die Druckvorlage")
        PutItemID(ASKText, "T3", "'" & Retvalue(0) & "'")
        PutItemID(ASKText, "T4", "übernommen werden?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' DollarStatus is reset before ASK so a value left by an earlier dialog cannot count as
        ' confirmation. The comment is written only when ASK leaves it at 1.
        DollarStatus = 0
        ASK()
        If DollarStatus = 1 Then
            Dim LLK As New LLKommentar
            Dim Kommentar As String = ""
            ' The path is DRUCKVORLAGEN, a backslash, the template name and '.LST', so 'Rechnung'
            ' gives DRUCKVORLAGEN\Rechnung.LST. Nothing checks DRUVOR_KOM.Text first, so a
            ' confirmed empty comment is written as well.
            LLK.SchreibeKommentar(DRUCKVORLAGEN & "\" + Retvalue(0) + ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, Kommentar)
        End If

    End Sub

    Private Sub tsm_ENDE1_Click(sender As Object, e As EventArgs) Handles tsm_ENDE1.Click
        L_ENDE()
    End Sub


    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsb_EDITOR_Click(sender As Object, e As EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    ''' <summary>
    ''' Each format box behaves like a radio button. If it reads unchecked it is checked again, so a
    ''' click can never leave it cleared; otherwise the other four format boxes are cleared.
    ''' </summary>
    Private Sub CB_PDF_Click(sender As Object, e As EventArgs) Handles CB_PDF.Click

        If CB_PDF.Checked = False Then
            CB_PDF.Checked = True
        Else
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_VOR.Checked = False
            CB_EXL.Checked = False
            ' Among the format boxes only PDF enables CB_BA, and only when BAUAKTE is not empty.
            ' With an empty BAUAKTE, CB_BA is left as it was.
            If BAUAKTE = "" Then Exit Sub
            If CB_PDF.Checked Then CB_BA.Enabled = True : Exit Sub
            CB_BA.Enabled = False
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
            ' Unlike DRD, DRW and EXL, which always disable CB_BA, preview leaves it untouched
            ' when BAUAKTE is empty.
            If BAUAKTE = "" Then Exit Sub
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
    ''' The three menu items are kept exclusive the same way as the format boxes. The dropdowns are
    ''' then reopened, parent first because a submenu drops down from an open parent, so the menu is
    ''' back in view after each choice.
    ''' </summary>
    Private Sub tsm_HSTU_Click(sender As Object, e As EventArgs) Handles tsm_HSTU.Click
        If tsm_HSTU.Checked = True Then
            tsm_JSTU.Checked = False
            tsm_KSTU.Checked = False
        Else
            tsm_HSTU.Checked = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_NEUE_SEITE.ShowDropDown()
    End Sub

    Private Sub tsm_JSTU_Click(sender As Object, e As EventArgs) Handles tsm_JSTU.Click
        If tsm_JSTU.Checked = True Then
            tsm_HSTU.Checked = False
            tsm_KSTU.Checked = False
        Else
            tsm_JSTU.Checked = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_NEUE_SEITE.ShowDropDown()
    End Sub

    Private Sub tsm_KSTU_Click(sender As Object, e As EventArgs) Handles tsm_KSTU.Click
        If tsm_KSTU.Checked = True Then
            tsm_HSTU.Checked = False
            tsm_JSTU.Checked = False
        Else
            tsm_KSTU.Checked = True
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_NEUE_SEITE.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Every Enter handler in this file calls this first. It has no statements, so those calls
    ''' change nothing.
    ''' </summary>
    Private Sub L_SCHALTEN()

    End Sub

    Private Sub H_BNR_Enter(sender As Object, e As EventArgs) Handles H_BNR.Enter
        L_SCHALTEN()
        H_BNR.Appearance.ForeColor = FARBE_AKT_V
        H_BNR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Beleg- bzw. Rechnungsnummer [Hinweis: Keine Belegnummer-->Kein Buchungssatz und kein Speichern der Rechnung!]")
        Me.Refresh()
        ' When tsm_WIF_BNR is checked, WIFFarbe replaces the active background. The same check in
        ' H_BNR_Leave keeps that colour after focus moves on.
        If tsm_WIF_BNR.Checked Then
            H_BNR.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub H_BNR_KeyDown(sender As Object, e As KeyEventArgs) Handles H_BNR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
                DD_ART.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                DD_ART.Focus()
            Case Keys.End
            Case Else
        End Select
    End Sub

    Private Sub H_BNR_Leave(sender As Object, e As EventArgs) Handles H_BNR.Leave
        H_BNR.Appearance.ForeColor = FARBE_ANZ_V
        H_BNR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        If tsm_WIF_BNR.Checked Then
            H_BNR.Appearance.BackColor = WIFFarbe
        End If
        ' An empty number skips the lookup, and the form is left as it is.
        If H_BNR.Value = "" Then
            Exit Sub
        Else
            Dim Ktr As String = ""
            ' An empty cost unit is looked up as '0', and that same value is passed on to
            ' L_LESE_RN.
            If DD_KTR.Value = "" Then
                Ktr = "0"
            Else
                Ktr = DD_KTR.Value
            End If
            Dim Kabpra As New OdbcCommand
            Try
                ' ODBC binds the '?' markers by position, not by name. The four Parameters.Add
                ' calls must therefore stay in the same order as FIRMA, PROJEKT, KTR and BNR in
                ' the WHERE clause.
                Kabpra.Parameters.Clear()
                Kabpra.Connection = cnnPGMKAIBS
                Kabpra.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND BNR = ?"
                Kabpra.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                Kabpra.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                Kabpra.Parameters.Add("KTR", OdbcType.Char).Value = Ktr
                Kabpra.Parameters.Add("BNR", OdbcType.Char).Value = H_BNR.Value
                Kabpra.CommandType = CommandType.Text
                daKABPRA.SelectCommand = Kabpra
                ' A fresh DataTable is used each time because Fill adds rows to an existing table.
                ' Otherwise the row count below would include results from earlier lookups.
                dtKABPRA = New DataTable
                daKABPRA.Fill(dtKABPRA)
                ' With no match nothing is loaded. With several matches the user is only told how
                ' often the number occurs, and nothing is loaded. With exactly one match its AZNR
                ' and the cost unit go to L_LESE_RN.
                If dtKABPRA.Rows.Count = 0 Then
                    Exit Sub
                Else
                    If dtKABPRA.Rows.Count > 1 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Diese Rechnungsnummer existiert '" & dtKABPRA.Rows.Count & "' mal.")
                        PutItemID(ASKText, "T1", "Deswegen können die Daten dieser Rechnung nicht wieder hergestellt werden!")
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
                        DollarStatus = 0
                        ASK()
                    Else
                        L_LESE_RN(dtKABPRA.Rows(0).Item("AZNR"), Ktr)
                    End If
                End If
            Catch ex As Exception
                ' Any error in the lookup or the load, including a failed connection, is reported
                ' through Fehlermeldung instead of leaving the Leave handler. The object is
                ' created only for that effect.
                Dim stackTrace As New StackTrace
                Dim [module] = New Fehlermeldung(stackTrace, ex, False, "")
            Finally
            End Try
        End If

    End Sub

    Private Sub DD_ART_ValueChanged(sender As Object, e As EventArgs) Handles DD_ART.ValueChanged
        ' While StartMerker is True this handler does nothing, so setting DD_ART then does not
        ' overwrite H_TEXT or SB_ARNR.
        If StartMerker = True Then
            Exit Sub
        End If
        ' Every change first resets the type-dependent controls: CB_RNR is hidden, the label goes
        ' back to black 'Bruttoabzug', and SB_ARNR becomes 0 and disabled. The branches below then
        ' switch on only what their type needs.
        CB_RNR.Visible = False
        LB_Bruttoabzug.Text = "Bruttoabzug"
        LB_Bruttoabzug.ForeColor = Color.Black
        SB_ARNR.Value = 0
        SB_ARNR.Enabled = False
        ' 'A' sets SB_ARNR to 1, enables and focuses it, then returns early, so the empty-text
        ' fallback below is skipped for it. 'S' and 'T' set 999 but leave SB_ARNR disabled. A type
        ' not listed keeps the previous H_TEXT.
        If DD_ART.Value = "N" Then
            H_TEXT.Value = Text_N
        ElseIf DD_ART.Value = "A" Then
            H_TEXT.Value = Text_A
            SB_ARNR.Value = 1
            SB_ARNR.Enabled = True
            SB_ARNR.Focus()
            Exit Sub
        ElseIf DD_ART.Value = "S" Then
            H_TEXT.Value = Text_S
            SB_ARNR.Value = 999
        ElseIf DD_ART.Value = "T" Then
            H_TEXT.Value = Text_T
            SB_ARNR.Value = 999
        ElseIf DD_ART.Value = "B" Then
            H_TEXT.Value = Text_B
            CB_RNR.Visible = True
        ElseIf DD_ART.Value = "G" Then
            H_TEXT.Value = Text_G
            LB_Bruttoabzug.Text = "Gutschrift €"
            LB_Bruttoabzug.ForeColor = Color.IndianRed
        ElseIf DD_ART.Value = "K" Then
            H_TEXT.Value = Text_K
        ElseIf DD_ART.Value = "V" Then
            H_TEXT.Value = Text_V
        End If
        ' If the chosen Text_ value is empty, a placeholder asking for a change is put in its
        ' place.
        If H_TEXT.Value = "" Then
            H_TEXT.Value = "Ändere mich!!"
        End If
    End Sub

    Private Sub DD_ART_Enter(sender As Object, e As EventArgs) Handles DD_ART.Enter
        L_SCHALTEN()
        DD_ART.Appearance.ForeColor = FARBE_AKT_V
        DD_ART.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Rechnungsart: Abschlags- Schlussrechnung...")
        Me.Refresh()
        If tsm_WIF_ART.Checked Then
            DD_ART.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub DD_ART_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_ART.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                H_BNR.Focus()
            Case Keys.Down
                ' Only types "A" and "T" pass through the instalment number, and only while it is
                ' enabled. DD_MKZ uses the same rule when moving up.
                If (DD_ART.Value = "A" Or DD_ART.Value = "T") And SB_ARNR.Enabled Then
                    SB_ARNR.Focus()
                Else
                    DD_MKZ.Focus()
                End If
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                If (DD_ART.Value = "A" Or DD_ART.Value = "T") And SB_ARNR.Enabled Then
                    SB_ARNR.Focus()
                Else
                    DD_MKZ.Focus()
                End If
            Case Keys.End
            Case Else
        End Select
    End Sub

    Private Sub DD_ART_Leave(sender As Object, e As EventArgs) Handles DD_ART.Leave
        Try
            ' An empty type falls back to 'N', and so does any exception raised while the value is
            ' read or compared.
            If DD_ART.Value = "" Then
                DD_ART.Value = "N"
            End If
        Catch ex As Exception
            DD_ART.Value = "N"
        End Try
        DD_ART.Appearance.ForeColor = FARBE_ANZ_V
        DD_ART.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        If tsm_WIF_ART.Checked Then
            DD_ART.Appearance.BackColor = WIFFarbe
        End If
        ' For 'G', focus jumps straight to BABZUG instead of following the key order.
        If DD_ART.Value = "G" Then
            BABZUG.Focus()
        End If
        ' Leaving with 'B' checks CB_RNR again every time, even if the user had cleared it. For
        ' every other type the box is hidden.
        If DD_ART.Value = "B" Then
            CB_RNR.Checked = True
            CB_RNR.Visible = True
        Else
            CB_RNR.Visible = False
        End If
    End Sub
    Private Sub SB_ARNR_Enter(sender As Object, e As EventArgs) Handles SB_ARNR.Enter
        L_SCHALTEN()
        SB_ARNR.ForeColor = FARBE_AKT_V
        SB_ARNR.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Nummer der Abschlagsrechnung...")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Only Enter moves focus, to DD_MKZ. The arrow keys are passed to the control unchanged, since
    ''' no case sets e.Handled.
    ''' </summary>
    Private Sub SB_ARNR_KeyDown(sender As Object, e As KeyEventArgs) Handles SB_ARNR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                DD_MKZ.Focus()
            Case Keys.End
            Case Else
        End Select
    End Sub

    Private Sub SB_ARNR_Leave(sender As Object, e As EventArgs) Handles SB_ARNR.Leave
        SB_ARNR.ForeColor = FARBE_ANZ_V
        SB_ARNR.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    Private Sub DD_MKZ_Enter(sender As Object, e As EventArgs) Handles DD_MKZ.Enter
        L_SCHALTEN()
        DD_MKZ.Appearance.ForeColor = FARBE_AKT_V
        DD_MKZ.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Mengenherkunft")
        Me.Refresh()
        If tsm_WIF_MKZ.Checked Then
            DD_MKZ.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    Private Sub DD_MKZ_KeyDown(sender As Object, e As KeyEventArgs) Handles DD_MKZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                If (DD_ART.Value = "A" Or DD_ART.Value = "T") And SB_ARNR.Enabled Then
                    SB_ARNR.Focus()
                Else
                    DD_ART.Focus()
                End If
            Case Keys.Down
                H_DATUM.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                H_DATUM.Focus()
            Case Keys.End
            Case Else
        End Select
    End Sub

    Private Sub DD_MKZ_Leave(sender As Object, e As EventArgs) Handles DD_MKZ.Leave
        Try
            ' An empty quantity source falls back to '3', and so does any exception raised while
            ' the value is read.
            If DD_MKZ.Value = "" Then
                DD_MKZ.Value = "3"
            End If
        Catch ex As Exception
            DD_MKZ.Value = "3"
        End Try
        DD_MKZ.Appearance.ForeColor = FARBE_ANZ_V
        DD_MKZ.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        If tsm_WIF_MKZ.Checked Then
            DD_MKZ.Appearance.BackColor = WIFFarbe
        End If

    End Sub

    Private Sub H_DATUM_Enter(sender As Object, e As EventArgs) Handles H_DATUM.Enter
        L_SCHALTEN()
        H_DATUM.ForeColor = FARBE_AKT_V
        H_DATUM.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Druckdatum [=Rechnungsdatum] der Rechnung.")
        If tsm_WIF_RDA.Checked Then
            H_DATUM.Appearance.BackColor = WIFFarbe
        End If
    End Sub

    ''' <summary>
    ''' Down and Enter both move on to H_LDATUM, and Up goes back to DD_MKZ. The F16 case does
    ''' nothing.
    ''' </summary>
    Private Sub H_DATUM_KeyDown(sender As Object, e As KeyEventArgs) Handles H_DATUM.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                DD_MKZ.Focus()
            Case Keys.Down
                H_LDATUM.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                H_LDATUM.Focus()
            Case Keys.F16
        End Select
    End Sub

End Class
