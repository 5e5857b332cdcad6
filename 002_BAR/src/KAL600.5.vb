' Seven numeric input fields on the KAL600 form are wired into one keyboard chain, with the same
' three-handler pattern for each field. Enter paints the field in the active colours from
' BAR_Global and shows a hint in the status bar. KeyDown moves focus forward on Enter, Tab or
' Down, and backward on Up. Leave rewrites the value in a fixed number format, restores the
' display colours, clears the status text and calls L_RECHNEN. The forward order is B5_FKO_AKT,
' B5_VPF_AKT, B5_STD, B5_PRO, B6_KGW_PRO, B6_NNF_PRO, B6_SON_PRO, then CB_PDF, so every edit in
' the chain ends with L_RECHNEN running on a normalized value.
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports System.Data.SqlClient
Imports iBSGLModule.GL.GlobalFunctions
Imports iBSGLModule
Imports System.Math

Partial Public Class KAL600
    Inherits iBSForm

#Region " Windows Form Designer generated code "

    'Erforderlich für den Windows Form-Designer 

#End Region

#Region "FormEvents"
    ''' <summary>
    ''' Highlights the field on entry with the active foreground/background pair, and Refresh
    ''' repaints at once so the colour change and the status hint show before further input.
    ''' </summary>
    Private Sub B5_FKO_AKT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles B5_FKO_AKT.Enter
        B5_FKO_AKT.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B5_FKO_AKT.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("je €/AK und Tag")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Up from this field goes to B5_RZV_AKT, which sits before the chain handled here, while
    ''' Enter, Tab and Down go on to B5_VPF_AKT.
    ''' </summary>
    Private Sub B5_FKO_AKT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles B5_FKO_AKT.KeyDown

        Select Case e.KeyValue
            Case 13 'ENTER 
                B5_VPF_AKT.Focus()

            ' Home, End, Left, Right and Page Up have empty cases and cause no focus change;
            ' nothing in this handler sets e.Handled, so every key, including the navigation keys,
            ' still reaches the control.
            Case 36 'POS1

            Case 35 'END

            Case 37 'LINKS

            Case 39 'RECHTS

            ' Tab is given the same target as Enter and Down, so all three keys follow the same
            ' field order.
            Case 9 'TAB+
                B5_VPF_AKT.Focus()

            Case 34 'PAUP

            Case 38 'UP
                B5_RZV_AKT.Focus()
            Case 40 'DOWN
                B5_VPF_AKT.Focus()
        End Select

    End Sub

    Private Sub B5_FKO_AKT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles B5_FKO_AKT.Leave
        ' iBSDec turns the raw value into a decimal before formatting. With "##0.00", 7.5 becomes
        ' "7.50", 0 becomes "0.00" because the last integer place is a forced 0, and 1234.5
        ' becomes "1234.50" because the # places do not cap the integer digits. The decimal
        ' separator follows the current culture.
        B5_FKO_AKT.Value = GL.GLModule.iBSDec(B5_FKO_AKT.Value).ToString("##0.00")
        B5_FKO_AKT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B5_FKO_AKT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        ' L_RECHNEN is called last, after the value has been rewritten in its fixed format and the
        ' colours reset, so it works on the normalized field content.
        L_RECHNEN()
    End Sub

    Private Sub B5_VPF_AKT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles B5_VPF_AKT.Enter
        B5_VPF_AKT.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B5_VPF_AKT.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("je €/AK und Tag")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Continues the chain forward to B5_STD and back up to B5_FKO_AKT.
    ''' </summary>
    Private Sub B5_VPF_AKT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles B5_VPF_AKT.KeyDown

        Select Case e.KeyValue
            Case 13 'ENTER 
                B5_STD.Focus()

            Case 36 'POS1

            Case 35 'END

            Case 37 'LINKS

            Case 39 'RECHTS

            Case 9 'TAB+
                B5_STD.Focus()

            Case 34 'PAUP

            Case 38 'UP
                B5_FKO_AKT.Focus()
            Case 40 'DOWN
                B5_STD.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Same leave sequence as B5_FKO_AKT: normalize to two decimals, restore the display colours,
    ''' clear the status text, then call L_RECHNEN.
    ''' </summary>
    Private Sub B5_VPF_AKT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles B5_VPF_AKT.Leave
        B5_VPF_AKT.Value = GL.GLModule.iBSDec(B5_VPF_AKT.Value).ToString("##0.00")
        B5_VPF_AKT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B5_VPF_AKT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        L_RECHNEN()
    End Sub

    ''' <summary>
    ''' The status hint for this field names working hours per day.
    ''' </summary>
    Private Sub B5_STD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles B5_STD.Enter
        B5_STD.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B5_STD.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Arbeitsstunden/Tag")
        Me.Refresh()
    End Sub

    Private Sub B5_STD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles B5_STD.KeyDown

        Select Case e.KeyValue
            Case 13 'ENTER 
                B5_PRO.Focus()

            Case 36 'POS1

            Case 35 'END

            Case 37 'LINKS

            Case 39 'RECHTS

            Case 9 'TAB+
                B5_PRO.Focus()

            Case 34 'PAUP

            Case 38 'UP
                B5_VPF_AKT.Focus()
            Case 40 'DOWN
                B5_PRO.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Unlike the other fields, this value is kept whole: iBSInt converts it and "##0" writes it
    ''' with no decimal places, so 8 stays "8" and 0 is written as "0".
    ''' </summary>
    Private Sub B5_STD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles B5_STD.Leave
        B5_STD.Value = GL.GLModule.iBSInt(B5_STD.Value).ToString("##0")
        B5_STD.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B5_STD.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        L_RECHNEN()
    End Sub

    ''' <summary>
    ''' The status hint names the percentage for social costs.
    ''' </summary>
    Private Sub B5_PRO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles B5_PRO.Enter
        B5_PRO.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B5_PRO.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("Prozentsatz für Sozialkosten")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Last B5 field in the chain; moving forward crosses into the B6 percentage group at
    ''' B6_KGW_PRO.
    ''' </summary>
    Private Sub B5_PRO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles B5_PRO.KeyDown

        Select Case e.KeyValue
            Case 13 'ENTER 
                B6_KGW_PRO.Focus()

            Case 36 'POS1

            Case 35 'END

            Case 37 'LINKS

            Case 39 'RECHTS

            Case 9 'TAB+
                B6_KGW_PRO.Focus()

            Case 34 'PAUP

            Case 38 'UP
                B5_STD.Focus()
            Case 40 'DOWN
                B6_KGW_PRO.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Stored with two decimals, so an entry of 20 becomes "20.00" before L_RECHNEN runs.
    ''' </summary>
    Private Sub B5_PRO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles B5_PRO.Leave
        B5_PRO.Value = GL.GLModule.iBSDec(B5_PRO.Value).ToString("##0.00")
        B5_PRO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B5_PRO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        L_RECHNEN()
    End Sub

    ''' <summary>
    ''' Although named for B5, this handler is attached through its Handles clause to the Enter
    ''' event of B6_KGW_PRO; the Handles clause, not the name, decides which control it serves.
    ''' </summary>
    Private Sub B5_KGW_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles B6_KGW_PRO.Enter
        B6_KGW_PRO.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B6_KGW_PRO.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("% für KGW")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Forward goes to B6_NNF_PRO, while Up returns to B5_PRO across the group boundary.
    ''' </summary>
    Private Sub B5_KGW_PRO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles B6_KGW_PRO.KeyDown

        Select Case e.KeyValue
            Case 13 'ENTER 
                B6_NNF_PRO.Focus()

            Case 36 'POS1

            Case 35 'END

            Case 37 'LINKS

            Case 39 'RECHTS

            Case 9 'TAB+
                B6_NNF_PRO.Focus()

            Case 34 'PAUP

            Case 38 'UP
                B5_PRO.Focus()
            Case 40 'DOWN
                B6_NNF_PRO.Focus()
        End Select

    End Sub

    Private Sub B6_KGW_PRO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles B6_KGW_PRO.Leave
        B6_KGW_PRO.Value = GL.GLModule.iBSDec(B6_KGW_PRO.Value).ToString("##0.00")
        B6_KGW_PRO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B6_KGW_PRO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        L_RECHNEN()
    End Sub

    ''' <summary>
    ''' Same entry handling for B6_NNF_PRO, except that the status bar shows only "%".
    ''' </summary>
    Private Sub B5_NNF_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles B6_NNF_PRO.Enter
        B6_NNF_PRO.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B6_NNF_PRO.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("%")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Forward goes to B6_SON_PRO and Up goes back to B6_KGW_PRO.
    ''' </summary>
    Private Sub B5_NNF_PRO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles B6_NNF_PRO.KeyDown

        Select Case e.KeyValue
            Case 13 'ENTER 
                B6_SON_PRO.Focus()

            Case 36 'POS1

            Case 35 'END

            Case 37 'LINKS

            Case 39 'RECHTS

            Case 9 'TAB+
                B6_SON_PRO.Focus()

            Case 34 'PAUP

            Case 38 'UP
                B6_KGW_PRO.Focus()
            Case 40 'DOWN
                B6_SON_PRO.Focus()
        End Select

    End Sub

    Private Sub B6_NNF_PRO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles B6_NNF_PRO.Leave
        B6_NNF_PRO.Value = GL.GLModule.iBSDec(B6_NNF_PRO.Value).ToString("##0.00")
        B6_NNF_PRO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B6_NNF_PRO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        L_RECHNEN()
    End Sub

    Private Sub B5_SON_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles B6_SON_PRO.Enter
        B6_SON_PRO.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        B6_SON_PRO.Appearance.BackColor = BAR_Global.FARBE_AKT_H
        iBS_SetStatusText("%")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' End of the numeric chain: Enter, Tab and Down leave the input fields for CB_PDF, and Up
    ''' returns to B6_NNF_PRO.
    ''' </summary>
    Private Sub B5_SON_PRO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles B6_SON_PRO.KeyDown

        Select Case e.KeyValue
            Case 13 'ENTER 
                CB_PDF.Focus()

            Case 36 'POS1

            Case 35 'END

            Case 37 'LINKS

            Case 39 'RECHTS

            Case 9 'TAB+
                CB_PDF.Focus()

            Case 34 'PAUP

            Case 38 'UP
                B6_NNF_PRO.Focus()
            Case 40 'DOWN
                CB_PDF.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' The last field follows the same leave sequence, so its value is also normalized to two
    ''' decimals and passed through L_RECHNEN when focus moves away from it.
    ''' </summary>
    Private Sub B6_SON_PRO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles B6_SON_PRO.Leave
        B6_SON_PRO.Value = GL.GLModule.iBSDec(B6_SON_PRO.Value).ToString("##0.00")
        B6_SON_PRO.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        B6_SON_PRO.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        L_RECHNEN()
    End Sub
#End Region

End Class
