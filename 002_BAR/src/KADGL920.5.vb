' Handles the events of a settings form where the user types folder paths and one program file
' path into text fields, each paired with a browse button. Folder buttons open the shared dialog
' FBD, and the program field's button opens OFD restricted to executables; either one writes the
' chosen path back into the field's Value. Entering a field switches it to the active colours and
' shows a hint in the status bar. Leaving restores the display colours, clears the hint and, for
' most fields, checks that a non-empty path exists, showing a warning through ASK and returning
' focus if it does not. Arrow-up, arrow-down and Enter move focus along a fixed chain from
' ANZ_INFO through PROG, DRUCKVORLAGEN, REB, FASTVIEWER, LL_DLL, TMP and EXL to SQL_DEVELOPER.
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Public Class KADGL920
    Inherits iBSForm

#Region "PROG"


    ' --------------------------------------------------
    ' PROG.Click	
    ' --------------------------------------------------
    Private Sub B_PROG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_PROG.Click
        ' With an empty field the dialog has no starting folder, so its root is set to the
        ' desktop; otherwise the folder already in the field is preselected so the user can adjust
        ' the current choice.
        If PROG.Value = "" Then
            FBD.RootFolder = Environment.SpecialFolder.Desktop
        Else
            FBD.SelectedPath = PROG.Value
        End If

        ' Only an OK result overwrites PROG.Value; on cancel the field keeps its old text. Nothing
        ' checks the path here, since the existence check sits only in PROG_Leave.
        If FBD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PROG.Value = FBD.SelectedPath
        Else
            Exit Sub
        End If
    End Sub
    

    ' --------------------------------------------------
    ' PROG.Enter	
    ' --------------------------------------------------
    Private Sub PROG_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PROG.Enter

        ' Switches the field to the active colours; PROG_Leave sets FARBE_ANZ_V and FARBE_ANZ_H
        ' back, so the two handlers must change the same two properties.
        PROG.Appearance.ForeColor = FARBE_AKT_V
        PROG.Appearance.BackColor = FARBE_AKT_H

        ' The hint tells the user this setting is no longer needed, yet the field still accepts
        ' input and checks it on leaving.
        iBS_SetStatusText("Wird ab dem 11.04.2014 nicht mehr benötigt!")
        ' Repaints the form at once so the new colours and status text are visible before further
        ' input is handled.
        Refresh()
    End Sub
    

    ' --------------------------------------------------
    ' PROG.KeyDown	
    ' --------------------------------------------------
    Private Sub PROG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PROG.KeyDown
        ' Keys are matched by their numeric KeyValue; up goes back to ANZ_INFO, while down and
        ' Enter both go on to DRUCKVORLAGEN, so Enter behaves like moving down.
        Select Case e.KeyValue
            Case 38  'Pfeiltaste hoch
                ANZ_INFO.Focus()
            Case 40  'Pfeiltaste runter
                DRUCKVORLAGEN.Focus()
            ' These keys match a case but do nothing in this handler.
            Case 39  'Pfeiltaste rechts
            Case 37  'Pfeiltaste links
            Case 34  'Pfeiltaste rechtsunten
            Case 36  'Pfeiltaste linksoben
            Case 13  'Eingabetaste
                DRUCKVORLAGEN.Focus()
            ' Key value 127 is passed to the form's F7 button by simulating a click, so whatever
            ' F7 does can be started from this field.
            Case 127  'Entfernen
                F7.PerformClick()
            Case 35  'Ende
        End Select
    End Sub

    ' --------------------------------------------------
    ' PROG.Leave	
    ' --------------------------------------------------
    Private Sub PROG_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PROG.Leave
        ' Colours and status text are reset before any check, so they are restored even when the
        ' handler exits early for an empty or valid path.
        PROG.Appearance.ForeColor = FARBE_ANZ_V
        PROG.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

        ' An empty value is accepted without a warning, so the setting may be left blank.
        If PROG.Value = "" Then
            Exit Sub
        End If

        ' Directory.Exists also returns False for a path naming a file or one that cannot be
        ' accessed, so such values get the same warning as a missing folder.
        If System.IO.Directory.Exists(PROG.Value) = True Then
            Exit Sub
        Else
            ' Clearing ASKText first means it is built only from the entries set below: T0 holds
            ' the message naming the missing folder, B0 holds "OK", BI holds "W", and the other T
            ' and B keys are set to empty strings.
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Verzeichnis: '" & PROG.Value & "' ist nicht vorhanden!")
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

            ' DollarStatus is set to 0 right before ASK in every existence warning in this file;
            ' keep that order when changing the message.
            DollarStatus = 0
            ASK()
            ' Focus goes back to PROG after the message so the user stays on the field with the
            ' missing folder.
            PROG.Focus()
            Exit Sub
        End If
    End Sub
    

#End Region

#Region "DRUCKVORLAGEN"

    ' --------------------------------------------------
    ' DRUCKVORLAGEN.Click
    ' --------------------------------------------------
    Private Sub B_DRUCKVORLAGEN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_DRUCKVORLAGEN.Click
        ' As in B_PROG_Click: an empty field opens FBD at the desktop and a filled one preselects
        ' its folder. The same dialog object serves all the folder fields.
        If DRUCKVORLAGEN.Value = "" Then
            FBD.RootFolder = Environment.SpecialFolder.Desktop
        Else
            FBD.SelectedPath = DRUCKVORLAGEN.Value
        End If
        
        ' Cancel leaves DRUCKVORLAGEN.Value unchanged; only OK copies the selected folder into it.
        If FBD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            DRUCKVORLAGEN.Value = FBD.SelectedPath
        Else
            Exit Sub
        End If
        
    End Sub

    ' --------------------------------------------------
    ' DRUCKVORLAGEN.Enter
    ' --------------------------------------------------
    Private Sub DRUCKVORLAGEN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DRUCKVORLAGEN.Enter

        ' Active colours mark the field being edited until DRUCKVORLAGEN_Leave restores the
        ' display colours.
        DRUCKVORLAGEN.Appearance.ForeColor = FARBE_AKT_V
        DRUCKVORLAGEN.Appearance.BackColor = FARBE_AKT_H

        ' The hint names the main folder for print templates and gives an example path.
        iBS_SetStatusText("Hauptverzeichnis der Druckvorgaben, z.B. I:\DOTNET\IBSBAR\DRUCKVORGABEN")
        Refresh()
    End Sub

    ' --------------------------------------------------
    ' DRUCKVORLAGEN.KeyDown	
    ' --------------------------------------------------
    Private Sub DRUCKVORLAGEN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DRUCKVORLAGEN.KeyDown
        ' Up returns to PROG, and down or Enter go on to REB, which keeps this field between those
        ' two in the chain.
        Select Case e.KeyValue
            Case 38  'Pfeiltaste hoch
                PROG.Focus()
            Case 40  'Pfeiltaste runter
                REB.Focus()
            Case 39  'Pfeiltaste rechts
            Case 37  'Pfeiltaste links
            Case 34  'Pfeiltaste rechtsunten
            Case 36  'Pfeiltaste linksoben
            Case 13  'Eingabetaste
                REB.Focus()
            ' Forwarded to the F7 button like in the other fields.
            Case 127  'Entfernen
                F7.PerformClick()
            Case 35  'Ende
        End Select
    End Sub


    ' --------------------------------------------------
    ' DRUCKVORLAGEN.Leave	
    ' --------------------------------------------------
    Private Sub DRUCKVORLAGEN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DRUCKVORLAGEN.Leave
        ' Reset before the check so every exit path restores the normal look.
        DRUCKVORLAGEN.Appearance.ForeColor = FARBE_ANZ_V
        DRUCKVORLAGEN.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

        ' A blank value is allowed; any other value must name an existing folder.
        If DRUCKVORLAGEN.Value = "" Then
            Exit Sub
        End If

        If System.IO.Directory.Exists(DRUCKVORLAGEN.Value) = True Then
            Exit Sub
        Else
            ' Same message layout as in PROG_Leave, with this field's value inside the T0 text.
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Verzeichnis: '" & DRUCKVORLAGEN.Value & "' ist nicht vorhanden!")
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

            DollarStatus = 0
            ASK()
            ' Returns focus to DRUCKVORLAGEN after the warning so the path can be corrected.
            DRUCKVORLAGEN.Focus()
            Exit Sub
        End If
    End Sub

#End Region

#Region "REB"

    ' --------------------------------------------------
    ' REB.Click	
    ' --------------------------------------------------
    Private Sub B_REB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_REB.Click
        ' Empty field: start at the desktop; otherwise preselect the folder already entered.
        If REB.Value = "" Then
            FBD.RootFolder = Environment.SpecialFolder.Desktop
        Else
            FBD.SelectedPath = REB.Value
        End If

        ' Only an OK result replaces REB.Value.
        If FBD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            REB.Value = FBD.SelectedPath
        Else
            Exit Sub
        End If
    End Sub


    ' --------------------------------------------------
    ' REB.Enter
    ' --------------------------------------------------
    Private Sub REB_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles REB.Enter
        ' Active colours stay on until REB_Leave resets them.
        REB.Appearance.ForeColor = FARBE_AKT_V
        REB.Appearance.BackColor = FARBE_AKT_H
        ' The hint names the main folder of the REB formula images and gives an example path.
        iBS_SetStatusText("Hauptverzeichnis der REB Formelbilder, z.B. I:\DOTNET\IBSBAR\REB")
        Refresh()
    End Sub

    ' --------------------------------------------------
    ' REB.KeyDown	
    ' --------------------------------------------------
    Private Sub REB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles REB.KeyDown
        ' Up goes to DRUCKVORLAGEN; down and Enter go on to FASTVIEWER.
        Select Case e.KeyValue
            Case 38  'Pfeiltaste hoch
                DRUCKVORLAGEN.Focus()
            Case 40  'Pfeiltaste runter
                FASTVIEWER.Focus()
            Case 39  'Pfeiltaste rechts
            Case 37  'Pfeiltaste links
            Case 34  'Pfeiltaste rechtsunten
            Case 36  'Pfeiltaste linksoben
            Case 13  'Eingabetaste
                FASTVIEWER.Focus()
            Case 127  'Entfernen
                F7.PerformClick()
            Case 35  'Ende
        End Select
    End Sub

    ' --------------------------------------------------
    ' REB.Leave	
    ' --------------------------------------------------
    Private Sub REB_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles REB.Leave
        ' Restores the display colours and clears the hint before validating.
        REB.Appearance.ForeColor = FARBE_ANZ_V
        REB.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

        ' Blank is accepted; a non-blank path must be an existing folder.
        If REB.Value = "" Then
            Exit Sub
        End If

        ' A file path or an inaccessible folder fails this test the same way as a missing one.
        If System.IO.Directory.Exists(REB.Value) = True Then
            Exit Sub
        Else
            ' ASKText is rebuilt from scratch with the missing folder named in T0, "OK" in B0 and
            ' "W" in BI.
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Verzeichnis: '" & REB.Value & "' ist nicht vorhanden!")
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

            DollarStatus = 0
            ASK()
            ' Focus returns to REB so the user must fix or clear the value before moving on.
            REB.Focus()
            Exit Sub
        End If

    End Sub

#End Region

#Region "FASTVIEWER"

    ' --------------------------------------------------
    ' FASTVIEWER.Click	
    ' --------------------------------------------------
    Private Sub B_FASTVIEWER_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_FASTVIEWER.Click
        ' This field holds a program file rather than a folder, so it uses OFD with a filter
        ' limited to .exe files. Presetting FileName shows the current value in the dialog,
        ' RestoreDirectory makes the dialog restore the process's current directory after closing,
        ' and CheckFileExists makes it refuse names of files that do not exist.
        OFD.Filter = "Programme(*.exe)|*.exe"
        OFD.FileName = FASTVIEWER.Value
        OFD.RestoreDirectory = True
        OFD.CheckFileExists = True
        Dim res As DialogResult = OFD.ShowDialog()

        ' Only OK copies the chosen file into FASTVIEWER.Value; both branches simply leave the
        ' handler.
        If res = Windows.Forms.DialogResult.OK Then
            FASTVIEWER.Value = OFD.FileName
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub

    ' --------------------------------------------------
    ' FASTVIEWER.Enter
    ' --------------------------------------------------
    Private Sub FASTVIEWER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FASTVIEWER.Enter

        ' Active colours stay on until FASTVIEWER_Leave resets them.
        FASTVIEWER.Appearance.ForeColor = FARBE_AKT_V
        FASTVIEWER.Appearance.BackColor = FARBE_AKT_H

        ' The hint asks for the program name of the viewer.
        iBS_SetStatusText("Programmname Fastviewer")
        Refresh()
    End Sub

    ' --------------------------------------------------
    ' FASTVIEWER.KeyDown	
    ' --------------------------------------------------
    Private Sub FASTVIEWER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FASTVIEWER.KeyDown
        ' Up goes to REB; down and Enter go on to LL_DLL.
        Select Case e.KeyValue
            Case 38  'Pfeiltaste hoch
                REB.Focus()
            Case 40  'Pfeiltaste runter
                LL_DLL.Focus()
            Case 39  'Pfeiltaste rechts
            Case 37  'Pfeiltaste links
            Case 34  'Pfeiltaste rechtsunten
            Case 36  'Pfeiltaste linksoben
            Case 13  'Eingabetaste
                LL_DLL.Focus()
            Case 127  'Entfernen
                F7.PerformClick()
            Case 35  'Ende
        End Select
    End Sub

    ' --------------------------------------------------
    ' FASTVIEWER.Leave	
    ' --------------------------------------------------
    Private Sub FASTVIEWER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FASTVIEWER.Leave

        ' Restores the display colours and clears the hint before validating.
        FASTVIEWER.Appearance.ForeColor = FARBE_ANZ_V
        FASTVIEWER.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

        ' A blank value is accepted without a warning.
        If FASTVIEWER.Value = "" Then
            Exit Sub
        End If

        ' Uses File.Exists instead of Directory.Exists because the value is a program file; a
        ' folder path here fails the check and triggers the warning.
        If System.IO.File.Exists(FASTVIEWER.Value) = True Then
            Exit Sub
        Else
            ' Same message layout as the folder fields, but T0 says that the file, not a folder,
            ' is missing.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Datei: '" & FASTVIEWER.Value & "' ist nicht vorhanden!")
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

            DollarStatus = 0
            ASK()
            ' Focus returns to FASTVIEWER so the user can correct the file path.
            FASTVIEWER.Focus()
            Exit Sub
        End If
    End Sub

#End Region

#Region "LL_DLL"


    ' --------------------------------------------------
    ' LL_DLL.Enter
    ' --------------------------------------------------
    Private Sub LL_DLL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LL_DLL.Enter

        ' Active colours stay on until LL_DLL_Leave resets them.
        LL_DLL.Appearance.ForeColor = FARBE_AKT_V
        LL_DLL.Appearance.BackColor = FARBE_AKT_H

        ' The hint asks for the folder of the reporting component and gives an example path.
        iBS_SetStatusText("Liste & Label Verzeichnis, z.B. 'I:\DOTNET\LL20'")
        Refresh()
    End Sub

    ' --------------------------------------------------
    ' LL_DLL.KeyDown	
    ' --------------------------------------------------
    Private Sub LL_DLL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LL_DLL.KeyDown
        ' Up goes to FASTVIEWER; down and Enter go on to TMP.
        Select Case e.KeyValue
            Case 38  'Pfeiltaste hoch
                FASTVIEWER.Focus()
            Case 40  'Pfeiltaste runter
                TMP.Focus()
            Case 39  'Pfeiltaste rechts
            Case 37  'Pfeiltaste links
            Case 34  'Pfeiltaste rechtsunten
            Case 36  'Pfeiltaste linksoben
            Case 13  'Eingabetaste
                TMP.Focus()
            Case 127  'Entfernen
                F7.PerformClick()
            Case 35  'Ende
        End Select
    End Sub

    ' --------------------------------------------------
    ' LL_DLL.Leave	
    ' --------------------------------------------------
    Private Sub LL_DLL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LL_DLL.Leave
        ' Restores the display colours and clears the hint before validating.
        LL_DLL.Appearance.ForeColor = FARBE_ANZ_V
        LL_DLL.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

        ' A blank value is accepted.
        If LL_DLL.Value = "" Then
            Exit Sub
        End If

        ' Any non-blank value must be an existing folder; otherwise the warning below is shown.
        If System.IO.Directory.Exists(LL_DLL.Value) = True Then
            Exit Sub
        Else
            ' ASKText is rebuilt with the missing folder named in T0, "OK" in B0 and "W" in BI.
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Verzeichnis: '" & LL_DLL.Value & "' ist nicht vorhanden!")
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

            DollarStatus = 0
            ASK()
            ' Focus returns to LL_DLL after the warning.
            LL_DLL.Focus()
            Exit Sub
        End If
    End Sub
#End Region

#Region "TMP"

    ' --------------------------------------------------
    ' TMP.Click	
    ' --------------------------------------------------
    Private Sub B_TMP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_TMP.Click
        ' Empty field: start at the desktop; otherwise preselect the folder already entered.
        If TMP.Value = "" Then
            FBD.RootFolder = Environment.SpecialFolder.Desktop
        Else
            FBD.SelectedPath = TMP.Value
        End If

        ' Only an OK result replaces TMP.Value.
        If FBD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TMP.Value = FBD.SelectedPath
        Else
            Exit Sub
        End If
    End Sub


    ' --------------------------------------------------
    ' TMP.Enter
    ' --------------------------------------------------
    Private Sub TMP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TMP.Enter

        ' Active colours stay on until TMP_Leave resets them.
        TMP.Appearance.ForeColor = FARBE_AKT_V
        TMP.Appearance.BackColor = FARBE_AKT_H

        ' The hint asks for the temporary folder and gives an example path.
        iBS_SetStatusText("TMP Verzeichnis, z.B. I:\DOTNET\IBSBAR\TMP")

        Refresh()
    End Sub


    ' --------------------------------------------------
    ' TMP.KeyDown	
    ' --------------------------------------------------
    Private Sub TMP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TMP.KeyDown
        ' Up goes to LL_DLL; down and Enter go on to EXL.
        Select Case e.KeyValue
            Case 38  'Pfeiltaste hoch
                LL_DLL.Focus()
            Case 40  'Pfeiltaste runter
                EXL.Focus()
            Case 39  'Pfeiltaste rechts
            Case 37  'Pfeiltaste links
            Case 34  'Pfeiltaste rechtsunten
            Case 36  'Pfeiltaste linksoben
            Case 13  'Eingabetaste
                EXL.Focus()
            Case 127  'Entfernen
                F7.PerformClick()
            Case 35  'Ende
        End Select
    End Sub

    ' --------------------------------------------------
    ' TMP.Leave	
    ' --------------------------------------------------
    Private Sub TMP_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TMP.Leave
        ' Restores the display colours and clears the hint before validating.
        TMP.Appearance.ForeColor = FARBE_ANZ_V
        TMP.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

        ' A blank value is accepted.
        If TMP.Value = "" Then
            Exit Sub
        End If

        ' Any non-blank value must be an existing folder; otherwise the warning below is shown.
        If System.IO.Directory.Exists(TMP.Value) = True Then
            Exit Sub
        Else
            ' ASKText is rebuilt with the missing folder named in T0, "OK" in B0 and "W" in BI.
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Verzeichnis: '" & TMP.Value & "' ist nicht vorhanden!")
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

            DollarStatus = 0
            ASK()
            ' Focus returns to TMP after the warning.
            TMP.Focus()
            Exit Sub
        End If
    End Sub

#End Region

#Region "EXL"


    ' --------------------------------------------------
    ' EXL.Click	
    ' --------------------------------------------------
    Private Sub B_EXL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_EXL.Click
        ' Empty field: start at the desktop; otherwise preselect the folder already entered.
        If EXL.Value = "" Then
            FBD.RootFolder = Environment.SpecialFolder.Desktop
        Else
            FBD.SelectedPath = EXL.Value
        End If

        ' Only an OK result replaces EXL.Value.
        If FBD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            EXL.Value = FBD.SelectedPath
        Else
            Exit Sub
        End If

    End Sub


    ' --------------------------------------------------
    ' EXL.Enter	
    ' --------------------------------------------------
    Private Sub EXL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EXL.Enter

        ' Active colours mark EXL as the field being edited.
        EXL.Appearance.ForeColor = FARBE_AKT_V
        EXL.Appearance.BackColor = FARBE_AKT_H

        ' The hint asks for the Excel folder.
        iBS_SetStatusText("Excel Verzeichnis!")

        Refresh()
    End Sub


    ' --------------------------------------------------
    ' EXL.KeyDown
    ' --------------------------------------------------
    Private Sub EXL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EXL.KeyDown
        ' Up goes to TMP; down and Enter go on to SQL_DEVELOPER, the last field this file's key
        ' handlers move to.
        Select Case e.KeyValue
            Case 38 'Pfeiltaste hoch
                TMP.Focus()
            Case 40 'Pfeiltaste runter
                SQL_DEVELOPER.Focus()
            Case 39 'Pfeiltaste rechts
            Case 37 'Pfeiltaste links
            Case 34 'Pfeiltaste rechtsunten
            Case 36 'Pfeiltaste linksoben
            Case 13 'Eingabetaste
                SQL_DEVELOPER.Focus()
            Case 127 'Entfernen
                ' Key value 127 starts the F7 button here too.
                F7.PerformClick()
            Case 35 'Ende
        End Select
    End Sub

#End Region

End Class
