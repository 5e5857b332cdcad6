' Shows a progress bar and restores this form's saved view settings for the current program and
' user. L_PB_ANZ either hides the bar or resets it with a new maximum and colours. L_HOLE_VG first
' gives the five display controls their company, program, user, layout and connection settings. It
' then loads the KAVOR row for this program and user, saving a row of defaults first when none
' exists. That row's DRVOR text drives the window size and position, the background colour, the
' menu and checkbox states and the splitter distances. The display colours, the date range and the
' F7/F8 colours are then set whether or not the load succeeded.
Imports System.math
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.IO.StringWriter
Imports GL

Partial Friend Class KABKO500
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Diverse Subs/Functions"

#Region "L_PB_ANZ"
    ''' <summary>
    ''' Any ART other than "AUS", including an empty string, shows the bar. Step is 1, so V_MAX is
    ''' the number of single steps that fill the bar.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then
            UPB.Hide()
        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Maximum = V_MAX
            ' When UPB_WiN is set, the theme's own fill is kept. Otherwise the themed element is
            ' made transparent so that the colours UPB_FARBE_V and UPB_FARBE_H are what shows.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If

    End Sub
#End Region

#Region "L_HOLE_VG"
    ''' <summary>
    ''' Must run after cnnPGMKAIBS, daKAVOR and dtKAVOR exist, because the adapter is given this
    ''' command as its select and the command builder derives the write commands from it.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Dim dbCommand As OdbcCommand = New OdbcCommand

        ' Each of the five display controls gets the same six values, all with the "STANDARD"
        ' layout name.
        MAANZ.iBSFirma = AppVar.FIRMA
        MAANZ.iBSProgramm = Me.Name
        MAANZ.iBSBenutzer = AppVar.BENUTZER
        MAANZ.iBSLayoutName = "STANDARD"
        MAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        MAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        PRANZ.iBSFirma = AppVar.FIRMA
        PRANZ.iBSProgramm = Me.Name
        PRANZ.iBSBenutzer = AppVar.BENUTZER
        PRANZ.iBSLayoutName = "STANDARD"
        PRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        KAANZ.iBSFirma = AppVar.FIRMA
        KAANZ.iBSProgramm = Me.Name
        KAANZ.iBSBenutzer = AppVar.BENUTZER
        KAANZ.iBSLayoutName = "STANDARD"
        KAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        KAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        KOANZ.iBSFirma = AppVar.FIRMA
        KOANZ.iBSProgramm = Me.Name
        KOANZ.iBSBenutzer = AppVar.BENUTZER
        KOANZ.iBSLayoutName = "STANDARD"
        KOANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        KOANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        EPANZ.iBSFirma = AppVar.FIRMA
        EPANZ.iBSProgramm = Me.Name
        EPANZ.iBSBenutzer = AppVar.BENUTZER
        EPANZ.iBSLayoutName = "STANDARD"
        EPANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        EPANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        'Daten holen
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        dbCommand.Parameters.Clear()

        ' Any exception in this block ends the rest of it and is reported. The display colours,
        ' date range and F7/F8 colours below are still applied.
        Try

            dbCommand.Connection = cnnPGMKAIBS
            dbCommand.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            dbCommand.Parameters.Add("PROGRAMM", System.Data.Odbc.OdbcType.Char).Value = Me.Name
            dbCommand.Parameters.Add("BENUTZER", System.Data.Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            dbCommand.CommandType = System.Data.CommandType.Text

            daKAVOR.SelectCommand = dbCommand

            ' Clearing before Fill stops rows from an earlier call from staying in dtKAVOR.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder generates commands for the table in the select. Passing True makes the
            ' generated parameters use column names.
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim ITEMX As String = ""
            Dim HMX As DataRow

            ' A count of 0 from this Fill means no settings row exists for this program and user.
            ' A default row is then built and written straight away through the adapter's insert
            ' command.
            If daKAVOR.Fill(dtKAVOR) = 0 Then

                HMX = dtKAVOR.NewRow

                ' Defaults: font size 8, Excel export on, PDF export off, a 240/240/240
                ' background, a 1280x1024 window at 0,0 and the maximised flag on. The CB_ keys,
                ' tsm_JAHR, tsm_SCHRIST and the KOANZ colour keys are not written, so their
                ' empty-value branches below apply.
                PutItemID(ITEMX, "GRAD", "8")
                PutItemID(ITEMX, "PDF_QUER", "F")
                PutItemID(ITEMX, "SCHWARZ_WEISS", "F")
                PutItemID(ITEMX, "EXART_EXCEL", "T")
                PutItemID(ITEMX, "EXART_PDF", "F")
                PutItemID(ITEMX, "KO500_HR", "240")
                PutItemID(ITEMX, "KO500_HG", "240")
                PutItemID(ITEMX, "KO500_HB", "240")
                PutItemID(ITEMX, "tsm_TT", "T")
                PutItemID(ITEMX, "SPLITTER_VER", "510")
                PutItemID(ITEMX, "SPLITTER_VRE", "930")
                PutItemID(ITEMX, "SPLITTER_HMI", "700")
                PutItemID(ITEMX, "SPLITTER_HRE", "650")
                PutItemID(ITEMX, "X_POS", "0")
                PutItemID(ITEMX, "Y_POS", "0")
                PutItemID(ITEMX, "ME_X", "1280")
                PutItemID(ITEMX, "ME_Y", "1024")
                PutItemID(ITEMX, "MERKER_MAX", "T")

                HMX.Item("DRVOR") = ITEMX
                HMX.Item("PROGRAMM") = Me.Name
                HMX.Item("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(HMX)
                daKAVOR.Update(dtKAVOR)

            Else
                ' Only the first returned row is used.
                ITEMX = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' When MERKER_MAX is "T", the stored size and position are skipped. In that case X_POS
            ' and Y_POS keep whatever values the fields already held.
            If iBSStr(GetItemID(ITEMX, "MERKER_MAX")).Trim = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else

                Dim ME_X As Integer = 1280
                Dim ME_Y As Integer = 1024

                ' Sizes below 200 or values that throw on reading fall back to 1280x1024. For
                ' example, a stored ME_X of 150 becomes 1280.
                Try
                    ME_X = iBSInt(GetItemID(ITEMX, "ME_X"))
                    ME_Y = iBSInt(GetItemID(ITEMX, "ME_Y"))
                    If ME_X < 200 Then
                        ME_X = 1280
                    End If
                    If ME_Y < 200 Then
                        ME_Y = 1024
                    End If

                Catch ex As Exception
                    ME_X = 1280
                    ME_Y = 1024
                End Try

                X_POS = iBSInt(GetItemID(ITEMX, "X_POS"))
                Y_POS = iBSInt(GetItemID(ITEMX, "Y_POS"))

                ' An X_POS of 0 counts as no stored position, so the form is centred and Y_POS is
                ' not used. Otherwise the stored position and size are applied together.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else

                    Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)

                End If

            End If


            ' A missing MERKER_MAX also maximises the window, even after the size branch above has
            ' run.
            If iBSStr(GetItemID(ITEMX, "MERKER_MAX")).Trim = "" Then
                Me.WindowState = FormWindowState.Maximized
            End If

            Dim SCREENS As Screen() = Screen.AllScreens

            Dim ALLE_EBENEN As Boolean = False
            Dim LIU As String = ""
            Dim LIX As Integer
            Dim LIY As Integer

            ' The position is valid when it lies within the right and bottom edge of at least one
            ' screen. Otherwise the window is reset.
            For Each SCR As Screen In SCREENS

                LIU &= SCR.DeviceName
                LIX = SCR.Bounds.Right
                LIY = SCR.Bounds.Bottom

                If X_POS <= LIX And Y_POS <= LIY Then
                    ALLE_EBENEN = True
                    Exit For
                End If

            Next

            ' StartMerker is False only while the tsm_NORM click runs and is set back to True
            ' afterwards. For example, one 1920x1080 screen at the origin and a stored X_POS of
            ' 2500 match no screen, so this reset runs.
            If ALLE_EBENEN = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True

            End If

            ' A stored 0 cannot be told from a missing key, so it becomes 240. FromArgb throws for
            ' components above 255, which ends the rest of this block through the outer catch.
            KO500_HR = iBSInt(GetItemID(ITEMX, "KO500_HR"))
            If KO500_HR = 0 Then
                KO500_HR = 240
            End If
            KO500_HG = iBSInt(GetItemID(ITEMX, "KO500_HG"))
            If KO500_HG = 0 Then
                KO500_HG = 240
            End If
            KO500_HB = iBSInt(GetItemID(ITEMX, "KO500_HB"))
            If KO500_HB = 0 Then
                KO500_HB = 240
            End If
            ' Alpha 255 makes the colour opaque. Stored values of 0, 0 and 0 give a 240, 240, 240
            ' background.
            Me.BackColor = System.Drawing.Color.FromArgb(255, KO500_HR, KO500_HG, KO500_HB)

            ' These three values get no 240 fallback and are only stored in fields here.
            KOANZ_HR = iBSInt(GetItemID(ITEMX, "KOANZ_HR"))
            KOANZ_HG = iBSInt(GetItemID(ITEMX, "KOANZ_HG"))
            KOANZ_HB = iBSInt(GetItemID(ITEMX, "KOANZ_HB"))

            ' TLB goes through iBSInt before being shown, so the text box receives a number. VON
            ' and BIS are restored as trimmed text.
            tst_TLB.Text = iBSInt(GetItemID(ITEMX, "TLB"))
            tst_VON.Text = iBSStr(GetItemID(ITEMX, "VON")).Trim
            tst_BIS.Text = iBSStr(GetItemID(ITEMX, "BIS")).Trim

            ' Only "T" checks tsm_SCHRIST and also runs L_SCHRIST right away. Any other value
            ' leaves it unchecked without calling L_SCHRIST.
            If iBSStr(GetItemID(ITEMX, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(ITEMX, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            ' CB_SOK, CB_SOA and CB_SOL are handled as one choice: setting one of them checks it
            ' and clears the other two. An empty CB_SOK selects CB_SOK. Any value other than "T"
            ' only unchecks CB_SOK.
            If iBSStr(GetItemID(ITEMX, "CB_SOK")) = "" Then
                CB_SOK.Checked = True
                CB_SOA.Checked = False
                CB_SOL.Checked = False
            Else
                If iBSStr(GetItemID(ITEMX, "CB_SOK")) = "T" Then
                    CB_SOK.Checked = True
                    CB_SOA.Checked = False
                    CB_SOL.Checked = False
                Else
                    CB_SOK.Checked = False
                End If
            End If

            ' CB_KOS is independent of the other three boxes. Only "T" checks it.
            If iBSStr(GetItemID(ITEMX, "CB_KOS")) = "" Then
                CB_KOS.Checked = False
            Else
                If iBSStr(GetItemID(ITEMX, "CB_KOS")) = "T" Then
                    CB_KOS.Checked = True
                Else
                    CB_KOS.Checked = False
                End If
            End If

            ' An empty CB_SOA checks CB_SOK again, even if a stored CB_SOK of "F" just cleared it.
            ' Stored values of SOK "F", SOA "T" and SOL "F" end with CB_SOA alone checked.
            If iBSStr(GetItemID(ITEMX, "CB_SOA")) = "" Then
                CB_SOA.Checked = False
                CB_SOK.Checked = True
                CB_SOL.Checked = False
            Else
                If iBSStr(GetItemID(ITEMX, "CB_SOA")) = "T" Then
                    CB_SOA.Checked = True
                    CB_SOK.Checked = False
                    CB_SOL.Checked = False
                Else
                    CB_SOA.Checked = False
                End If
            End If

            ' CB_ARS is also independent and is checked only by "T".
            If iBSStr(GetItemID(ITEMX, "CB_ARS")) = "" Then
                CB_ARS.Checked = False
            Else
                If iBSStr(GetItemID(ITEMX, "CB_ARS")) = "T" Then
                    CB_ARS.Checked = True
                Else
                    CB_ARS.Checked = False
                End If
            End If

            ' This fallback runs before CB_SOL is read. A missing CB_SOL key keeps the choice made
            ' so far.
            If CB_SOK.Checked = False And CB_SOA.Checked = False Then
                ' This runs, for example, when both CB_SOK and CB_SOA are stored as "F".
                CB_SOK.Checked = True
            End If

            ' These checks run in order and each later key can override the earlier ones. With
            ' none of the CB keys stored, as in a freshly created row, the result is CB_SOK
            ' checked and CB_SOA and CB_SOL unchecked.
            If iBSStr(GetItemID(ITEMX, "CB_SOL")) = "" Then
                CB_SOL.Checked = False
            Else
                If iBSStr(GetItemID(ITEMX, "CB_SOL")) = "T" Then
                    CB_SOL.Checked = True
                    CB_SOK.Checked = False
                    CB_SOA.Checked = False
                Else
                    CB_SOL.Checked = False
                End If
            End If

            ' tsm_JAHR decides below whether the date range starts in the previous month.
            If iBSStr(GetItemID(ITEMX, "tsm_JAHR")) = "" Then
                tsm_JAHR.Checked = False
            Else
                If iBSStr(GetItemID(ITEMX, "tsm_JAHR")) = "T" Then
                    tsm_JAHR.Checked = True
                Else
                    tsm_JAHR.Checked = False
                End If
            End If

            ' Unlike most flags here, a missing tsm_TT value leaves its item checked.
            If iBSStr(GetItemID(ITEMX, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(ITEMX, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            ' The stored PDF_QUER key drives the tsm_QUER menu item. Only "T" checks it.
            If iBSStr(GetItemID(ITEMX, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(ITEMX, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' Only the item for the stored size is checked, and the other four are not unchecked
            ' here. Any value other than "9" to "12", including an empty one, checks tsm_08.
            If iBSStr(GetItemID(ITEMX, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf iBSStr(GetItemID(ITEMX, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf iBSStr(GetItemID(ITEMX, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf iBSStr(GetItemID(ITEMX, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If

            If iBSStr(GetItemID(ITEMX, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If iBSStr(GetItemID(ITEMX, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            ' A missing EXART_EXCEL leaves Excel export unchecked.
            If iBSStr(GetItemID(ITEMX, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = False
            Else
                If iBSStr(GetItemID(ITEMX, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            ' A missing EXART_PDF, by contrast, leaves PDF export checked. The default row stores
            ' both values explicitly.
            If iBSStr(GetItemID(ITEMX, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = True
            Else
                If iBSStr(GetItemID(ITEMX, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            ' The same pattern repeats for all four splitters. A stored 0 or a missing value uses
            ' the built-in distance, and an exception from reading or assigning falls back to that
            ' distance. An exception from the fallback assignment itself goes to the outer catch
            ' and skips the remaining settings.
            Dim SPL_P As Integer = 0
            Try
                SPL_P = iBSInt(GetItemID(ITEMX, "SPLITTER_VER"))
                If SPL_P = 0 Then
                    SPL_P = 510
                End If
                SPLITTER_VER.SplitterDistance = SPL_P
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 510
            End Try

            Try
                SPL_P = iBSInt(GetItemID(ITEMX, "SPLITTER_VRE"))
                If SPL_P = 0 Then
                    SPL_P = 930
                End If
                SPLITTER_VRE.SplitterDistance = SPL_P
            Catch ex As Exception
                SPLITTER_VRE.SplitterDistance = 930
            End Try

            Try
                SPL_P = iBSInt(GetItemID(ITEMX, "SPLITTER_HMI"))
                If SPL_P = 0 Then
                    SPL_P = 700
                End If
                SPLITTER_HMI.SplitterDistance = SPL_P
            Catch ex As Exception
                SPLITTER_HMI.SplitterDistance = 700
            End Try

            Try
                SPL_P = iBSInt(GetItemID(ITEMX, "SPLITTER_HRE"))
                If SPL_P = 0 Then
                    SPL_P = 650
                End If
                SPLITTER_HRE.SplitterDistance = SPL_P
            Catch ex As Exception
                SPLITTER_HRE.SplitterDistance = 650
            End Try

            ' The border style is set only when no earlier step in this block has thrown.
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_VRE.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HMI.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HRE.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception
            ' The exception and the current stack trace are handed to Fehlermeldung. The created
            ' object is not kept.
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally

        End Try

        ' These display colours and the date range below are set outside the try block, so they
        ' apply even when loading the settings failed.
        KST.Appearance.ForeColor = FARBE_ANZ_V
        KST.Appearance.BackColor = FARBE_ANZ_H
        LINR.Appearance.ForeColor = FARBE_ANZ_V
        LINR_A.Appearance.ForeColor = FARBE_ANZ_V
        LINR.Appearance.BackColor = FARBE_ANZ_H
        LINR_A.Appearance.BackColor = FARBE_ANZ_H
        ANR.Appearance.ForeColor = FARBE_ANZ_V
        ANR.Appearance.BackColor = FARBE_ANZ_H
        LNR.Appearance.ForeColor = FARBE_ANZ_V
        LNR.Appearance.BackColor = FARBE_ANZ_H
        MEN.Appearance.ForeColor = FARBE_ANZ_V
        MEN.Appearance.BackColor = FARBE_ANZ_H
        H_ME.Appearance.ForeColor = FARBE_ANZ_V
        H_ME.Appearance.BackColor = FARBE_ANZ_H
        H_EP.Appearance.ForeColor = FARBE_ANZ_V
        H_EP.Appearance.BackColor = FARBE_ANZ_H
        H_DAT.Appearance.ForeColor = FARBE_ANZ_V
        H_DAT.Appearance.BackColor = FARBE_ANZ_H
        KA.Appearance.ForeColor = FARBE_ANZ_V
        KA.Appearance.BackColor = FARBE_ANZ_H
        BEZ.Appearance.ForeColor = FARBE_ANZ_V
        BEZ.Appearance.BackColor = FARBE_ANZ_H
        DAT_VON.Appearance.ForeColor = FARBE_ANZ_V
        DAT_VON.Appearance.BackColor = FARBE_ANZ_H

        ' With tsm_JAHR checked, the range starts on the 1st of the previous month. In January of
        ' year Y, the month becomes 12 and the year Y-1. In March it starts on 1 February of the
        ' same year.
        If tsm_JAHR.Checked = True Then
            ' Month and year are taken from the current date.
            Dim LI_M As Integer = Date.Now.Month
            Dim LI_J As Integer = Date.Now.Year
            If LI_M = 1 Then
                LI_M = 12
                LI_J = LI_J - 1
                ' The date is built from the numbers directly.
                DAT_VON.Value = New Date(LI_J, LI_M, 1)
            Else
                LI_M = LI_M - 1
                DAT_VON.Value = New Date(LI_J, LI_M, 1)
            End If

        Else
            ' Without tsm_JAHR, the start comes from MonatErsterTag applied to today's date.
            DAT_VON.Value = iBSDate(MonatErsterTag(Date.Now))
        End If
        DAT_BIS.Appearance.ForeColor = FARBE_ANZ_V
        DAT_BIS.Appearance.BackColor = FARBE_ANZ_H
        ' The end of the range comes from MonatLetzterTag of today in both cases, so only the
        ' start depends on tsm_JAHR.
        DAT_BIS.Value = iBSDate(MonatLetzterTag(Date.Now))

        ' The F7 and F8 buttons take their colours from the fixed fields F7_FARBE_V/H and
        ' F8_FARBE_V/H, not from the saved settings.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

    End Sub
#End Region

#End Region

End Class
