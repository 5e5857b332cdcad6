' Handles the menu that sets the font for the RTF long texts of a project's positions, with one
' group of four sizes (09 to 12) for Arial and one for Courier New. The size items' click handlers
' manage the checkmarks inside their group and reopen the menu chain so the user can keep
' choosing. Hovering a font item checks size 10 when no size in its group is checked. Clicking the
' font item itself first checks BAR_Global.RTF_AKTIV. If that flag is off, it only shows a notice;
' if it is on, it asks for confirmation through the shared BAR_Global.ASKText and DollarStatus
' pair around BAR_Subs.ASK and then hands a font code and size string to L_RTF_NORM_ALLE.
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' If the clicked item is checked on entry, the other three Arial sizes are unchecked.
    ''' Otherwise the item is checked again. Either way the clicked size ends up checked.
    ''' </summary>
    Private Sub tsm_RTF_NORM_ARIAL_09_Click(sender As Object, e As EventArgs) Handles tsm_RTF_NORM_ARIAL_09.Click

        If tsm_RTF_NORM_ARIAL_09.Checked Then
            tsm_RTF_NORM_ARIAL_10.Checked = False
            tsm_RTF_NORM_ARIAL_11.Checked = False
            tsm_RTF_NORM_ARIAL_12.Checked = False
        Else
            ' This forces the item back to checked, so clicking the current size never leaves it
            ' unchecked.
            tsm_RTF_NORM_ARIAL_09.Checked = True
        End If

        ' The click closes the menu, so it is reopened from the outermost level down to the Arial
        ' submenu. This keeps the size list visible for another pick.
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_RTF_NORM.ShowDropDown()
        tsm_RTF_NORM_ARIAL.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same handling as size 09, with 10 as the kept size.
    ''' </summary>
    Private Sub tsm_RTF_NORM_ARIAL_10_Click(sender As Object, e As EventArgs) Handles tsm_RTF_NORM_ARIAL_10.Click

        If tsm_RTF_NORM_ARIAL_10.Checked Then
            tsm_RTF_NORM_ARIAL_09.Checked = False
            tsm_RTF_NORM_ARIAL_11.Checked = False
            tsm_RTF_NORM_ARIAL_12.Checked = False
        Else
            tsm_RTF_NORM_ARIAL_10.Checked = True
        End If

        tsm_FUNKTIONEN.ShowDropDown()
        tsm_RTF_NORM.ShowDropDown()
        tsm_RTF_NORM_ARIAL.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same handling as size 09, with 11 as the kept size.
    ''' </summary>
    Private Sub tsm_RTF_NORM_ARIAL_11_Click(sender As Object, e As EventArgs) Handles tsm_RTF_NORM_ARIAL_11.Click

        If tsm_RTF_NORM_ARIAL_11.Checked Then
            tsm_RTF_NORM_ARIAL_09.Checked = False
            tsm_RTF_NORM_ARIAL_10.Checked = False
            tsm_RTF_NORM_ARIAL_12.Checked = False
        Else
            tsm_RTF_NORM_ARIAL_11.Checked = True
        End If

        tsm_FUNKTIONEN.ShowDropDown()
        tsm_RTF_NORM.ShowDropDown()
        tsm_RTF_NORM_ARIAL.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same handling as size 09, with 12 as the kept size.
    ''' </summary>
    Private Sub tsm_RTF_NORM_ARIAL_12_Click(sender As Object, e As EventArgs) Handles tsm_RTF_NORM_ARIAL_12.Click

        If tsm_RTF_NORM_ARIAL_12.Checked Then
            tsm_RTF_NORM_ARIAL_09.Checked = False
            tsm_RTF_NORM_ARIAL_10.Checked = False
            tsm_RTF_NORM_ARIAL_11.Checked = False
        Else
            tsm_RTF_NORM_ARIAL_12.Checked = True
        End If

        tsm_FUNKTIONEN.ShowDropDown()
        tsm_RTF_NORM.ShowDropDown()
        tsm_RTF_NORM_ARIAL.ShowDropDown()

    End Sub

    ''' <summary>
    ''' This is the Courier counterpart of the Arial size handlers. Only the four Courier items are
    ''' touched, so the Arial choice stays as it was.
    ''' </summary>
    Private Sub tsm_RTF_NORM_COURIER_09_Click(sender As Object, e As EventArgs) Handles tsm_RTF_NORM_COURIER_09.Click

        If tsm_RTF_NORM_COURIER_09.Checked Then
            tsm_RTF_NORM_COURIER_10.Checked = False
            tsm_RTF_NORM_COURIER_11.Checked = False
            tsm_RTF_NORM_COURIER_12.Checked = False
        Else
            tsm_RTF_NORM_COURIER_09.Checked = True
        End If

        ' The chain is reopened down to the Courier submenu rather than the Arial one.
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_RTF_NORM.ShowDropDown()
        tsm_RTF_NORM_COURIER.ShowDropDown()

    End Sub

    Private Sub tsm_RTF_NORM_COURIER_10_Click(sender As Object, e As EventArgs) Handles tsm_RTF_NORM_COURIER_10.Click

        If tsm_RTF_NORM_COURIER_10.Checked Then
            tsm_RTF_NORM_COURIER_09.Checked = False
            tsm_RTF_NORM_COURIER_11.Checked = False
            tsm_RTF_NORM_COURIER_12.Checked = False
        Else
            tsm_RTF_NORM_COURIER_10.Checked = True
        End If

        tsm_FUNKTIONEN.ShowDropDown()
        tsm_RTF_NORM.ShowDropDown()
        tsm_RTF_NORM_COURIER.ShowDropDown()

    End Sub

    Private Sub tsm_RTF_NORM_COURIER_11_Click(sender As Object, e As EventArgs) Handles tsm_RTF_NORM_COURIER_11.Click

        If tsm_RTF_NORM_COURIER_11.Checked Then
            tsm_RTF_NORM_COURIER_09.Checked = False
            tsm_RTF_NORM_COURIER_10.Checked = False
            tsm_RTF_NORM_COURIER_12.Checked = False
        Else
            tsm_RTF_NORM_COURIER_11.Checked = True
        End If

        tsm_FUNKTIONEN.ShowDropDown()
        tsm_RTF_NORM.ShowDropDown()
        tsm_RTF_NORM_COURIER.ShowDropDown()

    End Sub

    Private Sub tsm_RTF_NORM_COURIER_12_Click(sender As Object, e As EventArgs) Handles tsm_RTF_NORM_COURIER_12.Click

        If tsm_RTF_NORM_COURIER_12.Checked Then
            tsm_RTF_NORM_COURIER_09.Checked = False
            tsm_RTF_NORM_COURIER_10.Checked = False
            tsm_RTF_NORM_COURIER_11.Checked = False
        Else
            tsm_RTF_NORM_COURIER_12.Checked = True
        End If

        tsm_FUNKTIONEN.ShowDropDown()
        tsm_RTF_NORM.ShowDropDown()
        tsm_RTF_NORM_COURIER.ShowDropDown()

    End Sub

    ''' <summary>
    ''' When the pointer reaches the Arial item and all four sizes are unchecked, size 10 is
    ''' checked. The submenu then shows a visible default that matches what the click handler falls
    ''' back to.
    ''' </summary>
    Private Sub tsm_RTF_NORM_ARIAL_MouseEnter(sender As Object, e As EventArgs) Handles tsm_RTF_NORM_ARIAL.MouseEnter

        If Not tsm_RTF_NORM_ARIAL_09.Checked And Not tsm_RTF_NORM_ARIAL_10.Checked And Not tsm_RTF_NORM_ARIAL_11.Checked And Not tsm_RTF_NORM_ARIAL_12.Checked Then
            tsm_RTF_NORM_ARIAL_10.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Courier counterpart of the Arial hover default. It also checks size 10.
    ''' </summary>
    Private Sub tsm_RTF_NORM_COURIER_MouseEnter(sender As Object, e As EventArgs) Handles tsm_RTF_NORM_COURIER.MouseEnter

        If Not tsm_RTF_NORM_COURIER_09.Checked And Not tsm_RTF_NORM_COURIER_10.Checked And Not tsm_RTF_NORM_COURIER_11.Checked And Not tsm_RTF_NORM_COURIER_12.Checked Then
            tsm_RTF_NORM_COURIER_10.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' This click is what starts normalization. Choosing a size only changes checkmarks, and the
    ''' work happens here after a confirmation.
    ''' </summary>
    Private Sub tsm_RTF_NORM_ARIAL_Click(sender As Object, e As EventArgs) Handles tsm_RTF_NORM_ARIAL.Click

        BAR_Global.ASKText = ""

        If Not BAR_Global.RTF_AKTIV Then

            BAR_Global.ASKText = ""
            ' The dialog is described entirely through keyed entries in ASKText. T0 to T5 are
            ' message lines and B0 to B5 are button captions. Only B0 is filled here, so the
            ' notice offers a single OK.
            PutItemID(BAR_Global.ASKText, "T0", "Die RTF Aktivierung ist nicht aktiv! Keine Normierung möglich.")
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
            ' BI is set to "I" for this notice and to "?" for the confirmation below.
            PutItemID(BAR_Global.ASKText, "BI", "I")

            ' DollarStatus is set to 0 before every ASK call so that the value read afterwards
            ' comes from this dialog. In this branch the result is not used.
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

        Else

            ' The prompt ends with the chosen size. strNorm starts at "10" and keeps that value if
            ' no Arial size is checked.
            Dim Help0 As String = "Sollen die RTF Langtexte der Positionen dieses Projektes auf 'Arial' mit "
            Dim strNorm As String = "10"

            ' The checks run in order from 09 to 12, and the first checked item decides both the
            ' prompt text and strNorm.
            If tsm_RTF_NORM_ARIAL_09.Checked Then
                Help0 = Help0 & "'09 CPI' normiert werden?"
                strNorm = "09"
            ElseIf tsm_RTF_NORM_ARIAL_10.Checked Then
                Help0 = Help0 & "'10 CPI' normiert werden?"
                strNorm = "10"
            ElseIf tsm_RTF_NORM_ARIAL_11.Checked Then
                Help0 = Help0 & "'11 CPI' normiert werden?"
                strNorm = "11"
            ElseIf tsm_RTF_NORM_ARIAL_12.Checked Then
                Help0 = Help0 & "'12 CPI' normiert werden?"
                strNorm = "12"
            End If

            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", Help0)
            PutItemID(BAR_Global.ASKText, "T1", "")
            ' Both OK and Abbruch captions are filled, and the second text line warns that
            ' existing formatting, graphics and images will be removed.
            PutItemID(BAR_Global.ASKText, "T2", "Achtung: Vorhandene Formatierungen, Grafiken und Bilder... werden dabei entfernt!")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "?")

            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

            ' Only a status of 0 or 1 after ASK lets normalization go ahead. A status of 2 or
            ' higher returns without changing any text.
            If BAR_Global.DollarStatus > 1 Then Exit Sub

            ' "A" selects Arial, and the size goes in as a two-digit string. For example, with 11
            ' checked the call is L_RTF_NORM_ALLE("A", "11").
            L_RTF_NORM_ALLE("A", strNorm)

        End If

    End Sub

    ''' <summary>
    ''' Follows the same path as the Arial click, including the RTF_AKTIV check, the notice, the
    ''' confirmation and the status test. Only the prompt wording, the size items read and the font
    ''' code passed on are different.
    ''' </summary>
    Private Sub tsm_RTF_NORM_COURIER_Click(sender As Object, e As EventArgs) Handles tsm_RTF_NORM_COURIER.Click

        BAR_Global.ASKText = ""

        If Not BAR_Global.RTF_AKTIV Then

            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Die RTF Aktivierung ist nicht aktiv! Keine Normierung möglich.")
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
            PutItemID(BAR_Global.ASKText, "BI", "I")

            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

        Else

            Dim Help0 As String = "Sollen die Langtexte der Positionen dieses Projektes auf 'Courier New' mit "
            Dim strNorm As String = "10"

            ' The first checked Courier size wins, in order from 09 to 12. For size 09 the prompt
            ' shows '9 CPI', while strNorm stays "09".
            If tsm_RTF_NORM_COURIER_09.Checked Then
                Help0 = Help0 & "'9 CPI' normiert werden?"
                strNorm = "09"
            ElseIf tsm_RTF_NORM_COURIER_10.Checked Then
                Help0 = Help0 & "'10 CPI' normiert werden?"
                strNorm = "10"
            ElseIf tsm_RTF_NORM_COURIER_11.Checked Then
                Help0 = Help0 & "'11 CPI' normiert werden?"
                strNorm = "11"
            ElseIf tsm_RTF_NORM_COURIER_12.Checked Then
                Help0 = Help0 & "'12 CPI' normiert werden?"
                strNorm = "12"
            End If

            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", Help0)
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "Achtung: Vorhandene Formatierungen, Grafiken und Bilder... werden dabei entfernt!")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "?")

            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

            ' As with Arial, a status above 1 stops here, before any text is changed.
            If BAR_Global.DollarStatus > 1 Then Exit Sub

            ' "C" selects Courier New. With nothing checked this call becomes L_RTF_NORM_ALLE("C",
            ' "10").
            L_RTF_NORM_ALLE("C", strNorm)

        End If

    End Sub

End Class
