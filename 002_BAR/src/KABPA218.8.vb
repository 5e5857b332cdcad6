' Fills the cost-type dropdown and restores this form's per-user settings, project heading and
' edit locks from ODBC tables on cnnPGMKAIBS. L_HOLE_KA lists the project's group "A" cost entries
' from KABKOA, appends fixed cost categories and binds the result to DD_KAFI. L_HOLE_VG reads or
' creates the KAVOR settings row for this form and user, and applies window size, position and
' menu check states from its DRVOR string. It then loads the project from KABPRO, and may disable
' EKANZ when the project's KASPST status is archived or the user's MENUE settings row sets KAL_L.
' Both methods hand exceptions to Fehlermeldung and dispose their commands in Finally blocks.
Imports System.Data.Odbc
Imports iBS
Imports GL

Partial Friend Class KABPA218
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Builds a list with three string columns: KEY is the value DD_KAFI returns, DAT is the shown
    ''' text, and ART tells project cost entries ("NUMMER") from fixed categories ("KAART"). Project
    ''' entries come first in ascending NUMMER order, followed by the nine category rows.
    ''' </summary>
    Private Sub L_HOLE_KA()
        Dim CMD As New OdbcCommand
        CMD.Parameters.Clear()
        Try
            CMD.Connection = cnnPGMKAIBS
            CMD.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
            CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            CMD.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
            CMD.CommandType = CommandType.Text
            daKABKOA_ALLE.SelectCommand = CMD
            ' A new DataTable is created on each call, so repeated calls do not append to earlier
            ' results.
            dtKABKOA_ALLE = New DataTable
            daKABKOA_ALLE.Fill(dtKABKOA_ALLE)
            ' With no matching rows KABKOA_I becomes -1, the loop adds nothing, and the list holds
            ' only the category rows.
            KABKOA_I = dtKABKOA_ALLE.Rows.Count - 1
            Dim TA_KA As New DataTable
            TA_KA.Columns.Add("KEY", GetType(String))
            TA_KA.Columns.Add("DAT", GetType(String))
            TA_KA.Columns.Add("ART", GetType(String))

            For I As Integer = 0 To KABKOA_I
                Dim TEXT As String
                Dim NUMMER As String
                NUMMER = iBSStr(dtKABKOA_ALLE.Rows(I).Item("NUMMER")).Trim
                TEXT = iBSStr(dtKABKOA_ALLE.Rows(I).Item("KBEZ")).Trim
                ' For example, NUMMER " 100 " and KBEZ "Beton" give KEY "100" and display text
                ' "100 Beton".
                TA_KA.Rows.Add(NUMMER, NUMMER & " " & TEXT, "NUMMER")
            Next I
            ' Category keys are single letters; the default KART value "M" written by L_HOLE_VG
            ' selects the "Alle Stoffkosten" row.
            TA_KA.Rows.Add("A", "Alles", "KAART")
            TA_KA.Rows.Add("L", "Alle Lohnkosten", "KAART")
            TA_KA.Rows.Add("M", "Alle Stoffkosten", "KAART")
            TA_KA.Rows.Add("S", "Alle Schalungskosten", "KAART")
            TA_KA.Rows.Add("G", "Alle Gerätekosten", "KAART")
            TA_KA.Rows.Add("B", "Alle Nachunternehmer", "KAART")
            TA_KA.Rows.Add("T", "Alle Transportkosten", "KAART")
            TA_KA.Rows.Add("D", "Alle Sonstigen Kosten", "KAART")
            TA_KA.Rows.Add("R", "Alle ARGE Kosten", "KAART")

            DD_KAFI.DataSource = TA_KA
            DD_KAFI.DisplayMember = "DAT"
            DD_KAFI.ValueMember = "KEY"
            ' KAFI is assigned after DataSource and ValueMember, so it is matched against the KEY
            ' column of the new list.
            DD_KAFI.Value = KAFI
        Catch ex As Exception
            Dim st1 As New StackTrace(True)
            Dim Fehl As New Fehlermeldung(st1, ex, False)
        Finally
            If Not CMD Is Nothing Then
                CMD.Dispose()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Runs in four guarded stages: settings, project, status lock and menu lock. A missing project
    ''' or an error in the project or status stage ends the method early, while errors in the
    ''' settings and menu stages are only reported.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' EKANZ is configured before any data is loaded; its program name is Me.Name, the same key
        ' used for this form's KAVOR settings row.
        EKANZ.iBSFirma = AppVar.FIRMA
        EKANZ.iBSProgramm = Me.Name
        EKANZ.iBSBenutzer = AppVar.BENUTZER
        EKANZ.iBSLayoutName = "STANDARD"
        EKANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        EKANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten


        Dim Sp As OdbcCommandBuilder
        Dim drNew As DataRow

        Dim CMD As New OdbcCommand
        CMD.Parameters.Clear()
        Try
            CMD.Connection = cnnPGMKAIBS
            CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            CMD.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            CMD.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            CMD.CommandType = CommandType.Text
            daKAVOR.SelectCommand = CMD
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete commands from the select
            ' command, with parameters named after the columns; the insert command is what
            ' daKAVOR.Update uses to save a new default row.
            Sp = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = Sp.GetInsertCommand(True)
            daKAVOR.UpdateCommand = Sp.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = Sp.GetDeleteCommand(True)


            Dim DRVOR As String = ""
            ' When no settings row exists, a default DRVOR string is built and saved at once, so
            ' on later starts the Else branch reads the stored row.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                '        Neuer Eintrag mit Standardwerten anlegen
                drNew = dtKAVOR.NewRow()
                ' Each PutItemID call adds a named value to DRVOR, and GetItemID reads them back
                ' below; "T" and "F" are the flag values tested throughout this method.
                PutItemID(DRVOR, "tsm_TT", "T")
                PutItemID(DRVOR, "STAMM", "T")
                PutItemID(DRVOR, "GRAD", "8")
                PutItemID(DRVOR, "EKANZ_ZH", "25")
                PutItemID(DRVOR, "PDF_QUER", "F")
                PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
                PutItemID(DRVOR, "EXART_EXCEL", "T")
                PutItemID(DRVOR, "EXART_PDF", "F")

                PutItemID(DRVOR, "KAZO", "M")
                PutItemID(DRVOR, "KART", "M")

                PutItemID(DRVOR, "EKT_ANZ", "F")
                PutItemID(DRVOR, "UE_EKT", "T")
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                PutItemID(DRVOR, "ME_X", "1280")
                PutItemID(DRVOR, "ME_Y", "800")
                PutItemID(DRVOR, "MERKER_MAX", "F")
                drNew.Item("DRVOR") = DRVOR
                drNew.Item("PROGRAMM") = Me.Name
                drNew.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drNew)
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' When the form is maximized, size and position are skipped, so X_POS and Y_POS keep
            ' their existing field values for the screen check below.
            If iBSStr(GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Dim ME_X As Integer = 1280
                Dim ME_Y As Integer = 800

                Try
                    ME_X = iBSInt(GetItemID(DRVOR, "ME_X"))
                    ME_Y = iBSInt(GetItemID(DRVOR, "ME_Y"))
                    ' Sizes under 200 fall back to the defaults; for example, a stored ME_X of 150
                    ' becomes 1280 while an ME_Y of 600 is kept.
                    If ME_X < 200 Then ME_X = 1280
                    If ME_Y < 200 Then ME_Y = 800
                Catch ex As Exception
                    ME_X = 1280
                    ME_Y = 800
                End Try


                X_POS = iBSInt(GetItemID(DRVOR, "X_POS"))
                Y_POS = iBSInt(GetItemID(DRVOR, "Y_POS"))
                ' An X_POS of 0 centres the form whatever Y_POS holds; any other value applies the
                ' stored position together with the checked size.
                If X_POS = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen

                Else
                    Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                End If
            End If

            ' Nach Monitorumschaltung Restore ausführen
            Dim Bounds As Rectangle
            Dim s As Screen() = Windows.Forms.Screen.AllScreens
            Dim iX, iY As Integer

            Dim retval As Boolean = False
            Dim sz As String = ""
            For Each Scr As Screen In s
                sz = sz & Scr.DeviceName
                Bounds = Scr.Bounds
                iX = Bounds.Right
                iY = Bounds.Bottom
                ' The saved position counts as valid when it lies within the right and bottom
                ' edges of any screen. For example, X_POS 2000 passes on a second monitor that
                ' spans 1920 to 3840.
                If X_POS <= iX AndAlso Y_POS <= iY Then retval = True : Exit For
            Next

            ' If no screen accepts the position, tsm_NORM is clicked while StartMerker is False,
            ' and StartMerker is then set to True regardless of its earlier value.
            If Not retval Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If



            ' A stored 0 falls back to 25, the same value written into a new default row.
            ekanz_zh = iBSInt(GetItemID(DRVOR, "EKANZ_ZH"))
            If ekanz_zh = 0 Then ekanz_zh = 25

            ' Menu flags below follow one pattern: "T" checks the item, any other value unchecks
            ' it, and an empty value takes the item's default. Only tsm_TT, tsm_EXART_EXCEL and
            ' tsm_EKTAKT default to checked.
            If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False

            Else
                If iBSStr(GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' L_SCHRIST runs only when the stored flag is "T", after the item is checked.
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False

                End If
            End If
            If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True

            Else
                If iBSStr(GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True

                Else
                    tsm_TT.Checked = False
                End If
            End If


            If iBSStr(GetItemID(DRVOR, "STAMM")) = "" Then
                tsm_STAMM.Checked = False

            Else
                If iBSStr(GetItemID(DRVOR, "STAMM")) = "T" Then
                    tsm_STAMM.Checked = True

                Else
                    tsm_STAMM.Checked = False
                End If
            End If
            If iBSStr(GetItemID(DRVOR, "KOF")) = "" Then
                tsm_KOF.Checked = False

            Else
                If iBSStr(GetItemID(DRVOR, "KOF")) = "T" Then
                    tsm_KOF.Checked = True

                Else
                    tsm_KOF.Checked = False
                End If
            End If
            If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False

            Else
                If iBSStr(GetItemID(DRVOR, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True

                Else
                    tsm_QUER.Checked = False

                End If

            End If



            ' "9" to "12" check the matching item, and any other value, including the default "8"
            ' or an empty one, checks tsm_08; no other GRAD item is unchecked here.
            If iBSStr(GetItemID(DRVOR, "GRAD")) = "9" Then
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

            If iBSStr(GetItemID(DRVOR, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True

            Else
                If iBSStr(GetItemID(DRVOR, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If

            End If
            If iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False

            Else
                If iBSStr(GetItemID(DRVOR, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True

                Else
                    tsm_EXART_PDF.Checked = False
                End If

            End If
            ' L_CHECK_F8 runs after both export-type items have been restored from DRVOR.
            L_CHECK_F8()
            If iBSStr(GetItemID(DRVOR, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False

            Else
                If iBSStr(GetItemID(DRVOR, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True

                Else
                    tsm_SW.Checked = False
                End If
            End If

            ' An empty KART selects "M"; otherwise the stored value replaces any earlier DD_KAFI
            ' value, such as KAFI set in L_HOLE_KA.
            If iBSStr(GetItemID(DRVOR, "KART")).Trim = "" Then
                DD_KAFI.Value = "M"
            Else
                DD_KAFI.Value = iBSStr(GetItemID(DRVOR, "KART")).Trim
            End If


            ' EKT_ANZ only sets the EKTAnzeige field; unlike the other flags it has no menu item.
            If iBSStr(GetItemID(DRVOR, "EKT_ANZ")) = "T" Then
                EKTAnzeige = True
            Else
                EKTAnzeige = False
            End If

            If iBSStr(GetItemID(DRVOR, "UE_EKT")) = "T" Then
                tsm_UEEKT.Checked = True
            Else
                tsm_UEEKT.Checked = False
            End If
            If iBSStr(GetItemID(DRVOR, "tsm_EKTAKT")) = "" Then
                tsm_EKTAKT.Checked = True

            Else
                If iBSStr(GetItemID(DRVOR, "tsm_EKTAKT")) = "T" Then
                    tsm_EKTAKT.Checked = True

                Else
                    tsm_EKTAKT.Checked = False
                End If

            End If


            ' The stored amount is shown with digit grouping and two decimals; for example, 1234.5
            ' becomes 1,234.50 in the current culture's separators.
            BAGRENZ.Value = iBSDec(GetItemID(DRVOR, "BAGRENZ")).ToString("###,###,##0.00")

            If iBSStr(GetItemID(DRVOR, "CB_0")) = "" Then
                CB_0.Checked = False

            Else
                If iBSStr(GetItemID(DRVOR, "CB_0")) = "T" Then
                    CB_0.Checked = True

                Else
                    CB_0.Checked = False
                End If
            End If
            If iBSStr(GetItemID(DRVOR, "CB_NEP")) = "" Then
                CB_NEP.Checked = False

            Else
                If iBSStr(GetItemID(DRVOR, "CB_NEP")) = "T" Then
                    CB_NEP.Checked = True

                Else
                    CB_NEP.Checked = False
                End If
            End If

        Catch ex As Exception
            ' An error here is reported and the project, archive and menu-lock steps still run.
            Dim st1 As New StackTrace(True)
            Dim Fehl As New Fehlermeldung(st1, ex, False)

        Finally
            If Not CMD Is Nothing Then
                CMD.Dispose()
            End If
        End Try


        Dim cmd2 As New OdbcCommand

        Try

            cmd2.Connection = cnnPGMKAIBS
            ' The project is looked up with PR_FIRMA and PROJEKT_NR, the same keys L_HOLE_KA uses
            ' for KABKOA.
            cmd2.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

            cmd2.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd2.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
            cmd2.CommandType = CommandType.Text

            ' Zuordnung Adapter - Command, Datatable füllen
            daKABPRO.SelectCommand = cmd2

            daKABPRO.Fill(dtKABPRO)
            ' A missing project shows a message with a single OK button, calls L_ENDE and leaves,
            ' skipping the status, colour and menu steps.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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

                ' DollarStatus is set to 0 before each ASK call in this method.
                DollarStatus = 0 : ASK()

                L_ENDE()
                Exit Sub
            End If

            Dim NUMMER As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim KUBEZ1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim KUBEZ2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim KUBEZ3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

            ' The heading joins the number with the non-empty descriptions; for example, KUBEZ1
            ' "Hall", KUBEZ2 "North" and KUBEZ3 "" give "NUMMER - Hall - North".
            If KUBEZ3 <> "" Then A_PROJEKT.Text = NUMMER & " - " & KUBEZ1 & " - " & KUBEZ2 & " - " & KUBEZ3
            If KUBEZ3 = "" AndAlso KUBEZ2 <> "" Then A_PROJEKT.Text = NUMMER & " - " & KUBEZ1 & " - " & KUBEZ2
            If KUBEZ3 = "" AndAlso KUBEZ2 = "" Then A_PROJEKT.Text = NUMMER & " - " & KUBEZ1

            ' Formatierung aufbereiten
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))

            ' Each OZ_..._STELLEN column is copied unchanged into its G_OZ field, with no range
            ' check here.
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))

            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))

            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))

            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))

            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))

            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))


        Catch ex As Exception
            Dim st1 As New StackTrace(True)
            Dim Fehl As New Fehlermeldung(st1, ex, False)

            ' Any error while reading the project ends the form through L_ENDE.
            L_ENDE()
            Exit Sub

        Finally
            If Not cmd2 Is Nothing Then
                cmd2.Dispose()
            End If
        End Try


        ' The status lock runs only for a project with a non-empty STATUS, and the status is
        ' looked up under ST_FIRMA rather than PR_FIRMA.
        If iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim <> "" Then

            Dim cmd60 As New OdbcCommand
            Try
                cmd60.Parameters.Clear()
                cmd60.Connection = cnnPGMKAIBS
                cmd60.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
                cmd60.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
                cmd60.Parameters.Add("STATUS", OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim
                cmd60.CommandType = CommandType.Text

                daKASPST.SelectCommand = cmd60

                dtKASPST = New DataTable
                daKASPST.Fill(dtKASPST)

                If dtKASPST.Rows.Count > 0 Then
                    ' An ARCHIV flag of "T" shows the message and disables EKANZ; nothing in this
                    ' method enables it again.
                    If iBSStr(dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Zuschläge und Kosten dieses Projektes sind geschützt!")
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
                        PutItemID(ASKText, "BI", "W")

                        DollarStatus = 0 : ASK()
                        EKANZ.Enabled = False
                    End If
                End If

            Catch ex As Exception
                Dim st1 As New StackTrace(True)
                Dim Fehl As New Fehlermeldung(st1, ex, False)
                ' An error here leaves the method before the colours and the menu lock are
                ' applied.
                Exit Sub

            Finally
                If Not cmd60 Is Nothing Then
                    cmd60.Dispose()
                End If
            End Try
        End If

        ' Steuerung Farben/Bilder


        A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = FARBE_PRO_H

        ' Colours come from form-level fields and are applied only after the project loaded, since
        ' the earlier exits skip them.
        ANZ_OZ.ForeColor = FARBE_HIL_V
        ANZ_OZ.BackColor = FARBE_HIL_H

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

        Dim CMDMNU As New OdbcCommand
        CMDMNU.Parameters.Clear()
        Try
            CMDMNU.Connection = cnnPGMKAIBS
            ' Reuses daKAVOR and dtKAVOR for the user's MENUE row, so afterwards dtKAVOR holds
            ' that row instead of this form's settings, while daKAVOR keeps the insert, update and
            ' delete commands built earlier.
            CMDMNU.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            CMDMNU.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "MENUE"
            CMDMNU.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            CMDMNU.CommandType = CommandType.Text
            daKAVOR.SelectCommand = CMDMNU
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)
            Dim DRMNU As String = ""
            If dtKAVOR.Rows.Count > 0 Then
                DRMNU = iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim
                ' KAL_L "T" in the menu settings disables EKANZ as well, so either this flag or an
                ' archived status is enough to lock it.
                If iBSStr(GetItemID(DRMNU, "KAL_L")).Trim = "T" Then
                    EKANZ.Enabled = False
                End If

            End If
        Catch ex As Exception
            Dim st1 As New StackTrace(True)
            Dim Fehl As New Fehlermeldung(st1, ex, False)
        Finally
            If Not CMDMNU Is Nothing Then
                CMDMNU.Dispose()
            End If
        End Try


    End Sub

End Class
