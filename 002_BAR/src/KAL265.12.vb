' Handles keyboard and mouse behaviour on a form with five percentage fields and an output file
' path. On enter, each percentage field switches to the FARBE_AKT colour pair and shows a status
' hint. On leave, it restores the FARBE_ANZ pair, clears the hint and rewrites H_SUM as the sum of
' H_LO, H_MA, H_GE, H_SO and H_NU. Up, Down and Return move focus along the chain H_MA, H_GE,
' H_SO, H_NU and on to H_LO. The path region unlocks BA_ANZ behind a confirmation dialog, checks
' each directory level of the typed path on leave and warns when the .pdf already exists. All
' dialogs fill ASKText through PutItemID, zero DollarStatus, call ASK and treat DollarStatus = 1
' as acceptance.
Imports GL

Partial Friend Class KAL265
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The total is recomputed on every leave, so H_SUM follows edits without a separate action;
    ''' the same sum is repeated in each Leave handler, so a change to the summed fields must be
    ''' made in all of them.
    ''' </summary>
    Private Sub H_MA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_MA.Leave
        H_MA.Appearance.ForeColor = FARBE_ANZ_V
        H_MA.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

        ' Each operand is cast to Object, so the addition is resolved late at run time; numeric
        ' values 40, 30, 20, 10 and 0 give H_SUM = 100.
        H_SUM.Value = CObj(H_LO.Value) + CObj(H_MA.Value) + CObj(H_GE.Value) + CObj(H_SO.Value) + CObj(H_NU.Value)

    End Sub

    Private Sub H_GE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_GE.Enter
        H_GE.Appearance.ForeColor = FARBE_AKT_V
        H_GE.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Prozentanteil am Gerät")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to H_MA, while Down and Return advance to H_SO; the other listed keys match a
    ''' case with no body and take no action.
    ''' </summary>
    Private Sub H_GE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_GE.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                H_MA.Focus()
            Case vbKeyDown
                H_SO.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn
                H_SO.Focus()
            Case vbKeyEnd
        End Select
    End Sub

    Private Sub H_GE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_GE.Leave
        H_GE.Appearance.ForeColor = FARBE_ANZ_V
        H_GE.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        H_SUM.Value = CObj(H_LO.Value) + CObj(H_MA.Value) + CObj(H_GE.Value) + CObj(H_SO.Value) + CObj(H_NU.Value)

    End Sub

    Private Sub H_SO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_SO.Enter
        H_SO.Appearance.ForeColor = FARBE_AKT_V
        H_SO.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Prozentanteil an Sonstiges")
        Refresh()
    End Sub

    ''' <summary>
    ''' Up returns to H_GE, while Down and Return advance to H_NU.
    ''' </summary>
    Private Sub H_SO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_SO.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                H_GE.Focus()
            Case vbKeyDown
                H_NU.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn
                H_NU.Focus()
            Case vbKeyEnd
        End Select
    End Sub

    Private Sub H_SO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_SO.Leave
        H_SO.Appearance.ForeColor = FARBE_ANZ_V
        H_SO.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

        H_SUM.Value = CObj(H_LO.Value) + CObj(H_MA.Value) + CObj(H_GE.Value) + CObj(H_SO.Value) + CObj(H_NU.Value)
    End Sub

    Private Sub H_NU_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NU.Enter
        H_NU.Appearance.ForeColor = FARBE_AKT_V
        H_NU.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Prozentanteil Nachunternehmerleistung")
        Refresh()
    End Sub

    ''' <summary>
    ''' Down and Return from H_NU go on to H_LO; Up goes back to H_SO.
    ''' </summary>
    Private Sub H_NU_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_NU.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                H_SO.Focus()
            Case vbKeyDown
                H_LO.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn
                H_LO.Focus()
            Case vbKeyEnd

        End Select
    End Sub

    Private Sub H_NU_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NU.Leave
        H_NU.Appearance.ForeColor = FARBE_ANZ_V
        H_NU.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        H_SUM.Value = CObj(H_LO.Value) + CObj(H_MA.Value) + CObj(H_GE.Value) + CObj(H_SO.Value) + CObj(H_NU.Value)
    End Sub

    Private Sub tsm_CENTER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_CENTER.Click
        If tsm_CENTER.Checked Then
            ' Integer division is not used, so an odd difference is rounded on assignment: a
            ' working-area height of 1040 and a form height of 601 give 219.5, which becomes Top =
            ' 220.
            Top = (My.Computer.Screen.WorkingArea.Height - Height) / 2
            Left = (My.Computer.Screen.WorkingArea.Width - Width) / 2
        End If
    End Sub

#Region " Dateipfad "

    ''' <summary>
    ''' These hover fonts are owned by the form: each is created on MouseEnter and disposed on
    ''' MouseLeave or just before it is replaced.
    ''' </summary>
    Private F5_HoverFont As Font
    Private F7_HoverFont As Font
    Private F8_HoverFont As Font

    ''' <summary>
    ''' The font is passed ByRef, so the caller's field itself is set to Nothing; a second call on
    ''' the same field then skips Dispose.
    ''' </summary>
    Private Sub HoverFontFreigeben(ByRef f As Font)
        If f IsNot Nothing Then f.Dispose()
        f = Nothing
    End Sub

    Private Sub F5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        ' Frees any font left from an earlier MouseEnter that had no matching MouseLeave, before
        ' the field is overwritten.
        HoverFontFreigeben(F5_HoverFont)
        F5_HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        F5.Font = F5_HoverFont
        ' Hovering also moves keyboard focus to the control.
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        ' The control is switched back to the shared FTAf0 before the hover font is disposed, so
        ' it never keeps a disposed Font.
        F5.Font = FTAf0
        HoverFontFreigeben(F5_HoverFont)
    End Sub

    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        HoverFontFreigeben(F7_HoverFont)
        F7_HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Font = F7_HoverFont
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
        HoverFontFreigeben(F7_HoverFont)
    End Sub

    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        HoverFontFreigeben(F8_HoverFont)
        F8_HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Font = F8_HoverFont
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
        HoverFontFreigeben(F8_HoverFont)
    End Sub

    Private Sub CB_PFAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_PFAD.Click
        If CB_PFAD.Checked Then
            BA_ANZ.ReadOnly = False
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie können jetzt den Dateispeicherort manuell eingeben.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            ' DollarStatus is zeroed before ASK so that a value left by an earlier dialog cannot
            ' be read as acceptance.
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
                BA_ANZ.Focus()
            Else
                ' On cancel, the check box is cleared, the field is reloaded through L_HOLE_BA and
                ' it is locked again.
                CB_PFAD.Checked = False
                L_HOLE_BA()
                BA_ANZ.ReadOnly = True
            End If

        Else
            ' Unchecking discards any manual input by reloading the field and locking it.
            BA_ANZ.ReadOnly = True
            L_HOLE_BA()
            BA_ANZ.Focus()
        End If

    End Sub

    Private Sub BA_ANZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BA_ANZ.Leave

        Dim Pfad As String = ""
        Dim Datei As String = ""
        Dim iLast As Integer = 0

        If CB_PFAD.Checked Then
            Try
                ' For "C:\Daten\Liste" the parts are C:, Daten and Liste, so Datei is Liste, the
                ' loop checks "C:" and then "C:\Daten", and Pfad ends as "C:\Daten\Liste". Text
                ' with no backslash leaves Datei empty and runs the loop zero times, so Pfad
                ' becomes "\".
                Dim strArray() As String = BA_ANZ.Text.Split("\"c)
                iLast = strArray.Length
                If iLast > 1 Then
                    Datei = strArray(iLast - 1)
                End If

' After a directory is created, control jumps back here and rebuilds Pfad from the first segment,
' so every level is checked again and the next missing one raises its own prompt.
Wiederhole:
                Pfad = ""
                Dim i As Integer

                ' The loop stops before the last element because that element is the file name.
                For i = 0 To strArray.Length - 2
                    If Pfad = "" Then
                        Pfad = strArray(i)
                    Else
                        Pfad = Pfad + "\" + strArray(i)
                    End If
                    If Not System.IO.Directory.Exists(Pfad) Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Das Verzeichnis '" & Pfad & "' ist nicht vorhanden!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Verzeichnis anlegen")
                        PutItemID(ASKText, "B1", "Abbruch")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "!")
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 1 Then
                            Try
                                System.IO.Directory.CreateDirectory(Pfad)
                                GoTo Wiederhole
                            Catch ex As Exception
                                ' A failed CreateDirectory is reported and then falls through to
                                ' the reload and exit below.
                                Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                            End Try
                        End If
                        ' Reached on decline or on a creation failure: the field is reloaded and
                        ' the handler ends without the existing-file check.
                        L_HOLE_BA()
                        Exit Sub
                    End If

                Next

                Pfad = Pfad + "\" + Datei

            Catch ex As Exception
                ' Any exception during the split or the directory checks is reported, and
                ' processing continues to the file check with whatever Pfad holds.
                Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

            End Try
        End If

        ' The field holds the name without an extension, so ".pdf" is appended for the test; when
        ' CB_PFAD is unchecked, Pfad is still empty here.
        If System.IO.File.Exists(Pfad + ".pdf") Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Die Ausgabedatei:")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", Pfad + ".pdf")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "ist bereits vorhanden!")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            ' Acceptance starts Explorer.exe with no arguments; declining reloads the path through
            ' L_HOLE_BA.
            If DollarStatus = 1 Then
                Dim myProcess As New Process()
                Try
                    myProcess.StartInfo.FileName = "C:\windows\Explorer.exe"
                    myProcess.Start()
                Catch ex As Exception
                    Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

                End Try
            Else
                L_HOLE_BA()
            End If
        End If
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Return hands focus to F8; End and Space match cases with no body and take no action.
    ''' </summary>
    Private Sub BA_ANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BA_ANZ.KeyDown
        Select Case e.KeyValue
            Case vbKeyReturn
                F8.Focus()
            Case vbKeyEnd
            Case vbKeySpace
        End Select
    End Sub
#End Region

End Class
