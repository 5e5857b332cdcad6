' Saves the form's current layout and option choices as this user's defaults for this program.
' L_SETZE_VG loads the KAVOR row keyed by the form's Name and AppVar.BENUTZER through an ODBC
' adapter. It then builds a keyed settings string for the DRVOR column, calling UFModule.PutItemID
' once per setting: window state and bounds, the current project and position, menu check states,
' color choices, splitter distances and the font text. The finished string goes back into the
' first loaded row and is saved through commands generated by an OdbcCommandBuilder. The row must
' already exist, because the method never adds one; any failure outside the inner Try blocks goes
' to GL.Fehlermeldung and nothing is saved.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Report
Imports Infragistics.Win.UltraWinGrid.Document
Imports Infragistics.Win
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Rebuilds the stored DRVOR settings string from the live state of the form's controls and
    ''' fields, then writes it back to KAVOR. It starts from the string already stored rather than
    ''' from an empty one.
    ''' </summary>
    Private Sub L_SETZE_VG()

        ' Created outside the Try so the Finally block can always dispose it, whether the save
        ' succeeds or throws.
        Dim Vorgabecmd As New OdbcCommand
        Vorgabecmd.Parameters.Clear()

        Try
            '------------------Vorgabe Verzeichnis für Select vorbereiten----------------------------------
            '------------------------Program_Default Mandant---------------------------------------
            '------------------------Program_Default Benutzer---------------------------------------

            '------------------------------Setze Default Mandant------------------------------

            Vorgabecmd.Connection = cnnPGMKAIBS
            ' ODBC text commands bind "?" placeholders by position, not by name. The two
            ' Parameters.Add calls below must therefore stay in the same order as PROGRAMM and
            ' BENUTZER appear here.
            Vorgabecmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' Name is the form's Name property, so each form class keeps its own defaults row per
            ' user.
            Vorgabecmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            Vorgabecmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            Vorgabecmd.CommandType = CommandType.Text
            ' The adapter needs this SelectCommand both for Fill and for the OdbcCommandBuilder
            ' below, which derives its insert, update and delete statements from it.
            daKAVOR.SelectCommand = Vorgabecmd

            'und ausführen:

            dtKAVOR.Clear()
            ' The table is cleared first so that Rows(0) below is the row just read for this
            ' program and user, not one left over from an earlier call.
            daKAVOR.Fill(dtKAVOR)

            ' The builder reads the select's schema to generate the write commands. Its generated
            ' UPDATE matches on the original column values, so a row changed elsewhere since Fill
            ' makes Update fail with a concurrency error, which the outer Catch reports.
            Dim cbKAVOR As New OdbcCommandBuilder(daKAVOR)

            ' Passing True makes the generated commands name their parameters after the columns
            ' instead of using positional names.
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            ' ##########################################
            ' Stammdaten
            ' Definition Steuerung in logischer Einheit
            ' ##########################################
            Dim Vorgabestring As String = ""
            ' If no KAVOR row exists for this program and user, Rows(0) throws, control jumps to
            ' the outer Catch, and no settings are saved.
            Vorgabestring = dtKAVOR.Rows(0).Item("DRVOR")

            With dtKAVOR.Rows(0)

                '''''Maximiert oder Standardgroesse

                If Me.WindowState = FormWindowState.Maximized Then

                    ' Maximized state is stored as the letter T or F, the same convention used for
                    ' every boolean setting in this method.
                    UFModule.PutItemID(Vorgabestring, "MERKER_MAX", "T")

                Else

                    UFModule.PutItemID(Vorgabestring, "MERKER_MAX", "F")

                End If
                '''''Maximiert oder Standardgroesse

                UFModule.PutItemID(Vorgabestring, "X_POS", Me.Location.X)
                ' Location and size are saved regardless of WindowState, so a maximized form
                ' stores its maximized bounds together with MERKER_MAX = T.
                UFModule.PutItemID(Vorgabestring, "Y_POS", Me.Location.Y)
                UFModule.PutItemID(Vorgabestring, "ME_X", Me.Width)
                UFModule.PutItemID(Vorgabestring, "ME_Y", Me.Height)

                UFModule.PutItemID(Vorgabestring, "PRZuLetzt", BAR_Global.PROJEKT_NR)
                UFModule.PutItemID(Vorgabestring, "OZZuLetzt", LEPO)
                UFModule.PutItemID(Vorgabestring, "TK215_HR", TK215_HR)
                UFModule.PutItemID(Vorgabestring, "TK215_HG", TK215_HG)
                UFModule.PutItemID(Vorgabestring, "TK215_HB", TK215_HB)
                ' This inner Try swallows errors. If reading one tst_ text fails, the remaining
                ' tst_ entries are skipped but the rest of the settings are still saved.
                Try
                    UFModule.PutItemID(Vorgabestring, "tst_T1", tst_T1.Text)
                    UFModule.PutItemID(Vorgabestring, "tst_T2", tst_T2.Text)
                    UFModule.PutItemID(Vorgabestring, "tst_T3", tst_T3.Text)
                    UFModule.PutItemID(Vorgabestring, "tst_T4", tst_T4.Text)
                    UFModule.PutItemID(Vorgabestring, "tst_T5", tst_T5.Text)
                    UFModule.PutItemID(Vorgabestring, "tst_T6", tst_T6.Text)
                    UFModule.PutItemID(Vorgabestring, "tst_T7", tst_T7.Text)
                    UFModule.PutItemID(Vorgabestring, "tst_T8", tst_T8.Text)
                    UFModule.PutItemID(Vorgabestring, "tst_T9", tst_T9.Text)
                    UFModule.PutItemID(Vorgabestring, "tst_T0", tst_T0.Text)
                Catch ex As Exception
                End Try

                ' Each checkable menu item becomes a T/F entry keyed by its own name, so keys and
                ' control names stay aligned for reading the defaults back.
                If tsm_SCHRIST.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_SCHRIST", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_SCHRIST", "F")
                End If

                If tsm_POSUCH_PA.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_POSUCH_PA", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_POSUCH_PA", "F")
                End If
                ' The three tsm_POLI_* items act as a choice group: the first checked one wins in
                ' this order, and "25" is stored when none is checked.
                If tsm_POLI_25.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_POLI_ZH", "25")
                ElseIf tsm_POLI_50.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_POLI_ZH", "50")
                ElseIf tsm_POLI_VAR.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_POLI_ZH", "VAR")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_POLI_ZH", "25")
                End If

                ' The first checked color item of this group decides the value stored under
                ' tsm_EIN. For example, if both LightBlue and Pink were checked, LightBlue is
                ' stored because it is tested first; with none checked, "Standard" is stored.
                If tsm_EIN_Standard.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_EIN", "Standard")
                ElseIf tsm_EIN_Honeydew.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_EIN", "Honeydew")
                ElseIf tsm_EIN_LightBlue.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_EIN", "LightBlue")
                ElseIf tsm_EIN_LightGray.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_EIN", "LightGray")
                ElseIf tsm_EIN_LightGreen.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_EIN", "LightGreen")
                ElseIf tsm_EIN_LightYellow.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_EIN", "LightYellow")
                ElseIf tsm_EIN_Pink.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_EIN", "Pink")
                ElseIf tsm_EIN_WhiteSmoke.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_EIN", "WhiteSmoke")
                ElseIf tsm_EIN_LavenderBlush.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_EIN", "LavenderBlush")
                ElseIf tsm_EIN_MintCream.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_EIN", "MintCream")
                ElseIf tsm_EIN_Violet.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_EIN", "Violet")
                ElseIf tsm_EIN_Wheat.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_EIN", "Wheat")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_EIN", "Standard")
                End If
                '--------------------------------------------------------------------------------------------------
                If tsm_RWE_Standard.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_RWE", "Standard")
                ElseIf tsm_RWE_Honeydew.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_RWE", "Honeydew")
                ElseIf tsm_RWE_LightBlue.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_RWE", "LightBlue")
                ElseIf tsm_RWE_LightGray.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_RWE", "LightGray")
                ElseIf tsm_RWE_LightGreen.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_RWE", "LightGreen")
                ElseIf tsm_RWE_LightYellow.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_RWE", "LightYellow")
                ElseIf tsm_RWE_Pink.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_RWE", "Pink")
                ElseIf tsm_RWE_WhiteSmoke.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_RWE", "WhiteSmoke")
                ElseIf tsm_RWE_LavenderBlush.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_RWE", "LavenderBlush")
                ElseIf tsm_RWE_MintCream.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_RWE", "MintCream")
                ElseIf tsm_RWE_Violet.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_RWE", "Violet")
                ElseIf tsm_RWE_Wheat.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_RWE", "Wheat")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_RWE", "Standard")
                End If
                '-------------------------------------------------------------------------
                If tsm_ERG_Standard.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_ERG", "Standard")
                ElseIf tsm_ERG_Honeydew.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_ERG", "Honeydew")
                ElseIf tsm_ERG_LightBlue.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_ERG", "LightBlue")
                ElseIf tsm_ERG_LightGray.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_ERG", "LightGray")
                ElseIf tsm_ERG_LightGreen.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_ERG", "LightGreen")
                ElseIf tsm_ERG_LightYellow.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_ERG", "LightYellow")
                ElseIf tsm_ERG_Pink.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_ERG", "Pink")
                ElseIf tsm_ERG_WhiteSmoke.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_ERG", "WhiteSmoke")
                ElseIf tsm_ERG_LavenderBlush.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_ERG", "LavenderBlush")
                ElseIf tsm_ERG_MintCream.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_ERG", "MintCream")
                ElseIf tsm_ERG_Violet.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_ERG", "Violet")
                ElseIf tsm_ERG_Wheat.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_ERG", "Wheat")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_ERG", "Standard")
                End If
                '----------------------------------------------------------------------------------------------------
                '----------------------------------------------------------------------------------------------------


                If tsm_EIN_FETT.Checked Then
                    ' Bold flags for the three color groups are stored independently of the color
                    ' chosen for each group.
                    UFModule.PutItemID(Vorgabestring, "tsm_EIN_FETT", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_EIN_FETT", "F")
                End If
                If tsm_RWE_FETT.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_RWE_FETT", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_RWE_FETT", "F")
                End If
                If tsm_ERG_FETT.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_ERG_FETT", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_ERG_FETT", "F")
                End If

                If tsm_TON.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_TON", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_TON", "F")
                End If

                ' The row height of OZANZ is only saved when P_TREE is False. If there is no
                ' active row, the access throws, the error is swallowed, and OZANZ_ZH is left as
                ' it was in the loaded string.
                If P_TREE = False Then
                    Try
                        UFModule.PutItemID(Vorgabestring, "OZANZ_ZH", GLModule.iBSInt(OZANZ.ActiveRow.Height))
                    Catch ex As Exception
                    End Try
                End If

                If tsm_BATCH.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_BATCH", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_BATCH", "F")
                End If

                ' Only CheckState.Checked counts as T; an Indeterminate state is stored as F.
                If tsb_EXPAND.CheckState = CheckState.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsb_EXPAND", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsb_EXPAND", "F")
                End If

                ' The first checked TL item decides the stored three-digit value, and an empty
                ' string is stored when none of the five is checked.
                If tsm_TL020.Checked Then
                    UFModule.PutItemID(Vorgabestring, "TLVorgabe", "020")
                ElseIf tsm_TL040.Checked Then
                    UFModule.PutItemID(Vorgabestring, "TLVorgabe", "040")
                ElseIf tsm_TL060.Checked Then
                    UFModule.PutItemID(Vorgabestring, "TLVorgabe", "060")
                ElseIf tsm_TL080.Checked Then
                    UFModule.PutItemID(Vorgabestring, "TLVorgabe", "080")
                ElseIf tsm_TL100.Checked Then
                    UFModule.PutItemID(Vorgabestring, "TLVorgabe", "100")
                Else
                    UFModule.PutItemID(Vorgabestring, "TLVorgabe", "")
                End If

                '------------------
                If tsm_AUF_MIT_ART.Checked Then
                    UFModule.PutItemID(Vorgabestring, "AUF_MIT", "ART")
                ElseIf tsm_AUF_MIT_SNR.Checked Then
                    UFModule.PutItemID(Vorgabestring, "AUF_MIT", "SNR")
                ElseIf tsm_AUF_MIT_KA1.Checked Then
                    UFModule.PutItemID(Vorgabestring, "AUF_MIT", "KA1")
                ElseIf tsm_AUF_MIT_KA2.Checked Then
                    UFModule.PutItemID(Vorgabestring, "AUF_MIT", "KA2")
                ElseIf tsm_AUF_MIT_KA3.Checked Then
                    UFModule.PutItemID(Vorgabestring, "AUF_MIT", "KA3")
                ElseIf tsm_AUF_MIT_KA4.Checked Then
                    UFModule.PutItemID(Vorgabestring, "AUF_MIT", "KA4")
                ElseIf tsm_AUF_MIT_KA5.Checked Then
                    UFModule.PutItemID(Vorgabestring, "AUF_MIT", "KA5")
                ElseIf tsm_AUF_MIT_KA6.Checked Then
                    UFModule.PutItemID(Vorgabestring, "AUF_MIT", "KA6")
                ElseIf tsm_AUF_MIT_KA7.Checked Then
                    UFModule.PutItemID(Vorgabestring, "AUF_MIT", "KA7")
                ElseIf tsm_AUF_MIT_KA8.Checked Then
                    UFModule.PutItemID(Vorgabestring, "AUF_MIT", "KA8")
                ElseIf tsm_AUF_MIT_KA9.Checked Then
                    UFModule.PutItemID(Vorgabestring, "AUF_MIT", "KA9")
                Else
                    UFModule.PutItemID(Vorgabestring, "AUF_MIT", "BEZ")
                End If

                If tsm_PFTA.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_PFTA", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_PFTA", "F")
                End If

                If tsm_STUSU.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_STUSU", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_STUSU", "F")
                End If

                'Mit dieser Einstellung werden die TL-Zeiten arbeitstäglichen Zeitbereichen zugeordnet
                If tsm_TLSUM.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_TLSUM", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_TLSUM", "F")
                End If


                'Mit dieser Einstellung werden die TL-Zeiten ohne Berücksichtigung der Arbeitstage
                'aufaddiert
                If tsm_TLSUM_B.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_TLSUM_B", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_TLSUM_B", "F")
                End If

                If tsm_TT.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_TT", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_TT", "F")
                End If

                If tsm_WIEVOR.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_WIEVOR", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_WIEVOR", "F")
                End If

                If tsb_UM.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsb_UM", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsb_UM", "F")
                End If

                If tsm_KEIHT.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_KEIHT", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_KEIHT", "F")
                End If

                If tsm_ANZ_LT.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_ANZ_LT", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_ANZ_LT", "F")
                End If
                ' Reading tscb_POLI.Text is guarded so that a failure here does not stop the
                ' splitter and remaining settings from being saved.
                Try
                    UFModule.PutItemID(Vorgabestring, "POLI_Farbe", tscb_POLI.Text)
                Catch ex As Exception
                End Try
                Dim SPLITTER_DIST As Integer = 0

                ' Splitter distances are stored as plain integers in pixels taken directly from
                ' SplitterDistance.
                SPLITTER_DIST = SPLITTER_VER.SplitterDistance
                UFModule.PutItemID(Vorgabestring, "SPLITTER_VER", SPLITTER_DIST)

                SPLITTER_DIST = SPLITTER_HLI.SplitterDistance
                UFModule.PutItemID(Vorgabestring, "SPLITTER_HLI", SPLITTER_DIST)

                SPLITTER_DIST = SPLITTER_VLI.SplitterDistance
                ' A distance within 4 pixels of RSplitter_VLI is snapped back to RSplitter_VLI, so
                ' tiny drifts do not change the stored value. For example, with RSplitter_VLI =
                ' 300, a distance of 297 differs by 3 and stores 300, while 294 differs by 6 and
                ' stores 294.
                If RSplitter_VLI <> SPLITTER_DIST Then
                    If RSplitter_VLI > SPLITTER_DIST Then
                        If RSplitter_VLI - SPLITTER_DIST < 5 Then
                            SPLITTER_DIST = RSplitter_VLI
                        End If
                    Else
                        If SPLITTER_DIST - RSplitter_VLI < 5 Then
                            SPLITTER_DIST = RSplitter_VLI
                        End If
                    End If
                End If
                UFModule.PutItemID(Vorgabestring, "SPLITTER_VLI", SPLITTER_DIST)

                SPLITTER_DIST = SPLITTER_VL2.SplitterDistance
                ' Distances of 211 and 212 are stored as 210; every other value, including 210 and
                ' 213, is stored unchanged. Both comparisons are cheap, so the non-short-circuit
                ' And causes no side effects here.
                If SPLITTER_DIST > 210 And SPLITTER_DIST < 213 Then
                    SPLITTER_DIST = 210
                End If
                UFModule.PutItemID(Vorgabestring, "SPLITTER_VL2", SPLITTER_DIST)

                SPLITTER_DIST = SPLITTER_HRE.SplitterDistance
                UFModule.PutItemID(Vorgabestring, "SPLITTER_HRE", SPLITTER_DIST)

                SPLITTER_DIST = SPLITTER_EKT.SplitterDistance
                UFModule.PutItemID(Vorgabestring, "SPLITTER_EKT", SPLITTER_DIST)

                UFModule.PutItemID(Vorgabestring, "LEPO", LEPO)

                ' mima_stamm is a field rather than a control, so its state is stored here as T or
                ' F directly from its value.
                If mima_stamm Then

                    UFModule.PutItemID(Vorgabestring, "MIMA_STAMM", "T")

                Else
                    UFModule.PutItemID(Vorgabestring, "MIMA_STAMM", "F")
                End If


                ' The four EKT flags are stored independently; checking tsm_EKT does not force any
                ' of the other three.
                If tsm_EKT.Checked Then
                    UFModule.PutItemID(Vorgabestring, "EKT", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "EKT", "F")
                End If
                If tsm_EKT_Q.Checked Then
                    UFModule.PutItemID(Vorgabestring, "EKT_Q", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "EKT_Q", "F")
                End If
                If tsm_EKT_TEXT.Checked Then
                    UFModule.PutItemID(Vorgabestring, "EKT_TEXT", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "EKT_TEXT", "F")
                End If
                If tsm_EKT_AUTO.Checked Then
                    UFModule.PutItemID(Vorgabestring, "EKT_AUTO", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "EKT_AUTO", "F")
                End If

                '''''''24.04.2013
                If tsm_F8.Checked Then
                    UFModule.PutItemID(Vorgabestring, "F8", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "F8", "F")
                End If

                ' Stored under tsm_POLI, separate from the tsm_POLI_ZH value chosen from the three
                ' POLI items above.
                If tsm_POLI.Checked Then
                    UFModule.PutItemID(Vorgabestring, "tsm_POLI", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "tsm_POLI", "F")
                End If

                ' The menu items tsm_NR and tsm_PR are saved under the keys MIT_NR and MIT_PR, not
                ' under their control names, so a reader must use these keys.
                If tsm_NR.Checked Then
                    UFModule.PutItemID(Vorgabestring, "MIT_NR", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "MIT_NR", "F")
                End If

                If tsm_PR.Checked Then
                    UFModule.PutItemID(Vorgabestring, "MIT_PR", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "MIT_PR", "F")
                End If

                ' stamm_anz is written as it stands, with no check on its value.
                UFModule.PutItemID(Vorgabestring, "STAMM_ANZ", stamm_anz)

                If tsm_UMPR.Checked Then
                    UFModule.PutItemID(Vorgabestring, "UMPR_ANZ", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "UMPR_ANZ", "F")
                End If

                If tsm_SA.Checked Then
                    UFModule.PutItemID(Vorgabestring, "TSM_SA", "T")
                Else
                    UFModule.PutItemID(Vorgabestring, "TSM_SA", "F")
                End If

                ' The font is saved as the text shown in B_FONT, not as a Font object, so reading
                ' it back depends on that text format.
                UFModule.PutItemID(Vorgabestring, "FONT", B_FONT.Text)
                ' Only now does the built string enter the DataRow, marking the row as modified so
                ' that Update sends it.
                .Item("DRVOR") = Vorgabestring


                ' PROGRAMM and BENUTZER are set to the same values used for the select, so the row
                ' keeps the key it was loaded by.
                .Item("PROGRAMM") = Name
                .Item("BENUTZER") = AppVar.BENUTZER

                ' Update sends only the changed row through the generated UpdateCommand. A failure
                ' here, such as a concurrency mismatch, is handled by the outer Catch.
                daKAVOR.Update(dtKAVOR)
            End With


        Catch ex As Exception
            ' The error is passed to GL.Fehlermeldung with the current stack trace, and the method
            ' returns without rethrowing, so callers do not learn that the save failed.
            Dim neu As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
            '------------------Vorgabeverzeichnis--------------------
            Vorgabecmd.Dispose()
        End Try


    End Sub


End Class
