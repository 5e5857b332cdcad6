' Loads this form's saved per-user settings from the KAVOR table and applies them to its grids,
' menu items, window size and position, splitters and text field. It then reads the settings row
' stored for program KABPR111 to set the text style and the header, F7, F8 and WIF colours.
' Settings travel as one DRVOR string per PROGRAMM/BENUTZER row, which is read key by key with
' GetItemID. When no row exists, a row is built with PutItemID and inserted through an adapter
' whose commands come from an OdbcCommandBuilder. The adapter daKAVOR and the table dtKAVOR are
' shared by both queries, so after the method returns they describe KABPR111 rather than this
' form.
Imports System.Data.Odbc
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Class KABRK300
    Inherits iBSForm

    ''' <summary>
    ''' Runs in three stages whose order matters. First the sixteen grids are configured without
    ''' touching the database. Next, this form's own settings row is read or created and applied
    ''' inside a Try, and a failure there ends the whole method. Only after that is the KABPR111 row
    ''' read for text style and colours.
    ''' </summary>
    Private Sub L_HOLE_VG()
        ' Declared before the Try so that the Finally block can dispose it whether or not the
        ' reading succeeds.
        Dim cmd As New System.Data.Odbc.OdbcCommand

        ' Each of the sixteen grids gets the same six values before any settings are read:
        ' company, this form's Name as program, user, layout name "STANDARD", connection string
        ' and the layout-management switch. A grid added to the form needs the same block here to
        ' be configured alike.
        RKANZ.iBSFirma = AppVar.FIRMA
        RKANZ.iBSProgramm = Name
        RKANZ.iBSBenutzer = AppVar.BENUTZER
        RKANZ.iBSLayoutName = "STANDARD"
        RKANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        RKANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten


        RDANZ.iBSFirma = AppVar.FIRMA
        RDANZ.iBSProgramm = Name
        RDANZ.iBSBenutzer = AppVar.BENUTZER
        RDANZ.iBSLayoutName = "STANDARD"
        RDANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        RDANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        FIANZ.iBSFirma = AppVar.FIRMA
        FIANZ.iBSProgramm = Name
        FIANZ.iBSBenutzer = AppVar.BENUTZER
        FIANZ.iBSLayoutName = "STANDARD"
        FIANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        FIANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        FSANZ.iBSFirma = AppVar.FIRMA
        FSANZ.iBSProgramm = Name
        FSANZ.iBSBenutzer = AppVar.BENUTZER
        FSANZ.iBSLayoutName = "STANDARD"
        FSANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        FSANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        MWANZ.iBSFirma = AppVar.FIRMA
        MWANZ.iBSProgramm = Name
        MWANZ.iBSBenutzer = AppVar.BENUTZER
        MWANZ.iBSLayoutName = "STANDARD"
        MWANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        MWANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ZBANZ.iBSFirma = AppVar.FIRMA
        ZBANZ.iBSProgramm = Name
        ZBANZ.iBSBenutzer = AppVar.BENUTZER
        ZBANZ.iBSLayoutName = "STANDARD"
        ZBANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        ZBANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        PRANZ.iBSFirma = AppVar.FIRMA
        PRANZ.iBSProgramm = Name
        PRANZ.iBSBenutzer = AppVar.BENUTZER
        PRANZ.iBSLayoutName = "STANDARD"
        PRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        KTANZ.iBSFirma = AppVar.FIRMA
        KTANZ.iBSProgramm = Name
        KTANZ.iBSBenutzer = AppVar.BENUTZER
        KTANZ.iBSLayoutName = "STANDARD"
        KTANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        KTANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        KZANZ.iBSFirma = AppVar.FIRMA
        KZANZ.iBSProgramm = Name
        KZANZ.iBSBenutzer = AppVar.BENUTZER
        KZANZ.iBSLayoutName = "STANDARD"
        KZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        KZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        KSANZ.iBSFirma = AppVar.FIRMA
        KSANZ.iBSProgramm = Name
        KSANZ.iBSBenutzer = AppVar.BENUTZER
        KSANZ.iBSLayoutName = "STANDARD"
        KSANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        KSANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        MAANZ.iBSFirma = AppVar.FIRMA
        MAANZ.iBSProgramm = Name
        MAANZ.iBSBenutzer = AppVar.BENUTZER
        MAANZ.iBSLayoutName = "STANDARD"
        MAANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        MAANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten


        ' ZEANZ, EPANZ and RBANZ are configured like the other grids, but unlike the other
        ' thirteen, this method neither reads nor writes a row-height key for them.
        ZEANZ.iBSFirma = AppVar.FIRMA
        ZEANZ.iBSProgramm = Name
        ZEANZ.iBSBenutzer = AppVar.BENUTZER
        ZEANZ.iBSLayoutName = "STANDARD"
        ZEANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        ZEANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        EPANZ.iBSFirma = AppVar.FIRMA
        EPANZ.iBSProgramm = Name
        EPANZ.iBSBenutzer = AppVar.BENUTZER
        EPANZ.iBSLayoutName = "STANDARD"
        EPANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        EPANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        RBANZ.iBSFirma = AppVar.FIRMA
        RBANZ.iBSProgramm = Name
        RBANZ.iBSBenutzer = AppVar.BENUTZER
        RBANZ.iBSLayoutName = "STANDARD"
        RBANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        RBANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        GWANZ.iBSFirma = AppVar.FIRMA
        GWANZ.iBSProgramm = Name
        GWANZ.iBSBenutzer = AppVar.BENUTZER
        GWANZ.iBSLayoutName = "STANDARD"
        GWANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        GWANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten


        cmd.Parameters.Clear()
        ' DRVOR holds the whole settings string for this form and user; every later lookup in this
        ' stage goes through GetItemID on this one value.
        Dim DRVOR As String

        Try
            'HOCHLAUFEN VORGABEN EINLESEN
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, not by name, so the two Parameters.Add
            ' calls below must stay in the order in which PROGRAMM and BENUTZER appear in the SQL.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' The form's Name is the PROGRAMM key; the row created below is written with the same
            ' Name and user, so the next start finds it.
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd
            ' Fill adds rows to what the table already holds, so clearing first keeps rows from an
            ' earlier fill out; Rows(0) below relies on only this query's rows being present.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives insert, update and delete statements from the SELECT
            ' just set, and passing True names the generated parameters after the columns. These
            ' commands are built only here, are used by the Update further down, and stay on
            ' daKAVOR after the second query replaces its SelectCommand.
            Dim ODBCCB_KAVOR As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = ODBCCB_KAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = ODBCCB_KAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = ODBCCB_KAVOR.GetDeleteCommand(True)

            ' Starts from an empty string, so a newly created row receives only the default keys
            ' written below.
            DRVOR = ""
            'SETZEN DER GRID, ENTER NACH TAB UND BKR
            If dtKAVOR.Rows.Count = 0 Then
                ' Reached when no row exists for this program and user. A default settings row is
                ' built and inserted at once, and its values then pass through the same checks as
                ' a stored row.
                Dim DRVOR_Row As DataRow
                DRVOR_Row = dtKAVOR.NewRow
                ' PutItemID is applied to DRVOR once per key. Keys not set here, such as tsm_TON,
                ' tsm_TAB or ME_X, pass through the same checks below, where an empty value
                ' selects each check's default.
                PutItemID(DRVOR, "tsm_F8F2", "")
                PutItemID(DRVOR, "tsm_UST_P13", "")
                PutItemID(DRVOR, "tsm_OP_BKR", "F")
                PutItemID(DRVOR, "tsm_AKTBKR", "F")
                PutItemID(DRVOR, "tsm_TT", "T")
                PutItemID(DRVOR, "tsm_VPREIS", "F")
                PutItemID(DRVOR, "GRAD", "8")
                PutItemID(DRVOR, "PDF_QUER", "F")
                PutItemID(DRVOR, "EXART_EXCEL", "T")
                PutItemID(DRVOR, "EXART_PDF", "F")
                PutItemID(DRVOR, "ANZ", "A")
                PutItemID(DRVOR, "TYP", "R")
                ' JAHR "0000" and BKR "00" are later joined into DD_BKR as year, dot, number. If
                ' iBSInt yields 0 for both, the result is "0.0", the same as the BKR_STD default
                ' below.
                PutItemID(DRVOR, "JAHR", "0000")
                PutItemID(DRVOR, "BKR", "00")
                PutItemID(DRVOR, "BKR_STD", "0.0")
                PutItemID(DRVOR, "BKR_EXP", "")
                ' Each row height starts at 20, which is also the lower bound enforced when
                ' heights are read, so a new row and a raised value give the same height.
                PutItemID(DRVOR, "RKANZ_ZH", "20")
                PutItemID(DRVOR, "RDANZ_ZH", "20")
                PutItemID(DRVOR, "ZBANZ_ZH", "20")
                PutItemID(DRVOR, "PRANZ_ZH", "20")
                PutItemID(DRVOR, "OZANZ_ZH", "20")
                PutItemID(DRVOR, "MWANZ_ZH", "20")
                PutItemID(DRVOR, "MAANZ_ZH", "20")
                PutItemID(DRVOR, "KZANZ_ZH", "20")
                PutItemID(DRVOR, "KTANZ_ZH", "20")
                PutItemID(DRVOR, "FIANZ_ZH", "20")
                PutItemID(DRVOR, "FSANZ_ZH", "20")
                PutItemID(DRVOR, "KSANZ_ZH", "20")
                PutItemID(DRVOR, "GWANZ_ZH", "20")

                PutItemID(DRVOR, "Mit_PRF", "F")
                PutItemID(DRVOR, "TSM_SA", "T")
                ' These four splitter distances equal the fallbacks used when a stored value is 0
                ' or reading it throws, so both cases produce the same layout.
                PutItemID(DRVOR, "SPLITTER_HOR", "540")
                PutItemID(DRVOR, "SPLITTER_OVT", "800")
                PutItemID(DRVOR, "SPLITTER_UVT", "800")
                PutItemID(DRVOR, "SPLITTER_URE", "232")
                ' MERKER_MAX "T" opens the window maximized, so ME_X, ME_Y, X_POS and Y_POS are
                ' not needed for a new row and are not written.
                PutItemID(DRVOR, "MERKER_MAX", "T")


                ' The row's DRVOR column receives the finished string, and PROGRAMM and BENUTZER
                ' get the same two values the SELECT filtered on.
                DRVOR_Row.Item("DRVOR") = DRVOR
                DRVOR_Row.Item("PROGRAMM") = Name
                DRVOR_Row.Item("BENUTZER") = AppVar.BENUTZER

                dtKAVOR.Rows.Add(DRVOR_Row)
                ' Update sends the added row through the builder's InsertCommand right away, so
                ' the defaults are stored before anything is changed on the form. An error here
                ' goes to the outer Catch and skips the rest of the method.
                daKAVOR.Update(dtKAVOR)
            Else
                ' Only the first returned row is used; if several rows match the same program and
                ' user, the others are ignored.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            'CHECKED TON
            If iBSStr(GetItemID(DRVOR, "tsm_TON")) = "" Then
                ' For each flag like this one, the stored value is compared with "T". "T" checks
                ' the item, an empty value picks the item's default (unchecked here), and any
                ' other value unchecks it. The same shape repeats below, with only the key, the
                ' item and the empty-value default changing.
                tsm_TON.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TON")) = "T" Then
                    tsm_TON.Checked = True
                Else
                    tsm_TON.Checked = False
                End If
            End If

            'CHECKED WIF_KUN
            If iBSStr(GetItemID(DRVOR, "tsm_WIF_KUN")) = "" Then
                tsm_WIF_KUN.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_WIF_KUN")) = "T" Then
                    tsm_WIF_KUN.Checked = True
                Else
                    tsm_WIF_KUN.Checked = False
                End If
            End If

            'CHECKED WIF_TX1
            If iBSStr(GetItemID(DRVOR, "tsm_WIF_TX1")) = "" Then
                tsm_WIF_TX1.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_WIF_TX1")) = "T" Then
                    tsm_WIF_TX1.Checked = True
                Else
                    tsm_WIF_TX1.Checked = False
                End If
            End If

            'CHECKED WIF_TX3
            If iBSStr(GetItemID(DRVOR, "tsm_WIF_TX3")) = "" Then
                tsm_WIF_TX3.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_WIF_TX3")) = "T" Then
                    tsm_WIF_TX3.Checked = True
                Else
                    tsm_WIF_TX3.Checked = False
                End If
            End If

            'CHECKED WIF_TX8
            If iBSStr(GetItemID(DRVOR, "tsm_WIF_TX8")) = "" Then
                tsm_WIF_TX8.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_WIF_TX8")) = "T" Then
                    tsm_WIF_TX8.Checked = True
                Else
                    tsm_WIF_TX8.Checked = False
                End If
            End If

            'CHECKED WIF_ART
            If iBSStr(GetItemID(DRVOR, "tsm_WIF_ART")) = "" Then
                tsm_WIF_ART.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_WIF_ART")) = "T" Then
                    tsm_WIF_ART.Checked = True
                Else
                    tsm_WIF_ART.Checked = False
                End If
            End If

            'CHECKED WIF_UNR
            If iBSStr(GetItemID(DRVOR, "tsm_WIF_UNR")) = "" Then
                tsm_WIF_UNR.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_WIF_UNR")) = "T" Then
                    tsm_WIF_UNR.Checked = True
                Else
                    tsm_WIF_UNR.Checked = False
                End If
            End If

            'CHECKED WIF_ZNR
            If iBSStr(GetItemID(DRVOR, "tsm_WIF_ZNR")) = "" Then
                tsm_WIF_ZNR.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_WIF_ZNR")) = "T" Then
                    tsm_WIF_ZNR.Checked = True
                Else
                    tsm_WIF_ZNR.Checked = False
                End If
            End If

            'CHECKED WIF_P13
            If iBSStr(GetItemID(DRVOR, "tsm_WIF_P13")) = "" Then
                tsm_WIF_P13.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_WIF_P13")) = "T" Then
                    tsm_WIF_P13.Checked = True
                Else
                    tsm_WIF_P13.Checked = False
                End If
            End If

            'CHECKED WIF_P14
            If iBSStr(GetItemID(DRVOR, "tsm_WIF_P14")) = "" Then
                tsm_WIF_P14.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_WIF_P14")) = "T" Then
                    tsm_WIF_P14.Checked = True
                Else
                    tsm_WIF_P14.Checked = False
                End If
            End If

            'CHECKED WIF_EKO
            If iBSStr(GetItemID(DRVOR, "tsm_WIF_EKO")) = "" Then
                tsm_WIF_EKO.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_WIF_EKO")) = "T" Then
                    tsm_WIF_EKO.Checked = True
                Else
                    tsm_WIF_EKO.Checked = False
                End If
            End If

            'CHECKED WIF_KST
            If iBSStr(GetItemID(DRVOR, "tsm_WIF_KST")) = "" Then
                tsm_WIF_KST.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_WIF_KST")) = "T" Then
                    tsm_WIF_KST.Checked = True
                Else
                    tsm_WIF_KST.Checked = False
                End If
            End If

            'CHECKED WIF_BBO
            If iBSStr(GetItemID(DRVOR, "tsm_WIF_BBO")) = "" Then
                tsm_WIF_BBO.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_WIF_BBO")) = "T" Then
                    tsm_WIF_BBO.Checked = True
                Else
                    tsm_WIF_BBO.Checked = False
                End If
            End If

            'CHECKED WIF_RNR
            If iBSStr(GetItemID(DRVOR, "tsm_WIF_RNR")) = "" Then
                tsm_WIF_RNR.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_WIF_RNR")) = "T" Then
                    tsm_WIF_RNR.Checked = True
                Else
                    tsm_WIF_RNR.Checked = False
                End If
            End If

            'CHECKED BT1
            If iBSStr(GetItemID(DRVOR, "tsm_BT1")) = "" Then
                ' Unlike most flags, tsm_BT1 defaults to checked when empty; the key is tsm_BT1
                ' while the menu item is tsm_BT1X.
                tsm_BT1X.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_BT1")) = "T" Then
                    tsm_BT1X.Checked = True
                Else
                    tsm_BT1X.Checked = False
                End If
            End If
            ' When tsm_BT1X ends up checked, tsm_BT1X_01 is checked whatever tsm_BT1_XX holds.
            ' Only when tsm_BT1X is unchecked does tsm_BT1_XX choose: empty gives _02, "1" gives
            ' _01, "2" gives _02, "5" gives _05, and any other value, for example "7", gives _10.
            ' Only the chosen item is set True; the others are not set False here.
            If tsm_BT1X.Checked = True Then
                tsm_BT1X_01.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_BT1_XX")) = "" Then
                    tsm_BT1X_02.Checked = True
                Else
                    If iBSStr(GetItemID(DRVOR, "tsm_BT1_XX")) = "1" Then
                        tsm_BT1X_01.Checked = True
                    Else
                        If iBSStr(GetItemID(DRVOR, "tsm_BT1_XX")) = "2" Then
                            tsm_BT1X_02.Checked = True
                        Else
                            If iBSStr(GetItemID(DRVOR, "tsm_BT1_XX")) = "5" Then
                                tsm_BT1X_05.Checked = True
                            Else
                                tsm_BT1X_10.Checked = True
                            End If
                        End If
                    End If
                End If
            End If
            ' tsm_BT1_ANZ is read independently of the choice above and defaults to unchecked.
            If iBSStr(GetItemID(DRVOR, "tsm_BT1_ANZ")) = "" Then
                tsm_BT1X_ANZ.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_BT1_ANZ")) = "T" Then
                    tsm_BT1X_ANZ.Checked = True
                Else
                    tsm_BT1X_ANZ.Checked = False
                End If
            End If

            'CHECKED BEZEICHNUNG
            If iBSStr(GetItemID(DRVOR, "tsm_BDBEZ")) = "" Then
                ' tsm_BDBEZ and tsm_LEKZ both default to checked when empty, so a new row, which
                ' writes neither key, shows them checked.
                tsm_BDBEZ.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_BDBEZ")) = "T" Then
                    tsm_BDBEZ.Checked = True
                Else
                    tsm_BDBEZ.Checked = False
                End If
            End If

            'CHECKED LEKZ
            If iBSStr(GetItemID(DRVOR, "tsm_LEKZ")) = "" Then
                tsm_LEKZ.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_LEKZ")) = "T" Then
                    tsm_LEKZ.Checked = True
                Else
                    tsm_LEKZ.Checked = False
                End If
            End If

            'CHECKED F8F2
            If iBSStr(GetItemID(DRVOR, "tsm_F8F2")) = "" Then
                ' A new row stores an empty tsm_F8F2, so that item starts unchecked.
                tsm_F8F2.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_F8F2")) = "T" Then
                    tsm_F8F2.Checked = True
                Else
                    tsm_F8F2.Checked = False
                End If
            End If

            'BELEGTEXTFELD
            If iBSInt(GetItemID(DRVOR, "tsm_ALF_FNR")) > 0 Then
                ' Only a value above 0 is applied, to both the ALF_FNR field and the menu text. A
                ' stored 0, a negative number or an empty entry leaves both as they were before
                ' this method.
                ALF_FNR = iBSInt(GetItemID(DRVOR, "tsm_ALF_FNR"))
                tsm_ALF_FNR.Text = iBSInt(GetItemID(DRVOR, "tsm_ALF_FNR"))
            End If

            'CHEKCED OP_BKR
            If iBSStr(GetItemID(DRVOR, "tsm_OP_BKR")) = "" Then
                ' A new row stores "F" for tsm_OP_BKR and tsm_AKTBKR; since "F" is not "T", both
                ' start unchecked.
                tsm_OP_BKR.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_OP_BKR")) = "T" Then
                    tsm_OP_BKR.Checked = True
                Else
                    tsm_OP_BKR.Checked = False
                End If
            End If

            'CHECKED AKTBKR
            If iBSStr(GetItemID(DRVOR, "tsm_AKTBKR")) = "" Then
                tsm_AKTBKR.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_AKTBKR")) = "T" Then
                    tsm_AKTBKR.Checked = True
                Else
                    tsm_AKTBKR.Checked = False
                End If
            End If

            'CHECKED TT
            If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                ' A new row stores "T" for tsm_TT, and an empty value also checks it.
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If


            'CHECKED "SCHRIST"
            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    ' L_SCHRIST is called only on this path, right after the item is checked, so
                    ' at load it runs only when the stored value is exactly "T".
                    tsm_SCHRIST.Checked = True
                    'L_SCHRIST
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            'CHECKED PROZ
            If iBSStr(GetItemID(DRVOR, "tsm_PROZ")) = "" Then
                tsm_PROZ.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_PROZ")) = "T" Then
                    tsm_PROZ.Checked = True
                Else
                    tsm_PROZ.Checked = False
                End If
            End If

            'CHEKED VPREIS
            If iBSStr(GetItemID(DRVOR, "tsm_VPREIS")) = "" Then
                tsm_VPREIS.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_VPREIS")) = "T" Then
                    tsm_VPREIS.Checked = True
                Else
                    tsm_VPREIS.Checked = False
                End If
            End If

            'CHECKED PDF_QUER
            If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "" Then
                ' Here the key PDF_QUER drives the item tsm_QUER; the names differ, so renaming
                ' either side means changing this check.
                tsm_QUER.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' SCHRIFTGRAD
            If iBSStr(GetItemID(DRVOR, "GRAD")) = "9" Then
                ' Only "9", "10", "11" and "12" select their own size item. The new-row default
                ' "8", an empty value and any other value such as "14" all fall through to tsm_08,
                ' and only the selected item is set True.
                tsm_09.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "GRAD")) = "10" Then
                    tsm_10.Checked = True
                Else
                    If iBSStr(GetItemID(DRVOR, "GRAD")) = "11" Then
                        tsm_11.Checked = True
                    Else
                        If iBSStr(GetItemID(DRVOR, "GRAD")) = "12" Then
                            tsm_12.Checked = True
                        Else
                            tsm_08.Checked = True
                        End If
                    End If
                End If
            End If

            'CHECKED ANZ
            If iBSStr(GetItemID(DRVOR, "ANZ")).Trim = "" Then
                ' ANZ is trimmed before comparing. Empty or "A" selects tsm_ALLES, "H" selects
                ' tsm_100, and "T" selects tsm_1000. Any other letter, for example "X", also
                ' selects tsm_100.
                tsm_ALLES.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "ANZ")).Trim = "A" Then
                    tsm_ALLES.Checked = True
                Else
                    If iBSStr(GetItemID(DRVOR, "ANZ")).Trim = "H" Then
                        tsm_100.Checked = True
                    Else
                        If iBSStr(GetItemID(DRVOR, "ANZ")).Trim = "T" Then
                            tsm_1000.Checked = True
                        Else
                            tsm_100.Checked = True
                        End If
                    End If
                End If
            End If

            'Checked SA
            If iBSStr(GetItemID(DRVOR, "TSM_SA")) = "" Then
                ' The key is spelled TSM_SA, matching the spelling written for a new row; an empty
                ' value checks the item.
                tsm_SA.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "TSM_SA")) = "T" Then
                    tsm_SA.Checked = True
                Else
                    tsm_SA.Checked = False
                End If
            End If

            'CHECKED EXCEL
            If iBSStr(GetItemID(DRVOR, "EXART_EXCEL")) = "" Then
                ' Excel export defaults to checked when empty while PDF export below defaults to
                ' unchecked, matching the "T" and "F" written for a new row.
                tsm_EXART_EXCEL.Checked = True
            Else
                If iBSStr(GetItemID(DRVOR, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            'CHECKED PDF
            If iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            'CHECKED TAB
            If iBSStr(GetItemID(DRVOR, "tsm_TAB")) = "" Then
                tsm_TAB.Checked = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TAB")) = "T" Then
                    tsm_TAB.Checked = True
                Else
                    tsm_TAB.Checked = False
                End If
            End If

            ' Tab acceptance is only switched on here; when tsm_TAB is unchecked, the three text
            ' fields keep whatever AcceptsTab value they already had.
            If tsm_TAB.Checked = True Then
                ' FÜR DAS BELEGTEXTFELD
                TEXT_01.AcceptsTab = True
                TEXT_08.AcceptsTab = True
                RD_TEXT.AcceptsTab = True
            End If

            'ANZEIGETYP
            DD_TYP.Value = iBSStr(GetItemID(DRVOR, "TYP")).Trim
            ' TYP is trimmed, and an empty result falls back to "R", the value a new row stores.
            If DD_TYP.Value = "" Then DD_TYP.Value = "R"

            'BUCHUNGSKREIS
            DD_BKR.Value = iBSInt(GetItemID(DRVOR, "JAHR")) & "." & iBSInt(GetItemID(DRVOR, "BKR"))
            ' With a new row's JAHR "0000" and BKR "00", and iBSInt reading both as 0, DD_BKR
            ' receives "0.0".
            If DD_BKR.Value = "" Then DD_BKR.Value = "0.0"

            'STANDARD BUCHUNGSKREIS
            BKR_STD = iBSStr(GetItemID(DRVOR, "BKR_STD"))
            ' BKR_STD is kept as text and falls back to "0.0" when empty.
            If BKR_STD = "" Then BKR_STD = "0.0"

            '---------------------------------------------------------------------------------
            ' ZEILENHÖHE "REGISTER"
            '---------------------------------------------------------------------------------

            rkanz_zh = iBSInt(GetItemID(DRVOR, "RKANZ_ZH"))
            ' Heights below 20 are raised to 20 and larger ones are kept: a stored "15" becomes
            ' 20, "28" stays 28, and an entry that iBSInt reads as 0 becomes 20.
            If rkanz_zh < 20 Then rkanz_zh = 20
            ' L_RKANZ_FONT and L_RDANZ_FONT are each called only after their own height variable
            ' has been set; the other grids' heights are just stored, with no call following.
            L_RKANZ_FONT()

            rdanz_zh = iBSInt(GetItemID(DRVOR, "RDANZ_ZH"))
            If rdanz_zh < 20 Then rdanz_zh = 20
            L_RDANZ_FONT()

            zbanz_zh = iBSInt(GetItemID(DRVOR, "ZBANZ_ZH"))
            If zbanz_zh < 20 Then zbanz_zh = 20

            maanz_zh = iBSInt(GetItemID(DRVOR, "MAANZ_ZH"))
            If maanz_zh < 20 Then maanz_zh = 20

            mwanz_zh = iBSInt(GetItemID(DRVOR, "MWANZ_ZH"))
            If mwanz_zh < 20 Then mwanz_zh = 20

            kzanz_zh = iBSInt(GetItemID(DRVOR, "KZANZ_ZH"))
            If kzanz_zh < 20 Then kzanz_zh = 20

            fianz_zh = iBSInt(GetItemID(DRVOR, "FIANZ_ZH"))
            If fianz_zh < 20 Then fianz_zh = 20

            fsanz_zh = iBSInt(GetItemID(DRVOR, "FSANZ_ZH"))
            If fsanz_zh < 20 Then fsanz_zh = 20

            pranz_zh = iBSInt(GetItemID(DRVOR, "PRANZ_ZH"))
            If pranz_zh < 20 Then pranz_zh = 20

            ozanz_zh = iBSInt(GetItemID(DRVOR, "OZANZ_ZH"))
            If ozanz_zh < 20 Then ozanz_zh = 20

            ktanz_zh = iBSInt(GetItemID(DRVOR, "KTANZ_ZH"))
            If ktanz_zh < 20 Then ktanz_zh = 20

            ksanz_zh = iBSInt(GetItemID(DRVOR, "KSANZ_ZH"))
            If ksanz_zh < 20 Then ksanz_zh = 20

            gwanz_zh = iBSInt(GetItemID(DRVOR, "GWANZ_ZH"))
            If gwanz_zh < 20 Then gwanz_zh = 20


            'UST
            tsm_UST_P13.Text = iBSInt(GetItemID(DRVOR, "tsm_UST_P13"))

            'EXPORTORDNER
            BKR_EXP = iBSStr(GetItemID(DRVOR, "BKR_EXP"))
            ' An empty export folder falls back to TMPDIR, and the menu text shows whichever
            ' folder is in effect.
            If BKR_EXP = "" Then BKR_EXP = TMPDIR
            tsm_BKR_EXP.Text = BKR_EXP


            'MAXIMIZE DER MERKER BERÜCKSICHTIGEN
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "" Then
                ' An empty MERKER_MAX is written as "T" into the local DRVOR string only; nothing
                ' in this method saves that change to the database.
                PutItemID(DRVOR, "MERKER_MAX", "T")
            End If
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                ' For a window that is not maximized, the size comes from ME_X and ME_Y, with a
                ' value below 200 replaced by 1280 or 1024: a stored 150 by 900 becomes 1280 by
                ' 900. If reading either value throws, both fall back to 1280 by 1024.
                Dim me_x As Integer = 1280
                Dim me_y As Integer = 1024
                Try
                    me_x = iBSInt(GetItemID(DRVOR, "ME_X"))
                    me_y = iBSInt(GetItemID(DRVOR, "ME_Y"))
                    If me_x < 200 Then me_x = 1280
                    If me_y < 200 Then me_y = 1024
                Catch ex As Exception
                    me_x = 1280
                    me_y = 1024
                End Try
                ' X_POS and Y_POS are read outside the inner Try, so an exception here reaches the
                ' outer Catch. The results land in the x_pos and y_pos fields, which the screen
                ' check below uses.
                x_pos = iBSInt(GetItemID(DRVOR, "X_POS"))
                y_pos = iBSInt(GetItemID(DRVOR, "Y_POS"))
                Me.SetDesktopBounds(x_pos, y_pos, me_x, me_y)
            End If


            ' Checks the same key again after the branch above, and sets Maximized only when
            ' MERKER_MAX still reads as empty.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "" Then
                Me.WindowState = FormWindowState.Maximized
            End If

            ' When the window was maximized, x_pos and y_pos keep their earlier values, because
            ' only the branch above assigns them in this method.
            Dim screens() As Screen = Screen.AllScreens
            Dim monitor_ok As Boolean = False
            Dim devicename As String = ""
            Dim width As Integer


            Dim height As Integer
            ' The position counts as on-screen when it is not past the right or bottom edge of one
            ' screen of the list; only when it is past those of every screen is the window reset.
            For Each myscreen As Screen In screens
                devicename = devicename & myscreen.DeviceName
                width = myscreen.Bounds.Width
                height = myscreen.Bounds.Height
                ' Example: with one screen at 0,0 sized 1920 by 1080, a saved position of 2500,300
                ' lies past the right edge and fails. If a second screen to its right reaches x =
                ' 3840, the same position passes.
                If x_pos <= myscreen.Bounds.Right AndAlso y_pos <= myscreen.Bounds.Bottom Then
                    monitor_ok = True
                    Exit For
                End If
            Next

            If monitor_ok = False Then
                ' StartMerker is False only while tsm_NORM's click runs and is True again
                ' afterwards, so code reading it during that click sees False. The click is
                ' performed only when no screen passed the check.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            '-----------------------------------------------------------
            ' SCHRIFTGRÖSSE TEXTFELD
            '-----------------------------------------------------------

            UD_RD_TEXT.Value = iBSInt(GetItemID(DRVOR, "RD_Font"))
            ' The text font size is kept between 7 and 50: a stored 0, 5 or 60 becomes 9, while 12
            ' stays 12.
            If UD_RD_TEXT.Value < 7 Or UD_RD_TEXT.Value > 50 Then
                UD_RD_TEXT.Value = 9
            End If

            ' The font is built from the already limited value, so this code never gives RD_TEXT a
            ' size outside 7 to 50.
            RD_TEXT.Font = New Font("Microsoft Sans Serif", UD_RD_TEXT.Value, FontStyle.Regular)

            ' RD_TEXT's fore and back colours come from FARBE_ANZ_V and FARBE_ANZ_H, not from the
            ' settings string.
            RD_TEXT.Appearance.ForeColor = FARBE_ANZ_V
            RD_TEXT.Appearance.BackColor = FARBE_ANZ_H

            Dim splitterdist As Integer = 0



            Try
                ' Each splitter follows the same rule: a stored 0, or a read that throws, is
                ' replaced by the default. The defaults are 540 for SPLITTER_HOR, 800 for
                ' SPLITTER_OVT and SPLITTER_UVT, and 232 for SPLITTER_URE; any other number is
                ' passed on unchanged.
                splitterdist = iBSInt(GetItemID(DRVOR, "SPLITTER_HOR"))
                If splitterdist = 0 Then
                    splitterdist = 540
                End If
            Catch ex As Exception
                splitterdist = 540
            End Try
            ' The assignment lies outside the inner Try. If the control rejects the distance, the
            ' outer Catch reports it, and the remaining splitters, borders and colour settings are
            ' skipped.
            SPLITTER_HOR.SplitterDistance = splitterdist
            ' mima_hor keeps the horizontal splitter distance that was applied at load.
            mima_hor = splitterdist
            Try
                ' splitterdist is reused for each splitter, and every block assigns it anew on
                ' both paths, so no value carries over from the previous splitter.
                splitterdist = iBSInt(GetItemID(DRVOR, "SPLITTER_OVT"))
                If splitterdist = 0 Then
                    splitterdist = 800
                End If
            Catch ex As Exception
                splitterdist = 800
            End Try
            SPLITTER_OVT.SplitterDistance = splitterdist
            Try
                splitterdist = iBSInt(GetItemID(DRVOR, "SPLITTER_UVT"))
                If splitterdist = 0 Then
                    splitterdist = 800
                End If
            Catch ex As Exception
                splitterdist = 800
            End Try
            SPLITTER_UVT.SplitterDistance = splitterdist

            Try
                splitterdist = iBSInt(GetItemID(DRVOR, "SPLITTER_URE"))
                If splitterdist = 0 Then
                    splitterdist = 232
                End If
            Catch ex As Exception
                splitterdist = 232
            End Try

            SPLITTER_URE.SplitterDistance = splitterdist

            ' The border style is set only after all four distances have been applied without
            ' error.
            SPLITTER_HOR.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_OVT.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_UVT.BorderStyle = BorderStyle.FixedSingle
            SPLITTER_URE.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception
            ' A failure anywhere in this first stage is passed to Fehlermeldung with the stack
            ' trace, and Exit Sub then ends the method, so the KABPR111 settings are not loaded;
            ' the Finally still disposes cmd.
            Dim ErrSt As New StackTrace
            Dim ErrFo As New Fehlermeldung(ErrSt, ex, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        '====================================================================================
        'HOLEN DER LISTABSTÄNDE UND WERTE
        '====================================================================================

        Dim cmdX As New System.Data.Odbc.OdbcCommand

        cmdX.Parameters.Clear()

        'HOCHLAUFEN VORGABEN EINLESEN
        cmdX.Connection = cnnPGMKAIBS
        ' This second query reads the settings row of program KABPR111 for the same user, through
        ' the same adapter and table. It lies outside any Try, so an exception here goes to the
        ' caller.
        cmdX.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
        ' The ? placeholders again bind by position, PROGRAMM before BENUTZER.
        cmdX.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABPR111"
        cmdX.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
        cmdX.CommandType = CommandType.Text

        daKAVOR.SelectCommand = cmdX
        dtKAVOR.Clear()
        ' After this Fill, dtKAVOR and daKAVOR.SelectCommand describe KABPR111, so code that later
        ' uses dtKAVOR sees that row unless it fills the table again.
        daKAVOR.Fill(dtKAVOR)

        ' Without a KABPR111 row the method ends here, and SCHRIST and the four colour fields keep
        ' the values they held before.
        If dtKAVOR.Rows.Count = 0 Then Exit Sub
        Dim DRVOR_V As String
        ' As in the first stage, only the first returned row is read.
        DRVOR_V = dtKAVOR.Rows(0).Item("DRVOR")

        ' SCHRIST becomes "Bold" only for exactly "T"; an empty or any other value gives
        ' "Regular".
        If iBSStr(GetItemID(DRVOR_V, "tsm_SCHRIST")) = "T" Then
            SCHRIST = "Bold"
        Else
            SCHRIST = "Regular"
        End If

        ' The trimmed name is matched against a fixed list of colours. "Standard" gives Nothing
        ' and an empty value gives PeachPuff. A name not in the list, for example "Red", matches
        ' no branch, so HeaderFarbe keeps its previous value.
        If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "PeachPuff" Then
            HeaderFarbe = Color.PeachPuff
        Else
            If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "Firebrick" Then
                HeaderFarbe = Color.Firebrick
            Else
                If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "LightBlue" Then
                    HeaderFarbe = Color.LightBlue
                Else
                    If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "LemonChiffon" Then
                        HeaderFarbe = Color.LemonChiffon
                    Else
                        If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "LightGreen" Then
                            HeaderFarbe = Color.LightGreen
                        Else
                            If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "LightCyan" Then
                                HeaderFarbe = Color.LightCyan
                            Else
                                If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "LightGoldenrodYellow" Then
                                    HeaderFarbe = Color.LightGoldenrodYellow
                                Else
                                    If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "LightGray" Then
                                        HeaderFarbe = Color.LightGray
                                    Else
                                        If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "LightCoral" Then
                                            HeaderFarbe = Color.LightCoral
                                        Else
                                            If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "LightSalmon" Then
                                                HeaderFarbe = Color.LightSalmon
                                            Else
                                                If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "LightPink" Then
                                                    HeaderFarbe = Color.LightPink
                                                Else
                                                    If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "LightSlateGray" Then
                                                        HeaderFarbe = Color.LightSlateGray
                                                    Else
                                                        If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "LightYellow" Then
                                                            HeaderFarbe = Color.LightYellow
                                                        Else
                                                            If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "WhiteSmoke" Then
                                                                HeaderFarbe = Color.WhiteSmoke
                                                            Else
                                                                If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "CornflowerBlue" Then
                                                                    HeaderFarbe = Color.CornflowerBlue
                                                                Else
                                                                    If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "FloralWhite" Then
                                                                        HeaderFarbe = Color.FloralWhite
                                                                    Else
                                                                        If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "Goldenrod" Then
                                                                            HeaderFarbe = Color.Goldenrod
                                                                        Else
                                                                            If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "Honeydew" Then
                                                                                HeaderFarbe = Color.Honeydew
                                                                            Else
                                                                                If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "MintCream" Then
                                                                                    HeaderFarbe = Color.MintCream
                                                                                Else
                                                                                    If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "Standard" Then
                                                                                        ' Nothing assigns the field's default value rather
                                                                                        ' than a named colour, so "Standard" and an empty
                                                                                        ' entry lead to different results.
                                                                                        HeaderFarbe = Nothing
                                                                                    Else
                                                                                        If iBSStr(GetItemID(DRVOR_V, "HeaderFarbe")).Trim = "" Then
                                                                                            HeaderFarbe = Color.PeachPuff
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
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' F7Farbe follows the same scheme with a shorter list: "Standard" gives Nothing, empty
        ' gives LightCoral, and an unlisted name leaves the field unchanged.
        If iBSStr(GetItemID(DRVOR_V, "F7Farbe")).Trim = "Firebrick" Then
            F7Farbe = Color.Firebrick
        Else
            If iBSStr(GetItemID(DRVOR_V, "F7Farbe")).Trim = "LightCoral" Then
                F7Farbe = Color.LightCoral
            Else
                If iBSStr(GetItemID(DRVOR_V, "F7Farbe")).Trim = "LightCyan" Then
                    F7Farbe = Color.LightCyan
                Else
                    If iBSStr(GetItemID(DRVOR_V, "F7Farbe")).Trim = "LightGray" Then
                        F7Farbe = Color.LightGray
                    Else
                        If iBSStr(GetItemID(DRVOR_V, "F7Farbe")).Trim = "LightPink" Then
                            F7Farbe = Color.LightPink
                        Else
                            If iBSStr(GetItemID(DRVOR_V, "F7Farbe")).Trim = "LightSalmon" Then
                                F7Farbe = Color.LightSalmon
                            Else
                                If iBSStr(GetItemID(DRVOR_V, "F7Farbe")).Trim = "Honeydew" Then
                                    F7Farbe = Color.Honeydew
                                Else
                                    If iBSStr(GetItemID(DRVOR_V, "F7Farbe")).Trim = "MintCream" Then
                                        F7Farbe = Color.MintCream
                                    Else
                                        If iBSStr(GetItemID(DRVOR_V, "F7Farbe")).Trim = "Standard" Then
                                            F7Farbe = Nothing
                                        Else
                                            If iBSStr(GetItemID(DRVOR_V, "F7Farbe")).Trim = "" Then
                                                F7Farbe = Color.LightCoral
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

        ' F8Farbe uses the same scheme with its own list: "Standard" gives Nothing, empty gives
        ' LightGreen, and an unlisted name such as "Red" leaves the field unchanged.
        If iBSStr(GetItemID(DRVOR_V, "F8Farbe")).Trim = "Yellow" Then
            F8Farbe = Color.Yellow
        Else
            If iBSStr(GetItemID(DRVOR_V, "F8Farbe")).Trim = "LightYellow" Then
                F8Farbe = Color.LightYellow
            Else
                If iBSStr(GetItemID(DRVOR_V, "F8Farbe")).Trim = "Green" Then
                    F8Farbe = Color.Green
                Else
                    If iBSStr(GetItemID(DRVOR_V, "F8Farbe")).Trim = "LightGreen" Then
                        F8Farbe = Color.LightGreen
                    Else
                        If iBSStr(GetItemID(DRVOR_V, "F8Farbe")).Trim = "Blue" Then
                            F8Farbe = Color.Blue
                        Else
                            If iBSStr(GetItemID(DRVOR_V, "F8Farbe")).Trim = "LightBlue" Then
                                F8Farbe = Color.LightBlue
                            Else
                                If iBSStr(GetItemID(DRVOR_V, "F8Farbe")).Trim = "Gray" Then
                                    F8Farbe = Color.Gray
                                Else
                                    If iBSStr(GetItemID(DRVOR_V, "F8Farbe")).Trim = "LightGray" Then
                                        F8Farbe = Color.LightGray
                                    Else
                                        If iBSStr(GetItemID(DRVOR_V, "F8Farbe")).Trim = "LightSeaGreen" Then
                                            F8Farbe = Color.LightSeaGreen
                                        Else
                                            If iBSStr(GetItemID(DRVOR_V, "F8Farbe")).Trim = "Honeydew" Then
                                                F8Farbe = Color.Honeydew
                                            Else
                                                If iBSStr(GetItemID(DRVOR_V, "F8Farbe")).Trim = "MintCream" Then
                                                    F8Farbe = Color.MintCream
                                                Else
                                                    If iBSStr(GetItemID(DRVOR_V, "F8Farbe")).Trim = "Standard" Then
                                                        F8Farbe = Nothing
                                                    Else
                                                        If iBSStr(GetItemID(DRVOR_V, "F8Farbe")).Trim = "" Then
                                                            F8Farbe = Color.LightGreen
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

        ' WIFFarbe differs from the three colours above: it has no "Standard" entry, and its
        ' innermost Else always assigns. An empty value gives LightGreen, and any other unlisted
        ' name, including "Standard" or "Red", gives FARBE_WIF_H.
        If iBSStr(GetItemID(DRVOR_V, "WIFFarbe")).Trim = "Yellow" Then
            WIFFarbe = Color.Yellow
        Else
            If iBSStr(GetItemID(DRVOR_V, "WIFFarbe")).Trim = "LightYellow" Then
                WIFFarbe = Color.LightYellow
            Else
                If iBSStr(GetItemID(DRVOR_V, "WIFFarbe")).Trim = "Green" Then
                    WIFFarbe = Color.Green
                Else
                    If iBSStr(GetItemID(DRVOR_V, "WIFFarbe")).Trim = "LightGreen" Then
                        WIFFarbe = Color.LightGreen
                    Else
                        If iBSStr(GetItemID(DRVOR_V, "WIFFarbe")).Trim = "Blue" Then
                            WIFFarbe = Color.Blue
                        Else
                            If iBSStr(GetItemID(DRVOR_V, "WIFFarbe")).Trim = "LightBlue" Then
                                WIFFarbe = Color.LightBlue
                            Else
                                If iBSStr(GetItemID(DRVOR_V, "WIFFarbe")).Trim = "Gray" Then
                                    WIFFarbe = Color.Gray
                                Else
                                    If iBSStr(GetItemID(DRVOR_V, "WIFFarbe")).Trim = "LightGray" Then
                                        WIFFarbe = Color.LightGray
                                    Else
                                        If iBSStr(GetItemID(DRVOR_V, "WIFFarbe")).Trim = "LightSeaGreen" Then
                                            WIFFarbe = Color.LightSeaGreen
                                        Else
                                            If iBSStr(GetItemID(DRVOR_V, "WIFFarbe")).Trim = "Honeydew" Then
                                                WIFFarbe = Color.Honeydew
                                            Else
                                                If iBSStr(GetItemID(DRVOR_V, "WIFFarbe")).Trim = "MintCream" Then
                                                    WIFFarbe = Color.MintCream
                                                Else
                                                    If iBSStr(GetItemID(DRVOR_V, "WIFFarbe")).Trim = "" Then
                                                        WIFFarbe = Color.LightGreen
                                                    Else
                                                        WIFFarbe = FARBE_WIF_H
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

    End Sub
End Class
