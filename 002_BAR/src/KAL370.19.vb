' Loads this form's saved settings for the current program and user from table KAVOR and applies
' them to the form. If no row exists yet, it first builds a default settings row and saves it. All
' settings sit in one string, DRVOR; PutItemID writes a named item into it and GetItemID reads one
' back. The order is: configure the four display components, query and prepare the adapter, create
' the default row if needed, then place the window and set each control. Any exception stops the
' remaining steps and goes to Fehlermeldung.
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class KAL370
    Inherits iBSForm

    Private Sub L_HOLE_VG()

        ' The four blocks give OZANZ, BLANZ, TXANZ and DRANZ the same company, program (the form's
        ' Name), user, "STANDARD" layout name, connection string and layout-management flag from
        ' AppVar, so all four work in one shared context.
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        BLANZ.iBSFirma = AppVar.FIRMA
        BLANZ.iBSProgramm = Name
        BLANZ.iBSBenutzer = AppVar.BENUTZER
        BLANZ.iBSLayoutName = "STANDARD"
        BLANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        BLANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        TXANZ.iBSFirma = AppVar.FIRMA
        TXANZ.iBSProgramm = Name
        TXANZ.iBSBenutzer = AppVar.BENUTZER
        TXANZ.iBSLayoutName = "STANDARD"
        TXANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        TXANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ' Cmd is created outside the Try so the Finally block can dispose it even when a later
        ' step throws.
        Dim Cmd As New Odbc.OdbcCommand()
        Cmd.Parameters.Clear()
        Try
            Cmd.Connection = cnnPGMKAIBS
            ' ODBC binds "?" markers by position, not by name, so the parameters must be added in
            ' this order: PROGRAMM first, then BENUTZER.
            Cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            Cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            Cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            Cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = Cmd
            ' The table is cleared before Fill so rows from an earlier call are not mixed with the
            ' new result.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim custCB As Odbc.OdbcCommandBuilder
            ' The command builder derives insert, update and delete from the select. Passing True
            ' names their parameters after the columns. Update and delete generation needs the
            ' select to return a key column.
            custCB = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = custCB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = custCB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = custCB.GetDeleteCommand(True)
            Dim DRVOR As String
            DRVOR = ""
            ' With no saved row, a default settings string is built and stored at once through
            ' daKAVOR.Update, so the next call finds it. The same string is then read below
            ' exactly like a loaded one.
            If dtKAVOR.Rows.Count = 0 Then
                Dim neueZeile As DataRow
                neueZeile = dtKAVOR.NewRow
                ' Flags are stored as "T" or "F". The defaults include Verteiler 1, Vorlage
                ' KAL370_STD, AUSGABE "P" and position 0/0, which the code below treats as
                ' centered.
                PutItemID(DRVOR, "PfadnameMail", "")
                PutItemID(DRVOR, "TBNummer", "")
                PutItemID(DRVOR, "CB_EINBLA", "F")
                PutItemID(DRVOR, "CB_VORTRAG", "F")
                PutItemID(DRVOR, "CB_1OZ", "F")
                PutItemID(DRVOR, "tsm_ZUSA", "T")
                PutItemID(DRVOR, "tsm_DRUBLA", "T")
                PutItemID(DRVOR, "tsm_DRUADR", "T")
                PutItemID(DRVOR, "tsm_DRUFOR", "T")
                PutItemID(DRVOR, "Verteiler", "1")
                PutItemID(DRVOR, "VerteilerWarten", "T")
                PutItemID(DRVOR, "Mit_LT", "T")
                PutItemID(DRVOR, "UZEI", "")
                PutItemID(DRVOR, "Vorlage", "KAL370_STD")
                PutItemID(DRVOR, "AUSGABE", "P")
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")

                neueZeile.Item("DRVOR") = DRVOR
                neueZeile.Item("PROGRAMM") = Name
                neueZeile.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(neueZeile)
                daKAVOR.Update(dtKAVOR)
            Else
                ' If several rows match, only the first is used.
                DRVOR = dtKAVOR.Rows(0)("DRVOR")
            End If

            x_pos = iBSInt(GetItemID(DRVOR, "X_POS"))
            y_pos = iBSInt(GetItemID(DRVOR, "Y_POS"))
            ' ZENTRIERT "T" overrides any saved coordinates by forcing both to 0.
            If iBSStr(GetItemID(DRVOR, "ZENTRIERT")) = "T" Then
                tsm_CENTER.Checked = True
                x_pos = 0
                y_pos = 0
            End If
            ' Only x_pos decides centering. A saved 0/300 is centered, while 250/0 sets the bounds
            ' to (250, 0) at the current size.
            If x_pos = 0 Then
                StartPosition = FormStartPosition.CenterScreen
            Else
                SetDesktopBounds(x_pos, y_pos, Width, Height)
            End If

            ' Each monitor is compared by its right and bottom edge on the desktop. The saved
            ' position is kept if it lies within those edges of at least one monitor.
            Dim Screens() As Screen
            Screens = Screen.AllScreens
            Dim SPOS = False
            Dim devname As String = ""
            ' Only the right and bottom edges are tested. With one 1920x1080 monitor at 0,0, x
            ' 2500 fails because 2500 > 1920, so SPOS stays False. Negative positions always pass.
            For Each Monitor In Screens
                devname = devname & Monitor.DeviceName
                Dim monitorWidth As Integer = Monitor.Bounds.Width
                Dim monitorHeight As Integer = Monitor.Bounds.Height
                If x_pos <= Monitor.Bounds.Left + monitorWidth AndAlso y_pos <= Monitor.Bounds.Top + monitorHeight Then
                    SPOS = True
                End If
            Next
            ' No monitor contains the saved position, so the handler of tsm_NORM is run by
            ' PerformClick. StartMerker is False only while that click runs and is set back to
            ' True afterwards.
            If SPOS = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If
            ' A blank saved value becomes "0", so the text box never stays empty.
            tst_SLEEP.Text = iBSStr(GetItemID(DRVOR, "tst_SLEEP")).Trim
            If tst_SLEEP.Text = "" Then tst_SLEEP.Text = "0"
            DD_DRU.Text = iBSStr(GetItemID(DRVOR, "DD_DRU"))
            ' Most flags follow this pattern: a blank value or anything other than "T" leaves the
            ' control unchecked.
            If iBSStr(GetItemID(DRVOR, "CB_ENDE")).Trim = "" Then
                CB_ENDE.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_ENDE")).Trim = "T" Then
                    CB_ENDE.Checked = True
                Else
                    CB_ENDE.Checked = False
                End If
            End If
            ' tsm_SCHRIST is compared without Trim, so " T" does not match. When the value is "T",
            ' L_SCHRIST runs right after the item is checked.
            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If
            If iBSStr(GetItemID(DRVOR, "CB_EINBLA")).Trim = "" Then
                CB_EINBLA.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_EINBLA")).Trim = "T" Then
                    CB_EINBLA.Checked = True
                Else
                    CB_EINBLA.Checked = False
                End If
            End If
            If iBSStr(GetItemID(DRVOR, "CB_VORTRAG")).Trim = "" Then
                CB_VORTRAG.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_VORTRAG")).Trim = "T" Then
                    CB_VORTRAG.Checked = True
                Else
                    CB_VORTRAG.Checked = False
                End If
            End If
            If iBSStr(GetItemID(DRVOR, "CB_1OZ")).Trim = "" Then
                CB_1OZ.Checked = False
            Else
                ' A checked CB_1OZ clears CB_EINBLA, so this block must stay after the CB_EINBLA
                ' block or the saved CB_EINBLA value would win.
                If iBSStr(GetItemID(DRVOR, "CB_1OZ")).Trim = "T" Then
                    CB_1OZ.Checked = True
                    CB_EINBLA.Checked = False
                Else
                    CB_1OZ.Checked = False
                End If
            End If
            If iBSStr(GetItemID(DRVOR, "CB_1BL")).Trim = "" Then
                CB_1BL.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_1BL")).Trim = "T" Then
                    CB_1BL.Checked = True
                Else
                    CB_1BL.Checked = False
                End If
            End If
            ' Unlike most flags, CB_ERG is checked when its value is blank, so a missing key turns
            ' it on.
            If iBSStr(GetItemID(DRVOR, "CB_ERG")).Trim = "" Then
                CB_ERG.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "CB_ERG")).Trim = "T" Then
                    CB_ERG.Checked = True
                Else
                    CB_ERG.Checked = False
                End If
            End If
            If iBSStr(GetItemID(DRVOR, "CB_UNZ")).Trim = "" Then
                CB_UNZ.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_UNZ")).Trim = "T" Then
                    CB_UNZ.Checked = True
                Else
                    CB_UNZ.Checked = False
                End If
            End If
            ' tsm_ZUSA, tsm_DRUBLA, tsm_DRUADR and tsm_DRUFOR also default to checked when their
            ' value is blank.
            If iBSStr(GetItemID(DRVOR, "tsm_ZUSA")).Trim = "" Then
                tsm_ZUSA.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_ZUSA")).Trim = "T" Then
                    tsm_ZUSA.Checked = True
                Else
                    tsm_ZUSA.Checked = False
                End If
            End If
            If iBSStr(GetItemID(DRVOR, "tsm_DRUBLA")).Trim = "" Then
                tsm_DRUBLA.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_DRUBLA")).Trim = "T" Then
                    tsm_DRUBLA.Checked = True
                Else
                    tsm_DRUBLA.Checked = False
                End If
            End If
            If iBSStr(GetItemID(DRVOR, "tsm_DRUADR")).Trim = "" Then
                tsm_DRUADR.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_DRUADR")).Trim = "T" Then
                    tsm_DRUADR.Checked = True
                Else
                    tsm_DRUADR.Checked = False
                End If
            End If
            If iBSStr(GetItemID(DRVOR, "tsm_DRUFOR")).Trim = "" Then
                tsm_DRUFOR.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_DRUFOR")).Trim = "T" Then
                    tsm_DRUFOR.Checked = True
                Else
                    tsm_DRUFOR.Checked = False
                End If
            End If
            ' A Verteiler value of 0 is replaced by 1, so SB_VT never gets 0 from here.
            If iBSInt(GetItemID(DRVOR, "Verteiler")) = 0 Then
                SB_VT.Value = 1
            Else
                SB_VT.Value = iBSInt(GetItemID(DRVOR, "Verteiler"))
            End If
            If iBSStr(GetItemID(DRVOR, "VerteilerWarten")).Trim = "" Then
                CB_WARTEN.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "VerteilerWarten")).Trim = "T" Then
                    CB_WARTEN.Checked = True
                Else
                    CB_WARTEN.Checked = False
                End If
            End If
            ' Like tsm_SCHRIST, this key is compared untrimmed.
            If iBSStr(GetItemID(DRVOR, "tsm_OZANZ")) = "" Then
                tsm_OZANZ.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_OZANZ")) = "T" Then
                    tsm_OZANZ.Checked = True
                Else
                    tsm_OZANZ.Checked = False
                End If
            End If


            ' These text settings are trimmed and copied into the form's values.
            PfadnameMail = iBSStr(GetItemID(DRVOR, "PfadnameMail")).Trim
            H_UZEI.Value = iBSStr(GetItemID(DRVOR, "UZEI")).Trim
            LIUEB.Value = iBSStr(GetItemID(DRVOR, "LIUEB")).Trim
            TBNummer = iBSStr(GetItemID(DRVOR, "TBNummer")).Trim
            If iBSStr(GetItemID(DRVOR, "MAIL")).Trim = "" Then
                CB_EM.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "MAIL")).Trim = "T" Then
                    CB_EM.Checked = True
                Else
                    CB_EM.Checked = False
                End If
            End If
            CB_EM.Checked = False
            ' AUSGABE picks one output box. Blank or "P" selects CB_PDF, "V" CB_VOR, "D" CB_DRD,
            ' "W" CB_DRW, and any other value CB_EXL. Only the chosen box is set; the others keep
            ' their current state.
            If iBSStr(GetItemID(DRVOR, "AUSGABE")).Trim = "" Then
                CB_PDF.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "AUSGABE")).Trim = "P" Then
                    CB_PDF.Checked = True
                Else
                    If iBSStr(GetItemID(DRVOR, "AUSGABE")).Trim = "V" Then
                        CB_VOR.Checked = True
                    Else
                        If iBSStr(GetItemID(DRVOR, "AUSGABE")).Trim = "D" Then
                            CB_DRD.Checked = True
                        Else
                            If iBSStr(GetItemID(DRVOR, "AUSGABE")).Trim = "W" Then
                                CB_DRW.Checked = True
                            Else
                                CB_EXL.Checked = True
                            End If
                        End If
                    End If
                End If
            End If

            ' A blank Vorlage empties DD_DV and skips the comment lookup.
            If iBSStr(GetItemID(DRVOR, "Vorlage")).Trim = "" Then
                DD_DV.Value = ""
            Else
                DD_DV.Value = iBSStr(GetItemID(DRVOR, "Vorlage")).Trim
                Dim KOMM As New LLKommentar
                Try
                    ' Only the text before the first "-->" names the layout file. For example,
                    ' "KAL370_STD-->x" yields DRUCKVORLAGEN\KAL370_STD.LST.
                    Dim VorlageTXT As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
                    ' Errors here, such as a missing file, are caught and ignored, so the
                    ' remaining settings still load.
                    KOMM.LeseKommentar(DRUCKVORLAGEN & "\" & VorlageTXT(0) & ".LST", iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
                Catch ex As Exception

                End Try
            End If

            ' tsm_ADRINF and CB_GRAFIK use the usual rule: only "T" checks them.
            If iBSStr(GetItemID(DRVOR, "tsm_ADRINF")).Trim = "" Then
                tsm_ADRINF.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_ADRINF")).Trim = "T" Then
                    tsm_ADRINF.Checked = True
                Else
                    tsm_ADRINF.Checked = False
                End If
            End If
            If iBSStr(GetItemID(DRVOR, "CB_GRAFIK")).Trim = "" Then
                CB_GRAFIK.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "CB_GRAFIK")).Trim = "T" Then
                    CB_GRAFIK.Checked = True
                Else
                    CB_GRAFIK.Checked = False
                End If
            End If

            ' Both paths are read trimmed, and blank when the key is absent.
            Pfadname_BLU = iBSStr(GetItemID(DRVOR, "Pfadname_BLU")).Trim
            Pfadname_VAL = iBSStr(GetItemID(DRVOR, "Pfadname_VAL")).Trim
            ' The stored key is Menge_0, while the menu item it drives is named tsm_Menge_0.
            If iBSStr(GetItemID(DRVOR, "Menge_0")).Trim = "" Then
                tsm_Menge_0.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "Menge_0")).Trim = "T" Then
                    tsm_Menge_0.Checked = True
                Else
                    tsm_Menge_0.Checked = False
                End If
            End If

        Catch myex As Exception
            ' Any exception in the Try is passed to Fehlermeldung together with the current stack
            ' trace. Settings after the failing step keep their previous values.
            Dim myFehlermeldung As New Fehlermeldung(New StackTrace(), myex, False, "")
        Finally
            ' Cmd is disposed whether loading succeeded or failed.
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If
        End Try
    End Sub


End Class
