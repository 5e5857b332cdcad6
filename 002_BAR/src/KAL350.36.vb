' Restores the KAL350 form's per-user presets when the form opens. First it points four layout
' objects at the same company, program, user, "STANDARD" layout name and connection string. It
' then reads one settings string from table KAVOR for this program and user, or writes a default
' string first if none exists. Each key/value entry is copied onto menu items, check boxes,
' drop-downs and form fields through GetItemID. Finally the newest KABPRA entry for the project
' can override the invoice type, and the invoice type then sets the heading text and the enabled
' state of the number field.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports System.Drawing.Printing
Imports GL
Imports GL.iBSVariable
Imports System.Data.Odbc

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Loads and applies the stored presets, and must run before the user works with the form,
    ''' because every later read of the form state assumes these values. The whole body runs inside
    ''' one Try, so an exception at any step skips all the steps after it. Those controls then keep
    ''' their designer values, and the error is reported through GL.Fehlermeldung.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' Layout wiederherstellen
        REANZ.iBSFirma = FIRMA
        REANZ.iBSProgramm = Me.Name
        REANZ.iBSBenutzer = BENUTZER
        REANZ.iBSLayoutName = "STANDARD"
        REANZ.iBSConnectionString = cnnStrgDBIBS
        REANZ.iBSLayoutVerwalten = LayoutVerwalten

        ' The same six properties are set on each of the four layout objects. All of them share
        ' the fixed layout name "STANDARD", so they differ only in which object they configure.
        FBANZ.iBSFirma = FIRMA
        FBANZ.iBSProgramm = Me.Name
        FBANZ.iBSBenutzer = BENUTZER
        FBANZ.iBSLayoutName = "STANDARD"
        FBANZ.iBSConnectionString = cnnStrgDBIBS
        FBANZ.iBSLayoutVerwalten = LayoutVerwalten

        FFANZ.iBSFirma = FIRMA
        FFANZ.iBSProgramm = Me.Name
        FFANZ.iBSBenutzer = BENUTZER
        FFANZ.iBSLayoutName = "STANDARD"
        FFANZ.iBSConnectionString = cnnStrgDBIBS
        FFANZ.iBSLayoutVerwalten = LayoutVerwalten

        BLANZ.iBSFirma = FIRMA
        BLANZ.iBSProgramm = Me.Name
        BLANZ.iBSBenutzer = BENUTZER
        BLANZ.iBSLayoutName = "STANDARD"
        BLANZ.iBSConnectionString = cnnStrgDBIBS
        BLANZ.iBSLayoutVerwalten = LayoutVerwalten

        ' This command is reused as the KAVOR select command and is disposed in the outer Finally
        ' block.
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            ' Vorbelegung laden
            cmd.Connection = cnnPGMKAIBS
            ' ODBC parameters are positional. The two Add calls below must stay in the same order
            ' as the ? placeholders: program name first, then user.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            ' The table is cleared before Fill, so calling this method again replaces the preset
            ' row instead of appending a second copy.
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            ' The builder derives its INSERT, UPDATE and DELETE statements from the SELECT above.
            ' Passing True makes the parameter names follow the column names. Without these
            ' commands, daKAVOR.Update below and any later save of DRVOR would have no statement
            ' to run.
            Dim myCommandBuilder As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = myCommandBuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = myCommandBuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = myCommandBuilder.GetDeleteCommand(True)

            ' vorbel holds the whole preset as one string of key/value entries. PutItemID writes
            ' entries into it and GetItemID reads them back by key.
            Dim vorbel As String = ""
            ' No preset row exists yet for this program/user pair, so a default string is built,
            ' stored and then read like a stored preset. As a result, the code below always works
            ' on a string taken from this path or from the database.
            If dtKAVOR.Rows.Count = 0 Then
                Dim row As DataRow = dtKAVOR.NewRow

                ' Flags use "T" for on and "F" for off. Some keys hold a text or a code instead:
                ' tsm_STW "H", Art "A", AUSGABE "P", Vorlage "KAL350_STD" and Verteiler "1".
                PutItemID(vorbel, "BUCHEN", "F")
                PutItemID(vorbel, "tsm_IST", "F")
                PutItemID(vorbel, "tsm_HER", "T")
                PutItemID(vorbel, "PfadnameMail", "")
                PutItemID(vorbel, "tst_PROJEKT", "Projekt")
                PutItemID(vorbel, "tst_BLATT", "Betreff")
                PutItemID(vorbel, "tsm_DRUNA", "F")
                PutItemID(vorbel, "tsm_P13", "F")
                PutItemID(vorbel, "TBNummer", "")
                PutItemID(vorbel, "tsm_DB", "F")
                PutItemID(vorbel, "tsm_BRUAB", "F")
                PutItemID(vorbel, "tsm_MC", "F")
                PutItemID(vorbel, "tsm_KURZ", "F")
                PutItemID(vorbel, "CB_AUF", "F")
                PutItemID(vorbel, "AUF_LO", "")
                PutItemID(vorbel, "AUF_MA", "")
                PutItemID(vorbel, "CB_ENDE", "F")
                PutItemID(vorbel, "tsm_ZUS", "T")
                PutItemID(vorbel, "tsm_LEI", "F")
                PutItemID(vorbel, "tsm_STW", "H")
                PutItemID(vorbel, "BKR", "")
                PutItemID(vorbel, "KOM1", "")
                PutItemID(vorbel, "KOM2", "")
                PutItemID(vorbel, "Verteiler", "1")
                PutItemID(vorbel, "VerteilerWarten", "T")
                PutItemID(vorbel, "TEXT_N", "Rechnung")
                PutItemID(vorbel, "TEXT_A", "Abschlagsrechnung")
                PutItemID(vorbel, "TEXT_S", "Schlussrechnung")
                PutItemID(vorbel, "TEXT_T", "Teilschlussrechnung")
                PutItemID(vorbel, "TEXT_B", "Rechnung")
                PutItemID(vorbel, "TEXT_P", "Pauschalrechnung")
                PutItemID(vorbel, "TEXT_G", "Gutschrift")
                PutItemID(vorbel, "TEXT_K", "Kostenaufstellung")
                PutItemID(vorbel, "Mit_LT", "T")
                PutItemID(vorbel, "Mit_SS", "T")
                PutItemID(vorbel, "Mit_AEZ", "T")
                PutItemID(vorbel, "Mit_AOZ", "T")
                PutItemID(vorbel, "UZEI", "")
                PutItemID(vorbel, "Art", "A")
                PutItemID(vorbel, "Vorlage", "KAL350_STD")
                PutItemID(vorbel, "AUSGABE", "P")
                ' X_POS and Y_POS start at "0". On the first start, the x = 0 test further down
                ' therefore centers the form on the screen.
                PutItemID(vorbel, "X_POS", "0")
                PutItemID(vorbel, "Y_POS", "0")

                ' DRVOR stores the preset string. PROGRAMM and BENUTZER match the WHERE clause
                ' above, so the next call finds this row.
                row("DRVOR") = vorbel
                row("PROGRAMM") = Me.Name
                row("BENUTZER") = BENUTZER
                dtKAVOR.Rows.Add(row)
                ' Writes the new row to KAVOR at once through the generated InsertCommand. A
                ' failure here goes to the outer Catch, and none of the defaults are then applied
                ' to the form.
                daKAVOR.Update(dtKAVOR)
            Else
                ' When several rows match, only the first one returned is used. A DBNull in DRVOR
                ' makes CStr throw, which skips the rest of the method.
                vorbel = CStr(dtKAVOR.Rows(0)("DRVOR"))
            End If

            ' The saved form position. Missing keys pass whatever GetItemID returns through
            ' iBSInt.
            x_pos = iBSInt(GetItemID(vorbel, "X_POS"))
            y_pos = iBSInt(GetItemID(vorbel, "Y_POS"))

            ' ZENTRIERT = "T" overrides any saved position. Setting both coordinates to 0 sends
            ' the form into the centering branch below.
            If iBSStr(GetItemID(vorbel, "ZENTRIERT")) = "T" Then
                tsm_CENTER.Checked = True
                x_pos = 0
                y_pos = 0
            End If

            ' Only x_pos decides between centering and a fixed position. With x = 0 and y = 300,
            ' the form is still centered. With x = 200, SetDesktopBounds places it at (200, y) and
            ' keeps the current size.
            If x_pos = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

            ' ScreenGroesse stays True only if the saved position fits inside the width and height
            ' of every attached screen.
            Dim ScreenGroesse As Boolean = True
            Dim bk, bh As Integer
            Dim Screens() As Screen = Screen.AllScreens
            Dim mySpeicher As String = ""

            ' Each screen is checked against its own size, not the combined desktop. With screens
            ' of 1920x1080 and 1280x1024 and x_pos = 1500, the first screen passes, the second
            ' fails because 1500 > 1280, and the loop exits early.
            For Each seite As Screen In Screens
                mySpeicher = mySpeicher + seite.DeviceName
                bk = seite.Bounds.Width
                bh = seite.Bounds.Height
                If x_pos > bk Then
                    ScreenGroesse = False
                    Exit For
                End If
                If y_pos > bh Then
                    ScreenGroesse = False
                    Exit For
                End If
            Next

            ' The position does not fit, so the tsm_NORM menu action runs by code. StartMerker is
            ' False only for this call, which lets the click handler tell this start-up click
            ' apart from a user click. It is set back to True right afterwards.
            If Not ScreenGroesse Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' The same three-way pattern repeats for most flags from here on. An empty or missing
            ' key gives the default, exactly "T" checks the item, and any other value unchecks it.
            ' Here the default is unchecked, so empty and "F" behave the same.
            If iBSStr(GetItemID(vorbel, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' Turning this flag on also runs L_SCHRIST at once, so its effect is applied
                    ' at start-up, not only when the menu item is clicked.
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            ' Unlike most flags, tsm_TT defaults to checked when the key is missing. Older preset
            ' strings without this key therefore show it on.
            If iBSStr(GetItemID(vorbel, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(vorbel, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_TON")) = "" Then
                tsm_TON.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_TON")) = "T" Then
                    tsm_TON.Checked = True
                Else
                    tsm_TON.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_WIF_BNR")) = "" Then
                tsm_WIF_BNR.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_WIF_BNR")) = "T" Then
                    tsm_WIF_BNR.Checked = True
                Else
                    tsm_WIF_BNR.Checked = False
                End If
            End If
            If iBSStr(GetItemID(vorbel, "tsm_WIF_ART")) = "" Then
                tsm_WIF_ART.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_WIF_ART")) = "T" Then
                    tsm_WIF_ART.Checked = True
                Else
                    tsm_WIF_ART.Checked = False
                End If
            End If
            If iBSStr(GetItemID(vorbel, "tsm_WIF_MKZ")) = "" Then
                tsm_WIF_MKZ.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_WIF_MKZ")) = "T" Then
                    tsm_WIF_MKZ.Checked = True
                Else
                    tsm_WIF_MKZ.Checked = False
                End If
            End If
            If iBSStr(GetItemID(vorbel, "tsm_WIF_RDA")) = "" Then
                tsm_WIF_RDA.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_WIF_RDA")) = "T" Then
                    tsm_WIF_RDA.Checked = True
                Else
                    tsm_WIF_RDA.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_WIF_LDA")) = "" Then
                tsm_WIF_LDA.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_WIF_LDA")) = "T" Then
                    tsm_WIF_LDA.Checked = True
                Else
                    tsm_WIF_LDA.Checked = False
                End If
            End If
            If iBSStr(GetItemID(vorbel, "tsm_WIF_BLV")) = "" Then
                tsm_WIF_BLV.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_WIF_BLV")) = "T" Then
                    tsm_WIF_BLV.Checked = True
                Else
                    tsm_WIF_BLV.Checked = False
                End If
            End If
            If iBSStr(GetItemID(vorbel, "tsm_WIF_BLB")) = "" Then
                tsm_WIF_BLB.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_WIF_BLB")) = "T" Then
                    tsm_WIF_BLB.Checked = True
                Else
                    tsm_WIF_BLB.Checked = False
                End If
            End If
            If iBSStr(GetItemID(vorbel, "tsm_WIF_KO1")) = "" Then
                tsm_WIF_KO1.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_WIF_KO1")) = "T" Then
                    tsm_WIF_KO1.Checked = True
                Else
                    tsm_WIF_KO1.Checked = False
                End If
            End If
            If iBSStr(GetItemID(vorbel, "tsm_WIF_KO2")) = "" Then
                tsm_WIF_KO2.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_WIF_KO2")) = "T" Then
                    tsm_WIF_KO2.Checked = True
                Else
                    tsm_WIF_KO2.Checked = False
                End If
            End If
            If iBSStr(GetItemID(vorbel, "tsm_WIF_UNZ")) = "" Then
                tsm_WIF_UNZ.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_WIF_UNZ")) = "T" Then
                    tsm_WIF_UNZ.Checked = True
                Else
                    tsm_WIF_UNZ.Checked = False
                End If
            End If
            If iBSStr(GetItemID(vorbel, "tsm_WIF_UEB")) = "" Then
                tsm_WIF_UEB.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_WIF_UEB")) = "T" Then
                    tsm_WIF_UEB.Checked = True
                Else
                    tsm_WIF_UEB.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_WIF_KTR")) = "" Then
                tsm_WIF_KTR.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_WIF_KTR")) = "T" Then
                    tsm_WIF_KTR.Checked = True
                Else
                    tsm_WIF_KTR.Checked = False
                End If
            End If
            If iBSStr(GetItemID(vorbel, "tsm_WIF_BKR")) = "" Then
                tsm_WIF_BKR.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_WIF_BKR")) = "T" Then
                    tsm_WIF_BKR.Checked = True
                Else
                    tsm_WIF_BKR.Checked = False
                End If
            End If
            If iBSStr(GetItemID(vorbel, "tsm_WIF_BUM")) = "" Then
                tsm_WIF_BUM.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_WIF_BUM")) = "T" Then
                    tsm_WIF_BUM.Checked = True
                Else
                    tsm_WIF_BUM.Checked = False
                End If
            End If
            If iBSStr(GetItemID(vorbel, "tsm_WIF_MBA")) = "" Then
                tsm_WIF_MBA.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_WIF_MBA")) = "T" Then
                    tsm_WIF_MBA.Checked = True
                Else
                    tsm_WIF_MBA.Checked = False
                End If
            End If


            ' The stored key is "BUCHEN", not the menu item's name tsm_BUCHEN. Any code that
            ' writes this preset back must use the same key.
            If iBSStr(GetItemID(vorbel, "BUCHEN")) = "" Then
                tsm_BUCHEN.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "BUCHEN")) = "T" Then
                    tsm_BUCHEN.Checked = True
                Else
                    tsm_BUCHEN.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "BUCHEN_SEQ")) = "" Then
                tsm_BUCHEN_SEQ.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "BUCHEN_SEQ")) = "T" Then
                    tsm_BUCHEN_SEQ.Checked = True
                Else
                    tsm_BUCHEN_SEQ.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_BUFirma")) = "" Then
                tsm_BUFirma.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_BUFirma")) = "T" Then
                    tsm_BUFirma.Checked = True
                Else
                    tsm_BUFirma.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_MAKRO")) = "" Then
                tsm_MAKRO.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_MAKRO")) = "T" Then
                    tsm_MAKRO.Checked = True
                Else
                    tsm_MAKRO.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_PDF")) = "" Then
                tsm_PDF.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_PDF")) = "T" Then
                    tsm_PDF.Checked = True
                Else
                    tsm_PDF.Checked = False
                End If
            End If
            If iBSStr(GetItemID(vorbel, "tsm_PDF_1")) = "" Then
                tsm_PDF_1.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_PDF_1")) = "T" Then
                    tsm_PDF_1.Checked = True
                Else
                    tsm_PDF_1.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_HER")) = "" Then
                tsm_HER.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_HER")) = "T" Then
                    tsm_HER.Checked = True
                Else
                    tsm_HER.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_IST")) = "" Then
                tsm_IST.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_IST")) = "T" Then
                    tsm_IST.Checked = True
                Else
                    tsm_IST.Checked = False
                End If
            End If

            ' From here some comparisons Trim the stored value first, so " T" still counts as on.
            ' The comparisons without Trim need exactly "T".
            If iBSStr(GetItemID(vorbel, "tsm_DRUNA")).Trim = "" Then
                tsm_DRUNA.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_DRUNA")).Trim = "T" Then
                    tsm_DRUNA.Checked = True
                Else
                    tsm_DRUNA.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "CB_AUF")).Trim = "" Then
                CB_AUF.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "CB_AUF")).Trim = "T" Then
                    CB_AUF.Checked = True
                Else
                    CB_AUF.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "CB_MRA")).Trim = "" Then
                CB_MRA.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "CB_MRA")).Trim = "T" Then
                    CB_MRA.Checked = True
                Else
                    CB_MRA.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_MRA_KOM")).Trim = "" Then
                tsm_MRA_KOM.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_MRA_KOM")).Trim = "T" Then
                    tsm_MRA_KOM.Checked = True
                Else
                    tsm_MRA_KOM.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_ARNR")).Trim = "" Then
                tsm_ARNR.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_ARNR")).Trim = "T" Then
                    tsm_ARNR.Checked = True
                Else
                    tsm_ARNR.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_BLATT_SORT")) = "" Then
                tsm_BLATT_SORT.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_BLATT_SORT")) = "T" Then
                    tsm_BLATT_SORT.Checked = True
                Else
                    tsm_BLATT_SORT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_OZANZ")) = "" Then
                tsm_OZANZ.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_OZANZ")) = "T" Then
                    tsm_OZANZ.Checked = True
                Else
                    tsm_OZANZ.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "CB_ZUG")).Trim = "" Then
                CB_ZUG.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "CB_ZUG")).Trim = "T" Then
                    CB_ZUG.Checked = True
                Else
                    CB_ZUG.Checked = False
                End If
            End If

            ' The bank selection is taken over as raw text, with no default. An empty key leaves
            ' DD_BANK with the text GetItemID returns.
            DD_BANK.Text = iBSStr(GetItemID(vorbel, "DD_BANK"))
            If iBSStr(GetItemID(vorbel, "CB_XRECHNUNG")).Trim = "" Then
                CB_XRECHNUNG.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "CB_XRECHNUNG")).Trim = "T" Then
                    CB_XRECHNUNG.Checked = True
                Else
                    CB_XRECHNUNG.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "CB_UBL")).Trim = "" Then
                CB_UBL.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "CB_UBL")).Trim = "T" Then
                    CB_UBL.Checked = True
                Else
                    CB_UBL.Checked = False
                End If
            End If

            ' tsm_EP0 is another flag that defaults to checked when its key is empty.
            If iBSStr(GetItemID(vorbel, "tsm_EP0")) = "" Then
                tsm_EP0.Checked = True
            Else
                If iBSStr(GetItemID(vorbel, "tsm_EP0")) = "T" Then
                    tsm_EP0.Checked = True
                Else
                    tsm_EP0.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_ME0")) = "" Then
                tsm_ME0.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_ME0")) = "T" Then
                    tsm_ME0.Checked = True
                Else
                    tsm_ME0.Checked = False
                End If
            End If

            ' The two AUF values are numeric. The default preset stores "" for both, and iBSInt
            ' converts that before it reaches the editors.
            AUF_LO.Value = iBSInt(GetItemID(vorbel, "AUF_LO"))
            AUF_MA.Value = iBSInt(GetItemID(vorbel, "AUF_MA"))

            ' PfadnameMail and the Text_ fields below are form-level values that other code reads
            ' later. They are not controls.
            PfadnameMail = iBSStr(GetItemID(vorbel, "PfadnameMail")).Trim

            ' Heading texts per invoice type. The type code in DD_ART picks one of them further
            ' down, for example "A" selects Text_A, which is "Abschlagsrechnung" in the default
            ' preset.
            Text_N = iBSStr(GetItemID(vorbel, "TEXT_N")).Trim
            Text_A = iBSStr(GetItemID(vorbel, "TEXT_A")).Trim
            Text_S = iBSStr(GetItemID(vorbel, "TEXT_S")).Trim
            Text_T = iBSStr(GetItemID(vorbel, "TEXT_T")).Trim
            Text_B = iBSStr(GetItemID(vorbel, "TEXT_B")).Trim
            Text_P = iBSStr(GetItemID(vorbel, "TEXT_P")).Trim
            Text_G = iBSStr(GetItemID(vorbel, "TEXT_G")).Trim
            Text_K = iBSStr(GetItemID(vorbel, "TEXT_K")).Trim
            ' The default preset contains no TEXT_V entry, so this fallback supplies the text for
            ' type "V".
            Text_V = iBSStr(GetItemID(vorbel, "TEXT_V")).Trim
            If iBSStr(Text_V).Trim = "" Then Text_V = "Vorauszahlungsrechnung"

            ' Only KOM2 is loaded into a field here. BKR goes to bkr_1 and TBNummer to its own
            ' form-level value.
            H_KOM2.Value = iBSStr(GetItemID(vorbel, "KOM2")).Trim

            bkr_1 = iBSStr(GetItemID(vorbel, "BKR")).Trim

            TBNummer = iBSStr(GetItemID(vorbel, "TBNummer")).Trim

            DD_DRU.Text = iBSStr(GetItemID(vorbel, "DD_DRU"))

            ' The footer texts are stored under keys K146 and K150, not under the control names.
            ' An empty value falls back to the fixed wording given in the code.
            tst_P13.Text = iBSStr(GetItemID(vorbel, "K146")).Trim
            If tst_P13.Text = "" Then tst_P13.Text = "Steuerschuldnerschaft des Leistungsempfängers [§13] UStG [Steuersatz 19,00 %]"
            ' Every text box in this header row gets the same HeaderFarbe background color.
            tst_P13.BackColor = HeaderFarbe

            tst_P14.Text = iBSStr(GetItemID(vorbel, "K150")).Trim
            If tst_P14.Text = "" Then tst_P14.Text = "Die Rechnung ist laut Schwarzarbeitsbekämpfungsgesetz in Verbindung mit §14 Abs.1 Satz 5 UStG zwei Jahre lang aufzubewahren."
            tst_P14.BackColor = HeaderFarbe


            tst_BLATT.Text = iBSStr(GetItemID(vorbel, "tst_BLATT")).Trim
            If tst_BLATT.Text = "" Then tst_BLATT.Text = "Betreff"
            tst_BLATT.BackColor = HeaderFarbe


            tst_PROJEKT.Text = iBSStr(GetItemID(vorbel, "tst_PROJEKT")).Trim
            If tst_PROJEKT.Text = "" Then tst_PROJEKT.Text = "Projekt"
            tst_PROJEKT.BackColor = HeaderFarbe

            tst_Belegnummer.BackColor = HeaderFarbe
            tst_Ausführung.BackColor = HeaderFarbe
            tst_UnserZeichen.BackColor = HeaderFarbe
            tst_Überschrift.BackColor = HeaderFarbe
            tst_Kommentar.BackColor = HeaderFarbe

            ' A Verteiler value that iBSInt turns into 0, such as an empty key, is raised to 1.
            ' SB_VT therefore starts at 1 or more.
            If iBSInt(GetItemID(vorbel, "Verteiler")) = 0 Then
                SB_VT.Value = 1
            Else
                SB_VT.Value = iBSInt(GetItemID(vorbel, "Verteiler"))
            End If

            ' Stored key CB_ENDE controls the menu item tsm_ENDE. The key and control names
            ' differ.
            If iBSStr(GetItemID(vorbel, "CB_ENDE")).Trim = "" Then
                tsm_ENDE.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "CB_ENDE")).Trim = "T" Then
                    tsm_ENDE.Checked = True
                Else
                    tsm_ENDE.Checked = False
                End If
            End If

            ' Stored key tsm_P13 controls tsm_P13_AUS, not the tst_P13 text box filled above.
            If iBSStr(GetItemID(vorbel, "tsm_P13")).Trim = "" Then
                tsm_P13_AUS.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_P13")).Trim = "T" Then
                    tsm_P13_AUS.Checked = True
                Else
                    tsm_P13_AUS.Checked = False
                End If
            End If

            ' tsm_BRUAB defaults to checked when the key is empty, even though the default preset
            ' writes "F".
            If iBSStr(GetItemID(vorbel, "tsm_BRUAB")).Trim = "" Then
                tsm_BRUAB.Checked = True
            Else
                If iBSStr(GetItemID(vorbel, "tsm_BRUAB")).Trim = "T" Then
                    tsm_BRUAB.Checked = True
                Else
                    tsm_BRUAB.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_KURZ")).Trim = "" Then
                tsm_KURZ.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_KURZ")).Trim = "T" Then
                    tsm_KURZ.Checked = True
                Else
                    tsm_KURZ.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_MC")).Trim = "" Then
                tsm_MC.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_MC")).Trim = "T" Then
                    tsm_MC.Checked = True
                Else
                    tsm_MC.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_BAUHERR")).Trim = "" Then
                tsm_BAUHERR.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_BAUHERR")).Trim = "T" Then
                    tsm_BAUHERR.Checked = True
                Else
                    tsm_BAUHERR.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_OHNE_D")).Trim = "" Then
                tsm_OHNE_D.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_OHNE_D")).Trim = "T" Then
                    tsm_OHNE_D.Checked = True
                Else
                    tsm_OHNE_D.Checked = False
                End If
            End If
            If iBSStr(GetItemID(vorbel, "CB_ANL")).Trim = "" Then
                CB_ANL.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "CB_ANL")).Trim = "T" Then
                    CB_ANL.Checked = True
                Else
                    CB_ANL.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "CB_BLASU")).Trim = "" Then
                CB_BLASU.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "CB_BLASU")).Trim = "T" Then
                    CB_BLASU.Checked = True
                Else
                    CB_BLASU.Checked = False
                End If
            End If


            If iBSStr(GetItemID(vorbel, "tsm_DB")).Trim = "" Then
                tsm_DB.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_DB")).Trim = "T" Then
                    tsm_DB.Checked = True
                Else
                    tsm_DB.Checked = False
                End If
            End If

            ' tsm_ZUS defaults to checked when empty, which matches the "T" in the default preset.
            If iBSStr(GetItemID(vorbel, "tsm_ZUS")).Trim = "" Then
                tsm_ZUS.Checked = True
            Else
                If iBSStr(GetItemID(vorbel, "tsm_ZUS")).Trim = "T" Then
                    tsm_ZUS.Checked = True
                Else
                    tsm_ZUS.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "tsm_LEI")).Trim = "" Then
                tsm_LEI.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_LEI")).Trim = "T" Then
                    tsm_LEI.Checked = True
                Else
                    tsm_LEI.Checked = False
                End If
            End If

            ' The Mit_ keys map to check boxes: Mit_AEZ to CB_AEZ, Mit_AOZ to CB_AOZ, Mit_SS to
            ' CB_SS and Mit_LT to CB_LT. All four default to checked.
            If iBSStr(GetItemID(vorbel, "Mit_AEZ")).Trim = "" Then
                CB_AEZ.Checked = True
            Else
                If iBSStr(GetItemID(vorbel, "Mit_AEZ")).Trim = "T" Then
                    CB_AEZ.Checked = True
                Else
                    CB_AEZ.Checked = False
                End If
            End If

            If iBSStr(GetItemID(vorbel, "Mit_AOZ")).Trim = "" Then
                CB_AOZ.Checked = True
            Else
                If iBSStr(GetItemID(vorbel, "Mit_AOZ")).Trim = "T" Then
                    CB_AOZ.Checked = True
                Else
                    CB_AOZ.Checked = False
                End If
            End If
            ' The three items form one choice, so all are cleared before one is set. "H" selects
            ' tsm_HSTU and "J" selects tsm_JSTU. Any other value, including an empty one, selects
            ' tsm_KSTU.
            tsm_HSTU.Checked = False
            tsm_JSTU.Checked = False
            tsm_KSTU.Checked = False
            If iBSStr(GetItemID(vorbel, "tsm_STW")).Trim = "H" Then
                tsm_HSTU.Checked = True
            Else
                If iBSStr(GetItemID(vorbel, "tsm_STW")).Trim = "J" Then
                    tsm_JSTU.Checked = True
                Else
                    tsm_KSTU.Checked = True
                End If
            End If

            If iBSStr(GetItemID(vorbel, "Mit_SS")).Trim = "" Then
                CB_SS.Checked = True
            Else
                If iBSStr(GetItemID(vorbel, "Mit_SS")).Trim = "T" Then
                    CB_SS.Checked = True
                Else
                    CB_SS.Checked = False
                End If
            End If

            ' Stored key VerteilerWarten controls CB_WARTEN and defaults to unchecked when empty.
            If iBSStr(GetItemID(vorbel, "VerteilerWarten")).Trim = "" Then
                CB_WARTEN.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "VerteilerWarten")).Trim = "T" Then
                    CB_WARTEN.Checked = True
                Else
                    CB_WARTEN.Checked = False
                End If
            End If

            ' The invoice type from the preset defaults to "A". The KABPRA lookup below may
            ' replace it with the project's own type.
            If iBSStr(GetItemID(vorbel, "Art")).Trim = "" Then
                DD_ART.Value = "A"
            Else
                DD_ART.Value = iBSStr(GetItemID(vorbel, "Art")).Trim
            End If

            ' 13.12.2023
            Dim cmd1 As New Odbc.OdbcCommand
            ' A second command with its own Try block. A failure in this lookup is swallowed and
            ' only leaves DD_ART at the preset value, while the rest of the method still runs.
            cmd1.Parameters.Clear()
            Try
                cmd1.Connection = cnnPGMKAIBS
                ' Rows are sorted by AZNR in descending order, so Rows(0) is the entry with the
                ' highest AZNR for this company, project and KTR.
                cmd1.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? ORDER BY AZNR DESC"

                cmd1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                ' The cost-unit filter is the fixed text "0", so only project-level entries are
                ' considered.
                cmd1.Parameters.Add("KTR", Odbc.OdbcType.Char).Value = "0"
                cmd1.CommandType = CommandType.Text
                daKABPRA.SelectCommand = cmd1
                dtKABPRA.Clear()
                daKABPRA.Fill(dtKABPRA)

                ' Only the ART column of that newest row is used. With no rows, the preset type
                ' stays in place.
                If dtKABPRA.Rows.Count > 0 Then DD_ART.Value = iBSStr(dtKABPRA.Rows(0)("ART")).Trim

            Catch ex As Exception
            Finally
            End Try

            ' Sets the heading text from the final invoice type. Type codes with no branch here,
            ' such as "P", leave H_TEXT unchanged.
            If DD_ART.Value = "N" Then
                H_TEXT.Value = Text_N
            ElseIf DD_ART.Value = "A" Then
                H_TEXT.Value = Text_A
            ElseIf DD_ART.Value = "S" Then
                H_TEXT.Value = Text_S
                ' For type "S" the number field is set to the fixed value 999 before it is
                ' disabled below.
                SB_ARNR.Value = 999
            ElseIf DD_ART.Value = "T" Then
                H_TEXT.Value = Text_T
            ElseIf DD_ART.Value = "B" Then
                H_TEXT.Value = Text_B
            ElseIf DD_ART.Value = "G" Then
                H_TEXT.Value = Text_G
            ElseIf DD_ART.Value = "K" Then
                H_TEXT.Value = Text_K
            ElseIf DD_ART.Value = "V" Then
                H_TEXT.Value = Text_V
            End If

            ' The number field can only be edited for types "A" and "T". Every other type,
            ' including "S" with its 999, leaves it read-only.
            SB_ARNR.Enabled = False
            If DD_ART.Value = "A" Or DD_ART.Value = "T" Then SB_ARNR.Enabled = True

            H_UZEI.Value = iBSStr(GetItemID(vorbel, "UZEI")).Trim

            ' The output choice is one letter. An empty value or "P" selects CB_PDF, "V" selects
            ' CB_VOR, "D" selects CB_DRD and "W" selects CB_DRW. Any other non-empty value selects
            ' CB_EXL. Only the chosen box is set here, and none is cleared.
            If iBSStr(GetItemID(vorbel, "AUSGABE")).Trim = "" Then
                CB_PDF.Checked = True
            Else
                If iBSStr(GetItemID(vorbel, "AUSGABE")).Trim = "P" Then
                    CB_PDF.Checked = True
                ElseIf iBSStr(GetItemID(vorbel, "AUSGABE")).Trim = "V" Then
                    CB_VOR.Checked = True
                ElseIf iBSStr(GetItemID(vorbel, "AUSGABE")).Trim = "D" Then
                    CB_DRD.Checked = True
                ElseIf iBSStr(GetItemID(vorbel, "AUSGABE")).Trim = "W" Then
                    CB_DRW.Checked = True
                Else
                    CB_EXL.Checked = True
                End If
            End If

            If iBSStr(GetItemID(vorbel, "Mit_LT")).Trim = "" Then
                CB_LT.Checked = True
            Else
                If iBSStr(GetItemID(vorbel, "Mit_LT")).Trim = "T" Then
                    CB_LT.Checked = True
                Else
                    CB_LT.Checked = False
                End If
            End If

            ' An empty Vorlage clears the template choice and skips reading the template comment.
            If iBSStr(GetItemID(vorbel, "Vorlage")).Trim = "" Then
                DD_DV.Value = ""
            Else
                DD_DV.Value = iBSStr(GetItemID(vorbel, "Vorlage")).Trim

                Dim LLKom As New GL.LLKommentar
                Try
                    ' The template value may carry a display suffix after "-->". Only the part
                    ' before it is the file name, so "NAME-->text" becomes "NAME".
                    Dim l() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
                    ' Builds the path as DRUCKVORLAGEN\NAME.LST and reads the template comment
                    ' with the shared licensing info. Any error, such as a missing file, is
                    ' ignored so that loading can continue.
                    LLKom.LeseKommentar(DRUCKVORLAGEN & "\" & l(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
                Catch ex As Exception
                End Try

            End If

            ' When the key is empty, DD_MKZ defaults to "3".
            If iBSStr(GetItemID(vorbel, "DD_MKZ")).Trim = "" Then
                DD_MKZ.Value = "3"
            Else
                DD_MKZ.Value = iBSStr(GetItemID(vorbel, "DD_MKZ")).Trim
            End If

            ' This flag compares without Trim, like the other early flags.
            If iBSStr(GetItemID(vorbel, "tsm_BR_ZUS")) = "" Then
                tsm_BR_ZUS.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "tsm_BR_ZUS")) = "T" Then
                    tsm_BR_ZUS.Checked = True
                Else
                    tsm_BR_ZUS.Checked = False
                End If
            End If



            ' The last preset step. When it completes, every control listed above reflects the
            ' stored or default string.
            If iBSStr(GetItemID(vorbel, "CB_QUER")).Trim = "" Then
                CB_QUER.Checked = False
            Else
                If iBSStr(GetItemID(vorbel, "CB_QUER")).Trim = "T" Then
                    CB_QUER.Checked = True
                Else
                    CB_QUER.Checked = False
                End If
            End If

        Catch ex1 As Exception
            ' Any exception from the KAVOR steps ends up here. It is reported together with the
            ' current stack trace, and the remaining presets are not applied.
            Dim Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex1, False, "")
        Finally
            ' Releases the KAVOR select command whether loading succeeded or failed.
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub

End Class
