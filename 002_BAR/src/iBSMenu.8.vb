' Loads the per-user and per-company settings that iBSMENU needs at startup and puts them into
' form fields, menu items and the PRANZ grid control. It runs in fixed phases over shared adapters
' and tables: the KAUSER user row, the KASFIT company row, the KAVOR settings row stored under
' program "KABPR111", the PRANZ grid layout in GLCFG_GRID, and finally this form's own KAVOR row,
' which holds the splitter positions. Each phase reads a keyed string or XML-like text and turns
' it into flags, colours or sizes. A failure in the KAUSER or KAVOR phases ends the method early,
' so the later phases are skipped.
Imports System.Data.Odbc
Imports GL
Imports LT = System.Drawing
Imports BAR.BAR_Global
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinGrid

Partial Public Class iBSMENU
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "  ZEILENHÖHE  "

    ''' <summary>
    ''' Runs the load phases in order and shares state through class fields. An early Exit Sub
    ''' leaves every field that a later phase would have set at its previous value. That happens on
    ''' a KAUSER error, a missing or failing "KABPR111" KAVOR row, or a missing KAVOR row for this
    ''' form.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' Configures PRANZ before any data is read. Its layout name "STANDARD" is the same
        ' LAYOUTNAME used in the GLCFG_GRID query further down, so the grid and the visibility
        ' flags refer to the same stored layout.
        PRANZ.iBSFirma = AppVar.FIRMA
        PRANZ.iBSProgramm = Me.Name
        PRANZ.iBSBenutzer = AppVar.BENUTZER
        PRANZ.iBSLayoutName = "STANDARD"
        PRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        PRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim befehl As New OdbcCommand

        Try
            befehl.Connection = cnnPGMKAIBS
            ' ODBC parameters are positional. The "?" placeholders are bound in the order the
            ' Parameters.Add calls are made, and the names given to Add do not affect binding.
            befehl.CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
            befehl.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            befehl.CommandType = CommandType.Text

            daKAUSER.SelectCommand = befehl
            daKAUSER.Fill(dtKAUSER)
            ' Rows(0) raises when the user has no KAUSER row. The Catch below then reports the
            ' error and leaves the method, so nothing after this point runs. PROJEKT_AKT starts
            ' out equal to PROJEKT_NR.
            PROJEKT_NR = iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")).Trim
            PROJEKT_AKT = PROJEKT_NR


            ' The command builder derives the insert, update and delete commands from the SELECT
            ' just assigned. Passing True makes it use column names for the generated parameter
            ' names. The adapter can then write changed dtKAUSER rows back through Update.
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAUSER)
            daKAUSER.InsertCommand = cb.GetInsertCommand(True)
            daKAUSER.UpdateCommand = cb.GetUpdateCommand(True)
            daKAUSER.DeleteCommand = cb.GetDeleteCommand(True)
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            befehl.Dispose()
        End Try

        Dim befehlFirma As New OdbcCommand
        Try
            befehlFirma.Connection = cnnPGMKAIBS
            befehlFirma.CommandText = "SELECT * FROM KASFIT WHERE FIRMA = ? "
            befehlFirma.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
            befehlFirma.CommandType = CommandType.Text

            daKASFIT.SelectCommand = befehlFirma
            daKASFIT.Fill(dtKASFIT)

            ' When no KASFIT row matches, ASKText is filled with keyed items through PutItemID:
            ' the text in T0, empty T1 to T5, "OK" in B0, empty B1 to B5, and "F" in BI. ASK() is
            ' called after DollarStatus is set to 0. Execution then falls through to the reads
            ' below.
            If dtKASFIT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Firma nicht gefunden !")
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
                PutItemID(ASKText, "BI", "F")

                DollarStatus = 0
                ASK()

            End If

            ' All sixteen *_FIRMA values come from the single KASFIT row. With no row, Rows(0)
            ' raises and the Catch reports the error without leaving the method. A failing column
            ' read stops the assignments at that point, and every field not yet assigned keeps its
            ' old value.
            PR_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("PR_FIRMA"))
            SD_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("SD_FIRMA"))
            MA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("MA_FIRMA"))
            KT_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("KT_FIRMA"))
            FA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("FA_FIRMA"))
            US_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("US_FIRMA"))
            EH_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("EH_FIRMA"))
            ZB_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("ZB_FIRMA"))
            PA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("PA_FIRMA"))
            KA_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("KA_FIRMA"))
            GE_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("GE_FIRMA"))
            LO_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("LO_FIRMA"))
            TL_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("TL_FIRMA"))
            GW_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("GW_FIRMA"))
            ST_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("ST_FIRMA"))
            UV_FIRMA = iBSInt(dtKASFIT.Rows(0).Item("UV_FIRMA"))

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            befehlFirma.Dispose()
        End Try

        ' The same command object is used again for the later KAVOR read of this form's row.
        ' Parameters are cleared before each use so that stale values do not shift the positional
        ' binding.
        Dim befehl1 As New OdbcCommand
        befehl1.Parameters.Clear()

        Try

            befehl1.Connection = cnnPGMKAIBS
            befehl1.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' This reads the settings row saved under program "KABPR111" for the current user, not
            ' the row for this form's own name. Only the form's own row is read in the last phase.
            befehl1.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABPR111"
            befehl1.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            befehl1.CommandType = CommandType.Text
            daKAVOR.SelectCommand = befehl1
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder is created while daKAVOR selects "KABPR111" rows. The InsertCommand it
            ' generates is the one daKAVOR.Update uses later when this form's first KAVOR row is
            ' created.
            Dim cbKavor As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKavor.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKavor.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKavor.GetDeleteCommand(True)

            ' With no "KABPR111" row the method ends here. The grid layout flags, the splitter
            ' positions and the creation of this form's own KAVOR row are all skipped.
            If dtKAVOR.Rows.Count = 0 Then
                Exit Sub
            End If

            ' DRVOR holds many keyed entries in one string, and each setting below is pulled out
            ' of it with GetItemID.
            Dim drVor As String = iBSStr(dtKAVOR.Rows(0).Item("DRVOR"))
            ' A stored 0 is replaced by the default height of 40. So a PVANZ_ZH of 0 becomes 40,
            ' while 25 is kept as 25.
            PVANZ_ZH = iBSInt(GetItemID(drVor, "PVANZ_ZH"))
            If PVANZ_ZH = 0 Then
                PVANZ_ZH = 40
            End If
            ' In this flag block and the four that follow, only the exact value "T" gives True. An
            ' empty value, "F" or any other text gives False. The nested checks all reduce to that
            ' one test.
            If iBSStr(GetItemID(drVor, "tsm_PROFAV_KUBEZ2")) = "" Then
                PROFAV_KUBEZ2 = False
            Else
                If iBSStr(GetItemID(drVor, "tsm_PROFAV_KUBEZ2")) = "T" Then
                    PROFAV_KUBEZ2 = True
                Else
                    PROFAV_KUBEZ2 = False
                End If
            End If
            If iBSStr(GetItemID(drVor, "tsm_PROFAV_KUBEZ3")) = "" Then
                PROFAV_KUBEZ3 = False
            Else
                If iBSStr(GetItemID(drVor, "tsm_PROFAV_KUBEZ3")) = "T" Then
                    PROFAV_KUBEZ3 = True
                Else
                    PROFAV_KUBEZ3 = False
                End If
            End If
            If iBSStr(GetItemID(drVor, "tsm_PROFAV_KUERZEL")) = "" Then
                PROFAV_KUERZEL = False
            Else
                If iBSStr(GetItemID(drVor, "tsm_PROFAV_KUERZEL")) = "T" Then
                    PROFAV_KUERZEL = True
                Else
                    PROFAV_KUERZEL = False
                End If
            End If
            ' The checked state read here is only a starting value. The GRUPPE check in the grid
            ' layout phase can still set tsm_GRUPPE to checked if that column is visible.
            If iBSStr(GetItemID(drVor, "GRUPPE_iBSMENU")) = "" Then
                tsm_GRUPPE.Checked = False
            Else
                If iBSStr(GetItemID(drVor, "GRUPPE_iBSMENU")) = "T" Then
                    tsm_GRUPPE.Checked = True
                Else
                    tsm_GRUPPE.Checked = False
                End If
            End If
            If iBSStr(GetItemID(drVor, "PRLIST_iBSMENU")) = "" Then
                tsm_PRLIST.Checked = False
            Else
                If iBSStr(GetItemID(drVor, "PRLIST_iBSMENU")) = "T" Then
                    tsm_PRLIST.Checked = True
                Else
                    tsm_PRLIST.Checked = False
                End If
            End If

            ' Any value other than "T", including an empty one, gives "Regular".
            If iBSStr(GetItemID(drVor, "tsm_SCHRIST")) = "T" Then
                SCHRIST = "Bold"
            Else
                SCHRIST = "Regular"
            End If

            ' The stored name is trimmed before it is compared. An empty value gives PeachPuff.
            ' "Standard" assigns Nothing, which for a Color structure is the default Color.Empty.
            ' Any name not listed leaves HeaderFarbe unchanged.
            If iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "PeachPuff" Then
                HeaderFarbe = LT.Color.PeachPuff
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "Firebrick" Then
                HeaderFarbe = LT.Color.Firebrick
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "LightBlue" Then
                HeaderFarbe = LT.Color.LightBlue
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "LemonChiffon" Then
                HeaderFarbe = LT.Color.LemonChiffon
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "LightGreen" Then
                HeaderFarbe = LT.Color.LightGreen
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "LightCyan" Then
                HeaderFarbe = LT.Color.LightCyan
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "LightGoldenrodYellow" Then
                HeaderFarbe = LT.Color.LightGoldenrodYellow
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "LightGray" Then
                HeaderFarbe = LT.Color.LightGray
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "LightCoral" Then
                HeaderFarbe = LT.Color.LightCoral
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "LightSalmon" Then
                HeaderFarbe = LT.Color.LightSalmon
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "LightPink" Then
                HeaderFarbe = LT.Color.LightPink
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "LightSlateGray" Then
                HeaderFarbe = LT.Color.LightSlateGray
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "LightYellow" Then
                HeaderFarbe = LT.Color.LightYellow
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "WhiteSmoke" Then
                HeaderFarbe = LT.Color.WhiteSmoke
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "CornflowerBlue" Then
                HeaderFarbe = LT.Color.CornflowerBlue
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "FloralWhite" Then
                HeaderFarbe = LT.Color.FloralWhite
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "Goldenrod" Then
                HeaderFarbe = LT.Color.Goldenrod
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "Honeydew" Then
                HeaderFarbe = LT.Color.Honeydew
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "MintCream" Then
                HeaderFarbe = LT.Color.MintCream
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "Standard" Then
                HeaderFarbe = Nothing
            ElseIf iBSStr(GetItemID(drVor, "HeaderFarbe")).Trim = "" Then
                HeaderFarbe = LT.Color.PeachPuff
            End If

            ' This follows the same pattern as HeaderFarbe, with its own list of names. An empty
            ' value defaults to LightCoral, "Standard" gives Color.Empty, and an unlisted name
            ' keeps the current F7Farbe.
            If iBSStr(GetItemID(drVor, "F7Farbe")).Trim = "Firebrick" Then
                F7Farbe = LT.Color.Firebrick
            ElseIf iBSStr(GetItemID(drVor, "F7Farbe")).Trim = "LightCoral" Then
                F7Farbe = LT.Color.LightCoral
            ElseIf iBSStr(GetItemID(drVor, "F7Farbe")).Trim = "LightCyan" Then
                F7Farbe = LT.Color.LightCyan
            ElseIf iBSStr(GetItemID(drVor, "F7Farbe")).Trim = "LightGray" Then
                F7Farbe = LT.Color.LightGray
            ElseIf iBSStr(GetItemID(drVor, "F7Farbe")).Trim = "LightPink" Then
                F7Farbe = LT.Color.LightPink
            ElseIf iBSStr(GetItemID(drVor, "F7Farbe")).Trim = "LightSalmon" Then
                F7Farbe = LT.Color.LightSalmon
            ElseIf iBSStr(GetItemID(drVor, "F7Farbe")).Trim = "Honeydew" Then
                F7Farbe = LT.Color.Honeydew
            ElseIf iBSStr(GetItemID(drVor, "F7Farbe")).Trim = "MintCream" Then
                F7Farbe = LT.Color.MintCream
            ElseIf iBSStr(GetItemID(drVor, "F7Farbe")).Trim = "Standard" Then
                F7Farbe = Nothing
            ElseIf iBSStr(GetItemID(drVor, "F7Farbe")).Trim = "" Then
                F7Farbe = LT.Color.LightCoral
            End If

            ' An empty value defaults to LightGreen, "Standard" gives Color.Empty, and an unlisted
            ' name keeps the current F8Farbe.
            If iBSStr(GetItemID(drVor, "F8Farbe")).Trim = "Yellow" Then
                F8Farbe = LT.Color.Yellow
            ElseIf iBSStr(GetItemID(drVor, "F8Farbe")).Trim = "LightYellow" Then
                F8Farbe = LT.Color.LightYellow
            ElseIf iBSStr(GetItemID(drVor, "F8Farbe")).Trim = "Green" Then
                F8Farbe = LT.Color.Green
            ElseIf iBSStr(GetItemID(drVor, "F8Farbe")).Trim = "LightGreen" Then
                F8Farbe = LT.Color.LightGreen
            ElseIf iBSStr(GetItemID(drVor, "F8Farbe")).Trim = "Blue" Then
                F8Farbe = LT.Color.Blue
            ElseIf iBSStr(GetItemID(drVor, "F8Farbe")).Trim = "LightBlue" Then
                F8Farbe = LT.Color.LightBlue
            ElseIf iBSStr(GetItemID(drVor, "F8Farbe")).Trim = "Gray" Then
                F8Farbe = LT.Color.Gray
            ElseIf iBSStr(GetItemID(drVor, "F8Farbe")).Trim = "LightGray" Then
                F8Farbe = LT.Color.LightGray
            ElseIf iBSStr(GetItemID(drVor, "F8Farbe")).Trim = "LightSeaGreen" Then
                F8Farbe = LT.Color.LightSeaGreen
            ElseIf iBSStr(GetItemID(drVor, "F8Farbe")).Trim = "Honeydew" Then
                F8Farbe = LT.Color.Honeydew
            ElseIf iBSStr(GetItemID(drVor, "F8Farbe")).Trim = "MintCream" Then
                F8Farbe = LT.Color.MintCream
            ElseIf iBSStr(GetItemID(drVor, "F8Farbe")).Trim = "Standard" Then
                F8Farbe = Nothing
            ElseIf iBSStr(GetItemID(drVor, "F8Farbe")).Trim = "" Then
                F8Farbe = LT.Color.LightGreen
            End If

            ' Unlike the other colours, this chain has an Else branch. Any unlisted name falls
            ' back to FARBE_WIF_H, and that includes "Standard", because it is not in the list.
            If iBSStr(GetItemID(drVor, "WIFFarbe")).Trim = "Yellow" Then
                WIFFarbe = LT.Color.Yellow
            ElseIf iBSStr(GetItemID(drVor, "WIFFarbe")).Trim = "LightYellow" Then
                WIFFarbe = LT.Color.LightYellow
            ElseIf iBSStr(GetItemID(drVor, "WIFFarbe")).Trim = "Green" Then
                WIFFarbe = LT.Color.Green
            ElseIf iBSStr(GetItemID(drVor, "WIFFarbe")).Trim = "LightGreen" Then
                WIFFarbe = LT.Color.LightGreen
            ElseIf iBSStr(GetItemID(drVor, "WIFFarbe")).Trim = "Blue" Then
                WIFFarbe = LT.Color.Blue
            ElseIf iBSStr(GetItemID(drVor, "WIFFarbe")).Trim = "LightBlue" Then
                WIFFarbe = LT.Color.LightBlue
            ElseIf iBSStr(GetItemID(drVor, "WIFFarbe")).Trim = "Gray" Then
                WIFFarbe = LT.Color.Gray
            ElseIf iBSStr(GetItemID(drVor, "WIFFarbe")).Trim = "LightGray" Then
                WIFFarbe = LT.Color.LightGray
            ElseIf iBSStr(GetItemID(drVor, "WIFFarbe")).Trim = "LightSeaGreen" Then
                WIFFarbe = LT.Color.LightSeaGreen
            ElseIf iBSStr(GetItemID(drVor, "WIFFarbe")).Trim = "" Then
                WIFFarbe = LT.Color.LightGreen
            Else
                WIFFarbe = FARBE_WIF_H
            End If

            ' Only one ANZ_LI_* flag is set to True, and none is reset to False, so a flag set
            ' earlier stays set. Values are compared without Trim. For example, " LJA" or an
            ' unknown code such as "50" sets no flag, while "" or "ALL" sets ANZ_LI_ALL.
            If iBSStr(GetItemID(drVor, "ANZEIGE_AB")) = "" Then
                ANZ_LI_ALL = True
            ElseIf iBSStr(GetItemID(drVor, "ANZEIGE_AB")) = "ALL" Then
                ANZ_LI_ALL = True
            ElseIf iBSStr(GetItemID(drVor, "ANZEIGE_AB")) = "LJA" Then
                ANZ_LI_LJA = True
            ElseIf iBSStr(GetItemID(drVor, "ANZEIGE_AB")) = "LHJ" Then
                ANZ_LI_LHJ = True
            ElseIf iBSStr(GetItemID(drVor, "ANZEIGE_AB")) = "LVJ" Then
                ANZ_LI_LVJ = True
            ElseIf iBSStr(GetItemID(drVor, "ANZEIGE_AB")) = "100" Then
                ANZ_LI_100 = True
            End If

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
            ' A failure anywhere in the "KABPR111" phase, including the colour and flag parsing,
            ' ends the method. The splitter phase does not run.
            Exit Sub
        Finally
            If Not befehl1 Is Nothing Then
                befehl1.Dispose()
            End If
        End Try

        Try
            Dim befehl2 As New OdbcCommand
            befehl2.Parameters.Clear()
            ' The grid layout is read through cnnPGMDBIBS, not cnnPGMKAIBS. Unlike the KAUSER and
            ' KAVOR queries, BENUTZER is upper-cased here. The five Add calls must stay in the
            ' same order as the five placeholders.
            befehl2.Connection = cnnPGMDBIBS
            befehl2.CommandText = "SELECT * FROM GLCFG_GRID " &
            "WHERE PROGRAMM = ? AND BENUTZER = ? AND FIRMA = ? AND GRIDNAME = ? AND LAYOUTNAME = ?"
            befehl2.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABPR111"
            befehl2.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER.ToUpper
            befehl2.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
            befehl2.Parameters.Add("GRIDNAME", OdbcType.Char).Value = "PRANZ"
            befehl2.Parameters.Add("LAYOUTNAME", OdbcType.Char).Value = "STANDARD"
            befehl2.CommandType = CommandType.Text
            daGLCFG_GRID.SelectCommand = befehl2
            dtGLCFG_GRID.Clear()
            daGLCFG_GRID.Fill(dtGLCFG_GRID)

        Catch ex As Exception
            ' A read error fills ASKText with the same key set as the missing-company case before
            ' ASK() is called, and the error is then reported. The method carries on. The
            ' Rows.Count check below decides whether any layout flags are set.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Tabelle 'GLCFG_GRID' konnte nicht gelesen werden!")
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
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0

            ASK()

            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
        Finally

        End Try

        ' DATEN holds the saved PRANZ layout as tagged text. Each block below looks for one
        ' column's KEY tag and takes the next 100 characters. If a HIDDEN true tag appears in that
        ' window, the column counts as hidden. Otherwise the matching flag is set to True. Flags
        ' are only ever set to True here, never to False.
        If dtGLCFG_GRID.Rows.Count > 0 Then
            Dim daten As String = dtGLCFG_GRID.Rows(0).Item("DATEN").ToString
            Dim startpos As Integer = 0
            Dim schluessel As String = ""

            Try

                startpos = daten.IndexOf("<KEY>STATUS</KEY>")
                ' A missing key makes IndexOf return -1, and Substring then raises. Substring also
                ' raises when fewer than 100 characters follow the key. For example, a key found
                ' at position 500 in a 550-character DATEN has only 50 characters left. The empty
                ' Catch swallows both cases, and the flag keeps its value.
                schluessel = daten.Substring(startpos, 100)

                If schluessel.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    ' The empty Then branch means a hidden column changes nothing. Only a column
                    ' whose 100-character window has no HIDDEN true tag sets the flag.
                    tsm_STATUS = True
                End If

            Catch ex As Exception

            End Try

            Try

                ' The same window test is applied to KUBEZ2. If the tag is absent or too close to
                ' the end, the flag is left as it was.
                startpos = daten.IndexOf("<KEY>KUBEZ2</KEY>")
                schluessel = daten.Substring(startpos, 100)

                If schluessel.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_KUBEZ2 = True
                End If

            Catch ex As Exception

            End Try

            Try

                startpos = daten.IndexOf("<KEY>KUBEZ3</KEY>")
                schluessel = daten.Substring(startpos, 100)

                If schluessel.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_KUBEZ3 = True
                End If

            Catch ex As Exception

            End Try

            Try

                ' BAUHERR uses the same 100-character window. Each column has its own Try, so a
                ' failure here does not stop the checks that follow.
                startpos = daten.IndexOf("<KEY>BAUHERR</KEY>")
                schluessel = daten.Substring(startpos, 100)

                If schluessel.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_BAUHERR = True
                End If

            Catch ex As Exception

            End Try

            Try

                startpos = daten.IndexOf("<KEY>KALKULATOR</KEY>")
                schluessel = daten.Substring(startpos, 100)

                If schluessel.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_KALKULATOR = True
                End If

            Catch ex As Exception

            End Try

            Try

                ' This repeats the window test for KALKULIERT. Each KEY tag is matched as exact
                ' text, so a difference in case or spacing counts as not found.
                startpos = daten.IndexOf("<KEY>KALKULIERT</KEY>")
                schluessel = daten.Substring(startpos, 100)

                If schluessel.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_KALKULIERT = True
                End If

            Catch ex As Exception

            End Try

            Try

                startpos = daten.IndexOf("<KEY>SUBMISSION</KEY>")
                schluessel = daten.Substring(startpos, 100)

                If schluessel.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_SUBMISSION = True
                End If

            Catch ex As Exception

            End Try

            Try

                ' The UHRZEIT check sets tsm_UHRZEIT only when the column is present and not
                ' hidden.
                startpos = daten.IndexOf("<KEY>UHRZEIT</KEY>")
                schluessel = daten.Substring(startpos, 100)

                If schluessel.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_UHRZEIT = True
                End If

            Catch ex As Exception

            End Try

            Try

                startpos = daten.IndexOf("<KEY>KOSTENSTELLE</KEY>")
                schluessel = daten.Substring(startpos, 100)

                If schluessel.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_KOSTENSTELLE = True
                End If

            Catch ex As Exception

            End Try
            Try

                ' This block sets the menu item's Checked state directly rather than a field. A
                ' visible GRUPPE column overrides an unchecked GRUPPE_iBSMENU value read earlier
                ' from KAVOR.
                startpos = daten.IndexOf("<KEY>GRUPPE</KEY>")
                schluessel = daten.Substring(startpos, 100)

                If schluessel.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_GRUPPE.Checked = True
                End If

            Catch ex As Exception

            End Try
            Try

                ' The column key is ANLAGE, but the flag it sets is tsm_DAT_ANL.
                startpos = daten.IndexOf("<KEY>ANLAGE</KEY>")
                schluessel = daten.Substring(startpos, 100)

                If schluessel.IndexOf("<HIDDEN>true</HIDDEN>") >= 0 Then
                Else
                    tsm_DAT_ANL = True
                End If

            Catch ex As Exception

            End Try

        End If

        ' Lesen der Kavor  - Aufteilung ist die Definition der Fenstergröße

        befehl1.Parameters.Clear()

        Try

            befehl1.Connection = cnnPGMKAIBS
            befehl1.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' This reads the KAVOR row stored under this form's own name, which holds the splitter
            ' positions, not the "KABPR111" row read earlier.
            befehl1.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            befehl1.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            befehl1.CommandType = CommandType.Text
            daKAVOR.SelectCommand = befehl1
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim drAufteil As String = ""
            Dim splitterpos As Integer

            ' When the user has no row for this form yet, one is created with an empty DRVOR. It
            ' is written with the InsertCommand generated earlier by the builder. The method then
            ' ends, and the splitters keep their designer positions.
            If dtKAVOR.Rows.Count = 0 Then

                Dim NewRow As DataRow
                NewRow = dtKAVOR.NewRow()
                NewRow("DRVOR") = drAufteil
                NewRow("PROGRAMM") = Me.Name
                NewRow("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(NewRow)

                daKAVOR.Update(dtKAVOR)

                Exit Sub

            End If

            drAufteil = iBSStr(dtKAVOR.Rows(0).Item("DRVOR"))

            splitterpos = 0

            'Reading existing entries

            Try
                ' Only positive stored positions are applied, so a missing or zero entry keeps the
                ' current distance. If assigning SplitterDistance raises, for example for a value
                ' outside the splitter's allowed range, the inner Catch ignores it. Because both
                ' splitters share one Try, a failure on the left splitter also skips the
                ' upper-left one.
                splitterpos = iBSInt(GetItemID(drAufteil, "SPLITTER_LINKS"))
                If splitterpos > 0 Then
                    splLinks.SplitterDistance = splitterpos
                End If

                splitterpos = iBSInt(GetItemID(drAufteil, "SPLITTER_LINKS_OBEN"))
                If splitterpos > 0 Then
                    splLinksOben.SplitterDistance = splitterpos
                End If

            Catch ex As Exception

            End Try

        Catch ex As Exception
            ' Errors while reading or creating this form's KAVOR row are reported and end the
            ' method. The inner splitter errors never reach this Catch.
            Dim fm As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub

        Finally
            If Not befehl1 Is Nothing Then
                befehl1.Dispose()
            End If
        End Try

    End Sub

#End Region

End Class
