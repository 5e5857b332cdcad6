' Handles a form's print-template comment editor, its group of output-mode checkboxes, keyboard
' focus moves between the header and invoice-range fields, and the search box with the "new
' invoices" filter that fill the RKANZ grid. Two paths write a comment: leaving DRUVOR_KOM and
' clicking B_DRUVOR. Both take the template name from DD_DV, confirm through ASK, and write with
' GL.LLKommentar.SchreibeKommentar. The search box calls B_SUCH, which keeps a history of terms
' and reloads the list through L_RK_LIST. B_NEU sets StartMerker while it reloads so the search
' handlers ignore the events it causes, and it uses the shared flag ichbinzugange, which the field
' Leave handlers clear.
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KAL380
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' On leaving the comment editor the layout is restored, then, unless focus moves to the write
    ''' button, the user is asked whether the text should be written into the chosen print template.
    ''' </summary>
    Private Sub DRUVOR_KOM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DRUVOR_KOM.Leave

        ' Puts back the display colours and clears the status line. Refresh repaints the form at
        ' once, so the restored look shows before the modal question below.
        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

        Dim Nvar() As String
        ' The template name is the text before the first "-->", so "A-->B" gives "A". A value
        ' without the separator is used whole, and an empty value gives an empty name.
        Nvar = Split(CStr(DD_DV.Value), "-->")

        ' Moves the editor back to x 335 and a width of 100, then shows the dropdown and its label
        ' again.
        DRUVOR_KOM.Location = New System.Drawing.Point(335, DRUVOR_KOM.Location.Y)
        DRUVOR_KOM.Width = 100
        DD_DV.Show()
        LB_Druckvorlagen.Text = "Druckvorlagen"
        ' When focus has gone to B_DRUVOR, this handler stops here, because that button's Click
        ' handler asks the same question and writes. Without this exit the user would be asked
        ' twice.
        If B_DRUVOR.Focused Then Exit Sub

        ' ASK reads ASKText as keyed items: T0–T5 are the text lines, B0–B5 are button captions
        ' (empty means unused), and BI is the icon mark. The write goes ahead only when ASK leaves
        ' DollarStatus at 1.
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der eingegebene Kommentar")
        PutItemID(ASKText, "T1", "'" & DRUVOR_KOM.Text & "'")
        PutItemID(ASKText, "T2", "in der Druckvorlage")
        PutItemID(ASKText, "T3", "'" & Nvar(0) & "'")
        PutItemID(ASKText, "T4", "übernommen werden?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' Reset before asking, so a value left over from an earlier dialog cannot start a write.
        DollarStatus = 0
        ASK()
        If DollarStatus <> 1 Then Exit Sub

        Dim Liste As New GL.LLKommentar
        Dim Signatur As String = ""
        ' The target file is DRUCKVORLAGEN\<name>.LST. An empty name gives "\.LST" under that
        ' folder.
        Dim D1 As String = DRUCKVORLAGEN & "\" & Nvar(0) & ".LST"
        ' The licensing info and an empty signature go to SchreibeKommentar together with the
        ' editor text.
        Dim D2 As String = iBSVariable.GLDLLVar.LL_LicensingInfo
        Liste.SchreibeKommentar(D1, D2, DRUVOR_KOM.Text, Signatur)

    End Sub

    ''' <summary>
    ''' Handles B_DRUVOR despite its name. It asks the same question as the Leave path, but after a
    ''' write it also empties the editor and then calls L_HOLE_DV, so that call runs only after the
    ''' file has been written.
    ''' </summary>
    Private Sub B_KOMMENTAR_Click(sender As Object, e As EventArgs) Handles B_DRUVOR.Click

        Dim Nvar() As String
        Nvar = Split(CStr(DD_DV.Value), "-->")

        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der eingegebene Kommentar")
        PutItemID(ASKText, "T1", "'" & DRUVOR_KOM.Text & "'")
        PutItemID(ASKText, "T2", "in der Druckvorlage")
        PutItemID(ASKText, "T3", "'" & Nvar(0) & "'")
        PutItemID(ASKText, "T4", "übernommen werden?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        If DollarStatus <> 1 Then Exit Sub

        Dim Liste As New GL.LLKommentar
        Dim Signatur As String = ""
        Dim D1 As String = DRUCKVORLAGEN & "\" & Nvar(0) & ".LST"
        Dim D2 As String = iBSVariable.GLDLLVar.LL_LicensingInfo
        Liste.SchreibeKommentar(D1, D2, DRUVOR_KOM.Text, Signatur)
        DRUVOR_KOM.Text = ""
        L_HOLE_DV()

    End Sub

    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click

        RECHNER()

    End Sub

    Private Sub tsb_HardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_HardCopy.Click
        GL.GLModule.HardCopy(Me)
    End Sub

    ''' <summary>
    ''' Click comes after the checkbox has toggled itself. If the click unchecked the box, it is
    ''' checked again, so a checked box cannot be cleared by clicking it. Otherwise the other output
    ''' modes are unchecked. Example: with CB_VOR checked, clicking CB_PDF leaves only CB_PDF
    ''' checked. This handler leaves CB_DMS alone, and no handler here touches CB_BA.
    ''' </summary>
    Private Sub CB_PDF_Click(sender As Object, e As EventArgs) Handles CB_PDF.Click
        If CB_PDF.Checked = False Then
            CB_PDF.Checked = True
        Else
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_VOR.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Same exclusive pattern as CB_PDF_Click. This one also clears CB_DMS.
    ''' </summary>
    Private Sub CB_VOR_Click(sender As Object, e As EventArgs) Handles CB_VOR.Click
        If CB_VOR.Checked = False Then
            CB_VOR.Checked = True
        Else
            CB_PDF.Checked = False
            CB_DRD.Checked = False
            CB_DRW.Checked = False
            CB_DMS.Checked = False
        End If
    End Sub

    Private Sub CB_DRD_Click(sender As Object, e As EventArgs) Handles CB_DRD.Click
        If CB_DRD.Checked = False Then
            CB_DRD.Checked = True
        Else
            CB_DRW.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_DMS.Checked = False
        End If
    End Sub

    Private Sub CB_DRW_Click(sender As Object, e As EventArgs) Handles CB_DRW.Click
        If CB_DRW.Checked = False Then
            CB_DRW.Checked = True
        Else
            CB_DRD.Checked = False
            CB_PDF.Checked = False
            CB_VOR.Checked = False
            CB_DMS.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Each field uses the same pair of handlers: Enter sets the active colours and a hint in the
    ''' status line, and Leave restores the display colours and clears the status.
    ''' </summary>
    Private Sub H_DATUM_Enter(sender As Object, e As EventArgs) Handles H_DATUM.Enter
        H_DATUM.ForeColor = FARBE_AKT_V
        H_DATUM.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Druckdatum.")
    End Sub

    Private Sub H_DATUM_KeyDown(sender As Object, e As KeyEventArgs) Handles H_DATUM.KeyDown
        ' Only Up, Down and Enter move focus. The other listed keys have empty cases and do
        ' nothing. On H_DATUM, Up keeps focus on the field itself.
        Select Case e.KeyValue
            Case Keys.Up
                Me.H_DATUM.Focus()
            Case Keys.Down
                Me.H_LDATUM.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                Me.H_LDATUM.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub H_DATUM_Leave(sender As Object, e As EventArgs) Handles H_DATUM.Leave
        H_DATUM.ForeColor = FARBE_ANZ_V
        H_DATUM.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ' Leaving any of the header fields clears ichbinzugange, which B_NEU sets while it works.
        ichbinzugange = False
    End Sub

    Private Sub H_LDATUM_Enter(sender As Object, e As EventArgs) Handles H_LDATUM.Enter
        H_LDATUM.ForeColor = FARBE_AKT_V
        H_LDATUM.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Leistungsdatum.")
    End Sub

    Private Sub H_LDATUM_KeyDown(sender As Object, e As KeyEventArgs) Handles H_LDATUM.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.H_DATUM.Focus()
            Case Keys.Down
                Me.H_UZEI.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                Me.H_UZEI.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub H_LDATUM_Leave(sender As Object, e As EventArgs) Handles H_LDATUM.Leave
        H_LDATUM.ForeColor = FARBE_ANZ_V
        H_LDATUM.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ichbinzugange = False
    End Sub

    Private Sub H_UZEI_Enter(sender As Object, e As EventArgs) Handles H_UZEI.Enter
        H_UZEI.ForeColor = FARBE_AKT_V
        H_UZEI.BackColor = FARBE_AKT_H
        iBS_SetStatusText("'Unser Zeichen' für den Ausdruck auf der Rechnung..., z.B. Fr/Ma.")
    End Sub

    Private Sub H_UZEI_KeyDown(sender As Object, e As KeyEventArgs) Handles H_UZEI.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                ' Up jumps straight to H_DATUM rather than to the field above.
                Me.H_DATUM.Focus()
            Case Keys.Down
                Me.SB_VT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                Me.SB_VT.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub H_UZEI_Leave(sender As Object, e As EventArgs) Handles H_UZEI.Leave
        H_UZEI.ForeColor = FARBE_ANZ_V
        H_UZEI.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ichbinzugange = False
    End Sub

    Private Sub SB_VT_Enter(sender As Object, e As EventArgs) Handles SB_VT.Enter
        SB_VT.ForeColor = FARBE_AKT_V
        SB_VT.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Anzahl der Ausgaben bzw. Verteiler")
    End Sub

    Private Sub SB_VT_KeyDown(sender As Object, e As KeyEventArgs) Handles SB_VT.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.H_DATUM.Focus()
            Case Keys.Down
                Me.CB_PDF.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                Me.CB_PDF.Focus()
            Case Keys.F16

        End Select
    End Sub

    Private Sub SB_VT_Leave(sender As Object, e As EventArgs) Handles SB_VT.Leave
        SB_VT.ForeColor = FARBE_ANZ_V
        SB_VT.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        ichbinzugange = False
    End Sub
    ''' <summary>
    ''' Checkboxes take the active background from BAR_Global. On Leave they get a fixed light grey
    ''' (240,240,240) rather than FARBE_ANZ_H.
    ''' </summary>
    Private Sub CB_PDF_Enter(sender As Object, e As EventArgs) Handles CB_PDF.Enter
        iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub CB_PDF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_PDF.KeyDown
        Select Case e.KeyValue
            ' Up has no target from the first checkbox.
            Case Keys.Up
            Case Keys.Down
                Me.CB_DRD.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                Me.CB_DRD.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub CB_PDF_Leave(sender As Object, e As EventArgs) Handles CB_PDF.Leave
        iBS_SetStatusText("")
        CB_PDF.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_DRD_Enter(sender As Object, e As EventArgs) Handles CB_DRD.Enter
        iBS_SetStatusText("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.")
        CB_DRD.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub CB_DRD_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRD.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.CB_PDF.Focus()
            Case Keys.Down
                Me.CB_VOR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                Me.CB_VOR.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub CB_DRD_Leave(sender As Object, e As EventArgs) Handles CB_DRD.Leave
        iBS_SetStatusText("")
        CB_DRD.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_DRW_Enter(sender As Object, e As EventArgs) Handles CB_DRW.Enter
        iBS_SetStatusText("Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben.")
        CB_DRW.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub CB_DRW_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRW.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.CB_DRD.Focus()
            Case Keys.Down
                Me.CB_VOR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                Me.CB_VOR.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub CB_DRW_Leave(sender As Object, e As EventArgs) Handles CB_DRW.Leave
        iBS_SetStatusText("")
        CB_DRW.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub CB_VOR_Enter(sender As Object, e As EventArgs) Handles CB_VOR.Enter
        iBS_SetStatusText("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.")
        CB_VOR.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub CB_VOR_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_VOR.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.CB_DRD.Focus()
            Case Keys.Down
                ' From CB_VOR, Down and Enter go on to CB_BA, and from CB_BA they go on to F8.
                Me.CB_BA.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                Me.CB_BA.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub CB_VOR_Leave(sender As Object, e As EventArgs) Handles CB_VOR.Leave
        iBS_SetStatusText("")
        CB_VOR.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    Private Sub CB_BA_Enter(sender As Object, e As EventArgs) Handles CB_BA.Enter
            ' The status hint shows the BAUAKTE value in the text.
            iBS_SetStatusText("Aktiviert: Die PDF Datei wird in der Bauakte: " & BAUAKTE & "gespeichert.")

        CB_BA.BackColor = BAR_Global.FARBE_AKT_H
    End Sub

    Private Sub CB_BA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.CB_VOR.Focus()
            Case Keys.Down
                Me.F8.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                Me.F8.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub CB_BA_Leave(sender As Object, e As EventArgs) Handles CB_BA.Leave
        iBS_SetStatusText("")
        CB_BA.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Live search while typing. The special values "monat" and "neue" never start it, and
    ''' SUEIN_AKTIV switches it off. SUEIN_AB is the minimum length: with SUEIN_AB = 3, "ab" does
    ''' nothing and "abc" searches.
    ''' </summary>
    Private Sub SUEIN_TextChanged(sender As Object, e As EventArgs) Handles SUEIN.TextChanged
        If SUEIN.Value = "monat" Then Exit Sub
        If SUEIN.Value = "neue" Then Exit Sub

        If SUEIN_AKTIV = False Then Exit Sub

        Dim Laenge As Integer
        Laenge = SUEIN.TextLength
        If SUEIN_AB > Laenge Then Exit Sub
        B_SUCH.PerformClick()
        ' The search can take focus away, so focus and the caret go back to the end of the text so
        ' typing continues.
        SUEIN.Focus()
        SUEIN.SelectionStart = SUEIN.TextLength
    End Sub

    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter

        ' Both branches force lower case. Only the background shows whether live search is on.
        If SUEIN_AKTIV = True Then
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.Wheat
            SUEIN.CharacterCasing = CharacterCasing.Lower
        Else
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.WhiteSmoke
            SUEIN.CharacterCasing = CharacterCasing.Lower
        End If
    End Sub

    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown

        ' Ignored while B_NEU is reloading the list.
        If StartMerker Then Exit Sub

        Select Case e.KeyValue
            ' Up and Down leave without any action. Enter runs the search explicitly.
            Case Keys.Up
                Exit Sub
            Case Keys.Down
                Exit Sub
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Enter
                Me.B_SUCH.PerformClick()
                Exit Sub
            Case Keys.End
        End Select

    End Sub

    Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave
        ' Leaving the search box always hands focus to the search button.
        Me.B_SUCH.Focus()
    End Sub

    Private Sub B_SUCH_Click(sender As Object, e As EventArgs) Handles B_SUCH.Click

        ' While StartMerker is set, this click neither records a term nor reloads.
        If StartMerker Then Exit Sub
        Dim Such As String = SUEIN.Value
        Dim istEnthalten As Boolean = False
        ' The term is added to the dropdown history only if no item matches it exactly (ordinal
        ' string comparison). An empty term is added once like any other.
        For i As Integer = 0 To SUEIN.Items.Count - 1
            If SUEIN.Items.All(i).ToString = Such Then
                istEnthalten = True
                Exit For
            End If
        Next
        If istEnthalten = False Then
            SUEIN.Items.Add(Such)
        End If
        ' L_RK_LIST loads the grid for the current SUEIN value.
        L_RK_LIST()

    End Sub

    Private Sub RNR_VON_Enter(sender As Object, e As EventArgs) Handles RNR_VON.Enter
        RNR_VON.ForeColor = FARBE_AKT_V
        RNR_VON.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Ab dieser Rechnungsnummer wird gedruckt.")
    End Sub


    Private Sub RNR_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles RNR_VON.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.SUEIN.Focus()
            Case Keys.Down
                Me.RNR_BIS.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                Me.RNR_BIS.Focus()
            Case Keys.F16


        End Select
    End Sub

    Private Sub RNR_VON_Leave(sender As Object, e As EventArgs) Handles RNR_VON.Leave
        RNR_VON.ForeColor = FARBE_ANZ_V
        RNR_VON.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    Private Sub RNR_BIS_Enter(sender As Object, e As EventArgs) Handles RNR_BIS.Enter
        RNR_BIS.ForeColor = FARBE_AKT_V
        RNR_BIS.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Bis zu dieser Rechnungsnummer wird gedruckt.")
    End Sub

    Private Sub RNR_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles RNR_BIS.KeyDown
        Select Case e.KeyValue
            Case Keys.Up
                Me.RNR_VON.Focus()
            Case Keys.Down
                Me.CB_PDF.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter
                Me.CB_PDF.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub RNR_BIS_Leave(sender As Object, e As EventArgs) Handles RNR_BIS.Leave
        RNR_BIS.ForeColor = FARBE_ANZ_V
        RNR_BIS.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    Private Sub B_NEU_Click(sender As Object, e As EventArgs) Handles B_NEU.Click
        If StartMerker Then Exit Sub

        Dim Anzahl As Integer = 0
        ichbinzugange = True

        ' Set before the guard. TextChanged ignores "neue" anyway, so this assignment starts no
        ' live search.
        SUEIN.Value = "neue"

        ' StartMerker is held True only for the duration of L_RK_LIST, so KeyDown and B_SUCH_Click
        ' on the search box do nothing while the list loads.
        StartMerker = True
        L_RK_LIST()
        StartMerker = False

        ' A negative DollarStatus after L_RK_LIST is reported as "no new invoices". The search
        ' term is then emptied, the unfiltered search runs again, and the grid gets focus.
        If DollarStatus < 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine neuen Rechnungen gefunden!")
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
            DollarStatus = 0
            ASK()
            SUEIN.Value = ""
            B_SUCH.PerformClick()
            RKANZ.Focus()
        Else
            Try
                ' Only when the grid holds exactly one row are the dates copied from the first row
                ' of dtKABRKO. "And" evaluates both sides, so Rows(0) is read even for other
                ' counts. The empty Catch swallows that error, and also any date conversion error.
                If RKANZ.Rows.Count = 1 And dtKABRKO.Rows(0)!RDATUM.ToString <> "" Then H_DATUM.Value = GL.GLModule.iBSDate(dtKABRKO.Rows(0)!RDATUM)
            Catch ex As Exception
            End Try
            Try
                If RKANZ.Rows.Count = 1 And dtKABRKO.Rows(0)!LDATUM.ToString <> "" Then
                    H_LDATUM.Value = GL.GLModule.iBSDate(dtKABRKO.Rows(0)!LDATUM)
                    ' "Unser Zeichen" is filled only together with the service date, when LDATUM
                    ' is not empty.
                    H_UZEI.Value = dtKABRKO.Rows(0)!UNSER_ZEICHEN
                End If
            Catch ex As Exception
            End Try

            ' Rows with KZ__ = "N" are selected and shown in bold, and all others are unselected
            ' and shown in normal weight. The count goes into the caption: for example, 3 such
            ' rows give "Alle Neuen [3]".
            For Each row As UltraGridRow In RKANZ.Rows
                If row.Cells("KZ__").Value = "N" Then
                    row.Selected = True
                    row.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    Anzahl = Anzahl + 1
                Else
                    row.Selected = False
                    row.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                End If
            Next
            B_NEU.Text = "Alle Neuen [" & Anzahl & "]"
            ' Cleared only on this branch. When no new invoices were found, the flag stays True
            ' until a field's Leave handler resets it.
            ichbinzugange = False
        End If

    End Sub

End Class
