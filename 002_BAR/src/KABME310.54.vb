' Reads the OZ index mask from the current input record, stores the digit counts for index,
' position and stages 1 to 4 in the G_OZ globals, and drives the RBANZ picker grid of formula
' images. L_OZMASKE checks, counts and caps the mask, and leaves DollarStatus at -1 when the mask
' is in the wrong place. L_HOLE_RB copies the images into a per-user folder and binds a 21-row
' table of their codes to RBANZ; the toolbar button and the menu entry show or hide that grid.
' Enter or a click on a row hides the grid and passes the chosen code to L_FO_ANZ. KeineTrigger,
' set after a scroll, swallows the next click or key press.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports System.IO
Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_OZMASKE()
        Dim OZI%, OZP%, OZ1%, OZ2%, OZ3%, OZ4%

        ' DollarStatus starts at 0 and is set to -1 only on the rejected-mask path, so after the
        ' call it tells the two outcomes apart.
        DollarStatus = 0

        ' Welche OZ-Indizierungen sind gewünscht?
        ' ---------------------------------------

        OZI = 0
        OZP = 0
        OZ1 = 0
        OZ2 = 0
        OZ3 = 0
        OZ4 = 0

        Dim i% = 62
        Try
            ' Five blanks at indices 71 to 75 mean the mask starts in the wrong place, so the user
            ' is told and offered to view the file. If SATZ_EIN is shorter than 76 characters,
            ' Substring throws and the Catch leaves at once with DollarStatus 0 and the globals
            ' unchanged.
            If (SATZ_EIN.Substring(71, 5) = "     ") Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die OZ Maske beginnt an der falschen Stelle!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Datei anzeigen")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                ' If ASK leaves DollarStatus at 1, the method returns without opening the file;
                ' any other result opens OFD.FileName in Notepad. Both ways end with DollarStatus
                ' -1 and no global written.
                If DollarStatus = 1 Then
                    DollarStatus = -1
                    Exit Sub
                End If
                Process.Start("notepad.exe", OFD.FileName)
                DollarStatus = -1
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        ' The scan covers indices 70 to 79, which starts one position left of the blank checks at
        ' 71.
        i = 70
        ' A record shorter than 80 characters throws inside the loop. The Catch keeps the counts
        ' gathered up to that point, and parsing goes on.
        Try
            While (i < 80)
                If SATZ_EIN.Substring(i, 1) = "I" Then
                    OZI = OZI + 1
                End If
                If SATZ_EIN.Substring(i, 1) = "P" Then
                    OZP = OZP + 1
                End If
                If SATZ_EIN.Substring(i, 1) = "1" Then
                    OZ1 = OZ1 + 1
                End If
                If SATZ_EIN.Substring(i, 1) = "2" Then
                    OZ2 = OZ2 + 1
                End If
                If SATZ_EIN.Substring(i, 1) = "3" Then
                    OZ3 = OZ3 + 1
                End If
                If SATZ_EIN.Substring(i, 1) = "4" Then
                    OZ4 = OZ4 + 1
                End If
                i = i + 1
            End While
        Catch ex As Exception
        End Try


        ' ----- Header als Default kann fehlen
        Dim OZ4L% = 0
        Dim OZ3L% = 0
        Dim OZ2L% = 0
        Dim OZ1L% = 0
        Dim OZPL% = 0
        Dim OZIND% = 0

        Try
            ' Two blanks at 71 and 72 mean no header was given. At least one of 73 to 75 is not
            ' blank here, or the first check would have exited. Fixed defaults then replace the
            ' counted I, P, 1 and 2 values: stages 1 and 2 get two digits, position 4 and index 1.
            ' The counts for stages 3 and 4 are kept.
            If (SATZ_EIN.Substring(71, 2) = "  ") Then
                OZ2 = 2
                OZ1 = 2
                OZP = 4
                OZI = 1
            End If
        Catch ex As Exception
        End Try


        OZ4L = 0
        ' The highest stage with digits decides which lengths are copied. Each ElseIf is reached
        ' only when all higher stages counted zero, so the copied lengths equal the counts. The
        ' last branch covers the case with no stage digits at all and keeps only position and
        ' index.
        If (OZ4 > 0) Then
            OZ4L = OZ4
            OZ3L = OZ3
            OZ2L = OZ2
            OZ1L = OZ1
            OZPL = OZP
            OZIND = OZI
        ElseIf (OZ3 > 0) Then
            OZ4L = 0
            OZ3L = OZ3
            OZ2L = OZ2
            OZ1L = OZ1
            OZPL = OZP
            OZIND = OZI
        ElseIf (OZ2 > 0) Then
            OZ4L = 0
            OZ3L = 0
            OZ2L = OZ2
            OZ1L = OZ1
            OZPL = OZP
            OZIND = OZI
        ElseIf (OZ1 > 0) Then
            OZ4L = 0
            OZ3L = 0
            OZ2L = 0
            OZ1L = OZ1
            OZPL = OZP
            OZIND = OZI
        ElseIf (OZ1 = 0) Then
            OZ4L = 0
            OZ3L = 0
            OZ2L = 0
            OZ1L = 0
            OZPL = OZP
            OZIND = OZI
        End If

        ' The position is capped at 8 digits and each stage at 3, with an information box that
        ' names the original length. The index count is not capped.
        If (OZPL > 8) Then
            System.Windows.Forms.MessageBox.Show("Die Stellenanzahl der Position '" & CStr(OZPL) & " Stellen' ist zu lang und wird auf 8 Stellen verkürzt.", "",
                                                                       MessageBoxButtons.OK, MessageBoxIcon.Information)
            OZPL = 8
        End If
        If (OZ1L > 3) Then
            System.Windows.Forms.MessageBox.Show("Die Stellenanzahl der Stufe 1 '" & CStr(OZ1L) & " Stellen' ist zu lang und wird auf 3 Stellen verkürzt.", "",
                                                                       MessageBoxButtons.OK, MessageBoxIcon.Information)
            OZ1L = 3
        End If
        If (OZ2L > 3) Then
            System.Windows.Forms.MessageBox.Show("Die Stellenanzahl der Stufe 2 '" & CStr(OZ2L) & " Stellen' ist zu lang und wird auf 3 Stellen verkürzt.", "",
                                                                       MessageBoxButtons.OK, MessageBoxIcon.Information)
            OZ2L = 3
        End If
        If (OZ3L > 3) Then
            System.Windows.Forms.MessageBox.Show("Die Stellenanzahl der Stufe 3 '" & CStr(OZ3L) & " Stellen' ist zu lang und wird auf 3 Stellen verkürzt.", "",
                                                                       MessageBoxButtons.OK, MessageBoxIcon.Information)
            OZ3L = 3
        End If
        If (OZ4L > 3) Then
            System.Windows.Forms.MessageBox.Show("Die Stellenanzahl der Stufe 4 '" & CStr(OZ4L) & " Stellen' ist zu lang und wird auf 3 Stellen verkürzt.", "",
                                                                       MessageBoxButtons.OK, MessageBoxIcon.Information)
            OZ4L = 3
        End If

        ' A mask with no marked digit leaves before the globals are written, so the values from an
        ' earlier call stay in effect.
        If (OZI = 0 And OZ4L = 0 And OZ3L = 0 And OZ2L = 0 And OZ1L = 0 And OZPL = 0) Then
            Exit Sub
        End If

        ' G_OZST5 and G_OZIND both receive the index count, since OZIND is a copy of OZI.
        G_OZST5 = OZI
        G_OZST4 = OZ4L
        G_OZST3 = OZ3L
        G_OZST2 = OZ2L
        G_OZST1 = OZ1L
        G_OZPOS = OZPL
        G_OZIND = OZIND

    End Sub

    ''' <summary>
    ''' The menu entry reuses the toolbar button's logic through PerformClick, so both toggle the
    ''' picker the same way.
    ''' </summary>
    Private Sub tsm_RB_Click(sender As Object, e As EventArgs) Handles tsm_RB.Click

        tsb_RB.PerformClick()

    End Sub

    Private Sub tsb_RB_Click(sender As Object, e As EventArgs) Handles tsb_RB.Click

        ' The button's Checked state decides visibility. The grid gets focus when shown, so arrow
        ' keys and Enter reach RBANZ_KeyDown at once.
        If tsb_RB.Checked Then
            RBANZ.Visible = True
            RBANZ.Focus()
        Else
            RBANZ.Visible = False
            tsb_RB.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the folder REB_ plus AppVar.BENUTZER under TMPDIR with fresh copies of images F01
    ''' to F15 and F20 to F25 from REB_BILDER, then binds their codes to RBANZ. Errors from deleting
    ''' or creating the folder are ignored, for example when the folder does not exist yet.
    ''' </summary>
    Private Sub L_HOLE_RB()

        Try
            Directory.Delete(TMPDIR & "REB_" & AppVar.BENUTZER, True)
        Catch ex As Exception
        End Try
        Try
            Directory.CreateDirectory(TMPDIR & "REB_" & AppVar.BENUTZER)
        Catch ex As Exception
        End Try
        If Not File.Exists(TMPDIR & "\REB_" & AppVar.BENUTZER & "\F01.PNG") Then
            ' If any copy fails, tsb_RB is disabled and the method returns before the grid is
            ' bound.
            Try
                File.Copy(REB_BILDER + "\F01.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F01.PNG")
                File.Copy(REB_BILDER + "\F02.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F02.PNG")
                File.Copy(REB_BILDER + "\F03.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F03.PNG")
                File.Copy(REB_BILDER + "\F04.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F04.PNG")
                File.Copy(REB_BILDER + "\F05.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F05.PNG")
                File.Copy(REB_BILDER + "\F06.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F06.PNG")
                File.Copy(REB_BILDER + "\F07.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F07.PNG")
                File.Copy(REB_BILDER + "\F08.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F08.PNG")
                File.Copy(REB_BILDER + "\F09.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F09.PNG")
                File.Copy(REB_BILDER + "\F10.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F10.PNG")
                File.Copy(REB_BILDER + "\F11.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F11.PNG")
                File.Copy(REB_BILDER + "\F12.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F12.PNG")
                File.Copy(REB_BILDER + "\F13.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F13.PNG")
                File.Copy(REB_BILDER + "\F14.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F14.PNG")
                File.Copy(REB_BILDER + "\F15.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F15.PNG")

                File.Copy(REB_BILDER + "\F20.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F20.PNG")
                File.Copy(REB_BILDER + "\F21.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F21.PNG")
                File.Copy(REB_BILDER + "\F22.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F22.PNG")
                File.Copy(REB_BILDER + "\F23.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F23.PNG")
                File.Copy(REB_BILDER + "\F24.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F24.PNG")
                File.Copy(REB_BILDER + "\F25.PNG", TMPDIR + "\REB_" + AppVar.BENUTZER + "\F25.PNG")
            Catch ex As Exception
                tsb_RB.Enabled = False
                Exit Sub
            End Try
        End If
        RBANZ.DataSource = Nothing
        Try
            ' There is one row per copied image, in the same order. Each BILD value is the
            ' two-digit code from the file name, and the click and key handlers convert it to
            ' choose a formula. A failure while binding also disables tsb_RB.
            Dim db_rb As New DataTable
            db_rb.TableName = "rbanz"
            db_rb.Columns.Add("BILD", GetType(String))
            db_rb.Rows.Add("01")
            db_rb.Rows.Add("02")
            db_rb.Rows.Add("03")
            db_rb.Rows.Add("04")
            db_rb.Rows.Add("05")
            db_rb.Rows.Add("06")
            db_rb.Rows.Add("07")
            db_rb.Rows.Add("08")
            db_rb.Rows.Add("09")
            db_rb.Rows.Add("10")
            db_rb.Rows.Add("11")
            db_rb.Rows.Add("12")
            db_rb.Rows.Add("13")
            db_rb.Rows.Add("14")
            db_rb.Rows.Add("15")
            db_rb.Rows.Add("20")
            db_rb.Rows.Add("21")
            db_rb.Rows.Add("22")
            db_rb.Rows.Add("23")
            db_rb.Rows.Add("24")
            db_rb.Rows.Add("25")
            RBANZ.DataSource = db_rb
            RBANZ.Show()
            RBANZ.Focus()
        Catch ex As Exception
            tsb_RB.Enabled = False
        End Try

    End Sub

    Private Sub RBANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles RBANZ.KeyDown

        ' KeineTrigger is set by a scroll; the first key press after it only clears the flag.
        If KeineTrigger Then
            KeineTrigger = False
            Exit Sub
        End If
        Select Case e.KeyValue
            Case (Keys.Up)
                RBANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                e.Handled = True
            Case (Keys.Down)
                RBANZ.PerformAction(UltraGridAction.BelowRow, False, False)
                e.Handled = True
            ' Left, Right, PageDown, PageUp, Home and End are matched but do nothing here and are
            ' not marked handled.
            Case (Keys.Left)
            Case (Keys.Right)
            Case (Keys.PageDown)
            Case (Keys.PageUp)
            Case (Keys.Home)
            Case (Keys.End)
            ' Enter closes the picker and dispatches on the BILD code. Codes 0 to 9, 15 and 21 to
            ' 29 are shown through L_FO_ANZ, with FNR set to the code. Any other code above 9 (10
            ' to 14, 20, or 30 and up) gets a "does not exist yet" message and then L_AUF_MIT.
            ' Example: "20" fails the greater-than-20 test and gets the message, while "05"
            ' becomes 5 and opens formula 5. A negative code matches no branch.
            Case (Keys.Enter)
                RBANZ.Visible = False
                tsb_RB.Checked = False
                Try
                    If (iBSInt(RBANZ.ActiveRow.Cells("BILD").Value) >= 0 And iBSInt(RBANZ.ActiveRow.Cells("BILD").Value) < 10) Then
                        F7.Text = "F7:Abbruch"
                        FNR.Value = iBSInt(RBANZ.ActiveRow.Cells("BILD").Value)
                        L_FO_ANZ(iBSInt(FNR.Value), "")
                    ElseIf (iBSInt(RBANZ.ActiveRow.Cells("BILD").Value) = 15) Then
                        F7.Text = "F7:Abbruch"
                        FNR.Value = iBSInt(RBANZ.ActiveRow.Cells("BILD").Value)
                        L_FO_ANZ(iBSInt(FNR.Value), "")
                    ElseIf (iBSInt(RBANZ.ActiveRow.Cells("BILD").Value) > 20 And iBSInt(RBANZ.ActiveRow.Cells("BILD").Value) < 30) Then
                        F7.Text = "F7:Abbruch"
                        FNR.Value = iBSInt(RBANZ.ActiveRow.Cells("BILD").Value)
                        L_FO_ANZ(iBSInt(FNR.Value), "")
                    ElseIf (iBSInt(RBANZ.ActiveRow.Cells("BILD").Value) > 9) Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Formel '" & iBSInt(RBANZ.ActiveRow.Cells("BILD").Value) & "' existiert noch nicht!")
                        PutItemID(ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwareberater!")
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
                        PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()
                        L_AUF_MIT()
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Kann die Formel nicht aufrufen!")
                    PutItemID(ASKText, "T1", "Bitte noch einmal mit der Maus probieren.")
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
                    RBANZ.Visible = True
                    tsb_RB.Checked = True
                End Try
        End Select

    End Sub

    ''' <summary>
    ''' Runs the same dispatch as Enter in RBANZ_KeyDown, and KeineTrigger likewise consumes one
    ''' click after a scroll. Here errors are swallowed silently, so the picker stays hidden with
    ''' the button unchecked.
    ''' </summary>
    Private Sub RBANZ_Click(sender As Object, e As EventArgs) Handles RBANZ.Click

        If KeineTrigger Then
            KeineTrigger = False
            Exit Sub
        End If
        RBANZ.Visible = False
        tsb_RB.Checked = False
        Try
            If (iBSInt(RBANZ.ActiveRow.Cells("BILD").Value) >= 0 And iBSInt(RBANZ.ActiveRow.Cells("BILD").Value) < 10) Then
                F7.Text = "F7:Abbruch"
                FNR.Value = iBSInt(RBANZ.ActiveRow.Cells("BILD").Value)
                L_FO_ANZ(iBSInt(FNR.Value), "")
            ElseIf (iBSInt(RBANZ.ActiveRow.Cells("BILD").Value) = 15) Then
                F7.Text = "F7:Abbruch"
                FNR.Value = iBSInt(RBANZ.ActiveRow.Cells("BILD").Value)
                L_FO_ANZ(iBSInt(FNR.Value), "")
            ElseIf (iBSInt(RBANZ.ActiveRow.Cells("BILD").Value) > 20 And iBSInt(RBANZ.ActiveRow.Cells("BILD").Value) < 30) Then
                F7.Text = "F7:Abbruch"
                FNR.Value = iBSInt(RBANZ.ActiveRow.Cells("BILD").Value)
                L_FO_ANZ(iBSInt(FNR.Value), "")
            ElseIf (iBSInt(RBANZ.ActiveRow.Cells("BILD").Value) > 9) Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Formel '" & iBSInt(RBANZ.ActiveRow.Cells("BILD").Value) & "' existiert noch nicht!")
                PutItemID(ASKText, "T1", "Wenden Sie sich bitte an Ihren Softwareberater!")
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
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                L_AUF_MIT()
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub RBANZ_AfterRowRegionScroll(sender As Object, e As RowScrollRegionEventArgs) Handles RBANZ.AfterRowRegionScroll

        ' Records that a scroll happened, so the next Click or KeyDown on RBANZ is ignored once
        ' instead of choosing a formula.
        KeineTrigger = True

    End Sub

End Class
