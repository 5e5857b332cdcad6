' Restores this form's screen state at start-up from per-user settings, then loads the user's
' catalog data and applies fixed colours. First it gives each layout control the same company,
' program, user and connection data. Next it reads the KAVOR row for this form and user, creating
' and saving a row of defaults if none exists, and sets window bounds, menu checks, splitter sizes
' and mode fields from it. It then reads the KAVOR row of KABEK218 for the ten project slots in
' PROREF, the KAUSER row for the catalog number, and the KASKAT row for the UK_ values. Each
' database step reports a failure through Fehlermeldung and leaves the method, so a later step
' runs only when every earlier step succeeded. The method ends with L_HOLE_PA, the PART binding
' and the control colours.
Imports System.Data.SqlClient
Imports System.Math
Imports SWF = System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Layout"

    ''' <summary>
    ''' Sets up layout controls and loads per-user settings in a fixed order: control setup, own
    ''' KAVOR settings, KABEK218 project slots, KAUSER catalog number, KASKAT catalog row, then
    ''' L_HOLE_PA and colours. The statements share cmdDB, daKAVOR and dtKAVOR and run strictly one
    ''' after another. The first block sets many form fields, such as ozanz_zh, TLVorgabe,
    ''' ErfassungsArt, LEPO and stamm_anz, that other methods of the form read later.
    ''' </summary>
    Private Sub L_HOLE_VG()
        ' Every control in this list gets the same six values. Me.Name as iBSProgramm and the
        ' layout name "STANDARD" tie the stored layouts to this form, this user and this company.
        TLANZ.iBSFirma = AppVar.FIRMA ' Get Firma
        TLANZ.iBSProgramm = Me.Name ' Get Form
        TLANZ.iBSBenutzer = AppVar.BENUTZER
        TLANZ.iBSLayoutName = "STANDARD"
        TLANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        TLANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        ' Only TLANZ, MAANZ, LOANZ and GEANZ are hidden after setup; SUANZ and the controls after
        ' it keep their current visibility.
        TLANZ.Hide()
        MAANZ.iBSFirma = AppVar.FIRMA ' Get Firma
        MAANZ.iBSProgramm = Me.Name ' Get Form
        MAANZ.iBSBenutzer = AppVar.BENUTZER
        MAANZ.iBSLayoutName = "STANDARD"
        MAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        MAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        MAANZ.Hide()
        LOANZ.iBSFirma = AppVar.FIRMA ' Get Firma
        LOANZ.iBSProgramm = Me.Name ' Get Form
        LOANZ.iBSBenutzer = AppVar.BENUTZER
        LOANZ.iBSLayoutName = "STANDARD"
        LOANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        LOANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        LOANZ.Hide()
        GEANZ.iBSFirma = AppVar.FIRMA ' Get Firma
        GEANZ.iBSProgramm = Me.Name ' Get Form
        GEANZ.iBSBenutzer = AppVar.BENUTZER
        GEANZ.iBSLayoutName = "STANDARD"
        GEANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        GEANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        GEANZ.Hide()
        SUANZ.iBSFirma = AppVar.FIRMA ' Get Firma
        SUANZ.iBSProgramm = Me.Name ' Get Form
        SUANZ.iBSBenutzer = AppVar.BENUTZER
        SUANZ.iBSLayoutName = "STANDARD"
        SUANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        SUANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        ' From here on the controls are configured but not hidden.
        TLEIN.iBSFirma = AppVar.FIRMA ' Get Firma
        TLEIN.iBSProgramm = Me.Name ' Get Form
        TLEIN.iBSBenutzer = AppVar.BENUTZER
        TLEIN.iBSLayoutName = "STANDARD"
        TLEIN.iBSConnectionString = AppVar.cnnStrgDBIBS
        TLEIN.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        TLEKT.iBSFirma = AppVar.FIRMA ' Get Firma
        TLEKT.iBSProgramm = Me.Name ' Get Form
        TLEKT.iBSBenutzer = AppVar.BENUTZER
        TLEKT.iBSLayoutName = "STANDARD"
        TLEKT.iBSConnectionString = AppVar.cnnStrgDBIBS
        TLEKT.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        EKTTL.iBSFirma = AppVar.FIRMA ' Get Firma
        EKTTL.iBSProgramm = Me.Name ' Get Form
        EKTTL.iBSBenutzer = AppVar.BENUTZER
        EKTTL.iBSLayoutName = "STANDARD"
        EKTTL.iBSConnectionString = AppVar.cnnStrgDBIBS
        EKTTL.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        DRANZ.iBSFirma = AppVar.FIRMA ' Get Firma
        DRANZ.iBSProgramm = Me.Name ' Get Form
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        PVANZ.iBSFirma = AppVar.FIRMA ' Get Firma
        PVANZ.iBSProgramm = Me.Name ' Get Form
        PVANZ.iBSBenutzer = AppVar.BENUTZER
        PVANZ.iBSLayoutName = "STANDARD"
        PVANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PVANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        OZANZ.iBSFirma = AppVar.FIRMA ' Get Firma
        OZANZ.iBSProgramm = Me.Name ' Get Form
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        FIANZ.iBSFirma = AppVar.FIRMA ' Get Firma
        FIANZ.iBSProgramm = Me.Name ' Get Form
        FIANZ.iBSBenutzer = AppVar.BENUTZER
        FIANZ.iBSLayoutName = "STANDARD"
        FIANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        FIANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ' cmdDB is declared before the Try so that the Catch can dispose it. On success it is
        ' reused by the second KAVOR block below, and that block's Finally disposes it.
        Dim cmdDB As New Odbc.OdbcCommand

        cmdDB.Parameters.Clear()

        Try
            ' The command uses the shared connection cnnPGMKAIBS. The adapter's Fill opens a
            ' closed connection and closes it again afterwards.
            cmdDB.Connection = cnnPGMKAIBS

            ' ODBC binds "?" markers by position, not by name, so the two Parameters.Add calls
            ' below must stay in the same order as the markers: PROGRAMM first, then BENUTZER.
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdDB.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdDB
            ' Clearing dtKAVOR drops rows from any earlier fill, so Rows(0) below can only come
            ' from this query.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives the insert, update and delete commands from the
            ' SelectCommand just set. daKAVOR.Update needs the insert command to save a newly
            ' built default row. The True argument makes the parameters take their names from the
            ' columns.
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            ' drvor holds all of this form's settings for the user as one string. PutItemID stores
            ' a value under a key in that string, and GetItemID reads it back by key. Every
            ' settings block below treats an empty result as a case of its own.
            Dim drvor As String = ""

            ' No row exists on this user's first start with this form. Defaults are built, saved
            ' at once and then read back like stored values further down.
            If dtKAVOR.Rows.Count = 0 Then
                Dim neu As DataRow
                neu = dtKAVOR.NewRow

                'Vorgabewerte >>>
                Call UFModule.PutItemID(drvor, "tsm_STUSU", "F")
                ' The three values 240 become the form background Color.FromArgb(255, 240, 240,
                ' 240) further down.
                Call UFModule.PutItemID(drvor, "TK215_HR", "240")
                Call UFModule.PutItemID(drvor, "TK215_HG", "240")
                Call UFModule.PutItemID(drvor, "TK215_HB", "240")
                ' New users get tsm_TT checked, TSM_SA shown and MERKER_MAX "T", so the first
                ' start opens maximized.
                Call UFModule.PutItemID(drvor, "tsm_TT", "T")
                Call UFModule.PutItemID(drvor, "EKT", "F")
                Call UFModule.PutItemID(drvor, "EKT_Q", "F")
                Call UFModule.PutItemID(drvor, "FONT", "Font 10")
                Call UFModule.PutItemID(drvor, "REF", "F")
                Call UFModule.PutItemID(drvor, "TEX", "F")
                Call UFModule.PutItemID(drvor, "TSM_SA", "T")
                Call UFModule.PutItemID(drvor, "MIT_NR", "F")
                Call UFModule.PutItemID(drvor, "MIT_PR", "F")
                Call UFModule.PutItemID(drvor, "AUF_MIT", "BEZ")
                Call UFModule.PutItemID(drvor, "LEPO", "")
                Call UFModule.PutItemID(drvor, "F8", "F")
                Call UFModule.PutItemID(drvor, "MIMA_STAMM", "F")
                Call UFModule.PutItemID(drvor, "STAMM_ANZ", "M")
                Call UFModule.PutItemID(drvor, "UMPR_ANZ", "T")
                ' X_POS, Y_POS, ME_X and ME_Y are stored but are only used once MERKER_MAX holds a
                ' value other than "T" or empty.
                Call UFModule.PutItemID(drvor, "X_POS", "0")
                Call UFModule.PutItemID(drvor, "Y_POS", "0")
                Call UFModule.PutItemID(drvor, "ME_X", "1280")
                Call UFModule.PutItemID(drvor, "ME_Y", "1024")
                Call UFModule.PutItemID(drvor, "MERKER_MAX", "T")
                ' These six splitter defaults match the fallbacks used further down when a stored
                ' splitter value is 0: 912, 420, 475, 210, 480 and 450.
                Call UFModule.PutItemID(drvor, "SPLITTER_EKT", "450")
                Call UFModule.PutItemID(drvor, "SPLITTER_HLI", "420")
                Call UFModule.PutItemID(drvor, "SPLITTER_VER", "912")
                Call UFModule.PutItemID(drvor, "SPLITTER_VLI", "475")
                Call UFModule.PutItemID(drvor, "SPLITTER_VL2", "210")
                Call UFModule.PutItemID(drvor, "SPLITTER_HRE", "480")

                'Vorgabewerte <<<

                neu.Item("DRVOR") = drvor
                ' PROGRAMM and BENUTZER get the same values the SELECT filtered on, so the next
                ' start finds this row instead of creating another.
                neu.Item("PROGRAMM") = Me.Name
                neu.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(neu)

                ' Update sends the new row through the generated InsertCommand immediately. A
                ' database error here lands in the outer Catch and ends the method.
                daKAVOR.Update(dtKAVOR)
            Else
                ' Only the first matching row is used. If DRVOR is DBNull, CStr throws
                ' InvalidCastException, and the Catch ends the method.
                drvor = CStr(dtKAVOR.Rows(0)("DRVOR"))
            End If

            If iBSStr(UFModule.GetItemID(drvor, "MERKER_MAX")) = "T" Then
                Call UFModule.PutItemID(drvor, "MERKER_MAX", "T")
            End If

            If iBSStr(UFModule.GetItemID(drvor, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                ' These are fallbacks for when ME_X or ME_Y cannot be read or are too small.
                Dim X_maxi As Integer = 1280
                Dim Y_maxi As Integer = 1024
                Try
                    ' Maximum berechnen
                    X_maxi = iBSInt(UFModule.GetItemID(drvor, "ME_X"))
                    Y_maxi = iBSInt(UFModule.GetItemID(drvor, "ME_Y"))
                    If X_maxi < 200 Then X_maxi = 1280
                    If Y_maxi < 200 Then Y_maxi = 1024
                Catch ex As Exception
                    X_maxi = 1280
                    Y_maxi = 1024
                End Try

                ' x_pos and y_pos are form fields, and the screen check below reads them. When the
                ' window is maximized they are not assigned here, so the check sees whatever
                ' values they held before.
                x_pos = iBSInt(UFModule.GetItemID(drvor, "X_POS"))
                y_pos = iBSInt(UFModule.GetItemID(drvor, "Y_POS"))
                Me.SetDesktopBounds(x_pos, y_pos, X_maxi, Y_maxi)

            End If

            ' This runs after the Else branch above, so an empty MERKER_MAX sets the bounds and
            ' then maximizes.
            If iBSStr(UFModule.GetItemID(drvor, "MERKER_MAX")) = "" Then
                Me.WindowState = FormWindowState.Maximized
            End If

            'Überprüfung, ob die Maske noch auf dem sichtbaren Bildschirm ist
            Dim Screens As Screen()
            Dim x_breite As Integer
            Dim y_breite As Integer

            ' AllScreens returns every monitor, and each one is compared below.
            Screens = Screen.AllScreens

            ' SmallErgebnis stays True as soon as one screen's right edge is not left of x_pos and
            ' its bottom edge is not above y_pos. Each screen is compared by its desktop position.
            ' It is False only when no screen fits.
            Dim SmallErgebnis As Boolean = False
            Dim Drueberlauf As String = ""
            ' Only the right and bottom edges are compared, so a negative x_pos or y_pos always
            ' passes. For example, with two 1920-pixel screens side by side, the right edges are
            ' 1920 and 3840: x_pos 2500 passes on the second screen, while x_pos 4000 fits none.
            For Each S As Screen In Screens
                Drueberlauf = Drueberlauf & S.DeviceName
                x_breite = S.Bounds.Right
                y_breite = S.Bounds.Bottom
                If x_pos <= x_breite AndAlso y_pos <= y_breite Then
                    SmallErgebnis = True
                    Exit For
                End If

            Next

            ' When no screen contains the stored position, tsm_NORM's Click is raised in code.
            ' StartMerker is False only while that click runs and is set back to True afterwards,
            ' so a handler reading it during this call sees False.
            If SmallErgebnis = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' The status text and Refresh repaint the form before the remaining settings and
            ' database reads run.
            Me.iBS_SetStatusText("Start aktiv...")
            Me.Refresh()

            ' This is the pattern for most flags below: "T" checks the item, while an empty or any
            ' other value leaves it unchecked.
            If iBSStr(UFModule.GetItemID(drvor, "tsb_UM")) = "" Then
                tsb_UM.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsb_UM")) = "T" Then
                    tsb_UM.Checked = True
                Else
                    tsb_UM.Checked = False
                End If
            End If

            If iBSStr(UFModule.GetItemID(drvor, "tsm_POSUCH_PA")) = "" Then
                tsm_POSUCH_PA.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_POSUCH_PA")) = "T" Then
                    tsm_POSUCH_PA.Checked = True
                Else
                    tsm_POSUCH_PA.Checked = False
                End If
            End If

            ' "25" and empty both select 25 rows, "50" selects 50, and "VAR" checks its own item
            ' but still uses 25. Any unknown value also falls back to 25. ozanz_zh is assigned
            ' again from OZANZ_ZH further down, so the value chosen here lasts only until then.
            If iBSStr(UFModule.GetItemID(drvor, "tsm_POLI_ZH")) = "" Then
                tsm_POLI_25.Checked = True
                ozanz_zh = 25
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_POLI_ZH")) = "25" Then
                    tsm_POLI_25.Checked = True
                    ozanz_zh = 25
                Else
                    If iBSStr(UFModule.GetItemID(drvor, "tsm_POLI_ZH")) = "50" Then
                        tsm_POLI_50.Checked = True
                        ozanz_zh = 50
                    Else
                        If iBSStr(UFModule.GetItemID(drvor, "tsm_POLI_ZH")) = "VAR" Then
                            tsm_POLI_VAR.Checked = True
                            ozanz_zh = 25
                        Else
                            tsm_POLI_25.Checked = True
                            ozanz_zh = 25
                        End If
                    End If
                End If
            End If

            ' Besides checking the item, "T" also calls L_SCHRIST at once, during start-up.
            If iBSStr(UFModule.GetItemID(drvor, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    Call L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            ' The first matching colour name checks its menu item. Empty selects MintCream, and
            ' any unknown name selects Standard. Only the Checked state is set in this method.
            If iBSStr(UFModule.GetItemID(drvor, "tsm_EIN")) = "" Then
                tsm_EIN_MintCream.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_EIN")) = "Honeydew" Then
                    tsm_EIN_Honeydew.Checked = True
                Else
                    If iBSStr(UFModule.GetItemID(drvor, "tsm_EIN")) = "LightBlue" Then
                        tsm_EIN_LightBlue.Checked = True
                    Else
                        If iBSStr(UFModule.GetItemID(drvor, "tsm_EIN")) = "LightGray" Then
                            tsm_EIN_LightGray.Checked = True
                        Else
                            If iBSStr(UFModule.GetItemID(drvor, "tsm_EIN")) = "LightGreen" Then
                                tsm_EIN_LightGreen.Checked = True
                            Else
                                If iBSStr(UFModule.GetItemID(drvor, "tsm_EIN")) = "LightYellow" Then
                                    tsm_EIN_LightYellow.Checked = True
                                Else
                                    If iBSStr(UFModule.GetItemID(drvor, "tsm_EIN")) = "Pink" Then
                                        tsm_EIN_Pink.Checked = True
                                    Else
                                        If iBSStr(UFModule.GetItemID(drvor, "tsm_EIN")) = "WhiteSmoke" Then
                                            tsm_EIN_WhiteSmoke.Checked = True
                                        Else
                                            If iBSStr(UFModule.GetItemID(drvor, "tsm_EIN")) = "LavenderBlush" Then
                                                tsm_EIN_LavenderBlush.Checked = True
                                            Else
                                                If iBSStr(UFModule.GetItemID(drvor, "tsm_EIN")) = "MintCream" Then
                                                    tsm_EIN_MintCream.Checked = True
                                                Else
                                                    If iBSStr(UFModule.GetItemID(drvor, "tsm_EIN")) = "Violet" Then
                                                        tsm_EIN_Violet.Checked = True
                                                    Else
                                                        If iBSStr(UFModule.GetItemID(drvor, "tsm_EIN")) = "Wheat" Then
                                                            tsm_EIN_Wheat.Checked = True
                                                        Else
                                                            If iBSStr(UFModule.GetItemID(drvor, "tsm_EIN")) = "Standard" Then
                                                                tsm_EIN_Standard.Checked = True
                                                            Else
                                                                tsm_EIN_Standard.Checked = True

                                                            End If

                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' The same colour names are used here. Empty selects WhiteSmoke, and an unknown name
            ' selects Standard.
            If iBSStr(UFModule.GetItemID(drvor, "tsm_RWE")) = "" Then
                tsm_RWE_WhiteSmoke.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_RWE")) = "Honeydew" Then
                    tsm_RWE_Honeydew.Checked = True
                Else
                    If iBSStr(UFModule.GetItemID(drvor, "tsm_RWE")) = "LightBlue" Then
                        tsm_RWE_LightBlue.Checked = True
                    Else
                        If iBSStr(UFModule.GetItemID(drvor, "tsm_RWE")) = "LightGray" Then
                            tsm_RWE_LightGray.Checked = True
                        Else
                            If iBSStr(UFModule.GetItemID(drvor, "tsm_RWE")) = "LightGreen" Then
                                tsm_RWE_LightGreen.Checked = True
                            Else
                                If iBSStr(UFModule.GetItemID(drvor, "tsm_RWE")) = "LightYellow" Then
                                    tsm_RWE_LightYellow.Checked = True
                                Else
                                    If iBSStr(UFModule.GetItemID(drvor, "tsm_RWE")) = "Pink" Then
                                        tsm_RWE_Pink.Checked = True
                                    Else
                                        If iBSStr(UFModule.GetItemID(drvor, "tsm_RWE")) = "WhiteSmoke" Then
                                            tsm_RWE_WhiteSmoke.Checked = True
                                        Else
                                            If iBSStr(UFModule.GetItemID(drvor, "tsm_RWE")) = "LavenderBlush" Then
                                                tsm_RWE_LavenderBlush.Checked = True
                                            Else
                                                If iBSStr(UFModule.GetItemID(drvor, "tsm_RWE")) = "MintCream" Then
                                                    tsm_RWE_MintCream.Checked = True
                                                Else
                                                    If iBSStr(UFModule.GetItemID(drvor, "tsm_RWE")) = "Violet" Then
                                                        tsm_RWE_Violet.Checked = True
                                                    Else
                                                        If iBSStr(UFModule.GetItemID(drvor, "tsm_RWE")) = "Wheat" Then
                                                            tsm_RWE_Wheat.Checked = True
                                                        Else
                                                            If iBSStr(UFModule.GetItemID(drvor, "tsm_RWE")) = "Standard" Then
                                                                tsm_RWE_Standard.Checked = True
                                                            Else
                                                                tsm_RWE_Standard.Checked = True

                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' The same colour names are used here. Empty selects LightYellow, and an unknown name
            ' selects Standard.
            If iBSStr(UFModule.GetItemID(drvor, "tsm_ERG")) = "" Then
                tsm_ERG_LightYellow.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_ERG")) = "Honeydew" Then
                    tsm_ERG_Honeydew.Checked = True
                Else
                    If iBSStr(UFModule.GetItemID(drvor, "tsm_ERG")) = "LightBlue" Then
                        tsm_ERG_LightBlue.Checked = True
                    Else
                        If iBSStr(UFModule.GetItemID(drvor, "tsm_ERG")) = "LightGray" Then
                            tsm_ERG_LightGray.Checked = True
                        Else
                            If iBSStr(UFModule.GetItemID(drvor, "tsm_ERG")) = "LightGreen" Then
                                tsm_ERG_LightGreen.Checked = True
                            Else
                                If iBSStr(UFModule.GetItemID(drvor, "tsm_ERG")) = "LightYellow" Then
                                    tsm_ERG_LightYellow.Checked = True
                                Else
                                    If iBSStr(UFModule.GetItemID(drvor, "tsm_ERG")) = "Pink" Then
                                        tsm_ERG_Pink.Checked = True
                                    Else
                                        If iBSStr(UFModule.GetItemID(drvor, "tsm_ERG")) = "WhiteSmoke" Then
                                            tsm_ERG_WhiteSmoke.Checked = True
                                        Else
                                            If iBSStr(UFModule.GetItemID(drvor, "tsm_ERG")) = "LavenderBlush" Then
                                                tsm_ERG_LavenderBlush.Checked = True
                                            Else
                                                If iBSStr(UFModule.GetItemID(drvor, "tsm_ERG")) = "MintCream" Then
                                                    tsm_ERG_MintCream.Checked = True
                                                Else
                                                    If iBSStr(UFModule.GetItemID(drvor, "tsm_ERG")) = "Violet" Then
                                                        tsm_ERG_Violet.Checked = True
                                                    Else
                                                        If iBSStr(UFModule.GetItemID(drvor, "tsm_ERG")) = "Wheat" Then
                                                            tsm_ERG_Wheat.Checked = True
                                                        Else
                                                            If iBSStr(UFModule.GetItemID(drvor, "tsm_ERG")) = "Standard" Then
                                                                tsm_ERG_Standard.Checked = True
                                                            Else
                                                                tsm_ERG_Standard.Checked = True

                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Trefferlisten-Tabelle
            tst_T1.Text = iBSStr(UFModule.GetItemID(drvor, "tst_T1"))
            ' Each of the ten tst_T fields gets its stored text and the shared header colour
            ' BAR_Global.HeaderFarbe. A missing key shows as an empty caption.
            tst_T1.BackColor = BAR_Global.HeaderFarbe
            tst_T2.Text = iBSStr(UFModule.GetItemID(drvor, "tst_T2"))
            tst_T2.BackColor = BAR_Global.HeaderFarbe
            tst_T3.Text = iBSStr(UFModule.GetItemID(drvor, "tst_T3"))
            tst_T3.BackColor = BAR_Global.HeaderFarbe
            tst_T4.Text = iBSStr(UFModule.GetItemID(drvor, "tst_T4"))
            tst_T4.BackColor = BAR_Global.HeaderFarbe
            tst_T5.Text = iBSStr(UFModule.GetItemID(drvor, "tst_T5"))
            tst_T5.BackColor = BAR_Global.HeaderFarbe
            tst_T6.Text = iBSStr(UFModule.GetItemID(drvor, "tst_T6"))
            tst_T6.BackColor = BAR_Global.HeaderFarbe
            tst_T7.Text = iBSStr(UFModule.GetItemID(drvor, "tst_T7"))
            tst_T7.BackColor = BAR_Global.HeaderFarbe
            tst_T8.Text = iBSStr(UFModule.GetItemID(drvor, "tst_T8"))
            tst_T8.BackColor = BAR_Global.HeaderFarbe
            tst_T9.Text = iBSStr(UFModule.GetItemID(drvor, "tst_T9"))
            tst_T9.BackColor = BAR_Global.HeaderFarbe
            tst_T0.Text = iBSStr(UFModule.GetItemID(drvor, "tst_T0"))
            tst_T0.BackColor = BAR_Global.HeaderFarbe

            ' The three FETT flags and tsm_TON follow the "T" or unchecked pattern.
            If iBSStr(UFModule.GetItemID(drvor, "tsm_EIN_FETT")) = "" Then
                tsm_EIN_FETT.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_EIN_FETT")) = "T" Then
                    tsm_EIN_FETT.Checked = True
                Else
                    tsm_EIN_FETT.Checked = False
                End If

            End If
            If iBSStr(UFModule.GetItemID(drvor, "tsm_RWE_FETT")) = "" Then
                tsm_RWE_FETT.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_RWE_FETT")) = "T" Then
                    tsm_RWE_FETT.Checked = True
                Else
                    tsm_RWE_FETT.Checked = False
                End If
            End If
            If iBSStr(UFModule.GetItemID(drvor, "tsm_ERG_FETT")) = "" Then
                tsm_ERG_FETT.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_ERG_FETT")) = "T" Then
                    tsm_ERG_FETT.Checked = True
                Else
                    tsm_ERG_FETT.Checked = False
                End If
            End If
            If iBSStr(UFModule.GetItemID(drvor, "tsm_TON")) = "" Then
                tsm_TON.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_TON")) = "T" Then
                    tsm_TON.Checked = True
                Else
                    tsm_TON.Checked = False
                End If

            End If

            ' The last OZ is restored only when the stored project matches the current PROJEKT_NR
            ' after trimming. Otherwise OZZuLetzt is not touched.
            If iBSStr(UFModule.GetItemID(drvor, "PRZuLetzt")).Trim = PROJEKT_NR Then
                OZZuLetzt = iBSStr(UFModule.GetItemID(drvor, "OZZuLetzt"))
            End If

            ' tsm_BATCH is checked only by "T".
            If iBSStr(UFModule.GetItemID(drvor, "tsm_BATCH")) = "" Then
                tsm_BATCH.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_BATCH")) = "T" Then
                    tsm_BATCH.Checked = True
                Else
                    tsm_BATCH.Checked = False
                End If
            End If
            ' tsb_EXPAND is the reverse of most flags: empty or "T" means Checked, and only
            ' another non-empty value unchecks it.
            If iBSStr(UFModule.GetItemID(drvor, "tsb_EXPAND")) = "" Then
                tsb_EXPAND.CheckState = CheckState.Checked
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsb_EXPAND")) = "T" Then
                    tsb_EXPAND.CheckState = CheckState.Checked
                Else
                    tsb_EXPAND.CheckState = CheckState.Unchecked
                End If
            End If

            ' With MIMA_STAMM "T", the back-arrow image is shown and the splitters get 1800 and
            ' 800. SPLITTER_VER and SPLITTER_HLI are both set again from stored values further
            ' down, so those two distances last only until then.
            If iBSStr(UFModule.GetItemID(drvor, "MIMA_STAMM")) = "T" Then
                mima_stamm = True
                tsb_MIMA.CheckState = CheckState.Checked
                tsb_MIMA.Image = My.Resources.back_16
                SPLITTER_VER.SplitterDistance = 1800
                SPLITTER_HLI.SplitterDistance = 800
            Else
                mima_stamm = False
                tsb_MIMA.Image = My.Resources.forwd_16
            End If

            ' A stored value of 0, including an unreadable one that iBSInt returns as 0, falls
            ' back to 240 for that channel alone.
            TK215_HR = iBSInt(UFModule.GetItemID(drvor, "TK215_HR"))
            If TK215_HR = 0 Then TK215_HR = 240
            TK215_HG = iBSInt(UFModule.GetItemID(drvor, "TK215_HG"))
            If TK215_HG = 0 Then TK215_HG = 240
            TK215_HB = iBSInt(UFModule.GetItemID(drvor, "TK215_HB"))
            If TK215_HB = 0 Then TK215_HB = 240
            ' Color.FromArgb throws when a component lies outside 0 to 255. That would land in the
            ' outer Catch and skip every setting after this line.
            Me.BackColor = Color.FromArgb(255, TK215_HR, TK215_HG, TK215_HB)

            ' This replaces the value chosen from tsm_POLI_ZH. The default row never writes
            ' OZANZ_ZH, so a new user gets 0 here, which then becomes 25.
            ozanz_zh = iBSInt(UFModule.GetItemID(drvor, "OZANZ_ZH"))
            If ozanz_zh = 0 Then
                ozanz_zh = 25
            End If

            ' A blank value, checked after trimming, gives TLVorgabe 99 without checking any menu
            ' item. The other values are compared untrimmed: "020", "040", "060" and "080" map to
            ' 20, 40, 60 and 80, "100" checks tsm_TL100 but also gives 99, and any other text
            ' gives 99 with no item checked.
            If iBSStr(UFModule.GetItemID(drvor, "TLVorgabe")).Trim = "" Then
                TLVorgabe = 99
            Else
                If iBSStr(UFModule.GetItemID(drvor, "TLVorgabe")) = "020" Then
                    tsm_TL020.Checked = True
                    TLVorgabe = 20
                Else
                    If iBSStr(UFModule.GetItemID(drvor, "TLVorgabe")) = "040" Then
                        tsm_TL040.Checked = True
                        TLVorgabe = 40
                    Else
                        If iBSStr(UFModule.GetItemID(drvor, "TLVorgabe")) = "060" Then
                            tsm_TL060.Checked = True
                            TLVorgabe = 60
                        Else
                            If iBSStr(UFModule.GetItemID(drvor, "TLVorgabe")) = "080" Then
                                tsm_TL080.Checked = True
                                TLVorgabe = 80
                            Else
                                If iBSStr(UFModule.GetItemID(drvor, "TLVorgabe")) = "100" Then
                                    tsm_TL100.Checked = True
                                    TLVorgabe = 99
                                Else
                                    TLVorgabe = 99
                                End If

                            End If
                        End If

                    End If
                End If
            End If

            ' tsm_PFTA is checked only by "T".
            If iBSStr(UFModule.GetItemID(drvor, "tsm_PFTA")) = "" Then
                tsm_PFTA.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_PFTA")) = "T" Then
                    tsm_PFTA.Checked = True
                Else
                    tsm_PFTA.Checked = False
                End If
            End If
            ' New rows store "F" here, so tsm_STUSU starts unchecked.
            If iBSStr(UFModule.GetItemID(drvor, "tsm_STUSU")) = "" Then
                tsm_STUSU.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_STUSU")) = "T" Then

                    tsm_STUSU.Checked = True
                Else
                    tsm_STUSU.Checked = False
                End If
            End If
            ' tsm_TLSUM is checked only by "T".
            If iBSStr(UFModule.GetItemID(drvor, "tsm_TLSUM")) = "" Then
                tsm_TLSUM.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_TLSUM")) = "T" Then
                    tsm_TLSUM.Checked = True

                Else
                    tsm_TLSUM.Checked = False

                End If
            End If
            ' Exactly one of tsm_TLSUM_B and tsm_TLSUM_N ends up checked: B for "T", N for empty
            ' or any other value.
            If iBSStr(UFModule.GetItemID(drvor, "tsm_TLSUM_B")) = "" Then
                tsm_TLSUM_B.Checked = False
                tsm_TLSUM_N.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_TLSUM_B")) = "T" Then
                    tsm_TLSUM_B.Checked = True
                    tsm_TLSUM_N.Checked = False
                Else
                    tsm_TLSUM_N.Checked = True
                    tsm_TLSUM_B.Checked = False

                End If
            End If

            ' tsm_TT is on by default: empty or "T" checks it, and only another non-empty value
            ' clears it.
            If iBSStr(UFModule.GetItemID(drvor, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False

                End If
            End If

            ' WieVorPosition is hidden whenever the flag is not "T". With "T", its visibility is
            ' left as it is.
            If iBSStr(UFModule.GetItemID(drvor, "tsm_WIEVOR")) = "" Then
                tsm_WIEVOR.Checked = False
                WieVorPosition.Visible = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_WIEVOR")) = "T" Then
                    tsm_WIEVOR.Checked = True
                Else
                    tsm_WIEVOR.Checked = False
                    WieVorPosition.Visible = False
                End If
            End If


            ' The value is trimmed and compared in order: ART, SNR, KA1 to KA9. Anything else,
            ' including empty and the default "BEZ", checks tsm_AUF_MIT_BEZ.
            Dim AUF_MIT As String = iBSStr(UFModule.GetItemID(drvor, "AUF_MIT")).Trim

            If AUF_MIT = "ART" Then
                tsm_AUF_MIT_ART.Checked = True

            Else

                If AUF_MIT = "SNR" Then
                    tsm_AUF_MIT_SNR.Checked = True
                Else
                    If AUF_MIT = "KA1" Then
                        tsm_AUF_MIT_KA1.Checked = True
                    Else
                        If AUF_MIT = "KA2" Then
                            tsm_AUF_MIT_KA2.Checked = True
                        Else
                            If AUF_MIT = "KA3" Then
                                tsm_AUF_MIT_KA3.Checked = True
                            Else
                                If AUF_MIT = "KA4" Then
                                    tsm_AUF_MIT_KA4.Checked = True
                                Else
                                    If AUF_MIT = "KA5" Then
                                        tsm_AUF_MIT_KA5.Checked = True
                                    Else
                                        If AUF_MIT = "KA6" Then
                                            tsm_AUF_MIT_KA6.Checked = True
                                        Else
                                            If AUF_MIT = "KA7" Then
                                                tsm_AUF_MIT_KA7.Checked = True
                                            Else
                                                If AUF_MIT = "KA8" Then
                                                    tsm_AUF_MIT_KA8.Checked = True
                                                Else
                                                    If AUF_MIT = "KA9" Then
                                                        tsm_AUF_MIT_KA9.Checked = True
                                                    Else
                                                        tsm_AUF_MIT_BEZ.Checked = True

                                                    End If

                                                End If
                                            End If
                                        End If

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' This flag is trimmed before comparison, so " T" also checks it, unlike the untrimmed
            ' flags above.
            If iBSStr(UFModule.GetItemID(drvor, "tsm_KEIHT")).Trim = "" Then
                tsm_KEIHT.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_KEIHT")).Trim = "T" Then
                    tsm_KEIHT.Checked = True
                Else
                    tsm_KEIHT.Checked = False
                End If

            End If

            ' tsm_ANZ_LT is checked only by "T".
            If iBSStr(UFModule.GetItemID(drvor, "tsm_ANZ_LT")) = "" Then
                tsm_ANZ_LT.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_ANZ_LT")) = "T" Then
                    tsm_ANZ_LT.Checked = True
                Else
                    tsm_ANZ_LT.Checked = False
                End If
            End If

            ' Each name sets the combo text and a matching background: Standard gives White, Gelb
            ' gives Yellow, Grün gives LightGreen, Rot gives Red, Blau gives LightBlue, Dunkelrot
            ' gives Firebrick and Beige gives PeachPuff. An empty or unknown value leaves
            ' tscb_POLI unchanged.
            If iBSStr(UFModule.GetItemID(drvor, "POLI_Farbe")).Trim = "Standard" Then
                tscb_POLI.Text = "Standard"
                tscb_POLI.BackColor = Color.White
            Else
                If iBSStr(UFModule.GetItemID(drvor, "POLI_Farbe")).Trim = "Gelb" Then
                    tscb_POLI.Text = "Gelb"
                    tscb_POLI.BackColor = Color.Yellow
                Else
                    If iBSStr(UFModule.GetItemID(drvor, "POLI_Farbe")).Trim = "Grün" Then
                        tscb_POLI.Text = "Grün"
                        tscb_POLI.BackColor = Color.LightGreen
                    Else
                        If iBSStr(UFModule.GetItemID(drvor, "POLI_Farbe")).Trim = "Rot" Then
                            tscb_POLI.Text = "Rot"
                            tscb_POLI.BackColor = Color.Red
                        Else
                            If iBSStr(UFModule.GetItemID(drvor, "POLI_Farbe")).Trim = "Blau" Then
                                tscb_POLI.Text = "Blau"
                                tscb_POLI.BackColor = Color.LightBlue
                            Else
                                If iBSStr(UFModule.GetItemID(drvor, "POLI_Farbe")).Trim = "Dunkelrot" Then
                                    tscb_POLI.Text = "Dunkelrot"
                                    tscb_POLI.BackColor = Color.Firebrick
                                Else
                                    If iBSStr(UFModule.GetItemID(drvor, "POLI_Farbe")).Trim = "Beige" Then
                                        tscb_POLI.Text = "Beige"
                                        tscb_POLI.BackColor = Color.PeachPuff
                                    End If

                                End If

                            End If
                        End If

                    End If
                End If

            End If

            ' splittergroesse is reused for all six splitters. A value of 0, or an exception while
            ' reading, gives that splitter's default; for example, SPLITTER_VER "0" becomes 912.
            Dim splittergroesse As Integer = 0
            Try
                splittergroesse = iBSInt(UFModule.GetItemID(drvor, "SPLITTER_VER"))
                If splittergroesse = 0 Then splittergroesse = 912
            Catch ex As Exception
                splittergroesse = 912
            End Try

            ' The assignment sits outside the inner Try. SplitContainer throws when the distance
            ' does not fit its current size and minimum panel sizes, and that exception reaches
            ' the outer Catch, skipping everything after it.
            SPLITTER_VER.SplitterDistance = splittergroesse
            Try
                splittergroesse = iBSInt(UFModule.GetItemID(drvor, "SPLITTER_HLI"))
                If splittergroesse = 0 Then splittergroesse = 420
            Catch ex As Exception
                splittergroesse = 420
            End Try
            SPLITTER_HLI.SplitterDistance = splittergroesse
            Try
                splittergroesse = iBSInt(UFModule.GetItemID(drvor, "SPLITTER_VLI"))
                If splittergroesse = 0 Then splittergroesse = 475
            Catch ex As Exception
                splittergroesse = 475
            End Try

            SPLITTER_VLI.SplitterDistance = splittergroesse
            ' RSplitter_VLI keeps the distance applied to SPLITTER_VLI in a field of its own.
            RSplitter_VLI = splittergroesse

            Try
                splittergroesse = iBSInt(UFModule.GetItemID(drvor, "SPLITTER_VL2"))
                If splittergroesse = 0 Then splittergroesse = 210
            Catch ex As Exception
                splittergroesse = 210
            End Try
            ' SPLITTER_VL2 follows the same pattern, with a fallback of 210.
            SPLITTER_VL2.SplitterDistance = splittergroesse

            Try
                splittergroesse = iBSInt(UFModule.GetItemID(drvor, "SPLITTER_HRE"))
                If splittergroesse = 0 Then splittergroesse = 480
            Catch ex As Exception
                splittergroesse = 480
            End Try
            ' SPLITTER_HRE follows the same pattern, with a fallback of 480.
            SPLITTER_HRE.SplitterDistance = splittergroesse

            Try
                splittergroesse = iBSInt(UFModule.GetItemID(drvor, "SPLITTER_EKT"))
                If splittergroesse = 0 Then splittergroesse = 450
            Catch ex As Exception
                splittergroesse = 450
            End Try

            SPLITTER_EKT.SplitterDistance = splittergroesse
            ' splitter_ekt_dis keeps the applied EKT distance in a field, just as RSplitter_VLI
            ' does for VLI.
            splitter_ekt_dis = splittergroesse

            ' All six splitters get a single-line border, whatever the stored settings are.
            SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HLI.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_VLI.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_VL2.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HRE.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_EKT.BorderStyle = BorderStyle.FixedSingle

            ' LEPO is taken as stored, untrimmed; a new row stores it empty.
            LEPO = iBSStr(UFModule.GetItemID(drvor, "LEPO"))
            ', während der Erfassung Teile-Auswahl einblenden
            If iBSStr(UFModule.GetItemID(drvor, "tsm_POLI")) = "" Then
                tsm_POLI.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "tsm_POLI")) = "T" Then
                    tsm_POLI.Checked = True
                Else
                    tsm_POLI.Checked = False
                End If
            End If

            'F8 - OK[OZ+]
            If iBSStr(UFModule.GetItemID(drvor, "F8")) = "T" Then
                ' "T" gives the caption "F8: OK [OZ+]". Empty or any other value gives "F8: OK".
                tsm_F8.Checked = True
                F8.Text = "F8: OK [OZ+]"
            Else
                tsm_F8.Checked = False
                F8.Text = "F8: OK"
            End If

            ' MIT_NR and MIT_PR check their items only for "T". New rows store "F" for both.
            If iBSStr(UFModule.GetItemID(drvor, "MIT_NR")) = "T" Then
                tsm_NR.Checked = True
            Else
                tsm_NR.Checked = False
            End If
            If iBSStr(UFModule.GetItemID(drvor, "MIT_PR")) = "T" Then
                tsm_PR.Checked = True
            Else
                tsm_PR.Checked = False
            End If

            ' "T" checks tsm_UMPR and hides UMPR. Otherwise UMPR's visibility is not touched.
            If iBSStr(UFModule.GetItemID(drvor, "UMPR_ANZ")) = "T" Then
                tsm_UMPR.Checked = True
                UMPR.Hide()

            Else
                tsm_UMPR.Checked = False
            End If

            ' ErfassungsArt becomes "E" only for "T" and "T" otherwise. tsb_EKT is checked in the
            ' "E" case but is not unchecked in the others.
            If iBSStr(UFModule.GetItemID(drvor, "EKT")) = "" Then
                tsm_EKT.Checked = False
                ErfassungsArt = "T"
            Else
                If iBSStr(UFModule.GetItemID(drvor, "EKT")) = "T" Then
                    tsm_EKT.Checked = True
                    ErfassungsArt = "E"
                    tsb_EKT.Checked = True

                Else
                    tsm_EKT.Checked = False
                    ErfassungsArt = "T"

                End If
            End If

            If iBSStr(UFModule.GetItemID(drvor, "EKT_Q")) = "" Then
                tsm_EKT_Q.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "EKT_Q")) = "T" Then
                    tsm_EKT_Q.Checked = True
                Else
                    tsm_EKT_Q.Checked = False

                End If
            End If

            ' EKT_TEXT and EKT_AUTO are checked only by "T". Neither key is in the default row.
            If iBSStr(UFModule.GetItemID(drvor, "EKT_TEXT")) = "" Then
                tsm_EKT_TEXT.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "EKT_TEXT")) = "T" Then
                    tsm_EKT_TEXT.Checked = True
                Else
                    tsm_EKT_TEXT.Checked = False

                End If
            End If
            If iBSStr(UFModule.GetItemID(drvor, "EKT_AUTO")) = "" Then
                tsm_EKT_AUTO.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(drvor, "EKT_AUTO")) = "T" Then
                    tsm_EKT_AUTO.Checked = True
                Else
                    tsm_EKT_AUTO.Checked = False

                End If
            End If
            ' This comes after EKT_AUTO is read, so an active tsm_EKT always wins and the two
            ' items are never both checked after start-up.
            If tsm_EKT.Checked Then
                tsm_EKT_AUTO.Checked = False
            End If
            ' iBAUSA anzeigen >>>
            If iBSStr(UFModule.GetItemID(drvor, "TSM_SA")) = "" Then
                ' tsm_SA is on by default: empty or "T" checks it.
                tsm_SA.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(drvor, "TSM_SA")) = "T" Then
                    tsm_SA.Checked = True
                Else
                    tsm_SA.Checked = False
                End If
            End If
            ' iBAUSA anzeigen <<<

            '▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬
            ' Font Defaultwert Font 10
            '▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬
            If iBSStr(UFModule.GetItemID(drvor, "FONT")) = "" Then
                ' Only an empty FONT value is written to B_FONT. Any other stored value is not
                ' copied here, so B_FONT keeps its current text.
                B_FONT.Text = "Font 10"
            End If
            ' The click runs for every path through this block, and B_FONT's Click handler acts on
            ' whatever text B_FONT holds now.
            B_FONT.PerformClick()


            ' stamm_anz is stored trimmed; new rows store "M".
            stamm_anz = iBSStr(UFModule.GetItemID(drvor, "STAMM_ANZ")).Trim


        Catch ex As Exception
            ' A failure anywhere in the block above is reported with a stack trace. cmdDB is
            ' disposed and the method ends, so the project slots, catalog and colours are not
            ' loaded.
            Dim st As New StackTrace(True)
            Dim Sonder As String = ""
            Dim F As New Fehlermeldung(st, ex, False, Sonder)
            cmdDB.Dispose()
            Exit Sub
        Finally

        End Try

        ' The two parameters from the first query must go before cmdDB is reused; otherwise the
        ' command would carry four values for two "?" markers.
        cmdDB.Parameters.Clear()

        Try

            '▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬
            ' HOLE_PA - Parameter aus KAVOR von KABEK218 holen
            '▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬
            cmdDB.Connection = cnnPGMKAIBS
            ' This reads the row stored under program KABEK218 for the same user, reusing daKAVOR
            ' and dtKAVOR. The builder is therefore created again for the new SelectCommand.
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABEK218"
            cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdDB.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdDB
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)

            ' These regenerated commands are the ones daKAVOR.Update uses below if a KABEK218 row
            ' has to be inserted.
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim drvor As String = ""

            ' When the user has no KABEK218 row yet, one with ten empty Projekt entries is saved,
            ' so PROREF receives empty strings below.
            If dtKAVOR.Rows.Count = 0 Then
                Dim neu As DataRow
                neu = dtKAVOR.NewRow

                Call UFModule.PutItemID(drvor, "Projekt_0", "")
                Call UFModule.PutItemID(drvor, "Projekt_1", "")
                Call UFModule.PutItemID(drvor, "Projekt_2", "")
                Call UFModule.PutItemID(drvor, "Projekt_3", "")
                Call UFModule.PutItemID(drvor, "Projekt_4", "")
                Call UFModule.PutItemID(drvor, "Projekt_5", "")
                Call UFModule.PutItemID(drvor, "Projekt_6", "")
                Call UFModule.PutItemID(drvor, "Projekt_7", "")
                Call UFModule.PutItemID(drvor, "Projekt_8", "")
                Call UFModule.PutItemID(drvor, "Projekt_9", "")


                neu.Item("DRVOR") = drvor
                ' The row is stored under KABEK218, not under this form's name, so it matches the
                ' query above.
                neu.Item("PROGRAMM") = "KABEK218"
                neu.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(neu)

                daKAVOR.Update(dtKAVOR)
            Else
                ' As in the first block, only the first matching row is read.
                drvor = CStr(dtKAVOR.Rows(0)("DRVOR"))
            End If

            Try

                ' PROREF must have at least ten slots, 0 to 9. Each slot receives its Projekt_n
                ' value trimmed.
                PROREF(0) = iBSStr(UFModule.GetItemID(drvor, "Projekt_0")).Trim
                PROREF(1) = iBSStr(UFModule.GetItemID(drvor, "Projekt_1")).Trim
                PROREF(2) = iBSStr(UFModule.GetItemID(drvor, "Projekt_2")).Trim
                PROREF(3) = iBSStr(UFModule.GetItemID(drvor, "Projekt_3")).Trim
                PROREF(4) = iBSStr(UFModule.GetItemID(drvor, "Projekt_4")).Trim
                PROREF(5) = iBSStr(UFModule.GetItemID(drvor, "Projekt_5")).Trim
                PROREF(6) = iBSStr(UFModule.GetItemID(drvor, "Projekt_6")).Trim
                PROREF(7) = iBSStr(UFModule.GetItemID(drvor, "Projekt_7")).Trim
                PROREF(8) = iBSStr(UFModule.GetItemID(drvor, "Projekt_8")).Trim
                PROREF(9) = iBSStr(UFModule.GetItemID(drvor, "Projekt_9")).Trim


            Catch ex As Exception
                ' Exit Sub from this inner Catch still runs the outer Finally, so cmdDB is
                ' disposed on this path as well.
                Dim st As New StackTrace(True)
                Dim Sonder As String = ""
                Dim F As New Fehlermeldung(st, ex, False, Sonder)
                Exit Sub
            Finally

            End Try
        Catch ex As Exception
            ' This reports any other failure of the KABEK218 block and ends the method before the
            ' user and catalog data are read.
            Dim st As New StackTrace(True)
            Dim Sonder As String = ""
            Dim F As New Fehlermeldung(st, ex, False, Sonder)
            Exit Sub
        Finally
            ' This Finally runs on success, on failure and on every early exit from this block.
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try


        '▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬
        ' LOAD KAUSER Benutzerdatei aktuellen USER holen
        '▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬
        Dim cmdDBU As New Odbc.OdbcCommand

        Try
            cmdDBU.Connection = cnnPGMKAIBS
            ' Reads the KAUSER row of the current user; its KATALOG column selects the catalog
            ' read next.
            cmdDBU.CommandText = "SELECT * FROM KAUSER " & _
                                 "WHERE " & _
                                 "BENUTZER = ?"

            ' Parameter in der richtigen Reihenfolge vergeben !!!

            cmdDBU.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdDBU.CommandType = CommandType.Text
            daKAUSER.SelectCommand = cmdDBU
            ' A new DataTable replaces any earlier contents, so the rows and columns come from
            ' this query only.
            dtKAUSER = New DataTable
            dtKAUSER.Clear()
            daKAUSER.Fill(dtKAUSER)

        Catch ex As Exception
            ' On failure the method ends, and cmdDBU is still disposed by the Finally.
            Dim st As New StackTrace(True)
            Dim Sonder As String = ""
            Dim F As New Fehlermeldung(st, ex, False, Sonder)
            Exit Sub
        Finally
            If Not cmdDBU Is Nothing Then
                cmdDBU.Dispose()
            End If
        End Try

        ' This expects a KAUSER row for the user. An empty or blank KATALOG becomes catalog "1".
        Dim Katalog As String = iBSStr(dtKAUSER.Rows.Item(0)("KATALOG")).Trim()
        If Katalog = "" Then Katalog = "1"

        Dim cmdDBK As New Odbc.OdbcCommand
        Try

            '▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬
            ' LOAD KASKAT Katalog aus KASKAT holen
            '▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬
            cmdDBK.Connection = cnnPGMKAIBS
            ' The catalog is looked up by company KT_FIRMA, bound as an integer, and by the
            ' catalog number as text, in that marker order.
            cmdDBK.CommandText = "SELECT * FROM KASKAT WHERE " & _
                                "FIRMA = ? AND " & _
                                "NUMMER = ?"

            ' Parameter in der richtigen Reihenfolge vergeben !!!

            cmdDBK.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KT_FIRMA
            cmdDBK.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = Katalog
            cmdDBK.CommandType = CommandType.Text
            daKASKAT.SelectCommand = cmdDBK
            dtKASKAT = New DataTable
            dtKASKAT.Clear()
            daKASKAT.Fill(dtKASKAT)

            '▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬
            ' Katalog ist im Benutzer nicht definiert
            '▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬
            If dtKASKAT.Rows.Count = 0 Then
                ' When the catalog does not exist, ASKText is rebuilt from empty: T0 carries the
                ' message with the catalog number, T1 to T5 stay empty, B0 "OK" is the only
                ' button, and BI is "F".
                ASKText = ""
                Call UFModule.PutItemID(ASKText, "T0", "Der Katalog '" + Katalog + "' ist im Benutzer nicht definiert!")
                Call UFModule.PutItemID(ASKText, "T1", "")
                Call UFModule.PutItemID(ASKText, "T2", "")
                Call UFModule.PutItemID(ASKText, "T3", "")
                Call UFModule.PutItemID(ASKText, "T4", "")
                Call UFModule.PutItemID(ASKText, "T5", "")
                Call UFModule.PutItemID(ASKText, "B0", "OK")
                Call UFModule.PutItemID(ASKText, "B1", "")
                Call UFModule.PutItemID(ASKText, "B2", "")
                Call UFModule.PutItemID(ASKText, "B3", "")
                Call UFModule.PutItemID(ASKText, "B4", "")
                Call UFModule.PutItemID(ASKText, "B5", "")
                Call UFModule.PutItemID(ASKText, "BI", "F")
                ' DollarStatus is set to 0 before ASK is called.
                DollarStatus = 0
                ' After the message, L_ENDE runs and the method ends; the Finally still disposes
                ' cmdDBK.
                Call ASK()
                L_ENDE()
                Exit Sub
            End If
            '▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬
            'Ende Exit Sub Katalog ist im Benutzer nicht definiert
            '▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬▬

            uk_tl = iBSStr(dtKASKAT.Rows.Item(0).Item("UK_TL")).Trim()
            ' The four UK_ values come from the first KASKAT row, trimmed.
            uk_ma = iBSStr(dtKASKAT.Rows.Item(0).Item("UK_MA")).Trim()
            uk_ge = iBSStr(dtKASKAT.Rows.Item(0).Item("UK_GE")).Trim()
            uk_lo = iBSStr(dtKASKAT.Rows.Item(0).Item("UK_LO")).Trim()

        Catch ex As Exception
            ' A failure here ends the method before L_HOLE_PA, the PART binding and the colours.
            Dim st As New StackTrace(True)
            Dim Sonder As String = ""
            Dim F As New Fehlermeldung(st, ex, False, Sonder)
            Exit Sub
        Finally
            If Not cmdDBK Is Nothing Then
                cmdDBK.Dispose()
            End If
        End Try

        ' L_HOLE_PA runs only when every step above succeeded, since each failure or missing
        ' catalog exits earlier.
        L_HOLE_PA()

        ' PART is bound to dtKABPOA only after L_HOLE_PA has run.
        PART.DataSource = dtKABPOA

        ' The selected value of PART is the KEY column, while the list shows BEZEICHNUNG.
        PART.ValueMember = "KEY"
        PART.DisplayMember = "BEZEICHNUNG"

        ' Throughout this section the FARBE_*_V field sets the fore colour and the matching
        ' FARBE_*_H field sets the back colour.
        A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = FARBE_PRO_H

        GESAMT_H.Appearance.ForeColor = FARBE_WIF_V
        GESAMT_H.Appearance.BackColor = FARBE_WIF_H

        ' GESAMT_B, EIN_B and GES_B use a fixed DarkRed text on the FARBE_WIF_H background.
        GESAMT_B.Appearance.ForeColor = Color.DarkRed
        GESAMT_B.Appearance.BackColor = FARBE_WIF_H

        OZ_DROZ.Appearance.ForeColor = FARBE_WIF_V
        OZ_DROZ.Appearance.BackColor = FARBE_WIF_H

        OZ_LVM.Appearance.ForeColor = FARBE_ANZ_V
        OZ_LVM.Appearance.BackColor = FARBE_ANZ_H

        EIN_H.Appearance.BackColor = FARBE_WIF_H
        EIN_H.Appearance.ForeColor = FARBE_WIF_V

        EIN_B.Appearance.ForeColor = Color.DarkRed
        EIN_B.Appearance.BackColor = FARBE_WIF_H

        EP_ZIEL.Appearance.ForeColor = FARBE_ANZ_V
        EP_ZIEL.Appearance.BackColor = FARBE_ANZ_H

        GES_B.Appearance.ForeColor = Color.DarkRed
        GES_B.Appearance.BackColor = FARBE_WIF_H

        GES_H.Appearance.ForeColor = FARBE_WIF_V
        GES_H.Appearance.BackColor = FARBE_WIF_H

        OZ_BEZ.Appearance.ForeColor = FARBE_ANZ_V
        OZ_BEZ.Appearance.BackColor = FARBE_ANZ_H

        LANG.Appearance.ForeColor = Color.Black
        LANG.Appearance.BackColor = Color.White

        NOTIZ.Appearance.ForeColor = FARBE_NOTIZ_V
        NOTIZ.Appearance.BackColor = FARBE_NOTIZ_H

        EP_ZIEL.Appearance.ForeColor = FARBE_HIR_V
        EP_ZIEL.Appearance.BackColor = FARBE_HIR_H

        PART.Appearance.ForeColor = FARBE_ANZ_V
        PART.Appearance.BackColor = FARBE_ANZ_H

        ' UMPR and the ANZ_ controls are coloured through ForeColor and BackColor directly rather
        ' than through Appearance.
        UMPR.ForeColor = FARBE_HIL_V
        UMPR.BackColor = FARBE_HIL_H

        ANZ_OZ.ForeColor = FARBE_HIL_V
        ANZ_OZ.BackColor = FARBE_HIL_H

        ANZ_PM.ForeColor = FARBE_HIL_V
        ANZ_PM.BackColor = FARBE_HIL_H

        ANZ_PZ.ForeColor = FARBE_HIL_V
        ANZ_PZ.BackColor = FARBE_HIL_H

        ANZ_PO.ForeColor = FARBE_HIR_V
        ANZ_PO.BackColor = FARBE_HIR_H

        ' F7 and F8 take their colours from their own fields instead of the FARBE_ pairs.
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
    End Sub
#End Region

End Class
