' Resets an input form for a new search. Farbe_ModAllg walks a container's controls recursively,
' clears the value of each input control type it knows, and enables and paints those custom
' controls whose iBSSuchFeld is set with the given colour. Any control matching none of the listed
' types, such as a panel or group box, is searched for children instead.
Imports System.Data.Odbc
Imports System.Drawing
Imports System.Windows.Forms

Module Eigene_Module_Allg
    Public Sub Farbe_ModAllg(ByVal ue_Container As Control, ByVal ue_farbe As Color)
        Dim ue_Ctrl As Control

        ' Labels hit the empty first branch, so they are neither changed nor recursed into; plain
        ' TextBoxes are only cleared, never coloured or enabled.
        For Each ue_Ctrl In ue_Container.Controls
            If TypeOf ue_Ctrl Is Label Then
            ElseIf TypeOf ue_Ctrl Is TextBox Then
                Dim tbx2 As TextBox = ue_Ctrl
                tbx2.Text = ""

            ElseIf TypeOf ue_Ctrl Is CYLARIA.ENTW.iBS.iBSTextBox Then
                Dim tbx As CYLARIA.ENTW.iBS.iBSTextBox = ue_Ctrl
                tbx.Text = ""
                If tbx.iBSSuchFeld Then
                    tbx.Enabled = True
                    tbx.BackColor = ue_farbe
                End If

            ElseIf TypeOf ue_Ctrl Is CYLARIA.ENTW.iBS.iBSComboBox Then
                Dim cVB As CYLARIA.ENTW.iBS.iBSComboBox = ue_Ctrl
                cVB.Text = ""
                If cVB.iBSSuchFeld Then
                    cVB.Enabled = True
                    cVB.BackColor = ue_farbe
                End If

            ElseIf TypeOf ue_Ctrl Is CYLARIA.ENTW.iBS.iBSRadioButton Then
                Dim rbt1 As CYLARIA.ENTW.iBS.iBSRadioButton = ue_Ctrl
                If rbt1.iBSSuchFeld Then
                    rbt1.Enabled = True
                End If

            ElseIf TypeOf ue_Ctrl Is CYLARIA.ENTW.iBS.iBSuMaskedEdit Then
                Dim umd As CYLARIA.ENTW.iBS.iBSuMaskedEdit = ue_Ctrl
                umd.Text = ""
                If umd.iBSSuchFeld Then
                    umd.Enabled = True
                    umd.Appearance.BackColor = ue_farbe
                End If

            ElseIf TypeOf ue_Ctrl Is CYLARIA.ENTW.iBS.iBSuNumericEditor Then
                Dim ned As CYLARIA.ENTW.iBS.iBSuNumericEditor = ue_Ctrl
                ned.Value = Nothing
                If ned.iBSSuchFeld Then
                    ned.Enabled = True
                    ' Passing the Window system colour sets BackColor to Nothing, so the editor
                    ' shows its default appearance. Color equality also compares known-colour
                    ' state, so a Color with the same ARGB value but not created as
                    ' KnownColor.Window does not match.
                    If ue_farbe = System.Drawing.Color.FromKnownColor(KnownColor.Window) Then
                        ned.Appearance.BackColor = Nothing
                    Else
                        ned.Appearance.BackColor = ue_farbe
                    End If
                End If

            ElseIf TypeOf ue_Ctrl Is CYLARIA.ENTW.iBS.iBSuTextEditor Then
                Dim ted As CYLARIA.ENTW.iBS.iBSuTextEditor = ue_Ctrl
                ted.Text = ""
                If ted.iBSSuchFeld Then
                    ted.Enabled = True
                    ted.Appearance.BackColor = ue_farbe
                End If

            ElseIf TypeOf ue_Ctrl Is CYLARIA.ENTW.iBS.iBSuCheckEditor Then
                Dim che As CYLARIA.ENTW.iBS.iBSuCheckEditor = ue_Ctrl
                che.Checked = False
                If che.iBSSuchFeld Then
                    che.Enabled = True
                    If ue_farbe = System.Drawing.Color.FromKnownColor(KnownColor.Window) Then
                        che.Appearance.BackColor = Nothing
                    Else
                        che.Appearance.BackColor = ue_farbe
                    End If
                End If

            ElseIf TypeOf ue_Ctrl Is CYLARIA.ENTW.iBS.iBSuCombo Then
                Dim ced As CYLARIA.ENTW.iBS.iBSuCombo = ue_Ctrl
                ' The combo keeps its current text; only its enabled state and colour change.
                If ced.iBSSuchFeld Then
                    ced.Enabled = True
                    ced.Appearance.BackColor = ue_farbe
                End If

            ElseIf TypeOf ue_Ctrl Is CYLARIA.ENTW.iBS.iBSuOptionSet Then
                Dim rd1u As CYLARIA.ENTW.iBS.iBSuOptionSet = ue_Ctrl
                ' Option sets are only cleared, whatever their iBSSuchFeld setting.
                rd1u.Value = Nothing
            Else
                ' Recursion goes as deep as the control nesting.
                Farbe_ModAllg(ue_Ctrl, ue_farbe)
            End If
        Next

    End Sub
End Module
