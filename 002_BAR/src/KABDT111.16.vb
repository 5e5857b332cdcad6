' Loads this program's saved per-user settings from KAVOR and applies them to the form, and fills
' the trade dropdown for the current project. L_HOLE_VG reads the KAVOR row for the form name and
' the current user into dtKAVOR. If there is no row, it creates one with default settings. It then
' uses the settings to set window bounds, splitter position, menu items and checkboxes. daKAVOR
' gets generated insert, update and delete commands, so later edits to dtKAVOR can be written back
' through it. L_HOLE_GW queries the distinct trades of project BAR_Global.PROJEKT_NR and lists
' them in DD_GEW, or disables the related controls when there are none.
Imports iBS
Imports System.Data
Imports System.Data.Odbc
Imports System.Math
Imports Microsoft.VisualBasic.FileIO
Imports System.IO.Compression
Imports INFRA_GRID

Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declare Variables"

#End Region

#Region "Declare Methods"

    ''' <summary>
    ''' Every setting lives in the single DRVOR string. GL.UFModule.PutItemID writes each key and
    ''' GL.UFModule.GetItemID reads it back. A key that is missing or has an unexpected value falls
    ''' back to a default, case by case below.
    ''' </summary>
    Private Sub L_HOLE_VG()
        DTANZ.iBSFirma = AppVar.FIRMA
        DTANZ.iBSProgramm = Me.Name
        DTANZ.iBSBenutzer = AppVar.BENUTZER
        DTANZ.iBSLayoutName = "STANDARD"
        DTANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DTANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            ' The ? markers are bound in the order the parameters are added: program name first,
            ' then user.
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives insert, update and delete statements from the select. Both the
            ' default-row insert below and any later daKAVOR.Update depend on them.
            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim drvor As String = ""
            Dim screens() As Screen
            Dim ok As Boolean
            Dim hoehe As Integer
            Dim breite As Integer
            Dim geraete As String
            Dim splitterPos As Integer
            Dim row As DataRow

            ' The row count from this Fill alone decides the branch: 0 means no saved settings
            ' exist for this program and user yet.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                ' The default row holds only the keys set here. Every key not written (for example
                ' CB_KN, tsm_HT or CB_RTF) reads back empty and takes its own empty-value branch
                ' further down.
                row = dtKAVOR.NewRow()
                GL.UFModule.PutItemID(drvor, "tsm_SA", "T")
                GL.UFModule.PutItemID(drvor, "GAEB90_CODE_PAGE", "858")
                GL.UFModule.PutItemID(drvor, "RTF_CPI", "11")
                GL.UFModule.PutItemID(drvor, "UE_TEXT", "")
                GL.UFModule.PutItemID(drvor, "CB_84_KA", "2")
                GL.UFModule.PutItemID(drvor, "CB_84_TL", "T")
                GL.UFModule.PutItemID(drvor, "CB_84_EPF", "F")
                GL.UFModule.PutItemID(drvor, "CB_84_EPZ", "F")
                GL.UFModule.PutItemID(drvor, "CB_EPZ", "F")
                GL.UFModule.PutItemID(drvor, "CB_EPF", "F")
                GL.UFModule.PutItemID(drvor, "CB_GOZ", "F")
                GL.UFModule.PutItemID(drvor, "CB_LT", "T")
                GL.UFModule.PutItemID(drvor, "CB_LT_FO", "T")
                GL.UFModule.PutItemID(drvor, "CB_VB", "F")
                GL.UFModule.PutItemID(drvor, "SPLITTER_VER", "770")
                GL.UFModule.PutItemID(drvor, "X_POS", "177")
                GL.UFModule.PutItemID(drvor, "Y_POS", "129")
                GL.UFModule.PutItemID(drvor, "ME_X", "1200")
                GL.UFModule.PutItemID(drvor, "ME_Y", "866")
                GL.UFModule.PutItemID(drvor, "MERKER_MAX", "F")
                row("DRVOR") = drvor
                row("PROGRAMM") = Me.Name
                row("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(row)
                ' Sends the new row to the database through the InsertCommand created above, so
                ' the defaults exist the next time the form loads.
                daKAVOR.Update(dtKAVOR)
            Else
                ' Only the first row is read. Any further rows for the same program and user are
                ' ignored.
                drvor = CStr(dtKAVOR.Rows(0)("DRVOR"))
            End If

            Dim meX As Integer
            Dim meY As Integer
            ' When the window is maximized, the size and position keys are not read, and X_POS and
            ' Y_POS keep whatever values they already had.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                ' These starting values are always overwritten: either by the stored values or by
                ' 1200 and 866 in the Catch.
                meX = 1100
                meY = 700
                Try
                    meX = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor, "ME_X"))
                    meY = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor, "ME_Y"))
                    ' Stored sizes under 200 count as invalid. For example, ME_X "150" becomes
                    ' 1200, while ME_Y "900" is kept.
                    If meX < 200 Then meX = 1200
                    If meY < 200 Then meY = 866
                Catch ex As Exception
                    meX = 1200
                    meY = 866
                End Try
                X_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor, "X_POS"))
                Y_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor, "Y_POS"))
                ' Positions under 10 fall back to the defaults. For example, X_POS "5" becomes 177
                ' and Y_POS "300" stays 300.
                If X_POS < 10 Then X_POS = 177
                If Y_POS < 10 Then Y_POS = 129
                Me.SetDesktopBounds(X_POS, Y_POS, meX, meY)
            End If

            ' Only the far edges are tested. A position left of or above every screen still counts
            ' as valid.
            screens = Screen.AllScreens
            ok = True
            geraete = ""
            ' The position is valid when it lies left of and above the far edges of any screen.
            ' With two 1920-wide screens side by side, an X_POS of 2500 lies on the second one.
            ok = False
            For Each scr As Screen In screens
                geraete &= scr.DeviceName
                breite = scr.Bounds.Width
                hoehe = scr.Bounds.Height
                If X_POS <= scr.Bounds.Left + breite AndAlso Y_POS <= scr.Bounds.Top + hoehe Then
                    ok = True
                End If
            Next
            If Not ok Then
                ' StartMerker is false only for the duration of the programmatic tsm_NORM click,
                ' and is set back to true right after.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            splitterPos = 0
            Try
                splitterPos = GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor, "SPLITTER_VER"))
                ' A stored 0, including an empty or missing key, gives 770. This is the same
                ' distance the default row writes.
                If splitterPos = 0 Then splitterPos = 770
                SPLITTER_VER.SplitterDistance = splitterPos
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 770
                ' If the stored splitter distance is rejected, 770 is applied and loading goes on
                ' with the later settings.
            End Try
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle

            ' Only "T" checks tsm_SCHRIST. Only in that case is L_SCHRIST run during loading.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_SCHRIST")) = "T" Then
                tsm_SCHRIST.Checked = True
                L_SCHRIST()
            Else
                tsm_SCHRIST.Checked = False
            End If

            ' tsm_SA defaults to checked: an empty value and "T" both check it, and any other
            ' value clears it.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_SA")) = "" Then
                tsm_SA.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_SA")) = "T" Then
                tsm_SA.Checked = True
            Else
                tsm_SA.Checked = False
            End If

            UE_TEXT.Value = GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "UE_TEXT"))
            UE_TEXT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            UE_TEXT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

            ' The integer is compared with string literals, so each test is numeric. "0", empty
            ' and unknown values such as "1250" all select tsm_CP858. "65001" selects tsm_UTF8.
            ' Only the matching item is set; the others keep their current state.
            If GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor, "GAEB90_CODE_PAGE")) = 0 Then
                tsm_CP858.Checked = True
            ElseIf GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor, "GAEB90_CODE_PAGE")) = "858" Then
                tsm_CP858.Checked = True
            ElseIf GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor, "GAEB90_CODE_PAGE")) = "437" Then
                tsm_CP437.Checked = True
            ElseIf GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor, "GAEB90_CODE_PAGE")) = "65000" Then
                tsm_UTF7.Checked = True
            ElseIf GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor, "GAEB90_CODE_PAGE")) = "65001" Then
                tsm_UTF8.Checked = True
            ElseIf GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor, "GAEB90_CODE_PAGE")) = "65005" Then
                tsm_UTF32.Checked = True
            ElseIf GL.GLModule.iBSInt(GL.UFModule.GetItemID(drvor, "GAEB90_CODE_PAGE")) = "1252" Then
                tsm_CP1252.Checked = True
            Else
                tsm_CP858.Checked = True
            End If

            ' An empty value selects CB_RTF_11. A value outside 09 to 12, such as "08", checks
            ' none of the four, so they keep their current state.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "RTF_CPI")) = "" Then
                CB_RTF_11.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "RTF_CPI")) = "09" Then
                CB_RTF_09.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "RTF_CPI")) = "10" Then
                CB_RTF_10.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "RTF_CPI")) = "11" Then
                CB_RTF_11.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "RTF_CPI")) = "12" Then
                CB_RTF_12.Checked = True
            End If

            ' The value is trimmed first. Empty and "F" clear CB_RTF_COURIER, and any other text
            ' sets it.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "RTF_COURIER")).Trim() = "" Then
                CB_RTF_COURIER.Checked = False
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "RTF_COURIER")).Trim() = "F" Then
                CB_RTF_COURIER.Checked = False
            Else
                CB_RTF_COURIER.Checked = True
            End If

            ' When the value is empty, DD_KA is set directly to "2". Otherwise the value is only
            ' kept in vorgabe_ka and DD_KA is not touched here.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_84_KA")) = "" Then
                DD_KA.Value = "2"
            Else
                vorgabe_ka = GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_84_KA"))
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_KN")) = "" Then
                DD_KN.Value = "2"
            Else
                vorgabe_kn = GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_KN"))
            End If

            ' For these four options only "T" checks the box. Empty and any other value clear it.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_84_EPZ")) = "" Then
                CB_84_EPZ.Checked = False
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_84_EPZ")) = "T" Then
                CB_84_EPZ.Checked = True
            Else
                CB_84_EPZ.Checked = False
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_84_EPF")) = "" Then
                CB_84_EPF.Checked = False
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_84_EPF")) = "T" Then
                CB_84_EPF.Checked = True
            Else
                CB_84_EPF.Checked = False
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_84_TL")) = "" Then
                CB_84_TL.Checked = False
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_84_TL")) = "T" Then
                CB_84_TL.Checked = True
            Else
                CB_84_TL.Checked = False
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_84_GOZ")) = "" Then
                CB_84_GOZ.Checked = False
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_84_GOZ")) = "T" Then
                CB_84_GOZ.Checked = True
            Else
                CB_84_GOZ.Checked = False
            End If

            ' This keeps at least one of the four CB_84 options selected. If all four are off,
            ' CB_84_TL is switched on.
            If Not CB_84_EPF.Checked And Not CB_84_EPZ.Checked And Not CB_84_TL.Checked And Not CB_84_GOZ.Checked Then
                CB_84_TL.Checked = True
            End If

            ' For CB_VB, CB_LT and the checks that follow, any value other than "T" means
            ' unchecked.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_VB")) = "T" Then
                CB_VB.Checked = True
            Else
                CB_VB.Checked = False
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_LT")) = "T" Then
                CB_LT.Checked = True
            Else
                CB_LT.Checked = False
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_LT_FO")) = "" Then
                CB_LT_FO.Checked = False
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_LT_FO")) = "T" Then
                CB_LT_FO.Checked = True
            Else
                CB_LT_FO.Checked = False
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_EPZ")) = "T" Then
                CB_EPZ.Checked = True
            Else
                CB_EPZ.Checked = False
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_EPF")) = "T" Then
                CB_EPF.Checked = True
            Else
                CB_EPF.Checked = False
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_HT")) = "" Then
                tsm_HT.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_HT")) = "T" Then
                tsm_HT.Checked = True
            Else
                tsm_HT.Checked = False
            End If
            ' This assignment overrides the branch above, so tsm_HT always ends checked, whatever
            ' is stored.
            tsm_HT.Checked = True

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_XML")) = "" Then
                tsm_XML.Checked = False
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_XML")) = "T" Then
                tsm_XML.Checked = True
            Else
                tsm_XML.Checked = False
            End If
            ' As with tsm_HT, tsm_XML always ends checked, whatever the stored value.
            tsm_XML.Checked = True

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_XML_NEU")) = "" Then
                tsm_XML_NEU.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_XML_NEU")) = "T" Then
                tsm_XML_NEU.Checked = True
            Else
                tsm_XML_NEU.Checked = False
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_XML_ALT")) = "" Then
                tsm_XML_ALT.Checked = False
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_XML_ALT")) = "T" Then
                tsm_XML_ALT.Checked = True
            Else
                tsm_XML_ALT.Checked = False
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_XML_NEU_oSTLBNR")) = "" Then
                tsm_XML_NEU_oSTLBNR.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_XML_NEU_oSTLBNR")) = "T" Then
                tsm_XML_NEU_oSTLBNR.Checked = True
            Else
                tsm_XML_NEU_oSTLBNR.Checked = False
            End If

            ' These three assignments override the stored XML values read above: NEU and oSTLBNR
            ' always end checked, and ALT always ends unchecked.
            tsm_XML_NEU.Checked = True
            tsm_XML_NEU_oSTLBNR.Checked = True
            tsm_XML_ALT.Checked = False

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_RTF")) = "" Then
                CB_RTF.Checked = False
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_RTF")) = "T" Then
                CB_RTF.Checked = True
            Else
                CB_RTF.Checked = False
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_HT90_01")) = "" Then
                tsm_HT90_01.Checked = False
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_HT90_01")) = "T" Then
                tsm_HT90_01.Checked = True
            Else
                tsm_HT90_01.Checked = False
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_HT90_02")) = "" Then
                tsm_HT90_02.Checked = False
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_HT90_02")) = "T" Then
                tsm_HT90_02.Checked = True
            Else
                tsm_HT90_02.Checked = False
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_HT90_03")) = "" Then
                tsm_HT90_03.Checked = False
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "tsm_HT90_03")) = "T" Then
                tsm_HT90_03.Checked = True
            Else
                tsm_HT90_03.Checked = False
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(drvor, "CB_GR")) = "T" Then
                CB_GR.Checked = True
            Else
                CB_GR.Checked = False
            End If

            ' CB_GR is offered only when StandardMenue is "111". Otherwise it is hidden and
            ' unchecked, whatever the stored value.
            If BAR_Global.StandardMenue <> "111" Then
                CB_GR.Visible = False
                CB_GR.Checked = False
            End If
        Catch ex As Exception
            ' Any other exception is passed to GL.Fehlermeldung, and the F7/F8 setup below still
            ' runs. The Finally block still disposes the command.
            Dim fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        ' These lines are outside the Try, so the F7 and F8 colours and caption are applied even
        ' when loading the settings failed.
        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H
        F8.ForeColor = BAR_Global.F8_FARBE_V
        F8.BackColor = BAR_Global.F8_FARBE_H
        F8.Text = "F8: Import"
    End Sub

    ''' <summary>
    ''' Adds one DD_GEW entry per trade found in the project's records with SUB 0. The entries are
    ''' appended without clearing DD_GEW first, so each call adds to what the list already holds.
    ''' </summary>
    Private Sub L_HOLE_GW()
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            ' Trades are joined to their descriptions in KASGEW, limited to TYP "P". Each trade
            ' appears once and they are sorted by trade number.
            cmd.CommandText = "SELECT DISTINCT KABGOZ.GEWERK,KASGEW.BEZ1 FROM KABGOZ,KASGEW WHERE KABGOZ.FIRMA = ? AND KASGEW.FIRMA = ? AND KABGOZ.PROJEKT = ? AND KABGOZ.SUB = ?  AND KASGEW.TYP = ? AND KASGEW.NUMMER = KABGOZ.GEWERK ORDER BY KABGOZ.GEWERK"
            ' Binding is positional, so the repeated name FIRMA does no harm. The first value,
            ' PR_FIRMA, filters KABGOZ and the second, GW_FIRMA, filters KASGEW.
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.GW_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmd.Parameters.Add("SUB", OdbcType.Int).Value = 0
            cmd.Parameters.Add("TYP", OdbcType.Char).Value = "P"
            cmd.CommandType = CommandType.Text
            daKABGOZ.SelectCommand = cmd
            ' A new DataTable is created on each call, so rows from an earlier call do not carry
            ' over.
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
            ' With no trades, the dropdown and both bidder controls are disabled. Exit Sub still
            ' passes through Finally, so the command is disposed, but the dropdown colours are not
            ' applied.
            If dtKABGOZ.Rows.Count = 0 Then
                DD_GEW.Enabled = False
                B_BIETER.Enabled = False
                H_BIETER.Enabled = False
                Exit Sub
            End If
            ' Each entry joins the trimmed trade number and description with " · ". For example,
            ' trade "12" with description "Masonry" becomes "12 · Masonry".
            For i As Integer = 0 To dtKABGOZ.Rows.Count - 1
                DD_GEW.Items.Add(GL.GLModule.iBSStr(dtKABGOZ.Rows(i)("GEWERK")).Trim() & " · " & GL.GLModule.iBSStr(dtKABGOZ.Rows(i)("BEZ1")).Trim())
            Next
            DD_GEW.ForeColor = BAR_Global.FARBE_ANZ_V
            DD_GEW.BackColor = BAR_Global.FARBE_ANZ_H
        Catch ex As Exception
            Dim fehler As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

#End Region
End Class
