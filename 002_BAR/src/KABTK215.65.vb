' Reacts to cell activation in the EKTTL grid: the active row's SDA value picks which checkbox and
' panel pair is shown, and the activated column sets the status-bar hint and may move the cursor
' on. StartMerker is the shared guard; it is set while the handler moves the cursor itself, and it
' must be cleared on every path after that.
Imports Infragistics.Win
Imports VS.FRMWRK.GL
Imports VS.FRMWRK.GL_Extension

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Returns at once while StartMerker is True, so activations raised by the NextActivation calls
    ''' below do no work.
    ''' </summary>
    Private Sub EKTTL_AfterCellActivate(sender As Object, e As EventArgs) Handles EKTTL.AfterCellActivate
        If StartMerker = True Then Exit Sub

        ' Only the trimmed values M, G and L change the display; any other SDA value leaves it as
        ' it is. TL is unchecked and hidden in all three branches.
        If iBSStr(EKTTL.ActiveRow.Cells("SDA").Value).Trim = "M" Then
            CB_MA.Checked = True
            CB_TL.Checked = False
            CB_GE.Checked = False
            CB_LO.Checked = False
            MAANZ.Show()
            TLANZ.Hide()
            GEANZ.Hide()
            LOANZ.Hide()
        ElseIf iBSStr(EKTTL.ActiveRow.Cells("SDA").Value).Trim = "G" Then
            CB_MA.Checked = False
            CB_TL.Checked = False
            CB_GE.Checked = True
            CB_LO.Checked = False
            MAANZ.Hide()
            TLANZ.Hide()
            GEANZ.Show()
            LOANZ.Hide()
        ElseIf iBSStr(EKTTL.ActiveRow.Cells("SDA").Value).Trim = "L" Then
            CB_MA.Checked = False
            CB_TL.Checked = False
            CB_GE.Checked = False
            CB_LO.Checked = True
            MAANZ.Hide()
            TLANZ.Hide()
            GEANZ.Hide()
            LOANZ.Show()
        End If
        F7.Text = "F7: Abbruch"

        ' A missing or unreadable active cell ends the handler before StartMerker is set, so
        ' nothing needs resetting.
        Try
            If EKTTL.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try

        StartMerker = True
        Select Case EKTTL.ActiveCell.Column.Key

            Case "ENR"

            Case "ART"
                iBS_SetStatusText("Stammdatenart: m|1=Material - g|2=Gerät - l|3=Lohn [Strg+←: zu den TL]")

            Case "SNR"
                ' Keeps the trimmed number as it stood when the cell was entered.
                SnrOrg_EK = iBSStr(EKTTL.ActiveRow.Cells("SNR").Value).Trim
                iBS_SetStatusText("Stammdatennummer [Strg+←: zu den TL]")

            Case "BEZ"
                iBS_SetStatusText("Bezeichnung [Strg+←: zu den TL]")
                ' Each case that calls NextActivation is passed over, so the cursor goes straight
                ' on to the following cell.
                EKTTL.PerformAction(UltraWinGrid.UltraGridAction.NextActivation, False, False)

            Case "ME_"
                iBS_SetStatusText("Mengeneinheit [Strg+←: zu den TL]")
                EKTTL.PerformAction(UltraWinGrid.UltraGridAction.NextActivation, False, False)

            Case "KA_"
                ' An empty cost type is prefilled with letzte_ka.
                If iBSStr(EKTTL.ActiveCell.Value) = "" Then
                    EKTTL.ActiveRow.Cells("KA_").Value = letzte_ka
                End If
                iBS_SetStatusText("Kostenart [Strg+←: zu den TL]")
                EKTTL.PerformAction(UltraWinGrid.UltraGridAction.NextActivation, False, False)

            Case "EIN"
                iBS_SetStatusText("Eingabe [Strg+←: zu den TL]")
                EKTTL.PerformAction(UltraWinGrid.UltraGridAction.NextActivation, False, False)

            Case "KOF"
                iBS_SetStatusText("Korrekturfaktor [Strg+←: zu den TL]")
                EKTTL.PerformAction(UltraWinGrid.UltraGridAction.NextActivation, False, False)

            Case "RAF" ' Rechenansatz für die Faktoren
                L_ANZ_POV(LEPO)
                iBS_SetStatusText("Rechenansatz für den Faktor [Strg+←: zu den TL]")
                EKTTL.PerformAction(UltraWinGrid.UltraGridAction.NextActivation, False, False)

                ' This early exit must clear StartMerker itself, otherwise every later activation
                ' would be ignored.
                If iBSStr(EKTTL.ActiveRow.Cells("RAF").Value).Trim = "" Then
                    StartMerker = False
                    Exit Sub
                End If
                ' Rebuilds the value as the text before the first = plus the second
                ' space-separated word: a=b c gives test4(0) = a and test5(1) = c, so a c. With no
                ' space, test5(1) throws and the catch keeps only a; a doubled space makes
                ' test5(1) empty and leaves the value unchanged.
                Dim test5 As String() = EKTTL.ActiveRow.Cells("RAF").Value.Split(" "c)
                Dim test4 As String() = EKTTL.ActiveRow.Cells("RAF").Value.Split("="c)
                Try
                    If test5(1) <> "" Then
                        EKTTL.ActiveRow.Cells("RAF").Value = test4(0) + " " + test5(1)
                    End If

                Catch ex As Exception
                    EKTTL.ActiveRow.Cells("RAF").Value = test4(0)
                End Try

            Case "RAL"
                L_ANZ_POV(LEPO)
                iBS_SetStatusText("Rechenansatz für die Leistung [Strg+<--: zu den TL]")
                EKTTL.PerformAction(UltraWinGrid.UltraGridAction.NextActivation, False, False)
                If iBSStr(EKTTL.ActiveRow.Cells("RAL").Value).Trim = "" Then
                    StartMerker = False
                    Exit Sub
                End If
                ' Same reshaping as for RAF, applied to the RAL value.
                Dim LL_Tests As String() = EKTTL.ActiveRow.Cells("RAL").Value.Split(" "c)
                Dim test1 As String() = EKTTL.ActiveRow.Cells("RAL").Value.Split("="c)
                Try
                    If LL_Tests(1) <> "" Then
                        EKTTL.ActiveRow.Cells("RAL").Value = test1(0) + " " + LL_Tests(1)
                    End If

                Catch ex As Exception
                    EKTTL.ActiveRow.Cells("RAL").Value = test1(0)
                End Try


        End Select
        ' Releases the guard so the next user activation is handled again.
        StartMerker = False
    End Sub

End Class
