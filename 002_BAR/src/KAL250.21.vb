' Loads this form's saved settings for the current program name and user from the KAVOR table, and
' applies them to the window position, drop-downs, text fields, menu items and check boxes. All
' settings live in one string in the DRVOR column. PutItemID writes entries into it by key and
' GetItemID reads them back. When no row exists yet, a default string is built and inserted at
' once, so later calls find a row. OZANZ is configured first. The database work needs cnnPGMKAIBS,
' daKAVOR and dtKAVOR to be ready. Any exception is handed to Fehlermeldung, and every step after
' the failing one is skipped.
Imports System
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win
Imports GL
Imports VB = Microsoft.VisualBasic

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Prozeduren"

    ''' <summary>
    ''' Reads the KAVOR row for this form and user, or creates one with defaults, then turns each
    ''' key in the settings string into a control state. Keys that are missing come back through
    ''' iBSStr and are mostly handled as empty. Whether empty means checked or unchecked differs
    ''' from key to key, as noted below.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' OZANZ gets company, program, user, the fixed layout name "STANDARD", the connection
        ' string and the layout-management flag from AppVar. This happens before the Try, so it is
        ' done even when the database part fails.
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = ME.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ' The command is disposed in the Finally block below, whether or not loading succeeds.
        Dim OdbcSELECTCommandKAVOR As New Odbc.OdbcCommand
        With OdbcSELECTCommandKAVOR
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS
                ' ODBC binds "?" placeholders by position, so the two Parameters.Add calls must
                ' stay in the order PROGRAMM, then BENUTZER.
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = ME.Name
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER

                .CommandType = CommandType.Text

                daKAVOR.SelectCommand = OdbcSELECTCommandKAVOR

                ' Fill appends to existing rows, so the table is cleared first. Otherwise a second
                ' call would keep the first call's rows and Rows(0) could be stale.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                With daKAVOR
                    ' The command builder derives INSERT, UPDATE and DELETE statements from the
                    ' SELECT above. Passing True names the parameters after the columns. These
                    ' commands must exist before daKAVOR.Update inserts the default row.
                    Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)
                    daKAVOR.InsertCommand = cb.GetInsertCommand(True)
                    daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
                    daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
                End With

                ' VORDRAG holds the whole settings string. It starts empty so the PutItemID calls
                ' below build it from nothing.
                Dim VORDRAG As String = ""
                ' Only Rows(0) is ever read. If the same program and user match several rows, the
                ' rest are ignored.
                If dtKAVOR.Rows.Count = 0 Then
                    ' Default settings for a first start. Keys not written here, such as
                    ' ZENTRIERT, Mit_VB or tsm_BAUHERR, stay absent and reach the empty-value
                    ' branches further down.
                    Dim NRow As DataRow = dtKAVOR.NewRow
                    PutItemID(VORDRAG, "PfadnameMail", "")
                    PutItemID(VORDRAG, "tsm_EP0", "F")
                    PutItemID(VORDRAG, "tsm_DRUNA", "F")
                    PutItemID(VORDRAG, "BILI", "F")
                    PutItemID(VORDRAG, "BA_AG", "F")
                    PutItemID(VORDRAG, "MAIL", "F")
                    PutItemID(VORDRAG, "Mit_ABSEIZ", "F")
                    PutItemID(VORDRAG, "Mit_EPAUF", "T")
                    PutItemID(VORDRAG, "Mit_EP", "T")
                    PutItemID(VORDRAG, "Mit_ANSCH", "T")
                    PutItemID(VORDRAG, "Mit_LT", "T")
                    PutItemID(VORDRAG, "Mit_KT", "T")
                    PutItemID(VORDRAG, "NeueSeite", "T")
                    PutItemID(VORDRAG, "UZEI", "")
                    PutItemID(VORDRAG, "Mit_SW", "F")
                    PutItemID(VORDRAG, "Art", "F")
                    PutItemID(VORDRAG, "Vorlage", "KAL250_STD")
                    PutItemID(VORDRAG, "AUSGABE", "P")
                    PutItemID(VORDRAG, "X_POS", "0")
                    PutItemID(VORDRAG, "Y_POS", "0")

                    ' The new row carries the settings string plus the two key columns used in the
                    ' SELECT. Update sends the insert immediately.
                    NRow.Item("DRVOR") = VORDRAG
                    NRow.Item("PROGRAMM") = ME.Name
                    NRow.Item("BENUTZER") = AppVar.BENUTZER
                    dtKAVOR.Rows.Add(NRow)
                    daKAVOR.Update(dtKAVOR)
                Else
                    ' CStr on a NULL DRVOR value raises an exception, which lands in the Catch and
                    ' skips all remaining settings.
                    VORDRAG = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
                End If
                ' The defaults store "0" for both coordinates, which leads to a centered start
                ' below.
                x_pos = iBSInt(GetItemID(VORDRAG, "X_POS"))
                y_pos = iBSInt(GetItemID(VORDRAG, "Y_POS"))

                ' A stored ZENTRIERT of "T" discards the saved position and checks tsm_CENTER.
                If iBSStr(GetItemID(VORDRAG, "ZENTRIERT")) = "T" Then
                    tsm_CENTER.Checked = True
                    x_pos = 0
                    y_pos = 0
                End If
                ' Only x_pos decides centering. For example, X_POS 0 with Y_POS 300 still centers
                ' the form, and y_pos is not used.
                If x_pos = 0 Then
                    ME.StartPosition = FormStartPosition.CenterScreen
                Else
                    ME.SetDesktopBounds(x_pos, y_pos, ME.Width, ME.Height)
                End If
                ' Each screen's own Width and Height is compared with the saved position; the
                ' screen's offset on the desktop is not considered. With x_pos 2000 and a first
                ' screen 1920 wide, 2000 > 1920 sets x to False and the loop stops there.
                Dim Screens = System.Windows.Forms.Screen.AllScreens
                Dim x As Boolean = True
                Dim strBildschirm As String = ""
                For Each disp As System.Windows.Forms.Screen In Screens
                    Dim tmp As String = disp.DeviceName
                    strBildschirm &= tmp
                    Dim iWidth As Integer = disp.Bounds.Width
                    Dim iHeigth As Integer = disp.Bounds.Height
                    If x_pos > iWidth Then x = False : Exit For
                    If y_pos > iHeigth Then x = False : Exit For
                Next
                ' StartMerker is False while tsm_NORM's click handler runs and is set back to True
                ' afterwards.
                If x = False Then
                    StartMerker = False
                    tsm_NORM.PerformClick()
                    StartMerker = True
                End If

                ' An empty or missing Art falls back to "F", the same value the defaults write.
                If iBSStr(GetItemID(VORDRAG, "Art")).Trim = "" Then
                    DD_ART.Value = "F"
                Else
                    DD_ART.Value = iBSStr(GetItemID(VORDRAG, "Art")).Trim
                End If


                ' The text values are trimmed, except DD_DRU, which is taken as stored.
                PfadnameMail = iBSStr(GetItemID(VORDRAG, "PfadnameMail")).Trim
                PfadnameAnhang = iBSStr(GetItemID(VORDRAG, "PfadnameAnhang")).Trim
                H_UZEI1.Value = iBSStr(GetItemID(VORDRAG, "UZEI")).Trim
                DD_DRU.Text = iBSStr(GetItemID(VORDRAG, "DD_DRU"))
                tst_Textposition.Text = iBSStr(GetItemID(VORDRAG, "tst_Textposition")).Trim

                ' ListeHtext receives the complete, unparsed settings string.
                ListeHtext = VORDRAG

                '''''' Menü steuern

                If iBSStr(GetItemID(VORDRAG, "tsm_SCHRIST")) = "" Then
                    tsm_SCHRIST.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' L_SCHRIST runs only for "T", and only after the menu item is already
                    ' checked.
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If

                ' For this flag group the value is not trimmed. Only an exact "T" checks the item;
                ' empty, " T" or any other value unchecks it.
                If iBSStr(GetItemID(VORDRAG, "tsm_WIF_ART")) = "" Then
                    tsm_WIF_ART.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_WIF_ART")) = "T" Then
                    tsm_WIF_ART.Checked = True
                Else
                    tsm_WIF_ART.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "tsm_WIF_PAU")) = "" Then
                    tsm_WIF_PAU.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_WIF_PAU")) = "T" Then
                    tsm_WIF_PAU.Checked = True
                Else
                    tsm_WIF_PAU.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "tsm_WIF_MIL")) = "" Then
                    tsm_WIF_MIL.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_WIF_MIL")) = "T" Then
                    tsm_WIF_MIL.Checked = True
                Else
                    tsm_WIF_MIL.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "tsm_WIF_DAT")) = "" Then
                    tsm_WIF_DAT.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_WIF_DAT")) = "T" Then
                    tsm_WIF_DAT.Checked = True
                Else
                    tsm_WIF_DAT.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "tsm_WIF_FAK")) = "" Then
                    tsm_WIF_FAK.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_WIF_FAK")) = "T" Then
                    tsm_WIF_FAK.Checked = True
                Else
                    tsm_WIF_FAK.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "tsm_WIF_UNZ")) = "" Then
                    tsm_WIF_UNZ.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_WIF_UNZ")) = "T" Then
                    tsm_WIF_UNZ.Checked = True
                Else
                    tsm_WIF_UNZ.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "tsm_WIF_SEI")) = "" Then
                    tsm_WIF_SEI.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_WIF_SEI")) = "T" Then
                    tsm_WIF_SEI.Checked = True
                Else
                    tsm_WIF_SEI.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "tsm_WIF_MBA")) = "" Then
                    tsm_WIF_MBA.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_WIF_MBA")) = "T" Then
                    tsm_WIF_MBA.Checked = True
                Else
                    tsm_WIF_MBA.Checked = False
                End If

                ' Unlike most flags, an empty or missing value checks this item. So only an
                ' explicit non-"T" value turns the warning off.
                If iBSStr(GetItemID(VORDRAG, "tsm_WARNEN_01")).Trim = "" Then
                    tsm_WARNEN_01.Checked = True
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_WARNEN_01")).Trim = "T" Then
                    tsm_WARNEN_01.Checked = True
                Else
                    tsm_WARNEN_01.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "tsm_WARNEN_02")).Trim = "" Then
                    tsm_WARNEN_02.Checked = True
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_WARNEN_02")).Trim = "T" Then
                    tsm_WARNEN_02.Checked = True
                Else
                    tsm_WARNEN_02.Checked = False
                End If

                ' From here on, values are trimmed before comparing, so "T " still counts as "T".
                If iBSStr(GetItemID(VORDRAG, "tsm_EP0")).Trim = "" Then
                    tsm_EP0.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_EP0")).Trim = "T" Then
                    tsm_EP0.Checked = True
                Else
                    tsm_EP0.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "tsm_LV0")).Trim = "" Then
                    tsm_LV0.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_LV0")).Trim = "T" Then
                    tsm_LV0.Checked = True
                Else
                    tsm_LV0.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "tsm_DRUNA")).Trim = "" Then
                    tsm_DRUNA.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_DRUNA")).Trim = "T" Then
                    tsm_DRUNA.Checked = True
                Else
                    tsm_DRUNA.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "tsm_DA84")).Trim = "" Then
                    tsm_DA84.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_DA84")).Trim = "T" Then
                    tsm_DA84.Checked = True
                Else
                    tsm_DA84.Checked = False
                End If

                ' The stored keys BILI, BA_AG, MAIL and Mit_ABSEIZ feed controls with different
                ' names: tsm_BILI, tsm_BA_AG, CB_EM and CB_ABSEITE.
                If iBSStr(GetItemID(VORDRAG, "BILI")).Trim = "" Then
                    tsm_BILI.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "BILI")).Trim = "T" Then
                    tsm_BILI.Checked = True
                Else
                    tsm_BILI.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "BA_AG")).Trim = "" Then
                    tsm_BA_AG.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "BA_AG")).Trim = "T" Then
                    tsm_BA_AG.Checked = True
                Else
                    tsm_BA_AG.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "MAIL")).Trim = "" Then
                    CB_EM.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "MAIL")).Trim = "T" Then
                    CB_EM.Checked = True
                Else
                    CB_EM.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "Mit_ABSEIZ")).Trim = "" Then
                    CB_ABSEITE.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "Mit_ABSEIZ")).Trim = "T" Then
                    CB_ABSEITE.Checked = True
                Else
                    CB_ABSEITE.Checked = False
                End If

                ' NeueSeite wins over Mit_SWJ, and anything else selects tsm_KSTU. Only one of the
                ' three is set to True here; the others are not unchecked by this method. The
                ' defaults write NeueSeite "T", so a first start selects tsm_HSTU.
                If iBSStr(GetItemID(VORDRAG, "NeueSeite")).Trim = "T" Then
                    tsm_HSTU.Checked = True
                ElseIf iBSStr(GetItemID(VORDRAG, "Mit_SWJ")).Trim = "T" Then
                    tsm_JSTU.Checked = True
                Else
                    tsm_KSTU.Checked = True
                End If

                ' Output choice: empty or "P" means PDF, "V" means CB_VOR, "D" means CB_DRD, "W"
                ' means CB_DRW, and any other value, for example "X", falls through to CB_EXL.
                If iBSStr(GetItemID(VORDRAG, "AUSGABE")).Trim = "" Then
                    CB_PDF.Checked = True
                ElseIf iBSStr(GetItemID(VORDRAG, "AUSGABE")).Trim = "P" Then
                    CB_PDF.Checked = True
                ElseIf iBSStr(GetItemID(VORDRAG, "AUSGABE")).Trim = "V" Then
                    CB_VOR.Checked = True
                ElseIf iBSStr(GetItemID(VORDRAG, "AUSGABE")).Trim = "D" Then
                    CB_DRD.Checked = True
                ElseIf iBSStr(GetItemID(VORDRAG, "AUSGABE")).Trim = "W" Then
                    CB_DRW.Checked = True
                Else
                    CB_EXL.Checked = True
                End If

                ' These content flags from Mit_VB through Mit_EPAUF default to checked when empty.
                ' The defaults write "T" for all of them except Mit_VB, which is never written.
                If iBSStr(GetItemID(VORDRAG, "Mit_VB")).Trim = "" Then
                    CB_VB.Checked = True
                ElseIf iBSStr(GetItemID(VORDRAG, "Mit_VB")).Trim = "T" Then
                    CB_VB.Checked = True
                Else
                    CB_VB.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "Mit_KT")).Trim = "" Then
                    CB_KT.Checked = True
                ElseIf iBSStr(GetItemID(VORDRAG, "Mit_KT")).Trim = "T" Then
                    CB_KT.Checked = True
                Else
                    CB_KT.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "Mit_LT")).Trim = "" Then
                    CB_LT.Checked = True
                ElseIf iBSStr(GetItemID(VORDRAG, "Mit_LT")).Trim = "T" Then
                    CB_LT.Checked = True
                Else
                    CB_LT.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "Mit_ANSCH")).Trim = "" Then
                    CB_ANSCH.Checked = True
                ElseIf iBSStr(GetItemID(VORDRAG, "Mit_ANSCH")).Trim = "T" Then
                    CB_ANSCH.Checked = True
                Else
                    CB_ANSCH.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "Mit_EP")).Trim = "" Then
                    CB_EP.Checked = True
                ElseIf iBSStr(GetItemID(VORDRAG, "Mit_EP")).Trim = "T" Then
                    CB_EP.Checked = True
                Else
                    CB_EP.Checked = False
                End If

                If iBSStr(GetItemID(VORDRAG, "Mit_EPAUF")).Trim = "" Then
                    CB_EPAUF.Checked = True
                ElseIf iBSStr(GetItemID(VORDRAG, "Mit_EPAUF")).Trim = "T" Then
                    CB_EPAUF.Checked = True
                Else
                    CB_EPAUF.Checked = False
                End If

                ' CB_EPEFB uses its own control name as the key and defaults to unchecked.
                If iBSStr(GetItemID(VORDRAG, "CB_EPEFB")).Trim = "" Then
                    CB_EPEFB.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "CB_EPEFB")).Trim = "T" Then
                    CB_EPEFB.Checked = True
                Else
                    CB_EPEFB.Checked = False
                End If

                ' tsm_BAUHERR is never written by the defaults, so on a first start it comes out
                ' checked through the empty branch.
                If iBSStr(GetItemID(VORDRAG, "tsm_BAUHERR")).Trim = "" Then
                    tsm_BAUHERR.Checked = True
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_BAUHERR")).Trim = "T" Then
                    tsm_BAUHERR.Checked = True
                Else
                    tsm_BAUHERR.Checked = False
                End If

                ' An empty Vorlage clears DD_DV and skips reading the template comment.
                If iBSStr(GetItemID(VORDRAG, "Vorlage")).Trim = "" Then
                    DD_DV.Value = ""
                Else
                    DD_DV.Value = iBSStr(GetItemID(VORDRAG, "Vorlage")).Trim
                    Dim komment As New GL.LLKommentar
                    Try
                        ' Only the text before the first "-->" is used as the template name. The
                        ' default "KAL250_STD" has no separator, so Dru(0) is "KAL250_STD" and the
                        ' file read is DRUCKVORLAGEN\KAL250_STD.LST.
                        Dim Dru() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
                        ' Any failure while reading the template comment into DRUVOR_KOM is
                        ' swallowed. This way a missing or unreadable template does not stop the
                        ' remaining settings from loading.
                        komment.LeseKommentar(DRUCKVORLAGEN & "\" & Dru(0) & ".LST", iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
                    Catch ex As Exception
                    End Try
                End If

                If iBSStr(GetItemID(VORDRAG, "Mit_BIETER")).Trim = "" Then
                    CB_BIETER.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "Mit_BIETER")).Trim = "T" Then
                    CB_BIETER.Checked = True
                Else
                    CB_BIETER.Checked = False
                End If

                ' No Trim here either, so only an exact "T" checks tsm_OZANZ.
                If iBSStr(GetItemID(VORDRAG, "tsm_OZANZ")) = "" Then
                    tsm_OZANZ.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_OZANZ")) = "T" Then
                    tsm_OZANZ.Checked = True
                Else
                    tsm_OZANZ.Checked = False
                End If

                ' The stored key is CB_ENDE, but the setting is applied to the menu item tsm_ENDE.
                If iBSStr(GetItemID(VORDRAG, "CB_ENDE")).Trim = "" Then
                    tsm_ENDE.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "CB_ENDE")).Trim = "T" Then
                    tsm_ENDE.Checked = True
                Else
                    tsm_ENDE.Checked = False
                End If

                ' These two menu states are fixed on every load, whatever the settings string
                ' contains.
                tsm_MH_LV.Checked = True
                tsm_MH_VA.Checked = False

                '''''' Menü steuern Ende
                tsm_DIV_BF.Text = iBSStr(GetItemID(VORDRAG, "tsm_DIV_BF")).Trim

                ' Compared without Trim, like the tsm_WIF_ group.
                If iBSStr(GetItemID(VORDRAG, "tsm_GEWERK")) = "" Then
                    tsm_GEWERK.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "tsm_GEWERK")) = "T" Then
                    tsm_GEWERK.Checked = True
                Else
                    tsm_GEWERK.Checked = False
                End If

                ' CB_ELO defaults to unchecked when the key is missing.
                If iBSStr(GetItemID(VORDRAG, "CB_ELO")).Trim = "" Then
                    CB_ELO.Checked = False
                ElseIf iBSStr(GetItemID(VORDRAG, "CB_ELO")).Trim = "T" Then
                    CB_ELO.Checked = True
                Else
                    CB_ELO.Checked = False
                End If

            Catch ex As Exception
                ' The error report gets the current stack trace and the exception. Controls not
                ' reached before the failure keep whatever values they had.
                Dim FM As New Fehlermeldung(New StackTrace(), ex, False, "")
            Finally
                ' Runs on both success and failure, after the adapter has already used the command
                ' for Fill.
                If Not OdbcSELECTCommandKAVOR Is Nothing Then
                    OdbcSELECTCommandKAVOR.Dispose()
                End If
            End Try
        End With

    End Sub

#End Region


#Region "Dateneinträge"

#End Region

End Class
