' Handles the menu, toolbar and button events of this form. The list filter handlers store a mode
' in p_sort and then call L_OZ_LIST. The dialog handlers disable the form, show a modal dialog and
' re-enable the form in Finally. Prompts are built by filling ASKText with keyed entries T0–T5,
' B0–B5 and BI, resetting DollarStatus to 0 and calling ASK; the export handler then reads
' DollarStatus back. On closing, unless "305" appears in VerboteneVarianten, the form calls
' L_SETZE_VG and closes both connections, then reports its end to AppVar.MENU when it is not
' modal.
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KABTM305
  Inherits CYLARIA.ENTW.iBS.iBSForm

  '----------------------------------
  ' Button: F7
  '----------------------------------
  Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click
    ' The form is blocked during the 100 ms sleep, so Refresh is needed to paint the F7Farbe flash
    ' before the colour is restored and the form closes.
    F7.BackColor = F7Farbe
    Me.Refresh()
    Threading.Thread.Sleep(100)
    F7.BackColor = F7_FARBE_H
    Me.Close()
  End Sub


  Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
    'Hauptformular Close
    Me.Close()
  End Sub

  Private Sub tsn_OHNE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsn_OHNE.Click
    ' Each filter handler sets p_sort before it rebuilds the list; an empty string is used for the
    ' unfiltered case.
    p_sort = "OHNE"
    L_OZ_LIST()
  End Sub

  Private Sub tsn_ALLE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsn_ALLE.Click
    p_sort = ""
    L_OZ_LIST()
  End Sub

  Private Sub tsn_Textsuche_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsn_TEXT.LostFocus
    ' An empty search text only brings up a warning with a single OK button and no list rebuild,
    ' so the list keeps its previous filter.
    If tsn_TEXT.Text = "" Then
      ASKText = ""

      PutItemID(ASKText, "T0", "Sie haben keinen Suchtext eingegeben!")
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

      ' DollarStatus is reset before every ASK call. Here the result is not read, because the only
      ' button is OK.
      DollarStatus = 0
      ASK()
    Else
      p_sort = "TEXTSUCHE"
      L_OZ_LIST()
    End If
  End Sub

  Private Sub tsn_MIT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsn_MIT.Click
    p_sort = "FEST"
    L_OZ_LIST()
  End Sub

  Private Sub KABTM305_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    ' IndexOf searches for a substring. For example, with "304,305" it returns 4, so the flash,
    ' L_SETZE_VG and both connection closes are skipped.
    If VerboteneVarianten.IndexOf("305") = -1 Then
      F7.BackColor = F7Farbe
      Me.Refresh()
      Threading.Thread.Sleep(100)
      F7.BackColor = F7_FARBE_H

      L_SETZE_VG()

      'Datenbank schließen
      cnnPGMDBIBS.Close()

      'Datenbank schließen
      cnnPGMKAIBS.Close()
    End If

    ' PGMEnde is called only for a non-modal form with AppVar.MENU set. Any exception from Dispose
    ' or PGMEnde is caught and discarded.
    Try
      Dispose()

      If Not Me.Modal Then
        If AppVar.MENU IsNot Nothing Then
          AppVar.MENU.PGMEnde(Name)
        End If
      End If
    Catch ex As Exception

    End Try
  End Sub

  Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
    HardCopy(Me)
  End Sub

  Private Sub tsm_ZEBRA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    L_OZ_LIST()
  End Sub

  Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
    RECHNER()
  End Sub

  Private Sub tsb_EDITOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EDITOR.Click
    EDITOR()
  End Sub

  Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
    tsm_NORM.PerformClick()
  End Sub

  Private Sub tsm_NORM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click
    ' While StartMerker is True, the layout reset does nothing.
    If Me.StartMerker = True Then
      Exit Sub
    End If

    ' Resets the form to the origin at 1200×800, with fixed splitter distances of 150 and 1150.
    ' The active grid row is reset only if one exists.
    Me.x_pos = 0
    Me.y_pos = 0
    Me.Width = 1200
    Me.Height = 800
    Me.SPLITTER_HOR.SplitterDistance = 150
    Me.SPLITTER_VER.SplitterDistance = 1150

    Me.WindowState = FormWindowState.Normal
    Me.SetDesktopBounds(Me.x_pos, Me.y_pos, Me.Width, Me.Height)
    If Me.OZANZ.ActiveRow IsNot Nothing Then
      Me.OZANZ.ActiveRow.Height = 25
    End If

    L_SETZE_VG()
  End Sub

  Private Sub tsm_EXART_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_PDF.Click
    ' Reopens the Optionen and Export menus, so they are open again after the PDF entry is
    ' clicked.
    tsm_OPTIONEN.ShowDropDown()
    tsm_EXART.ShowDropDown()
  End Sub

  Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click
    If Me.tsm_TT.Checked = True Then
      UTOOLTIP.Enabled = True
    Else
      UTOOLTIP.Enabled = False
    End If

    tsm_OPTIONEN.ShowDropDown()
  End Sub

  Private Sub tsm_FUNKTIONEN_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
    ' If neither export type is checked, none of the branches apply and the menu text stays as it
    ' was. For example, with both PDF and Excel checked, the text is "Export --> Excel+PDF".
    If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
      tsm_EXCEL.Text = "Export --> Excel+PDF"
    ElseIf tsm_EXART_PDF.Checked = True Then
      tsm_EXCEL.Text = "Export --> PDF"
    ElseIf tsm_EXART_EXCEL.Checked = True Then
      tsm_EXCEL.Text = "Export --> Excel"
    End If
  End Sub

  ''' <summary>
  ''' The tooltip is built on every mouse enter from the current BAUAKTE_PROJEKT and cleared on
  ''' mouse leave.
  ''' </summary>
  Private Sub tsm_EXCEL_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.MouseEnter
    If BAUAKTE_PROJEKT = "" Then
      tsm_EXCEL.ToolTipText = "Übergabe der Mengen nach Excel"
    Else
      tsm_EXCEL.ToolTipText = "Übernahme der Mengen nach Excel und in die Bauakte: " & BAUAKTE_PROJEKT
    End If
  End Sub

  Private Sub tsb_KAL350_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_KAL350.Click
    tsm_KAL350.PerformClick()
  End Sub

  Private Sub tsm_KAL350_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KAL350.Click
    Me.Cursor = Cursors.WaitCursor

    Dim KAL350 As New KAL350
    KAL350.ShowInTaskbar = False

    ' Exit Sub in Catch still runs Finally, so the form is re-enabled and the cursor restored even
    ' if the dialog fails.
    Try
      Me.Enabled = False

      KAL350.ShowDialog()

      ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
      KAL350.Dispose()
    Catch ex As Exception
      Dim TRC As New StackTrace()
      Dim FEHLER As New Fehlermeldung(TRC, ex, False)

      Exit Sub
    Finally
      Me.Enabled = True
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  Private Sub tsm_KABKT111_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABKT111.Click
    Me.Cursor = Cursors.WaitCursor

    Dim KABKT111 As New KABKT111
    KABKT111.ShowInTaskbar = False

    Try
      Me.Enabled = False

      KABKT111.ShowDialog()

      KABKT111.Dispose()
    Catch ex As Exception
      Dim TRC As New StackTrace()
      Dim FEHLER As New Fehlermeldung(TRC, ex, False)

      Exit Sub
    Finally
      Me.Enabled = True
    End Try

    ' Runs only when the dialog returned without an exception, because the Catch block exits
    ' first.
    L_HOLE_KT()
  End Sub

  Private Sub tsb_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_QUICKY.Click
    tsm_QUICKY.PerformClick()
  End Sub

  Private Sub tsm_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUICKY.Click
    Dim QUICKY As New QUICKY

    QUICKY.QUICKY_NAM = Me.Name
    ' The caption passed to QUICKY puts the program number and the spaced title on two lines.
    QUICKY.QUICKY_BEZ = "305" & vbCrLf & "T e i l m e n g e n f a k t u r a"
    QUICKY.ShowInTaskbar = False

    Try
      Me.Enabled = False

      QUICKY.AutoScroll = True
      QUICKY.ShowInTaskbar = False
      QUICKY.ShowDialog()

      QUICKY.Dispose()
    Catch ex As Exception
      Dim TRC As New StackTrace()
      Dim FEHLER As New Fehlermeldung(TRC, ex, False)

      Exit Sub
    Finally
      Me.Enabled = True
    End Try

    ' With no FolgeProgramm set, focus returns to the grid. Otherwise F7 is clicked, which closes
    ' this form.
    If FolgeProgramm = "" Then
      OZANZ.Focus()
      Exit Sub
    End If

    F7.PerformClick()
  End Sub

  Private Sub tsm_EXCEL_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.MouseLeave
    tsm_EXCEL.ToolTipText = ""
  End Sub

  Private Sub tsb_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_EXCEL.Click
    tsm_EXCEL.PerformClick()
  End Sub

  Private Sub tsm_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.Click
    ' Without a BAUAKTE_PROJEKT, the export runs directly and no prompt is shown.
    If BAUAKTE_PROJEKT = "" Then
      L_EXCEL("")
      Exit Sub
    End If

    ASKText = ""

    PutItemID(ASKText, "T0", "Sollen die Mengen zusätzlich in der Bauakte gespeichert werden?")
    PutItemID(ASKText, "T1", "")
    PutItemID(ASKText, "T2", BAUAKTE_PROJEKT)
    PutItemID(ASKText, "T3", "")
    PutItemID(ASKText, "T4", "")
    PutItemID(ASKText, "T5", "")

    PutItemID(ASKText, "B0", "OK")
    PutItemID(ASKText, "B1", "Nein")
    PutItemID(ASKText, "B2", "Abbruch")
    PutItemID(ASKText, "B3", "")
    PutItemID(ASKText, "B4", "")
    PutItemID(ASKText, "B5", "")

    PutItemID(ASKText, "BI", "?")

    DollarStatus = 0
    ASK()

    ' DollarStatus 1 exports and also passes BAUAKTE_PROJEKT, 2 exports with an empty project, and
    ' any other value ends without exporting.
    If DollarStatus = 1 Then
      L_EXCEL(BAUAKTE_PROJEKT)
    ElseIf DollarStatus = 2 Then
      L_EXCEL("")
    Else
      Exit Sub
    End If
  End Sub
End Class
