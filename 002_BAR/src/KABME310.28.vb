' Saves this form's per-user settings when it closes and tidies up after it. L_SETZE_VG loads the
' KAVOR row for this form name and user. It folds window geometry, colour and option menu choices,
' last project and sheet, toolbar texts, colour components, row height and splitter positions into
' that row's DRVOR text, then writes the row back. The FormClosed handler flashes F7, calls
' L_SETZE_VG, logs the user off, deletes the user's REB_ temp folder, disposes the form and closes
' both connections, all skipped when VerboteneVarianten holds "310". It then reports the end to
' the menu for non-modal forms. When an automatic export is running, it cancels the export and
' opens its log in Notepad.
Imports System.IO
Imports System.Threading
Imports System.Net.Mail
Imports Infragistics.Documents.Word
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports System.Diagnostics
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports GL
Imports VB = Microsoft.VisualBasic

Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Zugriff auf Drehvorgaben
    Private Sub L_SETZE_VG()
        ' The command is created outside the Try so that the Finally block can dispose of it on
        ' every path, including the error path that leaves through Exit Sub.
        Dim cmdSP As New Odbc.OdbcCommand
        cmdSP.Parameters.Clear()
        Try
            Dim DRVOR As String
            Dim RowIX As DataRow
            cmdSP.Connection = cnnPGMKAIBS
            ' One settings row is expected per program name and user; Name is the form's name, so
            ' each form keeps its own row.
            cmdSP.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdSP.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            cmdSP.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = BENUTZER
            cmdSP.CommandType = System.Data.CommandType.Text
            daKAVOR.SelectCommand = cmdSP
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives its INSERT, UPDATE and DELETE statements from the select set
            ' just above, so it must be created after SelectCommand is assigned. Passing True
            ' names the parameters after the columns.
            Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            ' DRVOR starts from the stored text, not from empty. Any key not written below, for
            ' example tsm_AUFMIT when none of its items is checked, keeps its earlier value.
            DRVOR = ""
            ' Row 0 is read without a count check. If no KAVOR row exists for this program and
            ' user, this throws, the Catch shows the error message, and nothing is saved.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            RowIX = dtKAVOR.Rows(0)
            ' The maximized flag is stored as "T" or "F", the same text encoding used for every
            ' on/off option below.
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(DRVOR, "MERKER_MAX", "T")
            Else
                PutItemID(DRVOR, "MERKER_MAX", "F")
            End If
            ' Position and size are stored as they stand, so a maximized window saves its
            ' maximized bounds together with MERKER_MAX = "T".
            PutItemID(DRVOR, "X_POS", Me.Location.X)
            PutItemID(DRVOR, "Y_POS", Me.Location.Y)
            PutItemID(DRVOR, "ME_X", Me.Width)
            PutItemID(DRVOR, "ME_Y", Me.Height)
            ' Each colour menu acts as a choice list. If several items happen to be checked, the
            ' line lowest in this sequence is the last one handed to PutItemID for the key.
            If tsm_NOR_Standard.Checked = True Then PutItemID(DRVOR, "tsm_NOR", "Standard")
            If tsm_NOR_Honeydew.Checked = True Then PutItemID(DRVOR, "tsm_NOR", "Honeydew")
            If tsm_NOR_LightBlue.Checked = True Then PutItemID(DRVOR, "tsm_NOR", "LightBlue")
            If tsm_NOR_LightGray.Checked = True Then PutItemID(DRVOR, "tsm_NOR", "LightGray")
            If tsm_NOR_LightGreen.Checked = True Then PutItemID(DRVOR, "tsm_NOR", "LightGreen")
            If tsm_NOR_LightYellow.Checked = True Then PutItemID(DRVOR, "tsm_NOR", "LightYellow")
            If tsm_NOR_Pink.Checked = True Then PutItemID(DRVOR, "tsm_NOR", "Pink")
            If tsm_NOR_WhiteSmoke.Checked = True Then PutItemID(DRVOR, "tsm_NOR", "WhiteSmoke")
            If tsm_NOR_LavenderBlush.Checked = True Then PutItemID(DRVOR, "tsm_NOR", "LavenderBlush")
            If tsm_NOR_Violet.Checked = True Then PutItemID(DRVOR, "tsm_NOR", "Violet")
            If tsm_NOR_Wheat.Checked = True Then PutItemID(DRVOR, "tsm_NOR", "Wheat")
            If tsm_NOR_MintCream.Checked = True Then PutItemID(DRVOR, "tsm_NOR", "MintCream")
            ' If no colour item is checked, "Standard" is written, so tsm_NOR always receives a
            ' value.
            If tsm_NOR_Standard.Checked = False And
               tsm_NOR_Honeydew.Checked = False And
               tsm_NOR_LightBlue.Checked = False And
               tsm_NOR_LightGray.Checked = False And
               tsm_NOR_LightGreen.Checked = False And
               tsm_NOR_LightYellow.Checked = False And
               tsm_NOR_Pink.Checked = False And
               tsm_NOR_WhiteSmoke.Checked = False And
               tsm_NOR_LavenderBlush.Checked = False And
               tsm_NOR_Violet.Checked = False And
               tsm_NOR_Wheat.Checked = False And
               tsm_NOR_MintCream.Checked = False Then PutItemID(DRVOR, "tsm_NOR", "Standard")
            ' The HIL and KOM lists offer a different set of colours from NOR and SUM. The text
            ' for the light green item is written exactly as "LigthGreen".
            If tsm_HIL_Standard.Checked = True Then PutItemID(DRVOR, "tsm_HIL", "Standard")
            If tsm_HIL_Honeydew.Checked = True Then PutItemID(DRVOR, "tsm_HIL", "Honeydew")
            If tsm_HIL_WhiteSmoke.Checked = True Then PutItemID(DRVOR, "tsm_HIL", "WhiteSmoke")
            If tsm_HIL_Wheat.Checked = True Then PutItemID(DRVOR, "tsm_HIL", "Wheat")
            If tsm_HIL_Gray.Checked = True Then PutItemID(DRVOR, "tsm_HIL", "Gray")
            If tsm_HIL_LightGray.Checked = True Then PutItemID(DRVOR, "tsm_HIL", "LightGray")
            If tsm_HIL_LigthGreen.Checked = True Then PutItemID(DRVOR, "tsm_HIL", "LigthGreen")
            If tsm_HIL_Pink.Checked = True Then PutItemID(DRVOR, "tsm_HIL", "Pink")
            If tsm_HIL_Red.Checked = True Then PutItemID(DRVOR, "tsm_HIL", "Red")
            If tsm_HIL_Yellow.Checked = True Then PutItemID(DRVOR, "tsm_HIL", "Yellow")
            If tsm_HIL_CornflowerBlue.Checked = True Then PutItemID(DRVOR, "tsm_HIL", "CornflowerBlue")
            If tsm_HIL_Violet.Checked = True Then PutItemID(DRVOR, "tsm_HIL", "Violet")
            If tsm_HIL_MintCream.Checked = True Then PutItemID(DRVOR, "tsm_HIL", "MintCream")
            ' Same fallback as above: with no HIL colour checked, "Standard" is stored.
            If tsm_HIL_Standard.Checked = False And
               tsm_HIL_Honeydew.Checked = False And
               tsm_HIL_WhiteSmoke.Checked = False And
               tsm_HIL_Wheat.Checked = False And
               tsm_HIL_Gray.Checked = False And
               tsm_HIL_LightGray.Checked = False And
              tsm_HIL_LigthGreen.Checked = False And
               tsm_HIL_Pink.Checked = False And
               tsm_HIL_Red.Checked = False And
               tsm_HIL_Yellow.Checked = False And
               tsm_HIL_CornflowerBlue.Checked = False And
               tsm_HIL_Violet.Checked = False And
              tsm_HIL_MintCream.Checked = False Then PutItemID(DRVOR, "tsm_HIL", "Standard")
            If tsm_KOM_Standard.Checked = True Then PutItemID(DRVOR, "tsm_KOM", "Standard")
            If tsm_KOM_Honeydew.Checked = True Then PutItemID(DRVOR, "tsm_KOM", "Honeydew")
            If tsm_KOM_WhiteSmoke.Checked = True Then PutItemID(DRVOR, "tsm_KOM", "WhiteSmoke")
            If tsm_KOM_Wheat.Checked = True Then PutItemID(DRVOR, "tsm_KOM", "Wheat")
            If tsm_KOM_Gray.Checked = True Then PutItemID(DRVOR, "tsm_KOM", "Gray")
            If tsm_KOM_LightGray.Checked = True Then PutItemID(DRVOR, "tsm_KOM", "LightGray")
            If tsm_KOM_LigthGreen.Checked = True Then PutItemID(DRVOR, "tsm_KOM", "LigthGreen")
            If tsm_KOM_Pink.Checked = True Then PutItemID(DRVOR, "tsm_KOM", "Pink")
            If tsm_KOM_Red.Checked = True Then PutItemID(DRVOR, "tsm_KOM", "Red")
            If tsm_KOM_Yellow.Checked = True Then PutItemID(DRVOR, "tsm_KOM", "Yellow")
            If tsm_KOM_CornflowerBlue.Checked = True Then PutItemID(DRVOR, "tsm_KOM", "CornflowerBlue")
            If tsm_KOM_Violet.Checked = True Then PutItemID(DRVOR, "tsm_KOM", "Violet")
            If tsm_KOM_MintCream.Checked = True Then PutItemID(DRVOR, "tsm_KOM", "MintCream")
            ' With no KOM colour checked, "Standard" is stored.
            If tsm_KOM_Standard.Checked = False And
               tsm_KOM_Honeydew.Checked = False And
               tsm_KOM_WhiteSmoke.Checked = False And
               tsm_KOM_Wheat.Checked = False And
               tsm_KOM_Gray.Checked = False And
               tsm_KOM_LightGray.Checked = False And
               tsm_KOM_LigthGreen.Checked = False And
               tsm_KOM_Pink.Checked = False And
               tsm_KOM_Red.Checked = False And
               tsm_KOM_Yellow.Checked = False And
               tsm_KOM_CornflowerBlue.Checked = False And
               tsm_KOM_Violet.Checked = False And
              tsm_KOM_MintCream.Checked = False Then PutItemID(DRVOR, "tsm_KOM", "Standard")
            If tsm_SUM_Standard.Checked = True Then PutItemID(DRVOR, "tsm_SUM", "Standard")
            If tsm_SUM_Honeydew.Checked = True Then PutItemID(DRVOR, "tsm_SUM", "Honeydew")
            If tsm_SUM_LightBlue.Checked = True Then PutItemID(DRVOR, "tsm_SUM", "LightBlue")
            If tsm_SUM_LightGray.Checked = True Then PutItemID(DRVOR, "tsm_SUM", "LightGray")
            If tsm_SUM_LightGreen.Checked = True Then PutItemID(DRVOR, "tsm_SUM", "LightGreen")
            If tsm_SUM_LightYellow.Checked = True Then PutItemID(DRVOR, "tsm_SUM", "LightYellow")
            If tsm_SUM_Pink.Checked = True Then PutItemID(DRVOR, "tsm_SUM", "Pink")
            If tsm_SUM_WhiteSmoke.Checked = True Then PutItemID(DRVOR, "tsm_SUM", "WhiteSmoke")
            If tsm_SUM_LavenderBlush.Checked = True Then PutItemID(DRVOR, "tsm_SUM", "LavenderBlush")
            If tsm_SUM_Violet.Checked = True Then PutItemID(DRVOR, "tsm_SUM", "Violet")
            If tsm_SUM_Wheat.Checked = True Then PutItemID(DRVOR, "tsm_SUM", "Wheat")
            If tsm_SUM_MintCream.Checked = True Then PutItemID(DRVOR, "tsm_SUM", "MintCream")
            ' With no SUM colour checked, "Standard" is stored.
            If tsm_SUM_Standard.Checked = False And
               tsm_SUM_Honeydew.Checked = False And
               tsm_SUM_LightBlue.Checked = False And
               tsm_SUM_LightGray.Checked = False And
               tsm_SUM_LightGreen.Checked = False And
               tsm_SUM_LightYellow.Checked = False And
               tsm_SUM_Pink.Checked = False And
               tsm_SUM_WhiteSmoke.Checked = False And
               tsm_SUM_LavenderBlush.Checked = False And
               tsm_SUM_Violet.Checked = False And
               tsm_SUM_Wheat.Checked = False And
              tsm_SUM_MintCream.Checked = False Then PutItemID(DRVOR, "tsm_SUM", "Standard")
            ' Each of these lines writes exactly one of "T" or "F", so these flags are always
            ' refreshed, unlike the choice groups that only write when an item is checked.
            If tsm_NOR_FETT.Checked = True Then PutItemID(DRVOR, "tsm_NOR_FETT", "T") Else PutItemID(DRVOR, "tsm_NOR_FETT", "F")
            If tsm_HIL_FETT.Checked = True Then PutItemID(DRVOR, "tsm_HIL_FETT", "T") Else PutItemID(DRVOR, "tsm_HIL_FETT", "F")
            If tsm_KOM_FETT.Checked = True Then PutItemID(DRVOR, "tsm_KOM_FETT", "T") Else PutItemID(DRVOR, "tsm_KOM_FETT", "F")
            If tsm_POSUCH_PA.Checked = True Then PutItemID(DRVOR, "tsm_POSUCH_PA", "T") Else PutItemID(DRVOR, "tsm_POSUCH_PA", "F")
            If tsm_SUM_FETT.Checked = True Then PutItemID(DRVOR, "tsm_SUM_FETT", "T") Else PutItemID(DRVOR, "tsm_SUM_FETT", "F")
            If tsm_SCHRIST.Checked = True Then PutItemID(DRVOR, "tsm_SCHRIST", "T") Else PutItemID(DRVOR, "tsm_SCHRIST", "F")
            If tsm_KEIN_BLA.Checked = True Then PutItemID(DRVOR, "tsm_KEIN_BLA", "T") Else PutItemID(DRVOR, "tsm_KEIN_BLA", "F")
            If tsm_POPRO.Checked = True Then PutItemID(DRVOR, "tsm_POPRO", "T") Else PutItemID(DRVOR, "tsm_POPRO", "F")
            If tsm_POLI.Checked = True Then PutItemID(DRVOR, "tsm_POLI", "T") Else PutItemID(DRVOR, "tsm_POLI", "F")
            If tsm_POLI_25.Checked = True Then PutItemID(DRVOR, "tsm_POLI_ZH", "25")
            If tsm_POLI_50.Checked = True Then PutItemID(DRVOR, "tsm_POLI_ZH", "50")
            If tsm_POLI_VAR.Checked = True Then PutItemID(DRVOR, "tsm_POLI_ZH", "VAR")
            If tsm_POLI_25.Checked = False And tsm_POLI_50.Checked = False And tsm_POLI_VAR.Checked = False Then PutItemID(DRVOR, "tsm_POLI_ZH", "25")
            If tsm_TON.Checked = True Then PutItemID(DRVOR, "tsm_TON", "T") Else PutItemID(DRVOR, "tsm_TON", "F")
            ' tsb_EXPAND is read through CheckState, not Checked, so an indeterminate state counts
            ' as unchecked and saves "F".
            If tsb_EXPAND.CheckState = CheckState.Checked Then PutItemID(DRVOR, "tsb_EXPAND", "T") Else PutItemID(DRVOR, "tsb_EXPAND", "F")
            ' The last project, the OZ value in OZAktuell and the sheet value are remembered here
            ' so they can be offered again next time.
            PutItemID(DRVOR, "PRZuLetzt", PROJEKT_NR)
            PutItemID(DRVOR, "OZZuLetzt", OZAktuell)
            PutItemID(DRVOR, "BLZuLetzt", BLATT.Value)
            PutItemID(DRVOR, "DA11_EIN", iBSStr(DA11_EIN.Value).Trim)
            PutItemID(DRVOR, "tst_LBNR", iBSStr(tst_LBNR.Text).Trim)
            PutItemID(DRVOR, "tst_IX", iBSStr(tst_IX.Text).Trim)
            PutItemID(DRVOR, "tst_MEVOR", iBSStr(tst_MEVOR.Text).Trim)
            ' The ten tst_T texts are stored untrimmed, unlike the four fields above, which pass
            ' through iBSStr and Trim.
            PutItemID(DRVOR, "tst_T1", tst_T1.Text)
            PutItemID(DRVOR, "tst_T2", tst_T2.Text)
            PutItemID(DRVOR, "tst_T3", tst_T3.Text)
            PutItemID(DRVOR, "tst_T4", tst_T4.Text)
            PutItemID(DRVOR, "tst_T5", tst_T5.Text)
            PutItemID(DRVOR, "tst_T6", tst_T6.Text)
            PutItemID(DRVOR, "tst_T7", tst_T7.Text)
            PutItemID(DRVOR, "tst_T8", tst_T8.Text)
            PutItemID(DRVOR, "tst_T9", tst_T9.Text)
            PutItemID(DRVOR, "tst_T0", tst_T0.Text)
            ' These six values are the red, green and blue parts of two colours, going by their R,
            ' G and B suffixes. They are stored as the variables currently hold them.
            PutItemID(DRVOR, "ME310_HR", ME310_HR)
            PutItemID(DRVOR, "ME310_HG", ME310_HG)
            PutItemID(DRVOR, "ME310_HB", ME310_HB)
            PutItemID(DRVOR, "MEANZ_HR", MEANZ_HR)
            PutItemID(DRVOR, "MEANZ_HG", MEANZ_HG)
            PutItemID(DRVOR, "MEANZ_HB", MEANZ_HB)
            ' The row height is only taken in list mode (P_TREE False). If OZANZ has no active
            ' row, the exception is swallowed and the old OZANZ_ZH value stays.
            If P_TREE = False Then
                Try
                    PutItemID(DRVOR, "OZANZ_ZH", iBSInt(OZANZ.ActiveRow.Height))
                Catch ex As Exception
                End Try
            End If
            ' tsm_AUFMIT is a single-letter code for the chosen item, for example "B" for
            ' tsm_BLATT or "F" for tsm_FAKTOR. When nothing is checked, no line writes it and the
            ' earlier value survives.
            If tsm_BLATT.Checked = True Then PutItemID(DRVOR, "tsm_AUFMIT", "B")
            If tsm_KZ.Checked = True Then PutItemID(DRVOR, "tsm_AUFMIT", "K")
            If tsm_KOM_9.Checked = True Then PutItemID(DRVOR, "tsm_AUFMIT", "9")
            If tsm_TERM.Checked = True Then PutItemID(DRVOR, "tsm_AUFMIT", "T")
            If tsm_TERM_ADR.Checked = True Then PutItemID(DRVOR, "tsm_AUFMIT", "S")
            If tsm_OZ_TERM.Checked = True Then PutItemID(DRVOR, "tsm_AUFMIT", "O")
            If tsm_TERM_OZ.Checked = True Then PutItemID(DRVOR, "tsm_AUFMIT", "X")
            If tsm_TERM_ST.Checked = True Then PutItemID(DRVOR, "tsm_AUFMIT", "Y")
            If tsm_FORMELNUMMER.Checked = True Then PutItemID(DRVOR, "tsm_AUFMIT", "N")
            If tsm_FAKTOR.Checked = True Then PutItemID(DRVOR, "tsm_AUFMIT", "F")
            If CB_FH.Checked = True Then PutItemID(DRVOR, "CB_FH", "T") Else PutItemID(DRVOR, "CB_FH", "F")
            If tsm_1BLATT.Checked = True Then PutItemID(DRVOR, "tsm_1BLATT", "T") Else PutItemID(DRVOR, "tsm_1BLATT", "F")
            If tsm_BLATT_SORT.Checked = True Then PutItemID(DRVOR, "tsm_BLATT_SORT", "T") Else PutItemID(DRVOR, "tsm_BLATT_SORT", "F")
            If tsm_F8.Checked = True Then PutItemID(DRVOR, "tsm_F8", "T") Else PutItemID(DRVOR, "tsm_F8", "F")
            If tsm_KTR.Checked = True Then PutItemID(DRVOR, "tsm_KTR", "T") Else PutItemID(DRVOR, "tsm_KTR", "F")
            If tsm_F00.Checked = True Then PutItemID(DRVOR, "tsm_F00", "T") Else PutItemID(DRVOR, "tsm_F00", "F")
            If tsm_F91_1.Checked = True Then PutItemID(DRVOR, "tsm_F91", "1")
            If tsm_F91_2.Checked = True Then PutItemID(DRVOR, "tsm_F91", "2")
            If tsm_F91_3.Checked = True Then PutItemID(DRVOR, "tsm_F91", "3")
            If tsm_F91_4.Checked = True Then PutItemID(DRVOR, "tsm_F91", "4")
            If tsm_F91_5.Checked = True Then PutItemID(DRVOR, "tsm_F91", "5")
            If tsm_F91_1.Checked = False And tsm_F91_2.Checked = False And tsm_F91_3.Checked = False And tsm_F91_4.Checked = False And tsm_F91_5.Checked = False Then PutItemID(DRVOR, "tsm_F91", "1")
            If tsm_RF_REB.Checked = True Then PutItemID(DRVOR, "tsm_RF_REB", "T") Else PutItemID(DRVOR, "tsm_RF_REB", "F")
            If tsm_ERG_FETT.Checked = True Then PutItemID(DRVOR, "tsm_ERG_FETT", "T") Else PutItemID(DRVOR, "tsm_ERG_FETT", "F")
            If tsm_SUMME.Checked = True Then PutItemID(DRVOR, "tsm_SUMME", "T") Else PutItemID(DRVOR, "tsm_SUMME", "F")
            ' This key is inverted relative to the other flags: a checked tsm_GRID_FIX stores "F",
            ' otherwise "V".
            If tsm_GRID_FIX.Checked = True Then PutItemID(DRVOR, "tsm_GRID", "F") Else PutItemID(DRVOR, "tsm_GRID", "V")
            If tsm_GRAFIK.Checked = True Then PutItemID(DRVOR, "tsm_GRAFIK", "T") Else PutItemID(DRVOR, "tsm_GRAFIK", "F")
            If tsm_EXPORT_AUTO.Checked = True Then PutItemID(DRVOR, "tsm_EXPORT_AUTO", "T") Else PutItemID(DRVOR, "tsm_EXPORT_AUTO", "F")
            If tsm_EXPORT_AUTO_15.Checked = True Then PutItemID(DRVOR, "tsm_EXPORT_AUTO_15", "T") Else PutItemID(DRVOR, "tsm_EXPORT_AUTO_15", "F")
            If tsm_EXPORT_AUTO_30.Checked = True Then PutItemID(DRVOR, "tsm_EXPORT_AUTO_30", "T") Else PutItemID(DRVOR, "tsm_EXPORT_AUTO_30", "F")
            If tsm_ANZ_LT.Checked = True Then PutItemID(DRVOR, "tsm_ANZ_LT", "T") Else PutItemID(DRVOR, "tsm_ANZ_LT", "F")
            If tsm_DD_KOM.Checked = True Then PutItemID(DRVOR, "tsm_DD_KOM", "T") Else PutItemID(DRVOR, "tsm_DD_KOM", "F")
            ' The POLI colour text is written inside its own Try, so a failure here does not abort
            ' the remaining settings.
            Try
                PutItemID(DRVOR, "POLI_Farbe", tscb_POLI.Text)
            Catch ex As Exception

            End Try
            If tsm_ZMA_TEXT.Checked = True Then PutItemID(DRVOR, "tsm_ZMA_TEXT", "T") Else PutItemID(DRVOR, "tsm_ZMA_TEXT", "F")
            Try
                PutItemID(DRVOR, "MEANZ_ZH", iBSStr(MEANZ_ZH).Trim)
                PutItemID(DRVOR, "MEANZ_ME", iBSStr(MEANZ_ME).Trim)
            Catch ex As Exception

            End Try
            ' All splitter distances share one Try. If one of them fails, the ones after it in
            ' this block are skipped and keep their stored values.
            Try
                PutItemID(DRVOR, "SPLITTER_VER", SPLITTER_VER.SplitterDistance)
                PutItemID(DRVOR, "SPLITTER_HL2", SPLITTER_HL2.SplitterDistance)
                PutItemID(DRVOR, "SPLITTER_HL3", SPLITTER_HL3.SplitterDistance)
                PutItemID(DRVOR, "SPLITTER_VRE", SPLITTER_VRE.SplitterDistance)
                PutItemID(DRVOR, "SPLITTER_HMI", SPLITTER_HMI.SplitterDistance)
                PutItemID(DRVOR, "SPLITTER_HRE", SPLITTER_HRE.SplitterDistance)
                PutItemID(DRVOR, "SPLITTER_HL4", SPLITTER_HL4.SplitterDistance)
            Catch ex As Exception

            End Try
            ' PROGRAMM and BENUTZER are written back unchanged next to the new DRVOR. The row came
            ' from Fill, so Update sends it through the generated UPDATE command.
            RowIX("DRVOR") = DRVOR
            RowIX("PROGRAMM") = Name
            RowIX("BENUTZER") = BENUTZER
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ' The error dialog is described as keyed text: T0 to T5 are message lines and B0 to B5
            ' are buttons. Only T0 and B0 are filled, so one message with a single OK button is
            ' built before ASK is called.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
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
            ' DollarStatus is reset to 0 just before ASK.
            DollarStatus = 0
            ASK()
            Exit Sub
        Finally
            ' Finally runs after the Exit Sub in the Catch as well, so the command is disposed on
            ' success and on failure alike.
            If cmdSP IsNot Nothing Then cmdSP.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The order matters in this handler. Settings are saved through cnnPGMKAIBS before that
    ''' connection is closed at the end of the block.
    ''' </summary>
    Private Sub KABME310_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The whole shutdown block, including saving settings and logging off, is skipped when
        ' "310" is found in VerboteneVarianten.
        If VerboteneVarianten.IndexOf("310") < 0 Then
            If tsm_TON.Checked = True Then
                SOUND(TonProgrammEnde, 1000)
            End If
            ' F7 is switched to F7Farbe and repainted immediately with Refresh. After 100 ms it is
            ' set to F7_FARBE_H, giving a short visible flash while closing.
            F7.BackColor = F7Farbe
            Refresh()
            Thread.Sleep(100)
            F7.BackColor = F7_FARBE_H
            L_SETZE_VG()
            L_ABMELDEN(BENUTZER)
            Try
                ' The user's REB_ folder under TMPDIR is deleted recursively. Errors, such as the
                ' folder not existing, are ignored.
                System.IO.Directory.Delete(TMPDIR + "REB_" & BENUTZER, True)
            Catch ex As Exception
            End Try
            Try
                ' Dispose is called from inside the close event, and any exception it raises is
                ' swallowed so the connections below still get closed.
                Dispose()
            Catch ex As Exception

            End Try
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If

        ' This runs whether or not the shutdown block ran. Only a non-modal form reports its end
        ' to the menu, and only when AppVar.MENU is set.
        If Not Modal Then
            If AppVar.MENU IsNot Nothing Then
                AppVar.MENU.PGMEnde(Name)
            End If
        End If

        Try
            ' Export logging only happens when automatic export is enabled and an export is still
            ' marked active at close time.
            If tsm_EXPORT_AUTO.Checked Then
                If ExportAktiv Then
                    ' CancelAsync only requests cancellation, and the worker must allow it.
                    ' WorkerSupportsCancellation is therefore set first, because CancelAsync
                    ' throws when it is False.
                    BGW.WorkerSupportsCancellation = True
                    BGW.CancelAsync()
                    ' File.CreateText overwrites any earlier log for this user. The log gets a
                    ' header line with the user name, then one line per dtPROTO row from its TEXT
                    ' column.
                    Dim PTEXT As String = TMPDIR & "\Blattexport_" & BENUTZER & ".txt"
                    Dim sw As StreamWriter = File.CreateText(PTEXT)
                    sw.Write("Protokoll der Blattexporte: " & BENUTZERNAME & vbNewLine)
                    For Each rowIX As DataRow In dtPROTO.Rows
                        sw.Write(rowIX.Item("TEXT") & vbNewLine)
                    Next
                    sw.Close()
                    ' The finished log is opened in Notepad. Any failure in writing or opening it
                    ' is swallowed by the surrounding Try.
                    Process.Start("notepad.exe", PTEXT)
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The handler has no body, so activating the form does nothing here.
    ''' </summary>
    Private Sub KABME310_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' The handler has no body, so layout events do nothing here.
    ''' </summary>
    Private Sub KABME310_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' The handler has no body, so painting relies entirely on the base form and its controls.
    ''' </summary>
    Private Sub KABME310_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

    End Sub

End Class
