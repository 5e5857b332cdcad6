' Restores a form's saved per-user view settings from the KAVOR table, and on first use writes a
' default settings row. The settings row is looked up by program name and user, and its DRVOR
' column holds one string of keyed values that GetItemID reads back. The code first configures the
' eight grid controls, then loads or creates that row. It then applies window size and position,
' background colour, menu check states, control layout and splitter distances, and lastly the
' fixed foreground and background colours of the input fields. Any exception in the load-and-apply
' phase ends the method before the colour block runs.
Imports System.Data.Odbc
Imports GL
Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "SPEICHERORT (VARIABLEN)"
    ''' <summary>
    ''' Loads and applies this form's stored settings. Most settings follow one pattern: an empty
    ''' value picks a per-key default, "T" means checked, and any other value means unchecked.
    ''' Several steps depend on order: DD_KTR_Y is read before the F91 layout moves DD_KTR, the
    ''' RF_REB layout runs after TERM's height is set, and the CB_FH block runs after the RF_REB
    ''' block. Reordering these steps changes the resulting layout.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' Each of the eight grid controls below gets the same firm, program name, user, layout
        ' name "STANDARD", connection string and layout-management flag. Any grid added to the
        ' form needs the same six assignments.
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        BLANZ.iBSFirma = AppVar.FIRMA
        BLANZ.iBSProgramm = Me.Name
        BLANZ.iBSBenutzer = AppVar.BENUTZER
        BLANZ.iBSLayoutName = "STANDARD"
        BLANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        BLANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        MEANZ.iBSFirma = AppVar.FIRMA
        MEANZ.iBSProgramm = Me.Name
        MEANZ.iBSBenutzer = AppVar.BENUTZER
        MEANZ.iBSLayoutName = "STANDARD"
        MEANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        MEANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        BPANZ.iBSFirma = AppVar.FIRMA
        BPANZ.iBSProgramm = Me.Name
        BPANZ.iBSBenutzer = AppVar.BENUTZER
        BPANZ.iBSLayoutName = "STANDARD"
        BPANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        BPANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        BSANZ.iBSFirma = AppVar.FIRMA
        BSANZ.iBSProgramm = Me.Name
        BSANZ.iBSBenutzer = AppVar.BENUTZER
        BSANZ.iBSLayoutName = "STANDARD"
        BSANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        BSANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ADANZ.iBSFirma = AppVar.FIRMA
        ADANZ.iBSProgramm = Me.Name
        ADANZ.iBSBenutzer = AppVar.BENUTZER
        ADANZ.iBSLayoutName = "STANDARD"
        ADANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        ADANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Me.Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        FIANZ.iBSFirma = AppVar.FIRMA
        FIANZ.iBSProgramm = Me.Name
        FIANZ.iBSBenutzer = AppVar.BENUTZER
        FIANZ.iBSLayoutName = "STANDARD"
        FIANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        FIANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ' The command selects this form's settings row for the current user. ODBC binds "?"
        ' placeholders by position, so the PROGRAMM parameter must be added before BENUTZER.
        Dim cmdFEHLER As OdbcCommand
        cmdFEHLER = New OdbcCommand
        cmdFEHLER.Parameters.Clear()

        Try
            cmdFEHLER.Connection = cnnPGMKAIBS
            cmdFEHLER.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdFEHLER.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdFEHLER.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdFEHLER.CommandType = CommandType.Text
            ' After the table is filled, the command builder derives insert, update and delete
            ' commands from this SELECT. Those commands let daKAVOR.Update write the default row
            ' created below.
            daKAVOR.SelectCommand = cmdFEHLER
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            ' Holds the keyed settings string for the rest of the method. It is either built from
            ' defaults here or read from the stored DRVOR column.
            Dim drVORGABE As String = ""
            ' A zero row count from Fill means no settings exist yet for this program and user. A
            ' default settings string is then built, stored as a new row and written to the
            ' database at once.
            If daKAVOR.Fill(dtKAVOR) = 0 Then

                Dim x_Row As DataRow = dtKAVOR.NewRow
                ' The code relies on each PutItemID call adding its key and value to drVORGABE,
                ' because the finished string is what gets saved to DRVOR. Defaults set here, such
                ' as tsm_AUFMIT "A", are later read back by the same keys.
                PutItemID(drVORGABE, "tsm_IST", "F")
                PutItemID(drVORGABE, "ME310_HR", "240")
                PutItemID(drVORGABE, "ME310_HG", "240")
                PutItemID(drVORGABE, "ME310_HB", "240")
                PutItemID(drVORGABE, "tsm_F00", "F")
                PutItemID(drVORGABE, "tsm_GRAFIK", "T")
                PutItemID(drVORGABE, "tsm_1BLATT", "F")
                PutItemID(drVORGABE, "CB_FH", "T")
                PutItemID(drVORGABE, "tst_LBNR", "")
                PutItemID(drVORGABE, "tst_IX", "")
                PutItemID(drVORGABE, "tst_T1", "")
                PutItemID(drVORGABE, "tst_T2", "")
                PutItemID(drVORGABE, "tst_T3", "")
                PutItemID(drVORGABE, "tst_T4", "")
                PutItemID(drVORGABE, "tst_T5", "")
                PutItemID(drVORGABE, "tst_T6", "")
                PutItemID(drVORGABE, "tst_T7", "")
                PutItemID(drVORGABE, "tst_T8", "")
                PutItemID(drVORGABE, "tst_T9", "")
                PutItemID(drVORGABE, "tst_T0", "")
                PutItemID(drVORGABE, "tsm_AUFMIT", "A")
                PutItemID(drVORGABE, "tsm_TT", "T")
                PutItemID(drVORGABE, "SPLITTER_VER", "400")
                PutItemID(drVORGABE, "SPLITTER_HLI", "500")
                PutItemID(drVORGABE, "SPLITTER_HL2", "600")
                PutItemID(drVORGABE, "SPLITTER_HL3", "80")
                PutItemID(drVORGABE, "SPLITTER_VRE", "1100")
                PutItemID(drVORGABE, "SPLITTER_HMI", "600")
                PutItemID(drVORGABE, "SPLITTER_HRE", "400")
                PutItemID(drVORGABE, "SPLITTER_FOR", "150")
                'Fenstereigenschaften 
                PutItemID(drVORGABE, "X_POS", "0")
                PutItemID(drVORGABE, "Y_POS", "0")
                PutItemID(drVORGABE, "ME_X", "1280")
                PutItemID(drVORGABE, "ME_Y", "1024")
                PutItemID(drVORGABE, "MERKER_MAX", "T")
                'Fenstereigenschaften 
                x_Row("DRVOR") = drVORGABE
                x_Row("PROGRAMM") = Me.Name
                x_Row("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(x_Row)
                daKAVOR.Update(dtKAVOR)

            Else
                ' Only the first row is used. Any further rows returned for the same program and
                ' user are ignored.
                drVORGABE = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            ' A MERKER_MAX value of "T" maximizes the form and skips the size and position steps.
            ' In that case X_POS and Y_POS keep whatever values they already hold, and the screen
            ' check below still tests those values.
            If iBSStr(GetItemID(drVORGABE, "MERKER_MAX")).Trim = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim ME_X As Integer = 1280
                Dim ME_Y As Integer = 1024
                Try

                    ' A stored size below 200 pixels, or a value that makes the read throw, falls
                    ' back to 1280 by 1024. For example, a stored ME_X of 150 becomes 1280, while
                    ' 800 is kept.
                    ME_X = iBSInt(GetItemID(drVORGABE, "ME_X"))
                    ME_Y = iBSInt(GetItemID(drVORGABE, "ME_Y"))

                    If ME_X < 200 Then ME_X = 1280
                    If ME_Y < 200 Then ME_Y = 1024
                Catch ex As Exception
                    ME_X = 1280
                    ME_Y = 1024
                End Try


                ' X_POS and Y_POS are class fields, not locals, so the values read here also feed
                ' the screen check below.
                X_POS = iBSInt(GetItemID(drVORGABE, "X_POS"))
                Y_POS = iBSInt(GetItemID(drVORGABE, "Y_POS"))
                ' An X_POS of 0 centres the form on screen and leaves the stored size unused. This
                ' is the case for the default row, which stores 0. Any other X value places the
                ' form at the stored position and size.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                End If
            End If
            ' An empty MERKER_MAX also maximizes the form, even after the size and position branch
            ' has run. A settings string without this key therefore always opens maximized.
            If iBSStr(GetItemID(drVORGABE, "MERKER_MAX")).Trim = "" Then
                Me.WindowState = FormWindowState.Maximized
            End If
            Dim Screens() As Screen
            Screens = Screen.AllScreens()
            Dim ok As Boolean = False
            Dim ScreenName As String = ""
            Dim len, hoe As Integer
            ' The stored position is accepted when it lies within the right and bottom edges of at
            ' least one screen. For example, with screens 1920 and 1280 wide, an X_POS of 1500
            ' passes on the first screen and the window keeps its placement.
            For Each aktScreen As Screen In Screens
                ScreenName &= aktScreen.DeviceName
                len = aktScreen.Bounds.Right
                hoe = aktScreen.Bounds.Bottom
                If X_POS <= len AndAlso Y_POS <= hoe Then
                    ok = True
                End If
            Next


            ' When no screen contains the stored position, the tsm_NORM menu action is run
            ' programmatically. StartMerker is False only while that click runs and is set to True
            ' again directly afterwards.
            If ok = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' Each colour component falls back to 240 when it reads as 0. For example, stored
            ' values of 0, 0 and 0 give a background of 240, 240, 240. Color.FromArgb throws for a
            ' component above 255, and that exception is handled by the outer Catch, which ends
            ' the method.
            ME310_HR = iBSInt(GetItemID(drVORGABE, "ME310_HR"))

            If ME310_HR = 0 Then
                ME310_HR = 240
            End If
            ME310_HG = iBSInt(GetItemID(drVORGABE, "ME310_HG"))

            If ME310_HG = 0 Then
                ME310_HG = 240
            End If
            ME310_HB = iBSInt(GetItemID(drVORGABE, "ME310_HB"))

            If ME310_HB = 0 Then
                ME310_HB = 240

            End If
            Me.BackColor = Color.FromArgb(255, ME310_HR, ME310_HG, ME310_HB)

            ' These three values have no fallback, so a missing key leaves the component at 0.
            MEANZ_HR = iBSInt(GetItemID(drVORGABE, "MEANZ_HR"))


            MEANZ_HG = iBSInt(GetItemID(drVORGABE, "MEANZ_HG"))

            MEANZ_HB = iBSInt(GetItemID(drVORGABE, "MEANZ_HB"))


            ' OZANZ_ZH defaults to 25 here. The tsm_POLI_ZH block further down assigns ozanz_zh in
            ' every branch, so that later block decides the final value.
            ozanz_zh = iBSInt(GetItemID(drVORGABE, "OZANZ_ZH"))
            If ozanz_zh = 0 Then
                ozanz_zh = 25
            End If

            ' An empty tsm_NOR selects MintCream, while an unrecognised name selects Standard. The
            ' two fallbacks differ.
            If iBSStr(GetItemID(drVORGABE, "tsm_NOR")) = "" Then
                tsm_NOR_MintCream.Checked = True
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_NOR")) = "Honeydew" Then
                    tsm_NOR_Honeydew.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_NOR")) = "LightBlue" Then
                    tsm_NOR_LightBlue.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_NOR")) = "LightGray" Then
                    tsm_NOR_LightGray.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_NOR")) = "LightGreen" Then
                    tsm_NOR_LightGreen.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_NOR")) = "LightYellow" Then
                    tsm_NOR_LightYellow.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_NOR")) = "Pink" Then
                    tsm_NOR_Pink.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_NOR")) = "WhiteSmoke" Then
                    tsm_NOR_WhiteSmoke.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_NOR")) = "LavenderBlush" Then
                    tsm_NOR_LavenderBlush.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_NOR")) = "Violet" Then
                    tsm_NOR_Violet.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_NOR")) = "Wheat" Then
                    tsm_NOR_Wheat.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_NOR")) = "MintCream" Then
                    tsm_NOR_MintCream.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_NOR")) = "Standard" Then
                    tsm_NOR_Standard.Checked = True
                Else
                    tsm_NOR_Standard.Checked = True
                End If
            End If

            ' An empty tsm_HIL selects Wheat, and an unrecognised name selects Standard. Stored
            ' values are compared exactly as written, including the key spelling "LigthGreen", so
            ' a value spelled "LightGreen" falls through to Standard.
            If iBSStr(GetItemID(drVORGABE, "tsm_HIL")) = "" Then
                tsm_HIL_Wheat.Checked = True
            Else


                If iBSStr(GetItemID(drVORGABE, "tsm_HIL")) = "Gray" Then
                    tsm_HIL_Gray.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_HIL")) = "Honeydew" Then
                    tsm_HIL_Honeydew.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_HIL")) = "WhiteSmoke" Then
                    tsm_HIL_WhiteSmoke.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_HIL")) = "Wheat" Then
                    tsm_HIL_Wheat.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_HIL")) = "LigthGreen" Then
                    tsm_HIL_LigthGreen.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_HIL")) = "Gray" Then
                    tsm_HIL_Gray.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_HIL")) = "LightGray" Then
                    tsm_HIL_LightGray.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_HIL")) = "Pink" Then
                    tsm_HIL_Pink.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_HIL")) = "Red" Then
                    tsm_HIL_Red.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_HIL")) = "Yellow" Then
                    tsm_HIL_Yellow.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_HIL")) = "CornflowerBlue" Then
                    tsm_HIL_CornflowerBlue.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_HIL")) = "Violet" Then
                    tsm_HIL_Violet.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_HIL")) = "MintCream" Then
                    tsm_HIL_MintCream.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_HIL")) = "Standard" Then
                    tsm_HIL_Standard.Checked = True
                Else
                    tsm_HIL_Standard.Checked = True
                End If
            End If


            ' An empty tsm_KOM selects Pink, and an unrecognised name selects Standard. As with
            ' tsm_HIL, "LigthGreen" must match exactly as spelled.
            If iBSStr(GetItemID(drVORGABE, "tsm_KOM")) = "" Then
                tsm_KOM_Pink.Checked = True
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_KOM")) = "Gray" Then
                    tsm_KOM_Gray.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_KOM")) = "Honeydew" Then
                    tsm_KOM_Honeydew.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_KOM")) = "WhiteSmoke" Then
                    tsm_KOM_WhiteSmoke.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_KOM")) = "Wheat" Then
                    tsm_KOM_Wheat.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_KOM")) = "LigthGreen" Then
                    tsm_KOM_LigthGreen.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_KOM")) = "Gray" Then
                    tsm_KOM_Gray.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_KOM")) = "LightGray" Then
                    tsm_KOM_LightGray.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_KOM")) = "Pink" Then
                    tsm_KOM_Pink.Checked = True

                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_KOM")) = "Red" Then
                    tsm_KOM_Red.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_KOM")) = "Yellow" Then
                    tsm_KOM_Yellow.Checked = True

                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_KOM")) = "Standard" Then
                    tsm_KOM_Standard.Checked = True


                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_KOM")) = "CornflowerBlue" Then
                    tsm_KOM_CornflowerBlue.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_KOM")) = "Violet" Then
                    tsm_KOM_Violet.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_KOM")) = "MintCream" Then
                    tsm_KOM_MintCream.Checked = True
                Else
                    tsm_KOM_Standard.Checked = True
                End If
            End If


            ' For tsm_SUM, both an empty value and an unrecognised name select Standard.
            If iBSStr(GetItemID(drVORGABE, "tsm_SUM")) = "" Then
                tsm_SUM_Standard.Checked = True
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_SUM")) = "Honeydew" Then
                    tsm_SUM_Honeydew.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_SUM")) = "LightBlue" Then
                    tsm_SUM_LightBlue.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_SUM")) = "LightGray" Then
                    tsm_SUM_LightGray.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_SUM")) = "LightGreen" Then
                    tsm_SUM_LightGreen.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_SUM")) = "LightYellow" Then
                    tsm_SUM_LightYellow.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_SUM")) = "Pink" Then
                    tsm_SUM_Pink.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_SUM")) = "WhiteSmoke" Then
                    tsm_SUM_WhiteSmoke.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_SUM")) = "LavenderBlush" Then
                    tsm_SUM_LavenderBlush.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_SUM")) = "Violet" Then
                    tsm_SUM_Violet.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_SUM")) = "Wheat" Then
                    tsm_SUM_Wheat.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_SUM")) = "MintCream" Then
                    tsm_SUM_MintCream.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_SUM")) = "Standard" Then
                    tsm_SUM_Standard.Checked = True
                Else
                    tsm_SUM_Standard.Checked = True
                End If
            End If
            If iBSStr(GetItemID(drVORGABE, "tsm_KEIN_BLA")) = "" Then
                tsm_KEIN_BLA.Checked = False
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_KEIN_BLA")) = "T" Then
                    tsm_KEIN_BLA.Checked = True
                Else
                    tsm_KEIN_BLA.Checked = False
                End If
            End If


            If iBSStr(GetItemID(drVORGABE, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                ' When the stored value is "T", L_SCHRIST is called in addition to checking the
                ' menu item. The unchecked branches do not call it.
                If iBSStr(GetItemID(drVORGABE, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If
            If iBSStr(GetItemID(drVORGABE, "tsm_POSUCH_PA")) = "" Then
                tsm_POSUCH_PA.Checked = False
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_POSUCH_PA")) = "T" Then
                    tsm_POSUCH_PA.Checked = True
                Else
                    tsm_POSUCH_PA.Checked = False
                End If
            End If

            If iBSStr(GetItemID(drVORGABE, "tsm_NOR_FETT")) = "" Then
                tsm_NOR_FETT.Checked = False
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_NOR_FETT")) = "T" Then
                    tsm_NOR_FETT.Checked = True
                Else
                    tsm_NOR_FETT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(drVORGABE, "tsm_HIL_FETT")) = "" Then
                tsm_HIL_FETT.Checked = False
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_HIL_FETT")) = "T" Then
                    tsm_HIL_FETT.Checked = True
                Else
                    tsm_HIL_FETT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(drVORGABE, "tsm_KOM_FETT")) = "" Then
                tsm_KOM_FETT.Checked = False
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_KOM_FETT")) = "T" Then
                    tsm_KOM_FETT.Checked = True
                Else
                    tsm_KOM_FETT.Checked = False
                End If
            End If


            If iBSStr(GetItemID(drVORGABE, "tsm_SUM_FETT")) = "" Then
                tsm_SUM_FETT.Checked = False
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_SUM_FETT")) = "T" Then
                    tsm_SUM_FETT.Checked = True
                Else
                    tsm_SUM_FETT.Checked = False
                End If
            End If
            ' Unlike most flags here, tsm_POPRO counts as checked when the key is missing.
            If iBSStr(GetItemID(drVORGABE, "tsm_POPRO")) = "" Then
                tsm_POPRO.Checked = True
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_POPRO")) = "T" Then
                    tsm_POPRO.Checked = True
                Else
                    tsm_POPRO.Checked = False
                End If
            End If

            If iBSStr(GetItemID(drVORGABE, "tsm_POLI")) = "" Then
                tsm_POLI.Checked = False
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_POLI")) = "T" Then
                    tsm_POLI.Checked = True
                Else
                    tsm_POLI.Checked = False
                End If
            End If
            ' Every branch assigns ozanz_zh, so this block fixes its final value. The result is 50
            ' only for a stored "50", and 25 in all other cases, including "VAR" and unknown
            ' values.
            If iBSStr(GetItemID(drVORGABE, "tsm_POLI_ZH")) = "" Then
                tsm_POLI_25.Checked = True
                ozanz_zh = 25
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_POLI_ZH")) = "25" Then
                    tsm_POLI_25.Checked = True
                    ozanz_zh = 25
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_POLI_ZH")) = "50" Then
                    tsm_POLI_50.Checked = True
                    ozanz_zh = 50
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_POLI_ZH")) = "VAR" Then
                    tsm_POLI_VAR.Checked = True
                    ozanz_zh = 25
                Else
                    tsm_POLI_25.Checked = True
                    ozanz_zh = 25
                End If
            End If

            ' tsb_EXPAND uses CheckState rather than Checked, and it is checked when the key is
            ' missing.
            If iBSStr(GetItemID(drVORGABE, "tsb_EXPAND")) = "" Then
                tsb_EXPAND.CheckState = CheckState.Checked
            Else
                If iBSStr(GetItemID(drVORGABE, "tsb_EXPAND")) = "T" Then
                    tsb_EXPAND.CheckState = CheckState.Checked
                Else
                    tsb_EXPAND.CheckState = CheckState.Unchecked
                End If
            End If
            'Setzen

            If iBSStr(GetItemID(drVORGABE, "PRZuLetzt")).Trim = PROJEKT_NR Then

                OZZuLetzt = iBSStr(GetItemID(drVORGABE, "OZZuLetzt"))
                BLZuLetzt = iBSStr(GetItemID(drVORGABE, "BLZuLetzt"))
                PRZuLetzt = iBSStr(GetItemID(drVORGABE, "PRZuLetzt"))
            End If

            ' DA11_EIN receives the stored text directly. A missing key passes iBSStr's result for
            ' it.
            DA11_EIN.Value = iBSStr(GetItemID(drVORGABE, "DA11_EIN"))
            tst_LBNR.Text = iBSStr(GetItemID(drVORGABE, "tst_LBNR"))
            tst_IX.Text = iBSStr(GetItemID(drVORGABE, "tst_IX"))
            tst_MEVOR.Text = iBSStr(GetItemID(drVORGABE, "tst_MEVOR"))

            ' Each of the ten text fields gets its stored text and the shared HeaderFarbe
            ' background colour.
            tst_T1.Text = iBSStr(GetItemID(drVORGABE, "tst_T1"))
            tst_T1.BackColor = HeaderFarbe

            tst_T2.Text = iBSStr(GetItemID(drVORGABE, "tst_T2"))
            tst_T2.BackColor = HeaderFarbe

            tst_T3.Text = iBSStr(GetItemID(drVORGABE, "tst_T3"))
            tst_T3.BackColor = HeaderFarbe

            tst_T4.Text = iBSStr(GetItemID(drVORGABE, "tst_T4"))
            tst_T4.BackColor = HeaderFarbe

            tst_T5.Text = iBSStr(GetItemID(drVORGABE, "tst_T5"))
            tst_T5.BackColor = HeaderFarbe

            tst_T6.Text = iBSStr(GetItemID(drVORGABE, "tst_T6"))
            tst_T6.BackColor = HeaderFarbe

            tst_T7.Text = iBSStr(GetItemID(drVORGABE, "tst_T7"))
            tst_T7.BackColor = HeaderFarbe

            tst_T8.Text = iBSStr(GetItemID(drVORGABE, "tst_T8"))
            tst_T8.BackColor = HeaderFarbe

            tst_T9.Text = iBSStr(GetItemID(drVORGABE, "tst_T9"))
            tst_T9.BackColor = HeaderFarbe

            tst_T0.Text = iBSStr(GetItemID(drVORGABE, "tst_T0"))
            tst_T0.BackColor = HeaderFarbe

            ' Each letter code checks one menu item, and an empty value checks tsm_TERM. A code
            ' outside the listed letters checks nothing. This includes "A", the value written to a
            ' new default row, so a fresh settings row leaves all of these items as they were.
            If iBSStr(GetItemID(drVORGABE, "tsm_AUFMIT")) = "" Then
                tsm_TERM.Checked = True
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_AUFMIT")) = "B" Then
                    tsm_BLATT.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_AUFMIT")) = "K" Then
                    tsm_KZ.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_AUFMIT")) = "9" Then
                    tsm_KOM_9.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_AUFMIT")) = "T" Then
                    tsm_TERM.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_AUFMIT")) = "S" Then
                    tsm_TERM_ADR.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_AUFMIT")) = "O" Then
                    tsm_OZ_TERM.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_AUFMIT")) = "X" Then
                    tsm_TERM_OZ.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_AUFMIT")) = "Y" Then
                    tsm_TERM_ST.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_AUFMIT")) = "N" Then
                    tsm_FORMELNUMMER.Checked = True
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_AUFMIT")) = "F" Then
                    tsm_FAKTOR.Checked = True
                End If
            End If


            ' tsm_ERG_FETT counts as checked when the key is missing.
            If iBSStr(GetItemID(drVORGABE, "tsm_ERG_FETT")) = "" Then
                tsm_ERG_FETT.Checked = True
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_ERG_FETT")) = "T" Then
                    tsm_ERG_FETT.Checked = True
                Else
                    tsm_ERG_FETT.Checked = False
                End If
            End If

            ' Only a stored "F" selects the fixed grid mode. Any other value, including a missing
            ' key, selects the variable mode. Both items are set in each case, so exactly one ends
            ' up checked.
            If iBSStr(GetItemID(drVORGABE, "tsm_GRID")) = "" Then
                tsm_GRID_VAR.Checked = True
                tsm_GRID_FIX.Checked = False
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_GRID")) = "F" Then
                    tsm_GRID_FIX.Checked = True
                    tsm_GRID_VAR.Checked = False
                Else

                    tsm_GRID_VAR.Checked = True
                    tsm_GRID_FIX.Checked = False
                End If
            End If


            If iBSStr(GetItemID(drVORGABE, "tsm_BLATT_SORT")) = "" Then
                tsm_BLATT_SORT.Checked = False
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_BLATT_SORT")) = "T" Then
                    tsm_BLATT_SORT.Checked = True
                Else

                    tsm_BLATT_SORT.Checked = False
                End If
            End If


            If iBSStr(GetItemID(drVORGABE, "tsm_F8")) = "" Then
                tsm_F8.Checked = False
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_F8")) = "T" Then
                    tsm_F8.Checked = True
                Else

                    tsm_F8.Checked = False
                End If
            End If
            If iBSStr(GetItemID(drVORGABE, "tsm_F00")) = "" Then
                tsm_F00.Checked = False
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_F00")) = "T" Then
                    tsm_F00.Checked = True
                Else

                    tsm_F00.Checked = False
                End If
            End If

            ' tsm_SUMME counts as checked when the key is missing.
            If iBSStr(GetItemID(drVORGABE, "tsm_SUMME")) = "" Then
                tsm_SUMME.Checked = True
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_SUMME")) = "T" Then
                    tsm_SUMME.Checked = True
                Else

                    tsm_SUMME.Checked = False
                End If
            End If
            ' The original Y position of DD_KTR is saved before any change, so each offset below
            ' is measured from that starting point.
            DD_KTR_Y = DD_KTR.Location.Y
            ' The stored line count n from 1 to 5 multiplies TERM's current height by n and moves
            ' DD_KTR down by 25 times (n - 1). For example, "3" triples the height, turns on
            ' Multiline and moves DD_KTR 50 pixels down. An empty value only checks tsm_F91_1 and
            ' leaves TERM unchanged.
            If iBSStr(GetItemID(drVORGABE, "tsm_F91")) = "" Then
                tsm_F91_1.Checked = True
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_F91")) = "1" Then
                    tsm_F91_1.Checked = True
                    TERM.Height = TERM.Height * 1
                    TERM.Multiline = False
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_F91")) = "2" Then
                    tsm_F91_2.Checked = True
                    TERM.Height = TERM.Height * 2
                    TERM.Multiline = True
                    DD_KTR.Location = New System.Drawing.Point(DD_KTR.Location.X, DD_KTR_Y + 25)
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_F91")) = "3" Then
                    tsm_F91_3.Checked = True
                    TERM.Height = TERM.Height * 3
                    TERM.Multiline = True
                    DD_KTR.Location = New System.Drawing.Point(DD_KTR.Location.X, DD_KTR_Y + 50)
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_F91")) = "4" Then
                    tsm_F91_4.Checked = True
                    TERM.Height = TERM.Height * 4
                    TERM.Multiline = True
                    DD_KTR.Location = New System.Drawing.Point(DD_KTR.Location.X, DD_KTR_Y + 75)
                ElseIf iBSStr(GetItemID(drVORGABE, "tsm_F91")) = "5" Then
                    tsm_F91_5.Checked = True
                    TERM.Height = TERM.Height * 5
                    TERM.Multiline = True
                    DD_KTR.Location = New System.Drawing.Point(DD_KTR.Location.X, DD_KTR_Y + 100)
                Else
                    tsm_F91_1.Checked = True
                    TERM.Height = TERM.Height * 1
                    TERM.Multiline = False
                End If
            End If

            If iBSStr(GetItemID(drVORGABE, "tsm_RF_REB")) = "" Then
                tsm_RF_REB.Checked = False
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_RF_REB")) = "T" Then
                    tsm_RF_REB.Checked = True
                Else
                    tsm_RF_REB.Checked = False
                End If
            End If

            ' FNR and B_FNR take over the old positions of TERM and B_TERM. TERM and B_TERM then
            ' move 40 pixels right and become 40 pixels narrower, so their right edges stay where
            ' they were. The copies must happen in this order, because each new position is read
            ' from a control before that control is moved.
            If tsm_RF_REB.Checked = True Then
                FNR.Visible = True
                B_FNR.Visible = True
                B_FNR.Location = New System.Drawing.Point(B_TERM.Location.X, B_TERM.Location.Y)
                FNR.Location = New System.Drawing.Point(TERM.Location.X, TERM.Location.Y)
                B_TERM.Location = New System.Drawing.Point(B_FNR.Location.X + 40, B_FNR.Location.Y)
                TERM.Location = New System.Drawing.Point(FNR.Location.X + 40, FNR.Location.Y)
                TERM.Width = TERM.Width - 40
                B_TERM.Width = B_TERM.Width - 40
                CB_FH.Checked = True

                ' KZ and B_KZ take the places of KOM_9 and B_KOM_9. KOM_9 and B_KOM_9 then sit 40
                ' pixels to the right, and FAKTOR with its label also shifts 40 pixels right.
                B_KZ.Location = New System.Drawing.Point(B_KOM_9.Location.X, B_KOM_9.Location.Y)
                KZ.Location = New System.Drawing.Point(KOM_9.Location.X, KOM_9.Location.Y)
                B_KOM_9.Location = New System.Drawing.Point(B_KZ.Location.X + 40, B_KZ.Location.Y)
                KOM_9.Location = New System.Drawing.Point(KZ.Location.X + 40, KZ.Location.Y)


                B_FAKTOR.Location = New System.Drawing.Point(B_FAKTOR.Location.X + 40, B_FAKTOR.Location.Y)
                FAKTOR.Location = New System.Drawing.Point(FAKTOR.Location.X + 40, FAKTOR.Location.Y)
            Else
                ' Without RF_REB the formula-number item is disabled. If tsm_AUFMIT was "N", the
                ' item was checked earlier and stays checked while disabled.
                tsm_FORMELNUMMER.Enabled = False
            End If

            ' The cost-centre controls are visible only for "T". tss_KTR is hidden in the other
            ' branches but is not changed in the "T" branch.
            If iBSStr(GetItemID(drVORGABE, "tsm_KTR")) = "" Then
                tsm_KTR.Checked = False
                DD_KTR.Visible = False
                TSDD_KTR.Visible = False
                tsb_KTR.Visible = False
                tss_KTR.Visible = False
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_KTR")) = "T" Then
                    tsm_KTR.Checked = True
                    DD_KTR.Visible = True
                    TSDD_KTR.Visible = True
                    tsb_KTR.Visible = True
                Else
                    tsm_KTR.Checked = False
                    DD_KTR.Visible = False
                    TSDD_KTR.Visible = False
                    tsb_KTR.Visible = False
                    tss_KTR.Visible = False
                End If
            End If

            ' tsm_1BLATT and tsm_GRAFIK both count as checked when their keys are missing.
            If iBSStr(GetItemID(drVORGABE, "tsm_1BLATT")) = "" Then
                tsm_1BLATT.Checked = True
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_1BLATT")) = "T" Then
                    tsm_1BLATT.Checked = True
                Else
                    tsm_1BLATT.Checked = False
                End If
            End If
            If iBSStr(GetItemID(drVORGABE, "tsm_GRAFIK")) = "" Then
                tsm_GRAFIK.Checked = True
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_GRAFIK")) = "T" Then
                    tsm_GRAFIK.Checked = True
                Else
                    tsm_GRAFIK.Checked = False
                End If
            End If


            ' This block runs after the RF_REB layout, so its result replaces the CB_FH value set
            ' there. A missing key checks CB_FH.
            If iBSStr(GetItemID(drVORGABE, "CB_FH")) = "" Then
                CB_FH.Checked = True
            Else
                If iBSStr(GetItemID(drVORGABE, "CB_FH")) = "T" Then
                    CB_FH.Checked = True
                Else
                    CB_FH.Checked = False
                End If
            End If

            ' tsm_TT counts as checked when the key is missing.
            If iBSStr(GetItemID(drVORGABE, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If
            If iBSStr(GetItemID(drVORGABE, "tsm_TON")) = "" Then
                tsm_TON.Checked = False
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_TON")) = "T" Then
                    tsm_TON.Checked = True
                Else
                    tsm_TON.Checked = False
                End If
            End If
            If iBSStr(GetItemID(drVORGABE, "tsm_EXPORT_AUTO")) = "" Then
                tsm_EXPORT_AUTO.Checked = False
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_EXPORT_AUTO")) = "T" Then
                    tsm_EXPORT_AUTO.Checked = True
                Else
                    tsm_EXPORT_AUTO.Checked = False
                End If
            End If
            ' A missing key checks the 15 option and leaves the 30 option unchecked.
            If iBSStr(GetItemID(drVORGABE, "tsm_EXPORT_AUTO_15")) = "" Then
                tsm_EXPORT_AUTO_15.Checked = True
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_EXPORT_AUTO_15")) = "T" Then
                    tsm_EXPORT_AUTO_15.Checked = True
                Else
                    tsm_EXPORT_AUTO_15.Checked = False
                End If
            End If
            If iBSStr(GetItemID(drVORGABE, "tsm_EXPORT_AUTO_30")) = "" Then
                tsm_EXPORT_AUTO_30.Checked = False
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_EXPORT_AUTO_30")) = "T" Then
                    tsm_EXPORT_AUTO_30.Checked = True
                Else
                    tsm_EXPORT_AUTO_30.Checked = False
                End If
            End If

            ' When both export intervals are checked, the 15 option is kept and the 30 option is
            ' cleared, so at most one remains checked.
            If tsm_EXPORT_AUTO_15.Checked Then
                tsm_EXPORT_AUTO_30.Checked = False
            ElseIf tsm_EXPORT_AUTO_30.Checked Then
                tsm_EXPORT_AUTO_15.Checked = False
            End If

            If iBSStr(GetItemID(drVORGABE, "tsm_ANZ_LT")) = "" Then
                tsm_ANZ_LT.Checked = False
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_ANZ_LT")) = "T" Then
                    tsm_ANZ_LT.Checked = True
                Else
                    tsm_ANZ_LT.Checked = False
                End If
            End If

            ' tsm_DD_KOM counts as checked when the key is missing.
            If iBSStr(GetItemID(drVORGABE, "tsm_DD_KOM")) = "" Then
                tsm_DD_KOM.Checked = True
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_DD_KOM")) = "T" Then
                    tsm_DD_KOM.Checked = True
                Else
                    tsm_DD_KOM.Checked = False
                End If
            End If


            ' "Standard" and any unrecognised colour name leave tscb_POLI's text and colour
            ' unchanged. Each listed name sets both the text and a matching background colour, for
            ' example "Gelb" sets Color.Yellow.
            If iBSStr(GetItemID(drVORGABE, "POLI_Farbe")).Trim = "Standard" Then
            ElseIf iBSStr(GetItemID(drVORGABE, "POLI_Farbe")).Trim = "Gelb" Then
                tscb_POLI.Text = "Gelb"
                tscb_POLI.BackColor = Color.Yellow
            ElseIf iBSStr(GetItemID(drVORGABE, "POLI_Farbe")).Trim = "Grün" Then
                tscb_POLI.Text = "Grün"
                tscb_POLI.BackColor = Color.LightGreen
            ElseIf iBSStr(GetItemID(drVORGABE, "POLI_Farbe")).Trim = "Rot" Then
                tscb_POLI.Text = "Rot"
                tscb_POLI.BackColor = Color.Red
            ElseIf iBSStr(GetItemID(drVORGABE, "POLI_Farbe")).Trim = "Blau" Then
                tscb_POLI.Text = "Blau"
                tscb_POLI.BackColor = Color.LightBlue
            ElseIf iBSStr(GetItemID(drVORGABE, "POLI_Farbe")).Trim = "Dunkelrot" Then
                tscb_POLI.Text = "Dunkelrot"
                tscb_POLI.BackColor = Color.Firebrick
            ElseIf iBSStr(GetItemID(drVORGABE, "POLI_Farbe")).Trim = "Beige" Then
                tscb_POLI.Text = "Beige"
                tscb_POLI.BackColor = Color.PeachPuff
            End If

            ' Any row height below 25, including a missing key that reads as 0, is raised to 25.
            MEANZ_ZH = iBSInt(GetItemID(drVORGABE, "MEANZ_ZH"))
            If MEANZ_ZH < 25 Then
                MEANZ_ZH = 25
            End If

            ' A blank value falls back to "E".
            MEANZ_ME = iBSStr(GetItemID(drVORGABE, "MEANZ_ME"))
            If iBSStr(MEANZ_ME).Trim = "" Then
                MEANZ_ME = "E"
            End If
            ' tsm_ZMA_TEXT counts as checked when the key is missing.
            If iBSStr(GetItemID(drVORGABE, "tsm_ZMA_TEXT")) = "" Then
                tsm_ZMA_TEXT.Checked = True
            Else
                If iBSStr(GetItemID(drVORGABE, "tsm_ZMA_TEXT")) = "T" Then
                    tsm_ZMA_TEXT.Checked = True
                Else
                    tsm_ZMA_TEXT.Checked = False
                End If
            End If
            ' For each splitter, a stored value of 0 uses that splitter's default. If assigning
            ' SplitterDistance throws, for example because the value lies outside the range the
            ' SplitContainer allows at its current size, the Catch assigns the default instead. If
            ' the default also throws, the outer Catch ends the method.
            Dim I As Integer = 0
            Try
                I = iBSInt(GetItemID(drVORGABE, "SPLITTER_VER"))
                If I = 0 Then I = 400
                SPLITTER_VER.SplitterDistance = I
            Catch ex As Exception
                SPLITTER_VER.SplitterDistance = 400
            End Try


            Try
                I = iBSInt(GetItemID(drVORGABE, "SPLITTER_HL2"))
                If I = 0 Then I = 600
                SPLITTER_HL2.SplitterDistance = I
            Catch ex As Exception
                SPLITTER_HL2.SplitterDistance = 600
            End Try
            Try
                I = iBSInt(GetItemID(drVORGABE, "SPLITTER_HL3"))
                If I = 0 Then I = 80
                SPLITTER_HL3.SplitterDistance = I
            Catch ex As Exception
                SPLITTER_HL3.SplitterDistance = 80
            End Try
            Try
                I = iBSInt(GetItemID(drVORGABE, "SPLITTER_VRE"))
                If I = 0 Then
                    I = 1100
                End If
                SPLITTER_VRE.SplitterDistance = I
            Catch ex As Exception
                SPLITTER_VRE.SplitterDistance = 1100
            End Try
            Try
                I = iBSInt(GetItemID(drVORGABE, "SPLITTER_HMI"))
                If I = 0 Then
                    I = 600
                End If
                SPLITTER_HMI.SplitterDistance = I
            Catch ex As Exception
                SPLITTER_HMI.SplitterDistance = 600
            End Try

            Try
                I = iBSInt(GetItemID(drVORGABE, "SPLITTER_HRE"))
                If I = 0 Then I = 400
                SPLITTER_HRE.SplitterDistance = I
            Catch ex As Exception
                SPLITTER_HRE.SplitterDistance = 400
            End Try
            ' SPLITTER_HL4 defaults to 200 and is assigned outside its Try. An out-of-range stored
            ' value therefore reaches the outer Catch and ends the method, skipping the border
            ' styles and the colour block below.
            Try
                I = iBSInt(GetItemID(drVORGABE, "SPLITTER_HL4"))
                If I = 0 Then I = 200
            Catch ex As Exception
                I = 200
            End Try
            SPLITTER_HL4.SplitterDistance = I
            ' The border styles are set only when all the settings above were applied without an
            ' exception.
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HL2.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HL3.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_VRE.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HMI.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HRE.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HL4.BorderStyle = BorderStyle.FixedSingle
        Catch ex As Exception
            ' Any exception above ends the method here. The colour assignments that follow are
            ' then skipped, and the settings already applied stay in effect.
            Exit Sub
        Finally

        End Try

        ' The colours come from class-level FARBE_* fields rather than from the settings string.
        ' EP_FAK receives only a foreground colour.
        A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = FARBE_PRO_H

        ANZ_OZ.ForeColor = FARBE_HIL_V
        ANZ_OZ.BackColor = FARBE_HIL_H

        H_ST5.Appearance.ForeColor = FARBE_ANZ_V
        H_ST5.Appearance.BackColor = FARBE_ANZ_H
        H_ST4.Appearance.ForeColor = FARBE_ANZ_V
        H_ST4.Appearance.BackColor = FARBE_ANZ_H
        H_ST3.Appearance.ForeColor = FARBE_ANZ_V
        H_ST3.Appearance.BackColor = FARBE_ANZ_H
        H_ST2.Appearance.ForeColor = FARBE_ANZ_V
        H_ST2.Appearance.BackColor = FARBE_ANZ_H
        H_ST1.Appearance.ForeColor = FARBE_ANZ_V
        H_ST1.Appearance.BackColor = FARBE_ANZ_H
        H_POS.Appearance.ForeColor = FARBE_ANZ_V
        H_POS.Appearance.BackColor = FARBE_ANZ_H
        H_IND.Appearance.ForeColor = FARBE_ANZ_V
        H_IND.Appearance.BackColor = FARBE_ANZ_H
        H_ME.Appearance.ForeColor = FARBE_ANZ_V
        H_ME.Appearance.BackColor = FARBE_ANZ_H
        LV_MENGE.Appearance.ForeColor = FARBE_ANZ_V
        LV_MENGE.Appearance.BackColor = FARBE_ANZ_H
        BL_MENGE.Appearance.ForeColor = FARBE_ANZ_V
        BL_MENGE.Appearance.BackColor = FARBE_ANZ_H
        GS_MENGE.Appearance.ForeColor = FARBE_ANZ_V
        GS_MENGE.Appearance.BackColor = FARBE_ANZ_H
        EP_FAK.Appearance.ForeColor = FARBE_ANZ_V
        TP.Appearance.ForeColor = FARBE_ANZ_V
        TP.Appearance.BackColor = FARBE_ANZ_H
        GP.Appearance.ForeColor = FARBE_ANZ_V
        GP.Appearance.BackColor = FARBE_ANZ_H

        ' BLATT always gets a LightGreen background, independent of the FARBE_* fields.
        BLATT.ForeColor = FARBE_AKT_V
        BLATT.Appearance.BackColor = Color.LightGreen
        KZ.Appearance.ForeColor = FARBE_ANZ_V
        KZ.Appearance.BackColor = FARBE_ANZ_H

        KOM_9.Appearance.ForeColor = FARBE_ANZ_V
        KOM_9.Appearance.BackColor = FARBE_ANZ_H

        FAKTOR.Appearance.ForeColor = FARBE_ANZ_V
        FAKTOR.Appearance.BackColor = FARBE_ANZ_H

        TERM.Appearance.ForeColor = FARBE_ANZ_V
        TERM.Appearance.BackColor = FARBE_ANZ_H

        ADRESSE.Appearance.ForeColor = FARBE_WIF_V
        ADRESSE.Appearance.BackColor = FARBE_WIF_H


        ' F7 and F8 each take their own colour pair from dedicated fields.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
    End Sub

#End Region
End Class
