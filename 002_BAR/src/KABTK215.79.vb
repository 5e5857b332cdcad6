' Event handlers for the KABTK215 form. When the background worker finishes, it shows any batch
' message, re-enables the MA and TL controls, rebinds their grids and clears StartBatch. The TL
' menu items and the Einsatz, Rahmenwoche Einsatz and ERG submenus act as groups where one item is
' picked: choosing one unchecks its siblings, reopens the menu and triggers a reload or redraw
' through TLVorgabe with L_TLINI, or through L_ANZ_TL with LEPO. A toolbar button forwards to its
' menu item, and pressing Enter in Textsuche rebuilds the list via L_OZ_LIST.
Imports iBS
Imports iBSOffice


Imports System

Imports System.Data.SqlClient
Imports System.Security.Permissions

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UIElement
Imports Infragistics.Win.DrawFilter

Imports Aloaha_ZUGFeRD

Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Tidies the form after a batch run in a fixed order: an optional message dialog, then the
    ''' controls and grid sources are restored, then StartBatch is cleared and L_PB_ANZ is called.
    ''' The WinForms background worker raises this event through the synchronization context of the
    ''' thread that started it, so touching controls here runs on the UI thread.
    ''' </summary>
    Private Sub BGW_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted ' Wird aufgerufen, wenn der BackgroundWorker die Arbeit beendet.

        ' No dialog appears when the worker left BatchMeldung empty. The control and grid cleanup
        ' below runs in both cases.
        If BatchMeldung <> "" Then
            ' ASKText is rebuilt from an empty string, so no entries from an earlier dialog carry
            ' over into this one.
            ASKText = ""
            ' Slot T0 carries the batch message. T1 to T5 are written as empty strings, so only
            ' the first text slot has content.
            PutItemID(ASKText, "T0", BatchMeldung)
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            ' B0 is labelled "OK". B1 to B5 are written empty, so the dialog is filled with one
            ' labelled button.
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F")
            ' DollarStatus is zeroed right before ASK runs, so ASK never sees a value left over
            ' from earlier code.
            DollarStatus = 0
            ASK()
        End If
        ' CB_MA is re-enabled only after the worker has finished, so it cannot be used while the
        ' batch is still running.
        CB_MA.Enabled = True
        ' MAANZ is bound to DS_MA when magru or matre is set, and to dtKASMAT_ALL otherwise.
        ' Example: magru False and matre True selects DS_MA; both False selects dtKASMAT_ALL.
        If magru Or matre Then
            MAANZ.DataSource = DS_MA
        Else
            MAANZ.DataSource = dtKASMAT_ALL
        End If
        ' The TL side mirrors the MA side: tlgru or tltre selects DS_TL, otherwise dtKASTL_ALL is
        ' bound to TLANZ.
        CB_TL.Enabled = True
        If tlgru Or tltre Then
            TLANZ.DataSource = DS_TL
        Else
            TLANZ.DataSource = dtKASTL_ALL
        End If


        ' StartBatch is cleared only after both grids have their sources again. L_PB_ANZ is called
        ' last with "AUS" and 0.
        StartBatch = False
        L_PB_ANZ("AUS", 0)

    End Sub

#Region "Menü - Allgemeine Event-Handler"

    ''' <summary>
    ''' Clicking the batch item starts nothing itself. It only reopens the options dropdown, so the
    ''' menu stays open for the next choice.
    ''' </summary>
    Private Sub tsm_BATCH_Click(sender As Object, e As EventArgs) Handles tsm_BATCH.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Each of the five TL handlers follows one pattern. If the item arrives unchecked, it is
    ''' re-checked and the handler returns at once. If it arrives checked, the other four are
    ''' cleared, both menus reopen, TLVorgabe gets this item's value and L_TLINI runs.
    ''' </summary>
    Private Sub tsm_TL020_Click(sender As Object, e As EventArgs) Handles tsm_TL020.Click
        ' The empty Then branch is intentional: a checked item falls through to the block below
        ' that does the real work.
        If tsm_TL020.Checked Then
        Else
            ' On this path the item is forced back to checked, the menus reopen, and Exit Sub
            ' skips the sibling reset, the TLVorgabe change and L_TLINI. TLVorgabe keeps its
            ' previous value.
            tsm_TL020.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLSUM.ShowDropDown()
            Exit Sub
        End If

        ' Clearing the other four leaves this item as the only checked TL choice.
        tsm_TL040.Checked = False
        tsm_TL060.Checked = False
        tsm_TL080.Checked = False
        tsm_TL100.Checked = False

        ' The parent dropdown is opened before the TL submenu, because the submenu is shown from
        ' inside the options menu.
        tsm_OPTIONEN.ShowDropDown()
        tsm_TLSUM.ShowDropDown()
        ' TLVorgabe is assigned before L_TLINI runs, so anything L_TLINI reads from it sees 20.
        TLVorgabe = 20
        L_TLINI()
    End Sub

    ''' <summary>
    ''' Example: if TL020 was checked and TL040 arrives here checked, TL020 is cleared, TLVorgabe
    ''' goes from 20 to 40, and L_TLINI runs with the new value.
    ''' </summary>
    Private Sub tsm_TL040_Click(sender As Object, e As EventArgs) Handles tsm_TL040.Click
        If tsm_TL040.Checked Then
        Else
            tsm_TL040.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLSUM.ShowDropDown()
            Exit Sub
        End If

        ' TL040 itself is left out of this list, so it stays the single checked TL item.
        tsm_TL020.Checked = False
        tsm_TL060.Checked = False
        tsm_TL080.Checked = False
        tsm_TL100.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_TLSUM.ShowDropDown()
        TLVorgabe = 40
        L_TLINI()
    End Sub

    ''' <summary>
    ''' Same pattern with value 60. The four siblings TL020, TL040, TL080 and TL100 are cleared.
    ''' </summary>
    Private Sub tsm_TL060_Click(sender As Object, e As EventArgs) Handles tsm_TL060.Click
        If tsm_TL060.Checked Then
        Else
            tsm_TL060.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLSUM.ShowDropDown()
            Exit Sub
        End If

        tsm_TL020.Checked = False
        tsm_TL040.Checked = False
        tsm_TL080.Checked = False
        tsm_TL100.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_TLSUM.ShowDropDown()
        ' L_TLINI is called after the assignment, so it works with 60.
        TLVorgabe = 60
        L_TLINI()
    End Sub

    ''' <summary>
    ''' Same pattern with value 80. TL020, TL040, TL060 and TL100 are cleared.
    ''' </summary>
    Private Sub tsm_TL080_Click(sender As Object, e As EventArgs) Handles tsm_TL080.Click
        If tsm_TL080.Checked Then
        Else
            tsm_TL080.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLSUM.ShowDropDown()
            Exit Sub
        End If

        tsm_TL020.Checked = False
        tsm_TL040.Checked = False
        tsm_TL060.Checked = False
        tsm_TL100.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_TLSUM.ShowDropDown()
        ' L_TLINI follows the assignment, so it works with 80.
        TLVorgabe = 80
        L_TLINI()
    End Sub

    ''' <summary>
    ''' Same pattern as the other TL items, except the value stored is 99 rather than 100.
    ''' </summary>
    Private Sub tsm_TL100_Click(sender As Object, e As EventArgs) Handles tsm_TL100.Click
        If tsm_TL100.Checked Then
        Else
            tsm_TL100.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLSUM.ShowDropDown()
            Exit Sub
        End If

        tsm_TL020.Checked = False
        tsm_TL040.Checked = False
        tsm_TL060.Checked = False
        tsm_TL080.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_TLSUM.ShowDropDown()
        ' The highest TL choice sets TLVorgabe to 99. Code that compares TLVorgabe must treat 99
        ' as this item's value.
        TLVorgabe = 99
        L_TLINI()
    End Sub


#End Region

#Region "Symbolleiste - Allgemeine Event-Handler"

    ''' <summary>
    ''' The toolbar button calls PerformClick on tsm_EKT, so both entry points go through the menu
    ''' item's own Click handler.
    ''' </summary>
    Private Sub tsb_EKT_Click(sender As Object, e As EventArgs) Handles tsb_EKT.Click
        tsm_EKT.PerformClick()
    End Sub

#End Region


    ''' <summary>
    ''' Only the Enter key is handled. Every other key falls into the empty Case Else and does
    ''' nothing.
    ''' </summary>
    Private Sub tsm_Textsuche_KeyDown(sender As Object, e As KeyEventArgs) Handles tsm_Textsuche.KeyDown

        Select Case e.KeyValue
            Case Keys.Enter
                ' Pressing Enter rebuilds the list through L_OZ_LIST.
                L_OZ_LIST()
            Case Else
        End Select

    End Sub



#Region "Symbolleiste - Menü Breite | Für Ferien"

#Region "Einsatz"

    ''' <summary>
    ''' The twelve Einsatz handlers share one pattern. If the item arrives unchecked, it is only
    ''' re-checked. If it arrives checked, the other eleven are cleared, L_ANZ_TL(LEPO) redraws, and
    ''' the options menu and the Einsatz submenu reopen.
    ''' </summary>
    Private Sub tsm_EIN_Standard_Click(sender As Object, e As EventArgs) Handles tsm_EIN_Standard.Click
        If tsm_EIN_Standard.Checked = False Then
            ' On this path the eleven siblings keep their states and no redraw happens.
            tsm_EIN_Standard.Checked = True
        Else
            ' All eleven other Einsatz items are cleared, so Standard is left as the only checked
            ' item in this group.
            tsm_EIN_Honeydew.Checked = False
            tsm_EIN_LightBlue.Checked = False
            tsm_EIN_LightGray.Checked = False
            tsm_EIN_LightGreen.Checked = False
            tsm_EIN_LightYellow.Checked = False
            tsm_EIN_Pink.Checked = False
            tsm_EIN_WhiteSmoke.Checked = False
            tsm_EIN_LavenderBlush.Checked = False
            tsm_EIN_MintCream.Checked = False
            tsm_EIN_Violet.Checked = False
            tsm_EIN_Wheat.Checked = False

            ' L_ANZ_TL runs after the check states are settled, so it sees the final selection.
            ' LEPO is passed through unchanged.
            L_ANZ_TL(LEPO)
            ' The options menu is reopened first, then the Einsatz submenu, so the submenu appears
            ' under its parent after the click.
            tsm_OPTIONEN.ShowDropDown()
            tsm_EIN.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Example: with LightBlue checked before, Honeydew arriving checked clears LightBlue, and
    ''' L_ANZ_TL redraws with Honeydew as the only checked Einsatz item.
    ''' </summary>
    Private Sub tsm_EIN_Honeydew_Click(sender As Object, e As EventArgs) Handles tsm_EIN_Honeydew.Click
        If tsm_EIN_Honeydew.Checked = False Then
            tsm_EIN_Honeydew.Checked = True
        Else
            tsm_EIN_Standard.Checked = False
            tsm_EIN_LightBlue.Checked = False
            tsm_EIN_LightGray.Checked = False
            tsm_EIN_LightGreen.Checked = False
            tsm_EIN_LightYellow.Checked = False
            tsm_EIN_Pink.Checked = False
            tsm_EIN_WhiteSmoke.Checked = False
            tsm_EIN_LavenderBlush.Checked = False
            tsm_EIN_MintCream.Checked = False
            tsm_EIN_Violet.Checked = False
            tsm_EIN_Wheat.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_EIN.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for LightBlue. Arriving unchecked, it is only re-checked and nothing is
    ''' redrawn.
    ''' </summary>
    Private Sub tsm_EIN_LightBlue_Click(sender As Object, e As EventArgs) Handles tsm_EIN_LightBlue.Click
        If tsm_EIN_LightBlue.Checked = False Then
            tsm_EIN_LightBlue.Checked = True
        Else
            tsm_EIN_Standard.Checked = False
            tsm_EIN_Honeydew.Checked = False
            tsm_EIN_LightGray.Checked = False
            tsm_EIN_LightGreen.Checked = False
            tsm_EIN_LightYellow.Checked = False
            tsm_EIN_Pink.Checked = False
            tsm_EIN_WhiteSmoke.Checked = False
            tsm_EIN_LavenderBlush.Checked = False
            tsm_EIN_MintCream.Checked = False
            tsm_EIN_Violet.Checked = False
            tsm_EIN_Wheat.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_EIN.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for LightGray. It clears the eleven others and redraws with LEPO.
    ''' </summary>
    Private Sub tsm_EIN_LightGray_Click(sender As Object, e As EventArgs) Handles tsm_EIN_LightGray.Click
        If tsm_EIN_LightGray.Checked = False Then
            tsm_EIN_LightGray.Checked = True
        Else
            tsm_EIN_Standard.Checked = False
            tsm_EIN_Honeydew.Checked = False
            tsm_EIN_LightBlue.Checked = False
            tsm_EIN_LightGreen.Checked = False
            tsm_EIN_LightYellow.Checked = False
            tsm_EIN_Pink.Checked = False
            tsm_EIN_WhiteSmoke.Checked = False
            tsm_EIN_LavenderBlush.Checked = False
            tsm_EIN_MintCream.Checked = False
            tsm_EIN_Violet.Checked = False
            tsm_EIN_Wheat.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_EIN.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for LightGreen. Its sibling list covers Standard through Wheat, leaving out
    ''' only LightGreen itself.
    ''' </summary>
    Private Sub tsm_EIN_LightGreen_Click(sender As Object, e As EventArgs) Handles tsm_EIN_LightGreen.Click
        If tsm_EIN_LightGreen.Checked = False Then
            tsm_EIN_LightGreen.Checked = True
        Else
            tsm_EIN_Standard.Checked = False
            tsm_EIN_Honeydew.Checked = False
            tsm_EIN_LightBlue.Checked = False
            tsm_EIN_LightGray.Checked = False
            tsm_EIN_LightYellow.Checked = False
            tsm_EIN_Pink.Checked = False
            tsm_EIN_WhiteSmoke.Checked = False
            tsm_EIN_LavenderBlush.Checked = False
            tsm_EIN_MintCream.Checked = False
            tsm_EIN_Violet.Checked = False
            tsm_EIN_Wheat.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_EIN.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for LightYellow. L_ANZ_TL runs only on the checked path.
    ''' </summary>
    Private Sub tsm_EIN_LightYellow_Click(sender As Object, e As EventArgs) Handles tsm_EIN_LightYellow.Click
        If tsm_EIN_LightYellow.Checked = False Then
            tsm_EIN_LightYellow.Checked = True
        Else
            tsm_EIN_Standard.Checked = False
            tsm_EIN_Honeydew.Checked = False
            tsm_EIN_LightBlue.Checked = False
            tsm_EIN_LightGray.Checked = False
            tsm_EIN_LightGreen.Checked = False
            tsm_EIN_Pink.Checked = False
            tsm_EIN_WhiteSmoke.Checked = False
            tsm_EIN_LavenderBlush.Checked = False
            tsm_EIN_MintCream.Checked = False
            tsm_EIN_Violet.Checked = False
            tsm_EIN_Wheat.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_EIN.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for Pink. The eleven siblings are cleared before the redraw, so L_ANZ_TL sees
    ''' Pink alone.
    ''' </summary>
    Private Sub tsm_EIN_Pink_Click(sender As Object, e As EventArgs) Handles tsm_EIN_Pink.Click
        If tsm_EIN_Pink.Checked = False Then
            tsm_EIN_Pink.Checked = True
        Else
            tsm_EIN_Standard.Checked = False
            tsm_EIN_Honeydew.Checked = False
            tsm_EIN_LightBlue.Checked = False
            tsm_EIN_LightGray.Checked = False
            tsm_EIN_LightGreen.Checked = False
            tsm_EIN_LightYellow.Checked = False
            tsm_EIN_WhiteSmoke.Checked = False
            tsm_EIN_LavenderBlush.Checked = False
            tsm_EIN_MintCream.Checked = False
            tsm_EIN_Violet.Checked = False
            tsm_EIN_Wheat.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_EIN.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for WhiteSmoke, ending with the Einsatz submenu reopened.
    ''' </summary>
    Private Sub tsm_EIN_WhiteSmoke_Click(sender As Object, e As EventArgs) Handles tsm_EIN_WhiteSmoke.Click
        If tsm_EIN_WhiteSmoke.Checked = False Then
            tsm_EIN_WhiteSmoke.Checked = True
        Else
            tsm_EIN_Standard.Checked = False
            tsm_EIN_Honeydew.Checked = False
            tsm_EIN_LightBlue.Checked = False
            tsm_EIN_LightGray.Checked = False
            tsm_EIN_LightGreen.Checked = False
            tsm_EIN_LightYellow.Checked = False
            tsm_EIN_Pink.Checked = False
            tsm_EIN_LavenderBlush.Checked = False
            tsm_EIN_MintCream.Checked = False
            tsm_EIN_Violet.Checked = False
            tsm_EIN_Wheat.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_EIN.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for LavenderBlush. MintCream is cleared last here, which does not change the
    ''' result because every sibling ends unchecked.
    ''' </summary>
    Private Sub tsm_EIN_LavenderBlush_Click(sender As Object, e As EventArgs) Handles tsm_EIN_LavenderBlush.Click
        If tsm_EIN_LavenderBlush.Checked = False Then
            tsm_EIN_LavenderBlush.Checked = True
        Else
            tsm_EIN_Standard.Checked = False
            tsm_EIN_Honeydew.Checked = False
            tsm_EIN_LightBlue.Checked = False
            tsm_EIN_LightGray.Checked = False
            tsm_EIN_LightGreen.Checked = False
            tsm_EIN_LightYellow.Checked = False
            tsm_EIN_Pink.Checked = False
            tsm_EIN_WhiteSmoke.Checked = False
            tsm_EIN_Violet.Checked = False
            tsm_EIN_Wheat.Checked = False
            tsm_EIN_MintCream.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_EIN.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for Violet. Its list also clears MintCream last.
    ''' </summary>
    Private Sub tsm_EIN_Violet_Click(sender As Object, e As EventArgs) Handles tsm_EIN_Violet.Click
        If tsm_EIN_Violet.Checked = False Then
            tsm_EIN_Violet.Checked = True
        Else
            tsm_EIN_Standard.Checked = False
            tsm_EIN_Honeydew.Checked = False
            tsm_EIN_LightBlue.Checked = False
            tsm_EIN_LightGray.Checked = False
            tsm_EIN_LightGreen.Checked = False
            tsm_EIN_LightYellow.Checked = False
            tsm_EIN_Pink.Checked = False
            tsm_EIN_WhiteSmoke.Checked = False
            tsm_EIN_LavenderBlush.Checked = False
            tsm_EIN_Wheat.Checked = False
            tsm_EIN_MintCream.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_EIN.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for Wheat. Wheat alone stays checked after the reset.
    ''' </summary>
    Private Sub tsm_EIN_Wheat_Click(sender As Object, e As EventArgs) Handles tsm_EIN_Wheat.Click
        If tsm_EIN_Wheat.Checked = False Then
            tsm_EIN_Wheat.Checked = True
        Else
            tsm_EIN_Standard.Checked = False
            tsm_EIN_Honeydew.Checked = False
            tsm_EIN_LightBlue.Checked = False
            tsm_EIN_LightGray.Checked = False
            tsm_EIN_LightGreen.Checked = False
            tsm_EIN_LightYellow.Checked = False
            tsm_EIN_Pink.Checked = False
            tsm_EIN_WhiteSmoke.Checked = False
            tsm_EIN_LavenderBlush.Checked = False
            tsm_EIN_Violet.Checked = False
            tsm_EIN_MintCream.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_EIN.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for MintCream, the last Einsatz item. Its list clears all eleven others, Wheat
    ''' included.
    ''' </summary>
    Private Sub tsm_EIN_MintCream_Click(sender As Object, e As EventArgs) Handles tsm_EIN_MintCream.Click
        If tsm_EIN_MintCream.Checked = False Then
            tsm_EIN_MintCream.Checked = True
        Else
            tsm_EIN_Standard.Checked = False
            tsm_EIN_Honeydew.Checked = False
            tsm_EIN_LightBlue.Checked = False
            tsm_EIN_LightGray.Checked = False
            tsm_EIN_LightGreen.Checked = False
            tsm_EIN_LightYellow.Checked = False
            tsm_EIN_Pink.Checked = False
            tsm_EIN_WhiteSmoke.Checked = False
            tsm_EIN_LavenderBlush.Checked = False
            tsm_EIN_Violet.Checked = False
            tsm_EIN_Wheat.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_EIN.ShowDropDown()
        End If
    End Sub

#End Region

#Region "Rahmenwoche Einsatz"

    ''' <summary>
    ''' The Rahmenwoche Einsatz group repeats the Einsatz pattern with its own twelve items and
    ''' reopens tsm_RWE. Its checks are independent of the Einsatz group, so one item can be checked
    ''' in each group at once.
    ''' </summary>
    Private Sub tsm_RWE_Standard_Click(sender As Object, e As EventArgs) Handles tsm_RWE_Standard.Click
        If tsm_RWE_Standard.Checked = False Then
            ' Arriving unchecked, the item is re-checked with no sibling reset and no redraw.
            tsm_RWE_Standard.Checked = True
        Else
            tsm_RWE_Honeydew.Checked = False
            tsm_RWE_LightBlue.Checked = False
            tsm_RWE_LightGray.Checked = False
            tsm_RWE_LightGreen.Checked = False
            tsm_RWE_LightYellow.Checked = False
            tsm_RWE_Pink.Checked = False
            tsm_RWE_WhiteSmoke.Checked = False
            tsm_RWE_LavenderBlush.Checked = False
            tsm_RWE_Violet.Checked = False
            tsm_RWE_Wheat.Checked = False
            tsm_RWE_MintCream.Checked = False

            ' The redraw uses the same L_ANZ_TL(LEPO) call as the Einsatz group, so a change in
            ' either group is drawn the same way.
            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            ' tsm_RWE reopens after the options menu, not tsm_EIN, so the user stays in this
            ' submenu.
            tsm_RWE.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Example: with RWE Standard checked before, Honeydew arriving checked clears Standard, and
    ''' only Honeydew stays checked in this group.
    ''' </summary>
    Private Sub tsm_RWE_Honeydew_Click(sender As Object, e As EventArgs) Handles tsm_RWE_Honeydew.Click
        If tsm_RWE_Honeydew.Checked = False Then
            tsm_RWE_Honeydew.Checked = True
        Else
            tsm_RWE_Standard.Checked = False
            tsm_RWE_LightBlue.Checked = False
            tsm_RWE_LightGray.Checked = False
            tsm_RWE_LightGreen.Checked = False
            tsm_RWE_LightYellow.Checked = False
            tsm_RWE_Pink.Checked = False
            tsm_RWE_WhiteSmoke.Checked = False
            tsm_RWE_LavenderBlush.Checked = False
            tsm_RWE_Violet.Checked = False
            tsm_RWE_Wheat.Checked = False
            tsm_RWE_MintCream.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_RWE.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same RWE pattern for LightBlue.
    ''' </summary>
    Private Sub tsm_RWE_LightBlue_Click(sender As Object, e As EventArgs) Handles tsm_RWE_LightBlue.Click
        If tsm_RWE_LightBlue.Checked = False Then
            tsm_RWE_LightBlue.Checked = True
        Else
            tsm_RWE_Standard.Checked = False
            tsm_RWE_Honeydew.Checked = False
            tsm_RWE_LightGray.Checked = False
            tsm_RWE_LightGreen.Checked = False
            tsm_RWE_LightYellow.Checked = False
            tsm_RWE_Pink.Checked = False
            tsm_RWE_WhiteSmoke.Checked = False
            tsm_RWE_LavenderBlush.Checked = False
            tsm_RWE_Violet.Checked = False
            tsm_RWE_Wheat.Checked = False
            tsm_RWE_MintCream.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_RWE.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same RWE pattern for LightGray. L_ANZ_TL runs only on the checked path.
    ''' </summary>
    Private Sub tsm_RWE_LightGray_Click(sender As Object, e As EventArgs) Handles tsm_RWE_LightGray.Click
        If tsm_RWE_LightGray.Checked = False Then
            tsm_RWE_LightGray.Checked = True
        Else
            tsm_RWE_Standard.Checked = False
            tsm_RWE_Honeydew.Checked = False
            tsm_RWE_LightBlue.Checked = False
            tsm_RWE_LightGreen.Checked = False
            tsm_RWE_LightYellow.Checked = False
            tsm_RWE_Pink.Checked = False
            tsm_RWE_WhiteSmoke.Checked = False
            tsm_RWE_LavenderBlush.Checked = False
            tsm_RWE_Violet.Checked = False
            tsm_RWE_Wheat.Checked = False
            tsm_RWE_MintCream.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_RWE.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same RWE pattern for LightGreen. The eleven other RWE items are cleared before the redraw.
    ''' </summary>
    Private Sub tsm_RWE_LightGreen_Click(sender As Object, e As EventArgs) Handles tsm_RWE_LightGreen.Click
        If tsm_RWE_LightGreen.Checked = False Then
            tsm_RWE_LightGreen.Checked = True
        Else
            tsm_RWE_Standard.Checked = False
            tsm_RWE_Honeydew.Checked = False
            tsm_RWE_LightBlue.Checked = False
            tsm_RWE_LightGray.Checked = False
            tsm_RWE_LightYellow.Checked = False
            tsm_RWE_Pink.Checked = False
            tsm_RWE_WhiteSmoke.Checked = False
            tsm_RWE_LavenderBlush.Checked = False
            tsm_RWE_Violet.Checked = False
            tsm_RWE_Wheat.Checked = False
            tsm_RWE_MintCream.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_RWE.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same RWE pattern for LightYellow.
    ''' </summary>
    Private Sub tsm_RWE_LightYellow_Click(sender As Object, e As EventArgs) Handles tsm_RWE_LightYellow.Click
        If tsm_RWE_LightYellow.Checked = False Then
            tsm_RWE_LightYellow.Checked = True
        Else
            tsm_RWE_Standard.Checked = False
            tsm_RWE_Honeydew.Checked = False
            tsm_RWE_LightBlue.Checked = False
            tsm_RWE_LightGray.Checked = False
            tsm_RWE_LightGreen.Checked = False
            tsm_RWE_Pink.Checked = False
            tsm_RWE_WhiteSmoke.Checked = False
            tsm_RWE_LavenderBlush.Checked = False
            tsm_RWE_Violet.Checked = False
            tsm_RWE_Wheat.Checked = False
            tsm_RWE_MintCream.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_RWE.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same RWE pattern for Pink. The menus reopen after the redraw call.
    ''' </summary>
    Private Sub tsm_RWE_Pink_Click(sender As Object, e As EventArgs) Handles tsm_RWE_Pink.Click
        If tsm_RWE_Pink.Checked = False Then
            tsm_RWE_Pink.Checked = True
        Else
            tsm_RWE_Standard.Checked = False
            tsm_RWE_Honeydew.Checked = False
            tsm_RWE_LightBlue.Checked = False
            tsm_RWE_LightGray.Checked = False
            tsm_RWE_LightGreen.Checked = False
            tsm_RWE_LightYellow.Checked = False
            tsm_RWE_WhiteSmoke.Checked = False
            tsm_RWE_LavenderBlush.Checked = False
            tsm_RWE_Violet.Checked = False
            tsm_RWE_Wheat.Checked = False
            tsm_RWE_MintCream.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_RWE.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same RWE pattern for WhiteSmoke.
    ''' </summary>
    Private Sub tsm_RWE_WhiteSmoke_Click(sender As Object, e As EventArgs) Handles tsm_RWE_WhiteSmoke.Click
        If tsm_RWE_WhiteSmoke.Checked = False Then
            tsm_RWE_WhiteSmoke.Checked = True
        Else
            tsm_RWE_Standard.Checked = False
            tsm_RWE_Honeydew.Checked = False
            tsm_RWE_LightBlue.Checked = False
            tsm_RWE_LightGray.Checked = False
            tsm_RWE_LightGreen.Checked = False
            tsm_RWE_LightYellow.Checked = False
            tsm_RWE_Pink.Checked = False
            tsm_RWE_LavenderBlush.Checked = False
            tsm_RWE_Violet.Checked = False
            tsm_RWE_Wheat.Checked = False
            tsm_RWE_MintCream.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_RWE.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same RWE pattern for LavenderBlush.
    ''' </summary>
    Private Sub tsm_RWE_LavenderBlush_Click(sender As Object, e As EventArgs) Handles tsm_RWE_LavenderBlush.Click
        If tsm_RWE_LavenderBlush.Checked = False Then
            tsm_RWE_LavenderBlush.Checked = True
        Else
            tsm_RWE_Standard.Checked = False
            tsm_RWE_Honeydew.Checked = False
            tsm_RWE_LightBlue.Checked = False
            tsm_RWE_LightGray.Checked = False
            tsm_RWE_LightGreen.Checked = False
            tsm_RWE_LightYellow.Checked = False
            tsm_RWE_Pink.Checked = False
            tsm_RWE_WhiteSmoke.Checked = False
            tsm_RWE_Violet.Checked = False
            tsm_RWE_Wheat.Checked = False
            tsm_RWE_MintCream.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_RWE.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same RWE pattern for Violet. Wheat and MintCream are cleared last.
    ''' </summary>
    Private Sub tsm_RWE_Violet_Click(sender As Object, e As EventArgs) Handles tsm_RWE_Violet.Click
        If tsm_RWE_Violet.Checked = False Then
            tsm_RWE_Violet.Checked = True
        Else
            tsm_RWE_Standard.Checked = False
            tsm_RWE_Honeydew.Checked = False
            tsm_RWE_LightBlue.Checked = False
            tsm_RWE_LightGray.Checked = False
            tsm_RWE_LightGreen.Checked = False
            tsm_RWE_LightYellow.Checked = False
            tsm_RWE_Pink.Checked = False
            tsm_RWE_WhiteSmoke.Checked = False
            tsm_RWE_LavenderBlush.Checked = False
            tsm_RWE_Wheat.Checked = False
            tsm_RWE_MintCream.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_RWE.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same RWE pattern for Wheat.
    ''' </summary>
    Private Sub tsm_RWE_Wheat_Click(sender As Object, e As EventArgs) Handles tsm_RWE_Wheat.Click
        If tsm_RWE_Wheat.Checked = False Then
            tsm_RWE_Wheat.Checked = True
        Else
            tsm_RWE_Standard.Checked = False
            tsm_RWE_Honeydew.Checked = False
            tsm_RWE_LightBlue.Checked = False
            tsm_RWE_LightGray.Checked = False
            tsm_RWE_LightGreen.Checked = False
            tsm_RWE_LightYellow.Checked = False
            tsm_RWE_Pink.Checked = False
            tsm_RWE_WhiteSmoke.Checked = False
            tsm_RWE_LavenderBlush.Checked = False
            tsm_RWE_Violet.Checked = False
            tsm_RWE_MintCream.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_RWE.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same RWE pattern for MintCream. Its list clears Standard through Wheat.
    ''' </summary>
    Private Sub tsm_RWE_MintCream_Click(sender As Object, e As EventArgs) Handles tsm_RWE_MintCream.Click
        If tsm_RWE_MintCream.Checked = False Then
            tsm_RWE_MintCream.Checked = True
        Else
            tsm_RWE_Standard.Checked = False
            tsm_RWE_Honeydew.Checked = False
            tsm_RWE_LightBlue.Checked = False
            tsm_RWE_LightGray.Checked = False
            tsm_RWE_LightGreen.Checked = False
            tsm_RWE_LightYellow.Checked = False
            tsm_RWE_Pink.Checked = False
            tsm_RWE_WhiteSmoke.Checked = False
            tsm_RWE_LavenderBlush.Checked = False
            tsm_RWE_Violet.Checked = False
            tsm_RWE_Wheat.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_RWE.ShowDropDown()
        End If
    End Sub

#End Region

#Region "Maschinenstunden | Personalkosten"

    ''' <summary>
    ''' The ERG group follows the same pattern with its own items and reopens tsm_ERG. Each handler
    ''' here clears eleven sibling items, including ones that have no handler in this group.
    ''' </summary>
    Private Sub tsm_ERG_Standard_Click(sender As Object, e As EventArgs) Handles tsm_ERG_Standard.Click
        If tsm_ERG_Standard.Checked = False Then
            ' Arriving unchecked, the item is re-checked and returns without clearing siblings or
            ' redrawing.
            tsm_ERG_Standard.Checked = True
        Else
            tsm_ERG_Honeydew.Checked = False
            tsm_ERG_LightBlue.Checked = False
            tsm_ERG_LightGray.Checked = False
            tsm_ERG_LightGreen.Checked = False
            tsm_ERG_LightYellow.Checked = False
            tsm_ERG_Pink.Checked = False
            tsm_ERG_WhiteSmoke.Checked = False
            tsm_ERG_LavenderBlush.Checked = False
            tsm_ERG_Violet.Checked = False
            tsm_ERG_Wheat.Checked = False
            tsm_ERG_MintCream.Checked = False

            ' L_ANZ_TL(LEPO) runs after the ERG check states are final, matching the other two
            ' groups.
            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            ' The options menu is reopened first, then tsm_ERG, keeping the ERG submenu visible.
            tsm_ERG.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Example: with ERG Standard checked before, Honeydew arriving checked clears Standard and
    ''' redraws with Honeydew as the single ERG choice.
    ''' </summary>
    Private Sub tsm_ERG_Honeydew_Click(sender As Object, e As EventArgs) Handles tsm_ERG_Honeydew.Click
        If tsm_ERG_Honeydew.Checked = False Then
            tsm_ERG_Honeydew.Checked = True
        Else
            tsm_ERG_Standard.Checked = False
            tsm_ERG_LightBlue.Checked = False
            tsm_ERG_LightGray.Checked = False
            tsm_ERG_LightGreen.Checked = False
            tsm_ERG_LightYellow.Checked = False
            tsm_ERG_Pink.Checked = False
            tsm_ERG_WhiteSmoke.Checked = False
            tsm_ERG_LavenderBlush.Checked = False
            tsm_ERG_Violet.Checked = False
            tsm_ERG_Wheat.Checked = False
            tsm_ERG_MintCream.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_ERG.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same ERG pattern for LightBlue.
    ''' </summary>
    Private Sub tsm_ERG_LightBlue_Click(sender As Object, e As EventArgs) Handles tsm_ERG_LightBlue.Click
        If tsm_ERG_LightBlue.Checked = False Then
            tsm_ERG_LightBlue.Checked = True
        Else
            tsm_ERG_Standard.Checked = False
            tsm_ERG_Honeydew.Checked = False
            tsm_ERG_LightGray.Checked = False
            tsm_ERG_LightGreen.Checked = False
            tsm_ERG_LightYellow.Checked = False
            tsm_ERG_Pink.Checked = False
            tsm_ERG_WhiteSmoke.Checked = False
            tsm_ERG_LavenderBlush.Checked = False
            tsm_ERG_Violet.Checked = False
            tsm_ERG_Wheat.Checked = False
            tsm_ERG_MintCream.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_ERG.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same ERG pattern for LightGray. It clears the other eleven ERG items and reopens tsm_ERG
    ''' after the redraw.
    ''' </summary>
    Private Sub tsm_ERG_LightGray_Click(sender As Object, e As EventArgs) Handles tsm_ERG_LightGray.Click
        If tsm_ERG_LightGray.Checked = False Then
            tsm_ERG_LightGray.Checked = True
        Else
            tsm_ERG_Standard.Checked = False
            tsm_ERG_Honeydew.Checked = False
            tsm_ERG_LightBlue.Checked = False
            tsm_ERG_LightGreen.Checked = False
            tsm_ERG_LightYellow.Checked = False
            tsm_ERG_Pink.Checked = False
            tsm_ERG_WhiteSmoke.Checked = False
            tsm_ERG_LavenderBlush.Checked = False
            tsm_ERG_Violet.Checked = False
            tsm_ERG_Wheat.Checked = False
            tsm_ERG_MintCream.Checked = False

            L_ANZ_TL(LEPO)
            tsm_OPTIONEN.ShowDropDown()
            tsm_ERG.ShowDropDown()
        End If
    End Sub

#End Region

#End Region

End Class
