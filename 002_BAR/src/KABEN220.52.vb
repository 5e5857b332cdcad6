' Prepares the form in L_HOLE_VG. It sizes and colors the window, then gives the shared session
' values to each embedded iBS control. It then reads this user's preference string from KAVOR,
' creating a seeded row when none exists, and the keys in that string decide the window bounds,
' dozens of menu check states, colors and splitter sizes. A second KAVOR row, stored under the
' fixed program key KABEK218, supplies ten project references, after which KAUSER and KASKAT yield
' the default catalog and fill three category drop-downs. One command object and the daKAVOR
' adapter are reused for both KAVOR reads, and a failure in a preference or catalog stage reports
' the error and leaves the method, skipping every later stage. Values such as X_POS, the EN220
' components, PROREF and the uk_ fields are form-level fields, so they outlive this method.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Vorauswertung"
    ''' <summary>
    ''' Works in fixed stages, and their order matters: the default catalog row sets uk_ma, uk_ge
    ''' and uk_tl before the category lists are built, so the matching entries can be preselected.
    ''' Toggles that depend on other toggles, such as the OZ2 and VAM fields, are only evaluated
    ''' after those toggles have been restored.
    ''' </summary>
    Private Sub L_HOLE_VG()
        ' Vorgabe-Text setzen
        Me.Text = Me_Text
        ' längser Text 
        Me.iBS_SetStatusTextWidth(9999)
        ' The status strip takes STATUS_FARBE_V as fore color and STATUS_FARBE_H as back color;
        ' the same V for fore, H for back pairing is used for every color pair further down.
        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H

        ' On a screen whose vertical size is below 1024, the form is shortened to 50 pixels less
        ' than the screen height, for example 768 gives 718. Panel1 is anchored to the left, top
        ' and right edges only, so it is not tied to the bottom edge.
        If SCREEN_VER < 1024 Then
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        ' Mauszeiger 
        Cursor.Current = Cursors.WaitCursor
        ' Toolstrip
        tsm_Textsuche.BackColor = BAR_Global.HeaderFarbe
        ' The three catalog drop-downs and the master-data selector share the header color with
        ' the text search item.
        DD_KAT_MA.BackColor = BAR_Global.HeaderFarbe
        DD_KAT_GE.BackColor = BAR_Global.HeaderFarbe
        DD_KAT_ST.BackColor = BAR_Global.HeaderFarbe
        tscb_STAMM.BackColor = BAR_Global.HeaderFarbe
        ' Usercontrol zuweisen
        OZANZ.iBSFirma = AppVar.FIRMA
        ' Each embedded iBS control below receives the same six values: company, this form's Name
        ' as program, user, the layout name STANDARD, the iBS connection string and the
        ' layout-management flag.
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        ' Only OZANZ, TLANZ, MAANZ, LOANZ and GEANZ are hidden after setup; this method does not
        ' change the visibility of the other controls it configures.
        OZANZ.Hide()
        TLANZ.iBSFirma = AppVar.FIRMA
        TLANZ.iBSProgramm = Me.Name
        TLANZ.iBSBenutzer = AppVar.BENUTZER
        TLANZ.iBSLayoutName = "STANDARD"
        TLANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        TLANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        TLANZ.Hide()
        MAANZ.iBSFirma = AppVar.FIRMA
        MAANZ.iBSProgramm = Me.Name
        MAANZ.iBSBenutzer = AppVar.BENUTZER
        MAANZ.iBSLayoutName = "STANDARD"
        MAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        MAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        MAANZ.Hide()
        LOANZ.iBSFirma = AppVar.FIRMA
        LOANZ.iBSProgramm = Me.Name
        LOANZ.iBSBenutzer = AppVar.BENUTZER
        LOANZ.iBSLayoutName = "STANDARD"
        LOANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        LOANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        LOANZ.Hide()

        GEANZ.iBSFirma = AppVar.FIRMA
        GEANZ.iBSProgramm = Me.Name
        GEANZ.iBSBenutzer = AppVar.BENUTZER
        GEANZ.iBSLayoutName = "STANDARD"
        GEANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        GEANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        GEANZ.Hide()

        ' TLEIN, EKEIN, EK215 and TLEKT get the same session values but are not hidden here.
        TLEIN.iBSFirma = AppVar.FIRMA
        TLEIN.iBSProgramm = Me.Name
        TLEIN.iBSBenutzer = AppVar.BENUTZER
        TLEIN.iBSLayoutName = "STANDARD"
        TLEIN.iBSConnectionString = AppVar.cnnStrgDBIBS
        TLEIN.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        EKEIN.iBSFirma = AppVar.FIRMA
        EKEIN.iBSProgramm = Me.Name
        EKEIN.iBSBenutzer = AppVar.BENUTZER
        EKEIN.iBSLayoutName = "STANDARD"
        EKEIN.iBSConnectionString = AppVar.cnnStrgDBIBS
        EKEIN.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        EK215.iBSFirma = AppVar.FIRMA
        EK215.iBSProgramm = Me.Name
        EK215.iBSBenutzer = AppVar.BENUTZER
        EK215.iBSLayoutName = "STANDARD"
        EK215.iBSConnectionString = AppVar.cnnStrgDBIBS
        EK215.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        TLEKT.iBSFirma = AppVar.FIRMA
        TLEKT.iBSProgramm = Me.Name
        TLEKT.iBSBenutzer = AppVar.BENUTZER
        TLEKT.iBSLayoutName = "STANDARD"
        TLEKT.iBSConnectionString = AppVar.cnnStrgDBIBS
        TLEKT.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        SUANZ.iBSFirma = AppVar.FIRMA
        SUANZ.iBSProgramm = Me.Name
        SUANZ.iBSBenutzer = AppVar.BENUTZER
        SUANZ.iBSLayoutName = "STANDARD"
        SUANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        SUANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Me.Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        KAANZ.iBSFirma = AppVar.FIRMA
        KAANZ.iBSProgramm = Me.Name
        KAANZ.iBSBenutzer = AppVar.BENUTZER
        KAANZ.iBSLayoutName = "STANDARD"
        KAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        KAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        PVANZ.iBSFirma = AppVar.FIRMA
        PVANZ.iBSProgramm = Me.Name
        PVANZ.iBSBenutzer = AppVar.BENUTZER
        PVANZ.iBSLayoutName = "STANDARD"
        PVANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PVANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        EKSAM.iBSFirma = AppVar.FIRMA
        EKSAM.iBSProgramm = Me.Name
        EKSAM.iBSBenutzer = AppVar.BENUTZER
        EKSAM.iBSLayoutName = "STANDARD"
        EKSAM.iBSConnectionString = AppVar.cnnStrgDBIBS
        EKSAM.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        FIANZ.iBSFirma = AppVar.FIRMA
        FIANZ.iBSProgramm = Me.Name
        FIANZ.iBSBenutzer = AppVar.BENUTZER
        FIANZ.iBSLayoutName = "STANDARD"
        FIANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        FIANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ' A single command object serves both KAVOR reads. Its parameters are cleared before each
        ' use because ODBC binds the ? markers by position, so leftover parameters would add extra
        ' positional values.
        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()

        Try

            ' **********************************************************
            ' Lesen vorgaben aus Benutzer
            ' **********************************************************
            cmd.Connection = cnnPGMKAIBS
            ' The two ? markers are bound in the order the parameters are added, program first and
            ' user second; swapping the Add calls would swap the values in the query.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            ' dtKAVOR is a form-level table, so it is cleared before filling to keep rows from an
            ' earlier fill out of it.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives INSERT, UPDATE and DELETE statements from the SELECT
            ' above, and passing True names their parameters after the columns. The INSERT is
            ' needed right below, when a new default row is written back.
            Dim custcb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = custcb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = custcb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = custcb.GetDeleteCommand(True)

            Dim DRVOR As String = ""

            ' With no stored row for this form and user, a preference string is built from
            ' defaults. It is stored together with PROGRAMM and BENUTZER and written to the
            ' database at once through Update, so the next read finds it. Keys not seeded here,
            ' such as AUFMIT or tsb_UM, read back empty and fall into the empty-value branches
            ' further down.
            If dtKAVOR.Rows.Count = 0 Then
                Dim neu As DataRow
                neu = dtKAVOR.NewRow
                ' Each PutItemID call adds one named item to DRVOR; the values are flag letters
                ' such as T, F or M, numbers kept as text, or empty strings.
                UFModule.PutItemID(DRVOR, "tsm_ZulageInEuro", "F")
                UFModule.PutItemID(DRVOR, "tsm_STUSU", "F")
                UFModule.PutItemID(DRVOR, "EN220_HR", "240")
                UFModule.PutItemID(DRVOR, "EN220_HG", "240")
                UFModule.PutItemID(DRVOR, "EN220_HB", "240")
                UFModule.PutItemID(DRVOR, "tsm_EKV", "")
                UFModule.PutItemID(DRVOR, "tsm_TT", "T")
                UFModule.PutItemID(DRVOR, "SPLITTER_VLI", "400")
                UFModule.PutItemID(DRVOR, "SPLITTER_VRE", "1000")
                UFModule.PutItemID(DRVOR, "SPLITTER_HMI", "500")
                UFModule.PutItemID(DRVOR, "SPLITTER_HL2", "400")
                UFModule.PutItemID(DRVOR, "SPLITTER_HL3", "230")
                UFModule.PutItemID(DRVOR, "SPLITTER_HL4", "200")
                UFModule.PutItemID(DRVOR, "SPLITTER_HR2", "140")
                UFModule.PutItemID(DRVOR, "SPLITTER_TLEIN", "55")
                UFModule.PutItemID(DRVOR, "TSM_SA", "T")
                UFModule.PutItemID(DRVOR, "TL_EA", "F")
                UFModule.PutItemID(DRVOR, "TEX", "T")
                UFModule.PutItemID(DRVOR, "MIT_PR", "F")
                UFModule.PutItemID(DRVOR, "FILTER_KA", "A")
                UFModule.PutItemID(DRVOR, "EKT_ANZ", "F")
                UFModule.PutItemID(DRVOR, "MIMA_STAMM", "F")
                UFModule.PutItemID(DRVOR, "UE_EKT", "F")
                UFModule.PutItemID(DRVOR, "VERDI", "F")
                UFModule.PutItemID(DRVOR, "STAMM_ANZ", "M")
                UFModule.PutItemID(DRVOR, "UMPR_ANZ", "T")

                UFModule.PutItemID(DRVOR, "X_POS", "0")
                UFModule.PutItemID(DRVOR, "Y_POS", "0")
                ' The seeded window size of 1280 by 1024 equals the fallback used below when a
                ' stored size is under 200.
                UFModule.PutItemID(DRVOR, "ME_X", "1280")
                UFModule.PutItemID(DRVOR, "ME_Y", "1024")
                UFModule.PutItemID(DRVOR, "MERKER_MAX", "T")

                neu("DRVOR") = DRVOR
                neu("PROGRAMM") = Me.Name
                neu("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(neu)
                ' Update sends the one added row as an INSERT through the command built just
                ' above.
                daKAVOR.Update(dtKAVOR)
            Else
                ' When one or more rows are stored, only the first row's DRVOR string is used.
                DRVOR = dtKAVOR.Rows(0)("DRVOR")
            End If
            ' Voreinstellungen
            ' letzte Größe und Position
            If iBSStr(UFModule.GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                ' Width and height start at 1280 by 1024. A stored value under 200, such as 0, is
                ' replaced by that default, so ME_X = 150 gives a width of 1280. If the conversion
                ' throws, both fall back to 1000 by 500 instead.
                Dim MAXX As Integer = 1280
                Dim MAXY As Integer = 1024
                Try
                    MAXX = iBSInt(UFModule.GetItemID(DRVOR, "ME_X"))
                    MAXY = iBSInt(UFModule.GetItemID(DRVOR, "ME_Y"))
                    If MAXX < 200 Then MAXX = 1280
                    If MAXY < 200 Then MAXY = 1024
                Catch ex As Exception
                    MAXX = 1000
                    MAXY = 500
                End Try
                ' X_POS and Y_POS are form fields, kept for the off-screen check below.
                X_POS = iBSInt(UFModule.GetItemID(DRVOR, "X_POS"))
                Y_POS = iBSInt(UFModule.GetItemID(DRVOR, "Y_POS"))
                Me.SetDesktopBounds(X_POS, Y_POS, MAXX, MAXY)
            End If
            ' An empty MERKER_MAX has already gone through the Else branch above, since it is not
            ' T, so the stored bounds are set and the window is then maximized here on top of
            ' them.
            If iBSStr(UFModule.GetItemID(DRVOR, "MERKER_MAX")) = "" Then
                Me.WindowState = FormWindowState.Maximized
            End If

            ' falls extere bildschirmferne Position
            Dim screens() As Screen = Screen.AllScreens
            Dim PosOK As Boolean = True
            Dim schirnme As String = ""
            For Each bildschirm As Screen In screens
                schirnme = schirnme & bildschirm.DeviceName

                Dim breite As Integer = bildschirm.Bounds.Width
                Dim hoehe As Integer = bildschirm.Bounds.Height
                If X_POS > breite Then
                    PosOK = False
                    Exit For
                End If
                If Y_POS > hoehe Then
                    PosOK = False
                    Exit For
                End If
            Next
            ' When the check fails, the normal-size menu action is triggered in code. StartMerker
            ' is False only while that click runs and is set back to True afterwards, so anything
            ' reading it during the click sees False.
            If Not PosOK Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' AufsetzenMit_TL is kept as a form field. TNR, SNR, RAF and RAL check the matching
            ' menu item, and every other value, including empty, checks the description option.
            AufsetzenMit_TL = iBSStr(UFModule.GetItemID(DRVOR, "AUFMIT")).Trim
            If AufsetzenMit_TL = "TNR" Then
                tsm_AUFMIT_TNR.Checked = True
            ElseIf AufsetzenMit_TL = "SNR" Then
                tsm_AUFMIT_SNR.Checked = True
            ElseIf AufsetzenMit_TL = "RAF" Then
                tsm_AUFMIT_RAF.Checked = True
            ElseIf AufsetzenMit_TL = "RAL" Then
                tsm_AUFMIT_RAL.Checked = True
            Else
                tsm_AUFMIT_BEZ.Checked = True
            End If
            ' Umpositionieren
            If iBSStr(UFModule.GetItemID(DRVOR, "tsb_UM")) = "" Then
                tsb_UM.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsb_UM")) = "T" Then
                    tsb_UM.Checked = True
                Else
                    tsb_UM.Checked = False
                End If
            End If
            ' SAP-Schriftart 
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                ' L_SCHRIST is called only when the stored value is T, so the font change is
                ' applied at load; an empty or other value just leaves the item unchecked.
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(UFModule.GetItemID(DRVOR, "AUFMIT_FAK")) = "" Then
                tsm_AUFMIT_SNR_FAK.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "AUFMIT_FAK")) = "T" Then
                    tsm_AUFMIT_SNR_FAK.Checked = True
                Else
                    tsm_AUFMIT_SNR_FAK.Checked = False
                End If
            End If
            ' Auf Materialnr. setzen Mit Langfext / Kurztext
            If iBSStr(UFModule.GetItemID(DRVOR, "AUFMIT_MA")).Trim = "" Then
                tsm_AUFMIT_MA_BEZ.Checked = True
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "AUFMIT_MA")).Trim = "BEZ" Then
                tsm_AUFMIT_MA_BEZ.Checked = True
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "AUFMIT_MA")).Trim = "KOS" Then
                tsm_AUFMIT_MA_KOS.Checked = True
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "AUFMIT_MA")).Trim = "FAK" Then
                tsm_AUFMIT_MA_FAK.Checked = True
            End If

            ' Auf Ekostruktur setzen Mit Art / Artbezeichnung
            AufsetzenMit_EKT = iBSStr(UFModule.GetItemID(DRVOR, "AUFMIT_EKT")).Trim
            If AufsetzenMit_EKT = "BEZ" Then
                tsm_AUFMIT_EKT_BEZ.Checked = True
            ElseIf AufsetzenMit_EKT = "KA" Then
                tsm_AUFMIT_EKT_KA.Checked = True
            Else
                tsm_AUFMIT_EKT_ART.Checked = True
            End If

            ' Auf Anzeige Stamm setzen
            AufsetzenMit_STA = iBSStr(UFModule.GetItemID(DRVOR, "AUFMIT_STA")).Trim
            If AufsetzenMit_STA = "M" Then
                tscb_STAMM.Text = "Materialstamm"
            ElseIf AufsetzenMit_STA = "G" Then
                tscb_STAMM.Text = "Gerätestamm"
            ElseIf AufsetzenMit_STA = "L" Then
                tscb_STAMM.Text = "Lohnstamm"
            Else
                tscb_STAMM.Text = ""
            End If


            ' Tragereiteilesteammanzeige Verdichtern-Verdampfer-Kondensator
            If DRVOR.IndexOf("TLANZ_VR") >= 0 Then
                TLANZ_V = Color.FromArgb(255, iBSInt(UFModule.GetItemID(DRVOR, "TLANZ_VR")), iBSInt(UFModule.GetItemID(DRVOR, "TLANZ_VG")), iBSInt(UFModule.GetItemID(DRVOR, "TLANZ_VB")))
                TLANZ_H = Color.FromArgb(255, iBSInt(UFModule.GetItemID(DRVOR, "TLANZ_HR")), iBSInt(UFModule.GetItemID(DRVOR, "TLANZ_HG")), iBSInt(UFModule.GetItemID(DRVOR, "TLANZ_HB")))
                EKANZ_V = Color.FromArgb(255, iBSInt(UFModule.GetItemID(DRVOR, "EKANZ_VR")), iBSInt(UFModule.GetItemID(DRVOR, "EKANZ_VG")), iBSInt(UFModule.GetItemID(DRVOR, "EKANZ_VB")))
                EKANZ_H = Color.FromArgb(255, iBSInt(UFModule.GetItemID(DRVOR, "EKANZ_HR")), iBSInt(UFModule.GetItemID(DRVOR, "EKANZ_HG")), iBSInt(UFModule.GetItemID(DRVOR, "EKANZ_HB")))
            End If
            ' A zero background component is replaced by 240. The seeded row stores 240 for all
            ' three, so a fresh row gives a gray of 240, 240, 240, which is painted only when
            ' STA_FAR holds a non-empty value other than T.
            EN220_HR = iBSInt(UFModule.GetItemID(DRVOR, "EN220_HR"))
            If EN220_HR = 0 Then EN220_HR = 240
            EN220_HG = iBSInt(UFModule.GetItemID(DRVOR, "EN220_HG"))
            If EN220_HG = 0 Then EN220_HG = 240
            EN220_HB = iBSInt(UFModule.GetItemID(DRVOR, "EN220_HB"))
            If EN220_HB = 0 Then EN220_HB = 240
            ' ozanz_zh becomes 25 when the stored value converts to zero.
            ozanz_zh = iBSInt(UFModule.GetItemID(DRVOR, "OZANZ_ZH"))
            If ozanz_zh = 0 Then ozanz_zh = 25
            ' Positionsuche
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_POSUCH_PA")) = "" Then
                tsm_POSUCH_PA.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_POSUCH_PA")) = "T" Then
                    tsm_POSUCH_PA.Checked = True
                Else
                    tsm_POSUCH_PA.Checked = False
                End If
            End If
            ' Batch
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_BATCH")) = "" Then
                tsm_BATCH.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_BATCH")) = "T" Then
                    tsm_BATCH.Checked = True
                Else
                    tsm_BATCH.Checked = False
                End If
            End If
            ' Zusatzoz
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_OZ2")) = "" Then
                tsm_OZ2.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_OZ2")) = "T" Then
                    tsm_OZ2.Checked = True
                Else
                    tsm_OZ2.Checked = False
                End If
            End If
            'OZ2_MGW
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_OZ2_MGW")) = "" Then
                tsm_OZ2_MGW.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_OZ2_MGW")) = "T" Then
                    tsm_OZ2_MGW.Checked = True
                Else
                    tsm_OZ2_MGW.Checked = False
                End If
            End If
            ' VNP
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_VNP")) = "" Then
                tsm_VNP.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_VNP")) = "T" Then
                    tsm_VNP.Checked = True
                Else
                    tsm_VNP.Checked = False
                End If
            End If
            ' PNP
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_PNP")) = "" Then
                tsm_PNP.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_PNP")) = "T" Then
                    tsm_PNP.Checked = True
                Else
                    tsm_PNP.Checked = False
                End If
            End If
            ' VAM 
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_VAM")) = "" Then
                tsm_VAM.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_VAM")) = "T" Then
                    tsm_VAM.Checked = True
                Else
                    tsm_VAM.Checked = False
                End If
            End If


            ' OZ2  Anzeigen
            If tsm_OZ2.Checked Then
                L_OZ2()
            Else
                EP_ZIEL2.Visible = False
                GP_ZIEL2.Visible = False
                LB_EP_ZIEL2.Visible = False
            End If
            ' VAM- Felder anzeigen
            If tsm_VAM.Checked Then
                L_VAM_EIN()
            Else
                LB_VA.Visible = False
                VA_MENGE.Visible = False
            End If
            ' Kostenfaktor in OZ anzeigen
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_KFAKTOR")) = "" Then
                tsm_KFAKTOR.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_KFAKTOR")) = "T" Then
                    tsm_KFAKTOR.Checked = True
                Else
                    tsm_KFAKTOR.Checked = False
                End If
            End If
            ' EP-Faktoren einblennden
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_EP_FAK")) = "" Then
                tsm_EP_FAK.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_EP_FAK")) = "T" Then
                    tsm_EP_FAK.Checked = True
                Else
                    tsm_EP_FAK.Checked = False
                End If
            End If
            ' Mengeneinheit anzeigen
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_ME")) = "" Then
                tsm_ME.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_ME")) = "T" Then
                    tsm_ME.Checked = True
                Else
                    tsm_ME.Checked = False
                End If
            End If
            ' Bezeichnung anzeigen in OZ
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_BEZ")) = "" Then
                tsm_BEZ.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_BEZ")) = "T" Then
                    tsm_BEZ.Checked = True
                Else
                    tsm_BEZ.Checked = False
                End If
            End If
            ' Kostenstein auch anzeigen wenn bezeichnung an
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_BEZ_KOS")) = "" Then
                tsm_BEZ_KOS.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_BEZ_KOS")) = "T" Then
                    tsm_BEZ_KOS.Checked = True
                Else
                    tsm_BEZ_KOS.Checked = False
                End If
            End If
            'Gridanzeige Fix oder Varriabel
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_GRID")) = "" Then
                tsm_GRID_VAR.Checked = True
                tsm_GRID_FIX.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_GRID")) = "F" Then
                    tsm_GRID_FIX.Checked = True
                    tsm_GRID_VAR.Checked = False
                Else
                    tsm_GRID_VAR.Checked = True
                    tsm_GRID_FIX.Checked = False
                End If
            End If
            ' poly 
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_POLI")) = "" Then
                tsm_POLI.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_POLI")) = "T" Then
                    tsm_POLI.Checked = True
                Else
                    tsm_POLI.Checked = False
                End If
            End If
            ' Poly Farbe
            If iBSStr(UFModule.GetItemID(DRVOR, "POLI_Farbe")).Trim = "Standard" Then
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "POLI_Farbe")).Trim = "Gelb" Then
                tscb_POLI.Text = "Gelb"
                tscb_POLI.BackColor = Color.Yellow
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "POLI_Farbe")).Trim = "Grün" Then
                tscb_POLI.Text = "Grün"
                tscb_POLI.BackColor = Color.LightGreen
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "POLI_Farbe")).Trim = "Rot" Then
                tscb_POLI.Text = "Rot"
                tscb_POLI.BackColor = Color.Red
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "POLI_Farbe")).Trim = "Blau" Then
                tscb_POLI.Text = "Blau"
                tscb_POLI.BackColor = Color.LightBlue
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "POLI_Farbe")).Trim = "Dunkelrot" Then
                tscb_POLI.Text = "Dunkelrot"
                tscb_POLI.BackColor = Color.Firebrick
            ElseIf iBSStr(UFModule.GetItemID(DRVOR, "POLI_Farbe")).Trim = "Beige" Then
                tscb_POLI.Text = "Beige"
                tscb_POLI.BackColor = Color.PeachPuff
            End If
            ' Kalkulationsformular anzeigen
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_KAANZ")) = "" Then
                tsm_KAANZ.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_KAANZ")) = "T" Then
                    tsm_KAANZ.Checked = True
                Else
                    tsm_KAANZ.Checked = False
                End If
            End If
            tsm_KAANZ.Checked = True
            ' letzten Kopf besetzen
            If iBSStr(UFModule.GetItemID(DRVOR, "PRZuLetzt")).Trim = BAR_Global.PROJEKT_NR Then
                OZZuLetzt = iBSStr(UFModule.GetItemID(DRVOR, "OZZuLetzt"))
            End If
            ' Expand/Collapse in OZ an-aus
            If iBSStr(UFModule.GetItemID(DRVOR, "tsb_EXPAND")) = "" Then
                tsb_EXPAND.CheckState = CheckState.Checked
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsb_EXPAND")) = "T" Then
                    tsb_EXPAND.CheckState = CheckState.Checked
                Else
                    tsb_EXPAND.CheckState = CheckState.Unchecked
                End If
            End If
            ' Standardfarben
            If iBSStr(UFModule.GetItemID(DRVOR, "STA_FAR")) = "" Then
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "STA_FAR")) = "T" Then
                    STA_FAR = True
                    TLANZ_V = BAR_Global.TLANZ_FARBE_V
                    TLANZ_H = BAR_Global.TLANZ_FARBE_H
                    EKANZ_V = BAR_Global.EKANZ_FARBE_V1
                    EKANZ_H = BAR_Global.EKANZ_FARBE_H1
                Else
                    STA_FAR = False
                    Me.BackColor = Color.FromArgb(255, EN220_HR, EN220_HG, EN220_HB)
                End If
            End If
            ' irgendwann sollte immer STusus oder AUFU  setzen können
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_STUSU")) = "" Then
                tsm_STUSU.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_STUSU")) = "T" Then
                    tsm_STUSU.Checked = True
                Else
                    tsm_STUSU.Checked = False
                End If
            End If
            tsm_STUSU.Checked = True
            '  In Euro
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_ZulageInEuro")) = "" Then
                tsm_ZulageInEuro.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_ZulageInEuro")) = "T" Then
                    tsm_ZulageInEuro.Checked = True
                Else
                    tsm_ZulageInEuro.Checked = False
                End If
            End If
            ' OP oder Lang im Tragereiteilesteam
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_ANZ_LT")) = "" Then
                tsm_ANZ_LT.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_ANZ_LT")) = "T" Then
                    tsm_ANZ_LT.Checked = True
                Else
                    tsm_ANZ_LT.Checked = False
                End If
            End If
            ' Schlüsselmuster
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_MAZU")) = "" Then
                tsm_MAZU.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_MAZU")) = "T" Then
                    tsm_MAZU.Checked = True
                Else
                    tsm_MAZU.Checked = False
                End If
            End If
            ' Materiallohnne
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_MALO")) = "" Then
                tsm_MALO.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_MALO")) = "T" Then
                    tsm_MALO.Checked = True
                Else
                    tsm_MALO.Checked = False
                End If
            End If
            ' EKT_Nummer Anzeigen
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_EKT_NUM")) = "" Then
                tsm_EKT_NUM.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_EKT_NUM")) = "T" Then
                    tsm_EKT_NUM.Checked = True
                Else
                    tsm_EKT_NUM.Checked = False
                End If
            End If
            ' tsm_SYN_RAF and tsm_SYN_RAL also default to checked when nothing is stored.
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_SYN_RAF")) = "" Then
                tsm_SYN_RAF.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_SYN_RAF")) = "T" Then
                    tsm_SYN_RAF.Checked = True
                Else
                    tsm_SYN_RAF.Checked = False
                End If
            End If
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_SYN_RAL")) = "" Then
                tsm_SYN_RAL.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_SYN_RAL")) = "T" Then
                    tsm_SYN_RAL.Checked = True
                Else
                    tsm_SYN_RAL.Checked = False
                End If
            End If
            ' EKT Anzeige
            If iBSStr(UFModule.GetItemID(DRVOR, "EKT_ANZ")) = "T" Then
                EKTAnzeige = True
                tsm_EXPAND_TL.Checked = True
                tsb_EXPAND_TL.Image = My.Resources.up_16
                Me.Refresh()
            Else
                EKTAnzeige = False
                tsm_EXPAND_TL.Checked = False
                tsb_EXPAND_TL.Image = My.Resources.down_16
                Me.Refresh()
            End If
            ' ***************************************************
            ' EK-Verdichten
            If iBSStr(UFModule.GetItemID(DRVOR, "VERDI")) = "T" Then
                tsm_VERDI.Checked = True
            Else
                tsm_VERDI.Checked = False
            End If
            If iBSStr(UFModule.GetItemID(DRVOR, "VERDI_KA1")) = "T" Then
                tsm_VERDI_KA1.Checked = True
            Else
                tsm_VERDI_KA1.Checked = False
            End If
            ' ***************************************************
            ' Ekt ebene Unterbaugruppen berechnen
            If iBSStr(UFModule.GetItemID(DRVOR, "UE_EKT")) = "T" Then
                tsm_UEEKT.Checked = True
            Else
                tsm_UEEKT.Checked = False
            End If
            ' Katalogfilter
            KAFI = iBSStr(UFModule.GetItemID(DRVOR, "FILTER_KA"))
            If KAFI = "" Then KAFI = "A"
            ' Preis im TL anzeigen
            If iBSStr(UFModule.GetItemID(DRVOR, "MIT_PR")) = "T" Then
                tsm_PR.Checked = True
            Else
                tsm_PR.Checked = False
            End If
            ' Mimafeld sichtbar
            If iBSStr(UFModule.GetItemID(DRVOR, "MIMA_STAMM")) = "T" Then
                mima_stamm = True
                tsb_MIMA.CheckState = CheckState.Checked
                tsb_MIMA.Image = My.Resources.back_16
                SPLITTER_VLI.SplitterDistance = 1800
            Else
                mima_stamm = False
                tsb_MIMA.Image = My.Resources.forwd_16
            End If
            ' Startmarkierung Replace F8
            If iBSStr(UFModule.GetItemID(DRVOR, "F8")) = "T" Then
                tsm_F8.Checked = True
            Else
                tsm_F8.Checked = False
            End If
            ' run. Stammliste anzeigen
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_STATL")) = "" Then
                tsm_STATL.Checked = True
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_STATL")) = "T" Then
                    tsm_STATL.Checked = True
                Else
                    tsm_STATL.Checked = False
                End If
            End If
            ' EPVON auch anzeigen
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_EPVONA")) = "" Then
                tsm_EPVONA.Checked = False
            Else
                ' With EPVONA set to T, NOTIZ also switches to Courier New at 9 points, a
                ' fixed-width font.
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_EPVONA")) = "T" Then
                    tsm_EPVONA.Checked = True
                    NOTIZ.Font = New System.Drawing.Font("Courier New", 9, FontStyle.Regular)
                Else
                    tsm_EPVONA.Checked = False
                End If
            End If
            '  Symbol kE ? 
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_KEIHT")).Trim = "" Then
                tsm_KEIHT.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_KEIHT")).Trim = "T" Then
                    tsm_KEIHT.Checked = True
                Else
                    tsm_KEIHT.Checked = False
                End If
            End If
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_UEBHT")).Trim = "" Then
                tsm_UEBHT.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_UEBHT")).Trim = "T" Then
                    tsm_UEBHT.Checked = True
                Else
                    tsm_UEBHT.Checked = False
                End If
            End If
            ' KABPOV
            If iBSStr(UFModule.GetItemID(DRVOR, "tsm_KABPOV")).Trim = "" Then
                tsm_KABPOV.Checked = False
            Else
                If iBSStr(UFModule.GetItemID(DRVOR, "tsm_KABPOV")).Trim = "T" Then
                    tsm_KABPOV.Checked = True
                Else
                    tsm_KABPOV.Checked = False
                End If
            End If
            ' stamm_anz takes the stored text after trimming, with no default applied here.
            stamm_anz = iBSStr(UFModule.GetItemID(DRVOR, "STAMM_ANZ")).Trim

            ' Anzahl der kopierte Zeilen
            tstb_ZEILE.Text = UFModule.GetItemID(DRVOR, "tstb_ZEILE")

            ' Each splitter follows the same rule: the stored distance is read, and zero or a
            ' conversion error gives the listed default, so SPLITTER_HL3 = 0 yields 230. Only the
            ' read is guarded; an exception from assigning SplitterDistance reaches the outer
            ' handler and ends the method.
            Dim SPL As Integer = 0

            ' Grösse Fenster
            Try
                SPL = iBSInt(UFModule.GetItemID(DRVOR, "SPLITTER_VLI"))
                If SPL = 0 Then SPL = 400
            Catch ex As Exception
                SPL = 400
            End Try
            SPLITTER_VLI.SplitterDistance = SPL
            Try
                SPL = iBSInt(UFModule.GetItemID(DRVOR, "SPLITTER_VRE"))
                If SPL = 0 Then SPL = 1000
            Catch ex As Exception
                SPL = 1000
            End Try
            SPLITTER_VRE.SplitterDistance = SPL
            ' Rsplitter_VRE, RSplitter_HMI and Rsplitter_TLEIN keep copies of the applied
            ' distances in form fields.
            Rsplitter_VRE = SPL
            Try
                SPL = iBSInt(UFModule.GetItemID(DRVOR, "SPLITTER_HMI"))
                If SPL = 0 Then SPL = 500
            Catch ex As Exception
                SPL = 500
            End Try
            SPLITTER_HMI.SplitterDistance = SPL
            RSplitter_HMI = SPL
            Try
                SPL = iBSInt(UFModule.GetItemID(DRVOR, "SPLITTER_HL2"))
                If SPL = 0 Then SPL = 400
            Catch ex As Exception
                SPL = 400
            End Try
            SPLITTER_HL2.SplitterDistance = SPL

            Try
                SPL = iBSInt(UFModule.GetItemID(DRVOR, "SPLITTER_HL3"))
                If SPL = 0 Then SPL = 230
            Catch ex As Exception
                SPL = 230
            End Try
            SPLITTER_HL3.SplitterDistance = SPL

            Try
                SPL = iBSInt(UFModule.GetItemID(DRVOR, "SPLITTER_HL4"))
                If SPL = 0 Then SPL = 200
            Catch ex As Exception
                SPL = 200
            End Try
            SPLITTER_HL4.SplitterDistance = SPL

            Try
                SPL = iBSInt(UFModule.GetItemID(DRVOR, "SPLITTER_HR2"))
                If SPL = 0 Then SPL = 140
            Catch ex As Exception
                SPL = 140
            End Try
            SPLITTER_HR2.SplitterDistance = SPL

            ' Strogröße
            Try
                SPL = iBSInt(UFModule.GetItemID(DRVOR, "SPLITTER_TLEIN"))
                ' For this splitter, zero or a read error gives 51.
                If SPL = 0 Then SPL = 51
            Catch ex As Exception
                SPL = 51
            End Try
            SPLITTER_TLEIN.SplitterDistance = SPL
            Rsplitter_TLEIN = SPL
            ' All splitters except SPLITTER_TLEIN get a single-line border.
            SPLITTER_VLI.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_VRE.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HMI.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HL2.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HL3.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HL4.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_HR2.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_TLEIN.BorderStyle = BorderStyle.None
        Catch ex As Exception
            Dim ErrorText As String = ""
            Dim FEHLER As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, ErrorText)
            Exit Sub
        Finally
        End Try

        ' The second read reuses cmd, daKAVOR and dtKAVOR, so the parameters and the table are
        ' cleared first and a fresh command builder is made for the new SELECT.
        cmd.Parameters.Clear()
        Try

            ' **********************************************************
            ' Lesen vorgaben aus Benutzer
            ' **********************************************************
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' The fixed key KABEK218 is used instead of Me.Name, so the project references are
            ' read from, and seeded into, the preference row stored under that program key for
            ' this user.
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABEK218"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim custcb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = custcb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = custcb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = custcb.GetDeleteCommand(True)

            Dim DRVOR As String = ""

            ' A new row for that key holds ten empty project entries, Projekt_0 to Projekt_9.
            If dtKAVOR.Rows.Count = 0 Then
                Dim neu As DataRow
                neu = dtKAVOR.NewRow
                UFModule.PutItemID(DRVOR, "Projekt_0", "")
                UFModule.PutItemID(DRVOR, "Projekt_1", "")
                UFModule.PutItemID(DRVOR, "Projekt_2", "")
                UFModule.PutItemID(DRVOR, "Projekt_3", "")
                UFModule.PutItemID(DRVOR, "Projekt_4", "")
                UFModule.PutItemID(DRVOR, "Projekt_5", "")
                UFModule.PutItemID(DRVOR, "Projekt_6", "")
                UFModule.PutItemID(DRVOR, "Projekt_7", "")
                UFModule.PutItemID(DRVOR, "Projekt_8", "")
                UFModule.PutItemID(DRVOR, "Projekt_9", "")
                neu("DRVOR") = DRVOR
                neu("PROGRAMM") = "KABEK218"
                neu("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(neu)
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = dtKAVOR.Rows(0)("DRVOR")
            End If
            ' **********************************************************
            ' Voreinstellungen
            ' **********************************************************


            Try
                ' PROREF receives the ten entries by index, so indexes 0 to 9 must exist in it;
                ' otherwise the inner handler reports the error and the method returns.
                PROREF(0) = iBSStr(UFModule.GetItemID(DRVOR, "Projekt_0")).Trim
                PROREF(1) = iBSStr(UFModule.GetItemID(DRVOR, "Projekt_1")).Trim
                PROREF(2) = iBSStr(UFModule.GetItemID(DRVOR, "Projekt_2")).Trim
                PROREF(3) = iBSStr(UFModule.GetItemID(DRVOR, "Projekt_3")).Trim
                PROREF(4) = iBSStr(UFModule.GetItemID(DRVOR, "Projekt_4")).Trim
                PROREF(5) = iBSStr(UFModule.GetItemID(DRVOR, "Projekt_5")).Trim
                PROREF(6) = iBSStr(UFModule.GetItemID(DRVOR, "Projekt_6")).Trim
                PROREF(7) = iBSStr(UFModule.GetItemID(DRVOR, "Projekt_7")).Trim
                PROREF(8) = iBSStr(UFModule.GetItemID(DRVOR, "Projekt_8")).Trim
                PROREF(9) = iBSStr(UFModule.GetItemID(DRVOR, "Projekt_9")).Trim
            Catch ex As Exception
                Dim ErrorText As String = ""
                Dim FEHLER As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, ErrorText)
                Exit Sub
            Finally
            End Try

        Catch ex As Exception
            Dim ErrorText As String = ""
            Dim FEHLER As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, ErrorText)
            Exit Sub
        Finally
            ' cmd is disposed here whether this stage succeeded or failed.
            cmd.Dispose()
        End Try

        Dim cmdB As New OdbcCommand
        Try

            ' **********************************************************
            ' Lesen vorgaben aus Benutzer
            ' **********************************************************
            cmdB.Connection = cnnPGMKAIBS
            ' KAUSER is read by user only. The table is created anew, so no rows from an earlier
            ' fill remain.
            cmdB.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
            cmdB.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdB.CommandType = CommandType.Text
            daKAUSER.SelectCommand = cmdB
            dtKAUSER = New DataTable
            dtKAUSER.Clear()
            daKAUSER.Fill(dtKAUSER)
        Catch ex As Exception
            Dim ErrorText As String = ""
            Dim FEHLER As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, ErrorText)
            Exit Sub
        Finally
            cmdB.Dispose()
        End Try
        ' defaultkatalog
        Dim kat As String = ""
        ' When no KAUSER row exists or its trimmed KATALOG is empty, catalog 1 is used.
        If dtKAUSER.Rows.Count > 0 Then kat = iBSStr(dtKAUSER.Rows(0)("KATALOG")).Trim
        If kat = "" Then kat = "1"
        Dim cmdC As New OdbcCommand
        Try

            cmdC.Connection = cnnPGMKAIBS
            ' The default catalog is looked up by company KT_FIRMA and number, bound in that
            ' order, with the company as an integer and the number as a character value.
            cmdC.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER = ?"
            cmdC.Parameters.Add("FIRMA", OdbcType.Int).Value = KT_FIRMA
            cmdC.Parameters.Add("NUMMER", OdbcType.Char).Value = kat
            cmdC.CommandType = CommandType.Text
            daKASKAT.SelectCommand = cmdC
            dtKASKAT = New DataTable
            dtKASKAT.Clear()
            daKASKAT.Fill(dtKASKAT)
            ' An unknown catalog number builds a message in BAR_Global.ASKText with two text lines
            ' and a single OK button, shows it through BAR_Subs.ASK and ends the method, so the
            ' category lists and colors below are not set up. For example, a KATALOG of 7 with no
            ' KASKAT row yields a message naming catalog '7'.
            If dtKASKAT.Rows.Count = 0 Then
                BAR_Global.ASKText = ""
                UFModule.PutItemID(BAR_Global.ASKText, "T0", "Der Katalog '" + kat + "' ist im Benutzer nicht definiert!")
                UFModule.PutItemID(BAR_Global.ASKText, "T1", "Programmabbruch!")
                UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                DollarStatus = 0
                BAR_Subs.ASK()
                DollarStatus = -1 ' nur Rückgabe BVA generell -1 
                cmdC.Dispose()
                Exit Sub
            End If
            ' The four uk_ values from the default catalog row must be set before the category
            ' lists below, which compare against them to preselect an entry.
            uk_tl = iBSStr(dtKASKAT.Rows(0)("UK_TL")).Trim
            uk_ma = iBSStr(dtKASKAT.Rows(0)("UK_MA")).Trim
            uk_ge = iBSStr(dtKASKAT.Rows(0)("UK_GE")).Trim
            uk_lo = iBSStr(dtKASKAT.Rows(0)("UK_LO")).Trim
        Catch ex As Exception
            Dim ErrorText As String = ""
            Dim FEHLER As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, ErrorText)
            cmdC.Dispose()
            Exit Sub
        Finally
        End Try


        ' KATEGORIEN
        Dim stat As String = ""

        ' Each category list is filled the same way, for TYP M, G and T in turn. Entries read as
        ' NUMMER, a middle dot and BEZ in ascending number order, so NUMMER 12 with BEZ Kabel
        ' gives '12 · Kabel'. The entry whose number equals uk_ma is selected, and with no match
        ' this loop selects nothing. Errors here are reported but do not end the method.
        cmdC.Parameters.Clear()
        Try
            cmdC.Connection = cnnPGMKAIBS
            cmdC.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND TYP = ? ORDER BY NUMMER ASC"
            cmdC.Parameters.Add("FIRMA", OdbcType.Int).Value = KT_FIRMA
            cmdC.Parameters.Add("TYP", OdbcType.Char).Value = "M"
            cmdC.CommandType = CommandType.Text
            daKASKAT.SelectCommand = cmdC
            dtKASKAT = New DataTable
            daKASKAT.Fill(dtKASKAT)
            For i = 0 To dtKASKAT.Rows.Count - 1
                stat = iBSStr(dtKASKAT.Rows(i)("NUMMER")).Trim & " · " & iBSStr(dtKASKAT.Rows(i)("BEZ")).Trim
                DD_KAT_MA.Items.Add(stat)
                If uk_ma = iBSStr(dtKASKAT.Rows(i)("NUMMER")).Trim Then
                    DD_KAT_MA.SelectedItem = stat
                End If
            Next
        Catch ex As Exception
            Dim ErrorText As String = ""
            Dim FEHLER As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, ErrorText)
        Finally
            cmdC.Dispose()
        End Try

        cmdC.Parameters.Clear()
        Try
            cmdC.Connection = cnnPGMKAIBS
            cmdC.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND TYP = ? ORDER BY NUMMER ASC"
            cmdC.Parameters.Add("FIRMA", OdbcType.Int).Value = KT_FIRMA
            cmdC.Parameters.Add("TYP", OdbcType.Char).Value = "G"
            cmdC.CommandType = CommandType.Text
            daKASKAT.SelectCommand = cmdC
            dtKASKAT = New DataTable
            daKASKAT.Fill(dtKASKAT)
            ' The G list feeds DD_KAT_GE and is matched against uk_ge.
            For i = 0 To dtKASKAT.Rows.Count - 1
                stat = iBSStr(dtKASKAT.Rows(i)("NUMMER")).Trim & " · " & iBSStr(dtKASKAT.Rows(i)("BEZ")).Trim
                DD_KAT_GE.Items.Add(stat)
                If uk_ge = iBSStr(dtKASKAT.Rows(i)("NUMMER")).Trim Then
                    DD_KAT_GE.SelectedItem = stat
                End If
            Next
        Catch ex As Exception
            Dim ErrorText As String = ""
            Dim FEHLER As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, ErrorText)
        Finally
            cmdC.Dispose()
        End Try

        cmdC.Parameters.Clear()
        Try
            cmdC.Connection = cnnPGMKAIBS
            cmdC.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND TYP = ? ORDER BY NUMMER ASC"
            cmdC.Parameters.Add("FIRMA", OdbcType.Int).Value = KT_FIRMA
            cmdC.Parameters.Add("TYP", OdbcType.Char).Value = "T"
            cmdC.CommandType = CommandType.Text
            daKASKAT.SelectCommand = cmdC
            dtKASKAT = New DataTable
            daKASKAT.Fill(dtKASKAT)
            ' The T list feeds DD_KAT_ST and is matched against uk_tl.
            For i = 0 To dtKASKAT.Rows.Count - 1
                stat = iBSStr(dtKASKAT.Rows(i)("NUMMER")).Trim & " · " & iBSStr(dtKASKAT.Rows(i)("BEZ")).Trim
                DD_KAT_ST.Items.Add(stat)
                If uk_tl = iBSStr(dtKASKAT.Rows(i)("NUMMER")).Trim Then
                    DD_KAT_ST.SelectedItem = stat
                End If
            Next
        Catch ex As Exception
            Dim ErrorText As String = ""
            Dim FEHLER As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, ErrorText)
        Finally
            cmdC.Dispose()
        End Try

        ' **********************************************************
        ' Farben
        ' **********************************************************
        A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = FARBE_PRO_H
        GESAMT_H.Appearance.ForeColor = FARBE_WIF_V
        GESAMT_H.Appearance.BackColor = FARBE_WIF_H
        GESAMT_B.Appearance.ForeColor = FARBE_WIF_V
        GESAMT_B.Appearance.BackColor = FARBE_WIF_H
        ' Arbeitswerte
        ANZ_OZ.ForeColor = FARBE_HIL_V
        ANZ_OZ.BackColor = FARBE_HIL_H
        ANZ_PM.ForeColor = FARBE_HIL_V
        ANZ_PM.BackColor = FARBE_HIL_H
        ANZ_PZ.ForeColor = FARBE_HIL_V
        ANZ_PZ.BackColor = FARBE_HIL_H
        ANZ_PO.ForeColor = FARBE_HIR_V
        ANZ_PO.BackColor = FARBE_HIR_H
        ' Funktionstasten
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H

    End Sub
#End Region

End Class
