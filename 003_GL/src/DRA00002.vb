' Shows a text print file as a paged preview and prints it. On load, LadenDruckDatei reads the
' file into dtSEITEN (one row per page, with the raw text and a copy without style codes) and
' records the longest line and the largest line count of any page. Every later change goes through
' SeiteAnzeigen, which hands pdocVS to the preview control again so that pdocVS_PrintPage draws
' the page. PrintPage then picks the largest Courier New size that fits and draws the page with
' its stripes, frame, search highlights and styled characters. The print handlers set AktDrucken
' and AktDruckenSeite before calling Print, and PrintPage uses them to step through the pages and
' to set HasMorePages.
Option Explicit On

Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Partial Public Class DRA00002
    ''' <summary>
    ''' Path of the text file to show. It must be set before the form loads, because Load uses it as
    ''' the window title and LadenDruckDatei opens it.
    ''' </summary>
    Public EinPfadXMLDruck As String
    Private WithEvents pdocVS As New Infragistics.Win.Printing.UltraPrintDocument
    Dim PGM_StandardDrucker As String
    Dim PGM_DefaultPageSettings As Drawing.Printing.PageSettings
    ''' <summary>
    ''' True only during a real print job: PrintPage then takes its page from AktDruckenSeite
    ''' instead of uneSEITE and may request further pages. SeiteAnzeigen resets it to False.
    ''' </summary>
    Dim AktDrucken As Boolean = False
    ''' <summary>
    ''' Number of the last page printed. The print handlers set it to one less than the first page
    ''' wanted, and PrintPage adds one before it reads the row.
    ''' </summary>
    Dim AktDruckenSeite As Integer
    ''' <summary>
    ''' One row per page with columns SEITE (raw text with style codes) and SEITE_PUR (codes
    ''' removed). Each line in both columns ends with Chr(13).
    ''' </summary>
    Dim dtSEITEN As New DataTable
    ''' <summary>
    ''' Largest number of lines on any single page. FontOK checks it against the page height.
    ''' </summary>
    Dim AnzahlZeilen As Integer
    ''' <summary>
    ''' Length of the longest line in the whole file after the style codes are removed. FontOK
    ''' checks it against the page width.
    ''' </summary>
    Dim LaengsteZeile As Integer

    ''' <summary>
    ''' A Chr(25) followed by one of the characters below switches the font style for the rest of
    ''' the line. Both characters are dropped from SEITE_PUR and are never drawn.
    ''' </summary>
    Const Frm_Chr25 As String = Chr(25)
    Const Frm_F As String = "@"
    Const Frm_U As String = "("
    Const Frm_K As String = "0"
    Const Frm_UF As String = "H"
    Const Frm_UK As String = "8"
    Const Frm_FK As String = "P"
    Const Frm_UFK As String = "X"

    Dim Frm_SPNR As Integer
    Dim Frm_Pfad As String
    Dim Frm_X As Single
    Dim Frm_Y As Single
    Dim Frm_MitRahmen As Boolean = True
    Dim Frm_MitLinien As Boolean = True

    ''' <summary>
    ''' Each font size is paired with the horizontal step per character that the drawing and fit
    ''' code use for that size.
    ''' </summary>
    Dim FontGroesse6K0 As Single = 6.0 : Dim ZBreite6K0 As Single = 5.149
    Dim FontGroesse6K5 As Single = 6.5 : Dim ZBreite6K5 As Single = 5.577
    Dim FontGroesse7K0 As Single = 7.0 : Dim ZBreite7K0 As Single = 6.009
    Dim FontGroesse7K5 As Single = 7.5 : Dim ZBreite7K5 As Single = 6.435
    Dim FontGroesse8K0 As Single = 8.0 : Dim ZBreite8K0 As Single = 6.865
    Dim FontGroesse8K5 As Single = 8.5 : Dim ZBreite8K5 As Single = 7.301
    Dim FontGroesse9K0 As Single = 9.0 : Dim ZBreite9K0 As Single = 7.726
    Dim FontGroesse9K5 As Single = 9.5 : Dim ZBreite9K5 As Single = 8.158
    Dim FontGroesse10K0 As Single = 10.0 : Dim ZBreite10K0 As Single = 8.586
    Dim FontGroesse10K5 As Single = 10.5 : Dim ZBreite10K5 As Single = 9.015
    Dim FontGroesse11K0 As Single = 11.0 : Dim ZBreite11K0 As Single = 9.442
    Dim FontGroesse11K5 As Single = 11.5 : Dim ZBreite11K5 As Single = 9.875
    Dim FontGroesse12K0 As Single = 12.0 : Dim ZBreite12K0 As Single = 10.303
    Dim FontGroesse14K0 As Single = 14.0 : Dim ZBreite14K0 As Single = 12.018

    ''' <summary>
    ''' False makes the next PrintPage choose the font size again and rebuild the fonts.
    ''' SeiteAnzeigen clears it.
    ''' </summary>
    Dim FontErmittelt As Boolean = False
    Dim ZBreite As Single = 0.0
    Dim FontGroesse As Single

    ''' <summary>
    ''' One font per style combination, all at the chosen size. They are recreated and the old ones
    ''' disposed each time the size is chosen.
    ''' </summary>
    Dim my_Font As Font = Nothing
    Dim my_FontF As Font = Nothing
    Dim my_FontU As Font = Nothing
    Dim my_FontK As Font = Nothing
    Dim my_FontUF As Font = Nothing
    Dim my_FontUK As Font = Nothing
    Dim my_FontFK As Font = Nothing
    Dim my_FontUFK As Font = Nothing
    Dim my_FontNext As Font = Nothing

    ''' <summary>
    ''' While True, ucboZoom_ValueChanged does nothing. It starts True so that filling the zoom list
    ''' during Load does not apply a zoom, and the zoom buttons set it while they write the text.
    ''' </summary>
    Dim KeineEvents As Boolean = True

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' F1 is passed on to the base handling unchanged.
        If keyData = Keys.F1 Then
            Return MyBase.ProcessDialogKey(keyData)
        End If

        If keyData = Keys.F7 Then
            Me.btnEnde.PerformClick()
            Return True
        End If

        ' seite zurück
        If keyData = Keys.Prior Then
            ' Page Up and Page Down move one page within 1..MaxValue. Changing uneSEITE.Value also
            ' runs its ValueChanged handler, which renders the page as well.
            If CInt(uneSEITE.Value) > 1 Then
                uneSEITE.Value = CInt(uneSEITE.Value) - 1
                SeiteAnzeigen()
            End If
            Return True
        End If

        ' seite vor
        If keyData = Keys.Next Then
            If CInt(uneSEITE.Value) < CInt(uneSEITE.MaxValue) Then
                uneSEITE.Value = CInt(uneSEITE.Value) + 1
                SeiteAnzeigen()
            End If
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Returns True when the size named by ue_FontGroesse fits both the longest line and the
    ''' tallest page. Example: 100 characters at 14K0 need 100 * 12.018 = 1201.8, which fails on a
    ''' margin width of 709, while 8K0 needs 686.5 and passes the width test. An unknown name falls
    ''' back to the 6K0 values.
    ''' </summary>
    Private Function FontOK(ByVal ue_FontGroesse As String, ByVal ue_e As System.Drawing.Printing.PrintPageEventArgs) As Boolean
        Dim W_FontGroesse As Single
        Dim W_ZBreite As Single
        Select Case ue_FontGroesse
            Case "6K5"
                W_FontGroesse = FontGroesse6K5 : W_ZBreite = ZBreite6K5
            Case "7K0"
                W_FontGroesse = FontGroesse7K0 : W_ZBreite = ZBreite7K0
            Case "7K5"
                W_FontGroesse = FontGroesse7K5 : W_ZBreite = ZBreite7K5
            Case "8K0"
                W_FontGroesse = FontGroesse8K0 : W_ZBreite = ZBreite8K0
            Case "8K5"
                W_FontGroesse = FontGroesse8K5 : W_ZBreite = ZBreite8K5
            Case "9K0"
                W_FontGroesse = FontGroesse9K0 : W_ZBreite = ZBreite9K0
            Case "9K5"
                W_FontGroesse = FontGroesse9K5 : W_ZBreite = ZBreite9K5
            Case "10K0"
                W_FontGroesse = FontGroesse10K0 : W_ZBreite = ZBreite10K0
            Case "10K5"
                W_FontGroesse = FontGroesse10K5 : W_ZBreite = ZBreite10K5
            Case "11K0"
                W_FontGroesse = FontGroesse11K0 : W_ZBreite = ZBreite11K0
            Case "11K5"
                W_FontGroesse = FontGroesse11K5 : W_ZBreite = ZBreite11K5
            Case "12K0"
                W_FontGroesse = FontGroesse12K0 : W_ZBreite = ZBreite12K0
            Case "14K0"
                W_FontGroesse = FontGroesse14K0 : W_ZBreite = ZBreite14K0
            Case Else
                W_FontGroesse = FontGroesse6K0 : W_ZBreite = ZBreite6K0
        End Select

        If LaengsteZeile * W_ZBreite >= ue_e.MarginBounds.Width Then
            Return False
        End If

        ' The line height depends on the target Graphics, so a temporary font is created only to
        ' measure it and is then disposed.
        Dim my_Font As Font = New Font("Courier New", W_FontGroesse, FontStyle.Regular)
        Dim my_FontZeilenhoehe As Single = my_Font.GetHeight(ue_e.Graphics)
        my_Font.Dispose()
        ' Fix gives the number of whole lines that fit in the margin height. A page with more
        ' lines than that rejects this size.
        If AnzahlZeilen > Fix(ue_e.MarginBounds.Height / my_FontZeilenhoehe) Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Page bounds in printing events are in hundredths of an inch, and one hundredth is 0.254 mm.
    ''' Example: 827 gives 210.058, rounded to 210.
    ''' </summary>
    Private Function InMM(ByVal ue_Wert As Integer) As String
        Dim rval As Double
        rval = ue_Wert * 0.254
        rval = Math.Round(rval, 0, MidpointRounding.AwayFromZero)
        Return CInt(rval).ToString
    End Function


    Private Sub LadenDruckDatei()
        Dim w_StReader As System.IO.StreamReader
        Dim w_Zeile As String
        Dim Zeile_Seite As Integer = 0
        Dim rowSEITEN As DataRow


        Me.Cursor = Cursors.WaitCursor

        ' Rows are cleared but the columns stay. The columns are added once in Load, before the
        ' first call.
        dtSEITEN.Rows.Clear()

        ' Encoding.Default reads the file in the system's ANSI code page.
        w_StReader = New System.IO.StreamReader(EinPfadXMLDruck, System.Text.Encoding.Default)

        ' A first page row exists before any line is read, so text before the first marker goes to
        ' page 1. A file that starts with a marker therefore begins with an empty page.
        rowSEITEN = dtSEITEN.NewRow
        dtSEITEN.Rows.Add(rowSEITEN)

        AnzahlZeilen = 0
        LaengsteZeile = 0
        Do
            w_Zeile = w_StReader.ReadLine
            If w_Zeile Is Nothing Then Exit Do
            ' A line whose trimmed text is "µ" followed by "SEITE" (any case) closes the current
            ' page and opens a new row. The marker line itself is not stored. Before the counter
            ' is reset, the finished page's line count is folded into AnzahlZeilen.
            If Mid(w_Zeile.Trim, 1, 1) = "µ" AndAlso Mid(w_Zeile.Trim.ToUpper, 2) = "SEITE" Then
                rowSEITEN = dtSEITEN.NewRow
                dtSEITEN.Rows.Add(rowSEITEN)
                If AnzahlZeilen < Zeile_Seite Then AnzahlZeilen = Zeile_Seite
                Zeile_Seite = 0
            Else
                ' A new row's fields are DBNull, and ToString turns them into an empty string, so
                ' the first append starts from nothing.
                rowSEITEN("SEITE") = rowSEITEN("SEITE").ToString & w_Zeile & Chr(13)
                w_Zeile = w_Zeile.Replace(Frm_Chr25 & Frm_F, "")
                w_Zeile = w_Zeile.Replace(Frm_Chr25 & Frm_U, "")
                w_Zeile = w_Zeile.Replace(Frm_Chr25 & Frm_K, "")
                w_Zeile = w_Zeile.Replace(Frm_Chr25 & Frm_UF, "")
                w_Zeile = w_Zeile.Replace(Frm_Chr25 & Frm_UK, "")
                w_Zeile = w_Zeile.Replace(Frm_Chr25 & Frm_FK, "")
                w_Zeile = w_Zeile.Replace(Frm_Chr25 & Frm_UFK, "")
                rowSEITEN("SEITE_PUR") = rowSEITEN("SEITE_PUR").ToString & w_Zeile & Chr(13)

                Zeile_Seite += 1

                ' The width is measured after the codes are removed, because codes take no space
                ' when drawn.
                If w_Zeile.Length > LaengsteZeile Then LaengsteZeile = w_Zeile.Length
            End If
        Loop
        w_StReader.Close()
        ' The last page has no closing marker, so its line count is folded in here.
        If AnzahlZeilen < Zeile_Seite Then AnzahlZeilen = Zeile_Seite

        If dtSEITEN.Rows.Count > 0 Then
            Me.uneSEITE.MinValue = 1
            Me.uneSEITE.MaxValue = dtSEITEN.Rows.Count
            Me.uneSEITE.Value = 1
        Else
            Me.uneSEITE.MinValue = 0
            Me.uneSEITE.MaxValue = 0
            Me.uneSEITE.Value = 0
        End If
        Dim x As EditorButton
        ' The "MAX" editor button shows the page total, for example "von 12".
        x = CType(uneSEITE.ButtonsRight.Item("MAX"), EditorButton)
        x.Text = "von " & uneSEITE.MaxValue.ToString

        SeiteAnzeigen()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Single entry point for redrawing. It leaves print mode, forces the font size to be chosen
    ''' again and hands pdocVS to the preview control once more, so the preview renders it through
    ''' pdocVS_PrintPage. In preview mode HasMorePages stays False, so the preview holds exactly the
    ''' page selected in uneSEITE.
    ''' </summary>
    Private Sub SeiteAnzeigen()
        AktDrucken = False
        FontErmittelt = False
        Me.ppcSPNR.Document = Nothing
        Me.ppcSPNR.Document = pdocVS
        Me.ppcSPNR.UseAntiAlias = False

    End Sub

    ''' <summary>
    ''' Same page stepping as ProcessDialogKey, for key events that reach the form. Handled marks
    ''' the key as used.
    ''' </summary>
    Private Sub DRA00002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Seite zurück
        If e.KeyData = Keys.Prior Then
            If CInt(uneSEITE.Value) > 1 Then
                uneSEITE.Value = CInt(uneSEITE.Value) - 1
                SeiteAnzeigen()
            End If
            e.Handled = True
        ElseIf e.KeyData = Keys.Next Then    ' Seite vor
            If CInt(uneSEITE.Value) < CInt(uneSEITE.MaxValue) Then
                uneSEITE.Value = CInt(uneSEITE.Value) + 1
                SeiteAnzeigen()
            End If
            e.Handled = True
        End If

    End Sub

    Private Sub DRA00002_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Me.Text = EinPfadXMLDruck
        Me.Top = 40
        Me.Left = 40
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height - 80
        Me.Width = Screen.PrimaryScreen.WorkingArea.Width - 80

        ' Loads the saved frame and line settings. When the Checked values change, the
        ' CheckedChanged handlers copy them into Frm_MitRahmen and Frm_MitLinien.
        Dim clsParameter As New clsParameterDRA00001
        clsParameter.Lesen()
        chkRahmen.Checked = clsParameter.Rahmen
        chkLinien.Checked = clsParameter.Linien

        ' The columns must exist before LadenDruckDatei writes SEITE and SEITE_PUR.
        dtSEITEN.Columns.Add("SEITE", GetType(String))
        dtSEITEN.Columns.Add("SEITE_PUR", GetType(String))
        LadenDruckDatei()

        ' The printer name is kept for the right-click quick print, which sends the job there
        ' without a dialog.
        PGM_StandardDrucker = pdocVS.PrinterSettings.PrinterName

        pdocVS.DefaultPageSettings.Margins.Left = 59
        pdocVS.DefaultPageSettings.Margins.Right = 59
        pdocVS.DefaultPageSettings.Margins.Top = 59
        pdocVS.DefaultPageSettings.Margins.Bottom = 59
        PGM_DefaultPageSettings = pdocVS.DefaultPageSettings

        ' The zoom list holds percentages plus three named modes. The validating and value-changed
        ' handlers read these texts.
        Dim dt As New DataTable
        dt.Columns.Add("ZOOM", GetType(String))
        dt.Rows.Add(New Object() {"500"})
        dt.Rows.Add(New Object() {"200"})
        dt.Rows.Add(New Object() {"100"})
        dt.Rows.Add(New Object() {"75"})
        dt.Rows.Add(New Object() {"50"})
        dt.Rows.Add(New Object() {"25"})
        dt.Rows.Add(New Object() {"10"})
        dt.Rows.Add(New Object() {"Ganze Seite"})
        dt.Rows.Add(New Object() {"Seitenbreite"})
        dt.Rows.Add(New Object() {"Textbreite"})
        ucboZoom.DataSource = dt
        ucboZoom.ValueMember = "ZOOM"
        ucboZoom.Value = "100"

        ' From here on, zoom changes made by the user are applied.
        KeineEvents = False

    End Sub
    Private Sub pdocVS_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles pdocVS.PrintPage
        Dim Frm_DruckZeilen As Single = 0     ' Zeilen pro Bildschirmseite
        Dim rowSEITE As DataRow
        Dim w_SEITE As String
        Dim w_Zeile As String()
        Dim sTmp As String
        Dim w_rowLeer As Single
        Dim w_Position1 As Integer
        Dim w_Cnt2 As Integer
        Dim sFind As String

        ' Printing pre-increments the page counter. Example: FromPage 3 sets AktDruckenSeite to 2,
        ' this call raises it to 3 and reads row 2, which is page 3. The preview always reads the
        ' row of the page shown in uneSEITE.
        If AktDrucken Then
            AktDruckenSeite += 1
            rowSEITE = dtSEITEN.Rows(AktDruckenSeite - 1)
        Else
            rowSEITE = dtSEITEN.Rows(CInt(uneSEITE.Value) - 1)
        End If

        ' The stripped text is drawn when cbPUR is checked, so the style codes have no effect.
        If cbPUR.Checked Then
            w_SEITE = rowSEITE("SEITE_PUR").ToString
        Else
            w_SEITE = rowSEITE("SEITE").ToString
        End If

        w_rowLeer = 0.0

        ' Runs once after each SeiteAnzeigen. The print buttons do not clear FontErmittelt, so a
        ' print job reuses the size chosen for the last preview render.
        If Not FontErmittelt Then
            lblEinstellungen.Text = "Format: " & e.PageSettings.PaperSize.Kind.ToString

            If e.PageSettings.Landscape Then
                lblEinstellungen.Text &= " (Querformat)"
            Else
                lblEinstellungen.Text &= " (Hochformat)"
            End If
            lblEinstellungen.Text &= vbCrLf
            lblEinstellungen.Text &= "Seitengröße: " & InMM(e.PageBounds.Width) & " x " & InMM(e.PageBounds.Height) & " mm" &
                                      vbCrLf & "bedruckbar: " & InMM(e.MarginBounds.Width) & " x " & InMM(e.MarginBounds.Height) & " mm"
            ' DoEvents lets the label repaint with the paper details while rendering goes on.
            Application.DoEvents()
            FontErmittelt = True

            ' Tries the sizes from largest to smallest, and the first that FontOK accepts wins.
            ' 6K0 is the last resort and is not checked. All pages share one size, because FontOK
            ' tests the whole file's longest line and largest page.
            If FontOK("14K0", e) Then
                FontGroesse = FontGroesse14K0 : ZBreite = ZBreite14K0
            ElseIf FontOK("12K0", e) Then
                FontGroesse = FontGroesse12K0 : ZBreite = ZBreite12K0
            ElseIf FontOK("11K5", e) Then
                FontGroesse = FontGroesse11K5 : ZBreite = ZBreite11K5
            ElseIf FontOK("11K0", e) Then
                FontGroesse = FontGroesse11K0 : ZBreite = ZBreite11K0
            ElseIf FontOK("10K5", e) Then
                FontGroesse = FontGroesse10K5 : ZBreite = ZBreite10K5
            ElseIf FontOK("10K0", e) Then
                FontGroesse = FontGroesse10K0 : ZBreite = ZBreite10K0
            ElseIf FontOK("9K5", e) Then
                FontGroesse = FontGroesse9K5 : ZBreite = ZBreite9K5
            ElseIf FontOK("9K0", e) Then
                FontGroesse = FontGroesse9K0 : ZBreite = ZBreite9K0
            ElseIf FontOK("8K5", e) Then
                FontGroesse = FontGroesse8K5 : ZBreite = ZBreite8K5
            ElseIf FontOK("8K0", e) Then
                FontGroesse = FontGroesse8K0 : ZBreite = ZBreite8K0
            ElseIf FontOK("7K5", e) Then
                FontGroesse = FontGroesse7K5 : ZBreite = ZBreite7K5
            ElseIf FontOK("7K0", e) Then
                FontGroesse = FontGroesse7K0 : ZBreite = ZBreite7K0
            ElseIf FontOK("6K5", e) Then
                FontGroesse = FontGroesse6K5 : ZBreite = ZBreite6K5
            Else
                FontGroesse = FontGroesse6K0 : ZBreite = ZBreite6K0
            End If

            If my_Font IsNot Nothing Then my_Font.Dispose()
            If my_FontF IsNot Nothing Then my_FontF.Dispose()
            If my_FontU IsNot Nothing Then my_FontU.Dispose()
            If my_FontK IsNot Nothing Then my_FontK.Dispose()
            If my_FontUF IsNot Nothing Then my_FontUF.Dispose()
            If my_FontUK IsNot Nothing Then my_FontUK.Dispose()
            If my_FontFK IsNot Nothing Then my_FontFK.Dispose()
            If my_FontUFK IsNot Nothing Then my_FontUFK.Dispose()
            my_Font = New Font("Courier New", CSng(FontGroesse), FontStyle.Regular)
            my_FontF = New Font("Courier New", CSng(FontGroesse), FontStyle.Bold)
            my_FontU = New Font("Courier New", CSng(FontGroesse), FontStyle.Underline)
            my_FontK = New Font("Courier New", CSng(FontGroesse), FontStyle.Italic)
            my_FontUF = New Font("Courier New", CSng(FontGroesse), FontStyle.Bold Or FontStyle.Underline)
            my_FontUK = New Font("Courier New", CSng(FontGroesse), FontStyle.Italic Or FontStyle.Underline)
            my_FontFK = New Font("Courier New", CSng(FontGroesse), FontStyle.Bold Or FontStyle.Italic)
            my_FontUFK = New Font("Courier New", CSng(FontGroesse), FontStyle.Bold Or FontStyle.Italic Or FontStyle.Underline)
        End If

        ' Frm_DruckZeilen is the number of whole lines the margin height can hold. The stripe loop
        ' uses it so the stripes fill the area even on short pages.
        If w_rowLeer = 0 Then
            w_rowLeer = my_Font.GetHeight(e.Graphics)
            Frm_DruckZeilen = Fix(e.MarginBounds.Height / w_rowLeer)
        End If

        Frm_X = e.MarginBounds.Left
        Frm_Y = e.MarginBounds.Top

        Dim Frm_ZEILEN As Integer = 0
        Dim Frm_FINDCNT As Integer = 0

        If Frm_MitLinien Then
            Frm_ZEILEN = 0
            Do While Frm_ZEILEN < Frm_DruckZeilen
                ' Every odd line gets a Gainsboro band one line high across the margin width.
                If (Frm_ZEILEN Mod 2) = 1 Then
                    Frm_X = e.MarginBounds.Left
                    Frm_Y = e.MarginBounds.Top + (Frm_ZEILEN * my_Font.GetHeight(e.Graphics))
                    e.Graphics.FillRectangle(Brushes.Gainsboro, Frm_X, Frm_Y, CSng(e.MarginBounds.Width), w_rowLeer)
                End If
                Frm_ZEILEN += 1
            Loop
        End If

        ' Rahmen zeichnen
        If Frm_MitRahmen Then
            e.Graphics.DrawRectangle(Pens.Black, e.MarginBounds)
        End If

        Frm_X = e.MarginBounds.Left
        Frm_Y = e.MarginBounds.Top

        Frm_ZEILEN = 0

        ' Each stored line ends with Chr(13), so Split leaves an empty last element, and the loop
        ' stops one element early to skip it.
        w_Zeile = w_SEITE.Split(vbCr.ToCharArray)
        Do While Frm_ZEILEN < (w_Zeile.Length - 1)
            Frm_X = e.MarginBounds.Left
            Frm_Y = e.MarginBounds.Top + (Frm_ZEILEN * my_Font.GetHeight(e.Graphics))

            ' The search runs on the line with the codes removed and in upper case, so the match
            ' column is the drawn character column. A box is filled for each match before the text
            ' is drawn over it.
            If Trim(txtSuchen.Text) <> "" Then
                sTmp = w_Zeile(Frm_ZEILEN)
                sTmp = sTmp.Replace(Frm_Chr25 & Frm_F, "")
                sTmp = sTmp.Replace(Frm_Chr25 & Frm_U, "")
                sTmp = sTmp.Replace(Frm_Chr25 & Frm_K, "")
                sTmp = sTmp.Replace(Frm_Chr25 & Frm_UF, "")
                sTmp = sTmp.Replace(Frm_Chr25 & Frm_UK, "")
                sTmp = sTmp.Replace(Frm_Chr25 & Frm_FK, "")
                sTmp = sTmp.Replace(Frm_Chr25 & Frm_UFK, "")
                If Trim(sTmp) <> "" Then
                    sTmp = UCase(sTmp)
                    sFind = UCase(txtSuchen.Text)
                    w_Cnt2 = 1
                    Do While w_Cnt2 > 0
                        ' InStr returns the 1-based match position. Example: with "ABC" at
                        ' position 5 and ZBreite 6.865, the box starts 27.46 right of the margin
                        ' and is 20.595 wide, and the next search starts at 8, so matches never
                        ' overlap.
                        w_Cnt2 = InStr(w_Cnt2, sTmp, sFind)
                        If w_Cnt2 > 0 Then
                            Frm_FINDCNT = Frm_FINDCNT + 1
                            e.Graphics.FillRectangle(Brushes.Gold, CSng(((w_Cnt2 - 1) * ZBreite) + e.MarginBounds.Left), CSng(Frm_Y), CSng(sFind.Length * ZBreite), w_rowLeer)
                            w_Cnt2 = w_Cnt2 + sFind.Length     'nächsten Suchbereich ermitteln
                        End If
                    Loop
                End If
            End If


            ' Diese Zeile mit Fettschrift?
            If InStr(w_Zeile(Frm_ZEILEN), Frm_Chr25, CompareMethod.Binary) > 0 Then
                ' Styled lines are drawn one character at a time, each ZBreite to the right of the
                ' last. Each line starts in the regular font, so a style never carries into the
                ' next line.
                my_FontNext = my_Font   ' Fontwechsel möglich
                For w_Position1 = 0 To w_Zeile(Frm_ZEILEN).Length - 1
                    ' Consumes each Chr(25) and the character after it, choosing the font for what
                    ' follows. An unknown code character selects the regular font. Consecutive
                    ' codes are handled by repeating the loop.
                    Do While w_Position1 < w_Zeile(Frm_ZEILEN).Length - 1 AndAlso w_Zeile(Frm_ZEILEN)(w_Position1).ToString = Frm_Chr25
                        w_Position1 += 1
                        Select Case w_Zeile(Frm_ZEILEN)(w_Position1).ToString
                            Case Frm_F
                                my_FontNext = my_FontF
                            Case Frm_U
                                my_FontNext = my_FontU
                            Case Frm_K
                                my_FontNext = my_FontK
                            Case Frm_UF
                                my_FontNext = my_FontUF
                            Case Frm_UK
                                my_FontNext = my_FontUK
                            Case Frm_FK
                                my_FontNext = my_FontFK
                            Case Frm_UFK
                                my_FontNext = my_FontUFK
                            Case Else
                                my_FontNext = my_Font
                        End Select
                        w_Position1 += 1
                    Loop
                    ' Codes at the very end of the line leave nothing to draw.
                    If w_Position1 > w_Zeile(Frm_ZEILEN).Length - 1 Then Exit For
                    e.Graphics.DrawString(w_Zeile(Frm_ZEILEN)(w_Position1).ToString, my_FontNext, Brushes.Black, CSng(Frm_X), CSng(Frm_Y))
                    Frm_X = Frm_X + ZBreite
                Next w_Position1
            Else
                ' Lines without codes are drawn in one call. Search boxes line up with the text
                ' only as far as ZBreite matches the real width of the Courier New characters.
                e.Graphics.DrawString(w_Zeile(Frm_ZEILEN), my_Font, Brushes.Black, CSng(Frm_X), CSng(Frm_Y))
            End If

            Frm_ZEILEN += 1
        Loop
        ' A page range continues while the counter is below both ToPage and the page count.
        ' Example: from 3 to 5 prints 3, 4 and 5. CurrentPage prints one page, and AllPages runs
        ' to the last row.
        If AktDrucken AndAlso
           Me.ppcSPNR.Document.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.SomePages AndAlso
           AktDruckenSeite < Me.ppcSPNR.Document.PrinterSettings.ToPage AndAlso
           AktDruckenSeite < dtSEITEN.Rows.Count Then
            e.HasMorePages = True
        ElseIf AktDrucken AndAlso
           Me.ppcSPNR.Document.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.CurrentPage Then
        ElseIf AktDrucken AndAlso
               Me.ppcSPNR.Document.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.AllPages AndAlso
               AktDruckenSeite < dtSEITEN.Rows.Count Then
            e.HasMorePages = True
        End If

    End Sub


    ''' <summary>
    ''' MINUS and PLUS step one page within range. MAX only sets the value and relies on the
    ''' ValueChanged handler to redraw.
    ''' </summary>
    Private Sub uneSEITE_EditorButtonClick(sender As Object, e As EditorButtonEventArgs) Handles uneSEITE.EditorButtonClick
        If e.Button.Key.ToString = "MINUS" Then
            ' seite zurück
            If CInt(uneSEITE.Value) > 1 Then
                uneSEITE.Value = CInt(uneSEITE.Value) - 1
                SeiteAnzeigen()
            End If
        ElseIf e.Button.Key.ToString = "PLUS" Then
            ' seite vor
            If CInt(uneSEITE.Value) < CInt(uneSEITE.MaxValue) Then
                uneSEITE.Value = CInt(uneSEITE.Value) + 1
                SeiteAnzeigen()
            End If
        ElseIf e.Button.Key.ToString = "MAX" Then
            ' letzte seite
            uneSEITE.Value = dtSEITEN.Rows.Count
        End If

    End Sub

    Private Sub cbPUR_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbPUR.CheckedChanged
        SeiteAnzeigen()
    End Sub

    ''' <summary>
    ''' The dialog edits the page settings of the previewed document.
    ''' </summary>
    Private Sub btnPageSetup_Click(sender As System.Object, e As System.EventArgs) Handles btnPageSetup.Click
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        ' Seiteneinrichtung
        psdSPNR.Document = Me.ppcSPNR.Document
        ' In metric regions the margins are multiplied by 2.54 before the dialog opens and divided
        ' back if it is cancelled. On OK, the values from the dialog stay in place.
        If Globalization.RegionInfo.CurrentRegion.IsMetric Then
            psdSPNR.PageSettings.Margins.Left = CInt(psdSPNR.PageSettings.Margins.Left * 2.54)
            psdSPNR.PageSettings.Margins.Right = CInt(psdSPNR.PageSettings.Margins.Right * 2.54)
            psdSPNR.PageSettings.Margins.Top = CInt(psdSPNR.PageSettings.Margins.Top * 2.54)
            psdSPNR.PageSettings.Margins.Bottom = CInt(psdSPNR.PageSettings.Margins.Bottom * 2.54)
        End If
        If psdSPNR.ShowDialog = Windows.Forms.DialogResult.OK Then
            PGM_DefaultPageSettings = psdSPNR.PageSettings
            SeiteAnzeigen()
        Else
            psdSPNR.PageSettings.Margins.Left = CInt(psdSPNR.PageSettings.Margins.Left / 2.54)
            psdSPNR.PageSettings.Margins.Right = CInt(psdSPNR.PageSettings.Margins.Right / 2.54)
            psdSPNR.PageSettings.Margins.Top = CInt(psdSPNR.PageSettings.Margins.Top / 2.54)
            psdSPNR.PageSettings.Margins.Bottom = CInt(psdSPNR.PageSettings.Margins.Bottom / 2.54)
        End If

    End Sub

    ''' <summary>
    ''' Stores the frame choice for PrintPage. The guard skips redrawing while the preview has no
    ''' document yet.
    ''' </summary>
    Private Sub chkRahmen_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkRahmen.CheckedChanged
        Frm_MitRahmen = chkRahmen.Checked
        If ppcSPNR.Document Is Nothing Then Exit Sub
        SeiteAnzeigen()
    End Sub

    Private Sub chkLinien_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkLinien.CheckedChanged
        Frm_MitLinien = chkLinien.Checked
        If ppcSPNR.Document Is Nothing Then Exit Sub
        SeiteAnzeigen()
    End Sub

    ''' <summary>
    ''' The dialog writes the range and FromPage into the previewed document's printer settings, and
    ''' the counter is set to one less than the first page to print so that PrintPage's
    ''' pre-increment lands on it.
    ''' </summary>
    Private Sub btnDrucken_Click(sender As System.Object, e As System.EventArgs) Handles btnDrucken.Click
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        ' Drucken
        Me.pdSPNR.AllowCurrentPage = True
        Me.pdSPNR.AllowSomePages = True
        Me.pdSPNR.Document = Me.ppcSPNR.Document
        If Me.pdSPNR.ShowDialog() = DialogResult.OK Then
            AktDrucken = True

            If Me.ppcSPNR.Document.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.SomePages Then
                AktDruckenSeite = Me.ppcSPNR.Document.PrinterSettings.FromPage - 1
            ElseIf Me.ppcSPNR.Document.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.CurrentPage Then
                AktDruckenSeite = CInt(uneSEITE.Value) - 1
            Else
                AktDruckenSeite = 0
            End If

            Me.ppcSPNR.Print(True)
        End If
        ' ----------------------------------------------------------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' A right click prints all pages at once on the printer captured at load, with no dialog. Any
    ''' other button goes through the normal print dialog.
    ''' </summary>
    Private Sub btnDrucken_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles btnDrucken.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            AktDrucken = True
            AktDruckenSeite = 0
            ppcSPNR.Document.PrinterSettings.PrinterName = PGM_StandardDrucker
            ppcSPNR.Document.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.AllPages
            ppcSPNR.Print(True)
        Else
            btnDrucken.PerformClick()
        End If
    End Sub

    Private Sub uneSEITE_ValueChanged(sender As System.Object, e As System.EventArgs) Handles uneSEITE.ValueChanged
        ' A value of 0 would mean there are no pages, so nothing is drawn.
        If CInt(uneSEITE.Value) > 0 Then
            SeiteAnzeigen()
        End If

    End Sub

    Private Sub radSeite_CheckedChanged(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Sub radSeitenBreite_CheckedChanged(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Sub btnEnde_Click(sender As System.Object, e As System.EventArgs) Handles btnEnde.Click
        ' ----------------------------------------------------------------------------------------------------------------------------------------
        ' Nimm deinen Hut und geh!
        Me.Close()
        ' ----------------------------------------------------------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Redraws the current page so the highlight boxes reflect the current text in txtSuchen.
    ''' </summary>
    Private Sub btnSuchenAktuell_Click(sender As System.Object, e As System.EventArgs) Handles btnSuchenAktuell.Click
        If ppcSPNR.Document Is Nothing Then Exit Sub
        SeiteAnzeigen()

    End Sub

    ''' <summary>
    ''' Searches the stripped page text without regard to case and jumps to the first later page
    ''' that matches.
    ''' </summary>
    Private Sub btnSuchenAbNaechster_Click(sender As System.Object, e As System.EventArgs) Handles btnSuchenAbNaechster.Click
        If ppcSPNR.Document Is Nothing Then Exit Sub
        Dim w_Ok As Boolean = False
        Try
            ' uneSEITE.Value is 1-based and the rows are 0-based, so starting at the current value
            ' skips the page shown. Example: on page 3, i starts at row 3 (page 4), and a match in
            ' row 5 sets the value to page 6. An empty search term matches the next page, because
            ' InStr returns a position for an empty string.
            For i As Integer = CInt(uneSEITE.Value) To dtSEITEN.Rows.Count - 1
                Dim w_Seite As String = dtSEITEN.Rows(i)("SEITE_PUR").ToString
                If InStr(w_Seite.ToUpper, Me.txtSuchen.Text.Trim.ToUpper) > 0 Then
                    w_Ok = True
                    uneSEITE.Value = i + 1
                    Exit For
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        If w_Ok Then
            SeiteAnzeigen()
        Else
            MessageBox.Show("Es gibt keine weitere Seite mit dem Suchbegriff", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub
    ''' <summary>
    ''' Steps the zoom by 5 within 10..500. If the text is not a number, the parse yields 0, so
    ''' PLUS5 gives 5, which the clamp raises to 10. KeineEvents stays True while the text is
    ''' written, so ValueChanged does not apply the zoom a second time.
    ''' </summary>
    Private Sub ucboZoom_EditorButtonClick(sender As Object, e As EditorButtonEventArgs) Handles ucboZoom.EditorButtonClick
        Dim dZoomValue As Integer = 0

        KeineEvents = True

        ' Aktuellen Zoomfaktor lesen
        Int32.TryParse(ucboZoom.Text.ToString, dZoomValue)

        Select Case e.Button.Key.ToUpper
            Case "MINUS5"
                dZoomValue -= 5
            Case "PLUS5"
                dZoomValue += 5
            Case Else
                KeineEvents = False
                Exit Sub
        End Select

        '-----------------------------------------
        ' Zoom-Update
        If dZoomValue < 10 Then
            dZoomValue = 10
        ElseIf dZoomValue > 500 Then
            dZoomValue = 500
        End If
        ucboZoom.Text = dZoomValue.ToString
        ppcSPNR.Settings.Zoom = dZoomValue / 100
        KeineEvents = False
    End Sub

    ''' <summary>
    ''' Applies typed text when the box loses focus. A named mode sets the zoom mode, and a number
    ''' sets standard mode with that percentage. Any other text cancels validation, so the focus
    ''' stays in the box.
    ''' </summary>
    Private Sub ucboZoom_Validating(sender As Object, e As CancelEventArgs) Handles ucboZoom.Validating
        If ucboZoom.Text IsNot Nothing Then
            Select Case ucboZoom.Text.ToString.Trim.ToUpper
                Case "GANZE SEITE"
                    ppcSPNR.Settings.ZoomMode = Infragistics.Win.Printing.ZoomMode.WholePage
                Case "SEITENBREITE"
                    ppcSPNR.Settings.ZoomMode = Infragistics.Win.Printing.ZoomMode.PageWidth
                Case "TEXTBREITE"
                    ppcSPNR.Settings.ZoomMode = Infragistics.Win.Printing.ZoomMode.MarginsWidth
                Case Else
                    Dim zoomWert As Integer
                    If Int32.TryParse(ucboZoom.Text.ToString, zoomWert) Then
                        ppcSPNR.Settings.ZoomMode = Infragistics.Win.Printing.ZoomMode.Standard
                        ppcSPNR.Settings.Zoom = zoomWert / 100
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If
            End Select
        End If

        ppcSPNR.PerformAction(Infragistics.Win.Printing.UltraPrintPreviewControlAction.RepaintPreview)

    End Sub

    ''' <summary>
    ''' Applies only entries from the list. Free text typed into the box is left for the Validating
    ''' handler.
    ''' </summary>
    Private Sub ucboZoom_ValueChanged(sender As Object, e As EventArgs) Handles ucboZoom.ValueChanged
        If KeineEvents Then Exit Sub

        If ucboZoom.IsItemInList Then
            Select Case ucboZoom.Text.ToString.Trim.ToUpper
                Case "GANZE SEITE"
                    ppcSPNR.Settings.ZoomMode = Infragistics.Win.Printing.ZoomMode.WholePage
                Case "SEITENBREITE"
                    ppcSPNR.Settings.ZoomMode = Infragistics.Win.Printing.ZoomMode.PageWidth
                Case "TEXTBREITE"
                    ppcSPNR.Settings.ZoomMode = Infragistics.Win.Printing.ZoomMode.MarginsWidth
                Case Else
                    Dim zoomWert As Integer
                    If Int32.TryParse(ucboZoom.Text.ToString, zoomWert) Then
                        ppcSPNR.Settings.ZoomMode = Infragistics.Win.Printing.ZoomMode.Standard
                        ppcSPNR.Settings.Zoom = zoomWert / 100
                    End If
            End Select
        End If

        ppcSPNR.PerformAction(Infragistics.Win.Printing.UltraPrintPreviewControlAction.RepaintPreview)

    End Sub

    ''' <summary>
    ''' Layout of the zoom dropdown: the last column fills the width, there are no column headers,
    ''' and every other row is shaded.
    ''' </summary>
    Private Sub ucboZoom_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ucboZoom.InitializeLayout
        e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        e.Layout.Bands(0).ColHeadersVisible = False
        e.Layout.Bands(0).Override.RowAlternateAppearance.BackColor = Color.Gainsboro
    End Sub
End Class
