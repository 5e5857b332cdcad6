' Lets the user pick an RGB colour and keeps the form's tool-strip menus open while menu items are
' clicked. L_FARBE seeds the colour dialog with the caller's components and writes the chosen red,
' green and blue back through its ByRef parameters. It sets DollarStatus to report success or
' cancel. The menu handlers reopen the dropdown chain that holds the clicked item, so several
' options can be toggled in a row. Most handlers in the position-export submenu go through
' tsm_AKT.
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Externe Methoden"
    ''' <summary>
    ''' Returns the chosen colour in _r, _g and _b and sets DollarStatus to 0, or to -1 when the
    ''' dialog is cancelled; on cancel the ByRef arguments keep the values passed in.
    ''' </summary>
    Public Sub L_FARBE(ByRef _r As Integer, ByRef _g As Integer, ByRef _b As Integer)
        DollarStatus = 0
        Dim _farbe As String = ""
        Dim _t As Integer = 255
        ' Alpha is fixed at 255, so the dialog opens on the caller's opaque colour.
        ColorDialog.Color = Color.FromArgb(255, _r, _g, _b)

        If Me.ColorDialog.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            DollarStatus = -1
        Else
            ' Color.ToString gives either "Color [Name]" for a named colour or "Color [A=.., R=..,
            ' G=.., B=..]" for a colour built from components, so the presence of "A=" tells the
            ' two forms apart.
            Dim iColor As String = ColorDialog.Color.ToString
            _t = iColor.IndexOf("A=")
            If _t = -1 Then
                ' The parsed alpha is only ever held in this local and is not passed back, so only
                ' the three colour components reach the caller.
                _t = 255
                'Bunte ColorArray
                Select Case iColor
                    ' A named colour not listed here takes its components from the dialog's colour.
                    Case "Color [Red]"
                        _r = 255
                        _g = 0
                        _b = 0
                    Case "Color [Yellow]"
                        _r = 255
                        _g = 255
                        _b = 0
                    Case "Color [Aqua]"
                        _r = 0
                        _g = 255
                        _b = 255
                    Case "Color [Fuchsia]"
                        _r = 255
                        _g = 0
                        _b = 255
                    Case "Color [Lime]"
                        _r = 0
                        _g = 255
                        _b = 0
                    Case "Color [Green]"
                        _r = 0
                        _g = 128
                        _b = 0
                    Case "Color [Teal]"
                        _r = 0
                        _g = 128
                        _b = 128
                    Case "Color [Maroon]"
                        _r = 128
                        _g = 0
                        _b = 0
                    Case "Color [Blue]"
                        _r = 0
                        _g = 0
                        _b = 255
                    Case "Color [Purple]"
                        _r = 128
                        _g = 0
                        _b = 128
                    Case "Color [Navy]"
                        _r = 0
                        _g = 0
                        _b = 128
                    Case "Color [Black]"
                        _r = 0
                        _g = 0
                        _b = 0
                    Case "Color [Olive]"
                        _r = 128
                        _g = 128
                        _b = 0
                    Case "Color [Gray]"
                        _r = 128
                        _g = 128
                        _b = 128
                    Case "Color [Silver]"
                        _r = 192
                        _g = 192
                        _b = 192
                    Case "Color [White]"
                        _r = 255
                        _g = 255
                        _b = 255
                    Case Else
                        _r = ColorDialog.Color.R
                        _g = ColorDialog.Color.G
                        _b = ColorDialog.Color.B
                End Select
            Else
                ' Each value is read as the three characters after its "X=" marker, e.g. "Color
                ' [A=255, R=200, G=150, B=100]" gives "255", "200", "150" and "100".
                _farbe = iColor.Substring(_t + 2, 3)
                _t = CInt(_farbe)
                _r = iColor.IndexOf("R=")
                _farbe = iColor.Substring(_r + 2, 3)
                _r = CInt(_farbe)
                _g = iColor.IndexOf("G=")
                _farbe = iColor.Substring(_g + 2, 3)
                _g = CInt(_farbe)
                _b = iColor.IndexOf("B=")
                ' B is the last field, so fewer than three characters may follow "B=": for "B=5]"
                ' only two remain, the three-character Substring throws and the two-character read
                ' gives "5]".
                Try
                    _farbe = iColor.Substring(_b + 2, 3)
                Catch ex As Exception
                    _farbe = iColor.Substring(_b + 2, 2)
                End Try

                ' Trimming "]" covers the case where the closing bracket was captured, e.g. "12]"
                ' becomes 12 and "5]" becomes 5.
                _b = CInt(_farbe.Trim(CChar("]")))
            End If
        End If
    End Sub
#End Region


    '*****************************************


#Region "Funktionen MDI_Form"

    ''' <summary>
    ''' Clicking an item closes the whole menu, so the handler reopens its parent dropdown and the
    ''' user stays in the options menu.
    ''' </summary>
    Private Sub tsm_EPF_Click(sender As Object, e As EventArgs) Handles tsm_EPF.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_EPZ_Click(sender As Object, e As EventArgs) Handles tsm_EPZ.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Parents are reopened before children, because a submenu can only be shown while the menu
    ''' that holds it is open.
    ''' </summary>
    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_LEPO_Click(sender As Object, e As EventArgs) Handles tsm_LEPO.Click
        tsm_AUF.ShowDropDown()
    End Sub

    Private Sub tsm_EX_POS_LV_MEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EX_POS_LV_MEN.Click
        tsm_AKT()
    End Sub
    Private Sub tsm_EX_POS_VA_MEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EX_POS_VA_MEN.Click
        tsm_AKT()
    End Sub

    Private Sub tsm_EX_POS_FA_MEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EX_POS_FA_MEN.Click
        tsm_AKT()
    End Sub

    ''' <summary>
    ''' The "_0" item toggles its own state and then also opens the submenu of its sibling item.
    ''' </summary>
    Private Sub tsm_EX_POS_FA_MEN_0_Click(sender As Object, e As EventArgs) Handles tsm_EX_POS_FA_MEN_0.Click
        tsm_AKT()
        tsm_EX_POS_FA_MEN.ShowDropDown()
    End Sub

    Private Sub tsm_EX_POS_ME_____Click(sender As Object, e As EventArgs) Handles tsm_EX_POS_ME____.Click
        tsm_AKT()
    End Sub

    Private Sub tsm_EX_POS_POSART_Click(sender As Object, e As EventArgs) Handles tsm_EX_POS_POSART.Click
        tsm_AKT()
    End Sub
    Private Sub tsm_EX_POS_KT20ST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EX_POS_KT20ST.Click
        ' The three KT items (KT20ST, KT40ST and KT) work as a radio group: checking one clears
        ' the other two, while unchecking it leaves all three unchecked.
        If tsm_EX_POS_KT20ST.Checked Then
            tsm_EX_POS_KT40ST.Checked = False
            tsm_EX_POS_KT.Checked = False
        End If
        tsm_AKT()

    End Sub

    Private Sub tsm_EX_POS_KT40ST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EX_POS_KT40ST.Click
        If tsm_EX_POS_KT40ST.Checked Then
            tsm_EX_POS_KT20ST.Checked = False
            tsm_EX_POS_KT.Checked = False
        End If
        tsm_AKT()
    End Sub

    ''' <summary>
    ''' After the chain is reopened, the STDVOR submenu is expanded too, so its sub-options can be
    ''' set straight away.
    ''' </summary>
    Private Sub tsm_EX_POS_STDVOR_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EX_POS_STDVOR_0.Click
        tsm_AKT()
        tsm_EX_POS_STDVOR.ShowDropDown()
    End Sub

    Private Sub tsm_EX_POS_KT_Click(sender As Object, e As EventArgs) Handles tsm_EX_POS_KT.Click
        If tsm_EX_POS_KT.Checked Then
            tsm_EX_POS_KT20ST.Checked = False
            tsm_EX_POS_KT40ST.Checked = False
        End If
        tsm_AKT()
    End Sub

    ''' <summary>
    ''' The "_O" items, like the "_0" ones, reopen the chain and then open the submenu of the
    ''' matching KT item.
    ''' </summary>
    Private Sub tsm_EX_POS_KT20ST_O_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EX_POS_KT20ST_O.Click
        tsm_AKT()
        tsm_EX_POS_KT20ST.ShowDropDown()
    End Sub
    Private Sub tsm_EX_POS_KT40ST_O_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EX_POS_KT40ST_O.Click
        tsm_AKT()
        tsm_EX_POS_KT40ST.ShowDropDown()
    End Sub

    Private Sub tsm_EX_POS_LT_Click(sender As Object, e As EventArgs) Handles tsm_EX_POS_LT____.Click
        tsm_AKT()
    End Sub

    Private Sub tsm_EX_POS_EP_KAL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EX_POS_EP_KAL.Click
        tsm_AKT()
    End Sub

    Private Sub tsm_EX_POS_EP_KOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EX_POS_EP_KOS.Click
        tsm_AKT()
    End Sub
    Private Sub tsm_EX_POS_KALKOS_Click(sender As Object, e As EventArgs) Handles tsm_EX_POS_KALKOS.Click
        tsm_AKT()
    End Sub
    Private Sub tsm_EX_POS_EP_ZIL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EX_POS_EP_ZIL.Click
        tsm_AKT()
    End Sub

    Private Sub tsm_EX_POS_EP_FAK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EX_POS_EP_FAK.Click
        tsm_AKT()
    End Sub
    Private Sub tsm_EX_POS_NACHLA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EX_POS_NACHLA.Click
        tsm_AKT()
    End Sub

    Private Sub tsm_EX_POS_STDVOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EX_POS_STDVOR.Click
        tsm_AKT()
    End Sub

    ''' <summary>
    ''' Reopens the menu path down to the position-export submenu, opening FUNKTIONEN, then EXCEL,
    ''' then EX_POS, so each show is made on a visible parent.
    ''' </summary>
    Private Sub tsm_AKT()

        tsm_FUNKTIONEN.ShowDropDown()
        tsm_EXCEL.ShowDropDown()
        tsm_EX_POS.ShowDropDown()
    End Sub


#End Region
End Class
