' Restores the KAL280 form's saved options for the current user and program, and creates default
' options on first use. The settings live as one keyed text value in the DRVOR column of a KAVOR
' row, read with GetItemID and written with PutItemID. L_HOLE_VG gives four layout-managed
' controls the same firm, program, user, layout and connection data. It then loads the row,
' creating and saving one if none exists. Finally it applies window position, mail paths, text
' numbers, menu checks, output mode and print template to the form, calling L_HOLE_ST and
' L_SCHRIST along the way.
Imports System.IO.File
Imports GL.SplashScreen
Imports System.Drawing.Imaging
Imports Infragistics.Win.UltraWinGrid
Imports System.Linq
Imports System.Data.Odbc
Imports GL.User

Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports GL

Partial Public Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub L_HOLE_VG()
        Dim AfX As Integer
        Dim AfY As Integer
        Dim LV2 As String

        ' The same six layout properties are set on each of the four controls so that all of them
        ' use the "STANDARD" layout stored for this firm, program and user.
        GWANZ.iBSFirma = AppVar.FIRMA
        GWANZ.iBSProgramm = Name
        GWANZ.iBSBenutzer = AppVar.BENUTZER
        GWANZ.iBSLayoutName = "STANDARD"
        GWANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        GWANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        UGANZ.iBSFirma = AppVar.FIRMA
        UGANZ.iBSProgramm = Name
        UGANZ.iBSBenutzer = AppVar.BENUTZER
        UGANZ.iBSLayoutName = "STANDARD"
        UGANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        UGANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        BIANZ.iBSFirma = AppVar.FIRMA
        BIANZ.iBSProgramm = Name
        BIANZ.iBSBenutzer = AppVar.BENUTZER
        BIANZ.iBSLayoutName = "STANDARD"
        BIANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        BIANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        GOANZ.iBSFirma = AppVar.FIRMA
        GOANZ.iBSProgramm = Name
        GOANZ.iBSBenutzer = AppVar.BENUTZER
        GOANZ.iBSLayoutName = "STANDARD"
        GOANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        GOANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim objCmd As New OdbcCommand
        objCmd.Parameters.Clear()
        Try

            With objCmd
                .Connection = cnnPGMKAIBS
                ' ODBC binds the "?" markers by position, not by name, so the two parameters must
                ' be added in this order: PROGRAMM first, then BENUTZER.
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ?" +
                                                    " and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = objCmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete commands from the select
            ' above. The adapter then needs no further setup to write the row back, as the
            ' first-use branch below does.
            Dim KAVOR_CMD As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = KAVOR_CMD.GetInsertCommand(True)
            daKAVOR.UpdateCommand = KAVOR_CMD.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = KAVOR_CMD.GetDeleteCommand(True)

            LV2 = ""

            ' On first use for this program and user, a default settings string is built, stored
            ' as a new row and written to the database at once. Later calls then take the Else
            ' branch.
            If dtKAVOR.Rows.Count() = 0 Then
                Dim drKAVOR As DataRow = dtKAVOR.NewRow()
                PutItemID(LV2, "PfadnameMail", "")
                PutItemID(LV2, "TEXT_A", "")
                PutItemID(LV2, "TEXT_E", "")
                PutItemID(LV2, "ART", "Ausschreibung")
                PutItemID(LV2, "AUF", "Auftrags LV")
                PutItemID(LV2, "OGR", "")
                PutItemID(LV2, "MAIL", "F")
                PutItemID(LV2, "GW_VOR", "T")
                PutItemID(LV2, "Mit_ASCH", "T")
                PutItemID(LV2, "Mit_LT", "T")
                PutItemID(LV2, "Mit_KT", "T")
                PutItemID(LV2, "NeueSeite", "T")
                PutItemID(LV2, "UZEI", "")
                PutItemID(LV2, "Mit_SW", "F")
                PutItemID(LV2, "Art", "F")
                PutItemID(LV2, "Vorlage", "KAL280_STD")
                PutItemID(LV2, "AUSGABE", "P")
                PutItemID(LV2, "X_POS", "0")
                PutItemID(LV2, "Y_POS", "0")
                drKAVOR("DRVOR") = LV2
                drKAVOR("PROGRAMM") = Name
                drKAVOR("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drKAVOR)
                daKAVOR.Update(dtKAVOR)
            Else
                ' If several rows match, only the first row's settings are used.
                LV2 = dtKAVOR.Rows(0)("DRVOR")
            End If

            x_pos = iBSInt(GetItemID(LV2, "X_POS"))
            y_pos = iBSInt(GetItemID(LV2, "Y_POS"))

            ' The stored position is compared with the width and height of each screen in turn.
            ' The loop stops at the first screen that either coordinate exceeds. For example,
            ' x_pos 2500 on a 1920x1080 screen sets sTreffer to False.
            Dim screens = Screen.AllScreens
            Dim sTreffer As Boolean = True
            Dim Gesamtbereich As String = ""
            For Each aktScreen In screens
                Gesamtbereich = Gesamtbereich & aktScreen.DeviceName
                AfX = aktScreen.Bounds.Width
                AfY = aktScreen.Bounds.Height
                If x_pos > AfX Then
                    sTreffer = False
                    Exit For
                Else
                    If y_pos > AfY Then
                        sTreffer = False
                        Exit For
                    End If
                End If
            Next

            ' StartMerker is False only while the normal-size menu item is clicked from code, and
            ' is set back to True right afterwards.
            If sTreffer = False Then
                StartMerker = False
                Me.tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' A stored "T" for ZENTRIERT zeroes both coordinates, so the x_pos = 0 test below
            ' always centres the form.
            If iBSStr(GetItemID(LV2, "ZENTRIERT")) = "T" Then
                Me.tsm_CENTER.Checked = True
                x_pos = 0
                y_pos = 0
            End If

            ' Only x_pos decides centring, so x_pos 0 with y_pos 300 still centres the form and
            ' ignores y_pos.
            If x_pos = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

            PfadnameMail = iBSStr(GetItemID(LV2, "PfadnameMail")).Trim
            PfadnameAnhang = iBSStr(GetItemID(LV2, "PfadnameAnhang")).Trim

            ' The B_LMA button is shown only when an attachment path is stored.
            If PfadnameAnhang = "" Then
                Me.B_LMA.Visible = False
            Else
                Me.B_LMA.Visible = True
            End If

            Me.H_UZEI.Value = iBSStr(GetItemID(LV2, "UZEI")).Trim
            Me.H_ART.Value = iBSStr(GetItemID(LV2, "ART")).Trim
            ' H_ART_Org and H_AUF_Org keep the values as loaded. If no AUF value is stored,
            ' H_AUF_Org falls back to "Auftrags LV".
            H_ART_Org = Me.H_ART.Value
            H_AUF_Org = iBSStr(GetItemID(LV2, "AUF")).Trim

            If H_AUF_Org = "" Then
                H_AUF_Org = "Auftrags LV"
            End If

            Me.tst_Textposition.Text = iBSStr(GetItemID(LV2, "tst_Textposition")).Trim

            Me.H_ATXNR.Value = iBSStr(GetItemID(LV2, "TEXT_A")).Trim
            ' L_HOLE_ST is called once with "A" for the start text number and once with "E" for
            ' the end text number.
            L_HOLE_ST("A", Me.H_ATXNR.Value)

            Me.H_ETXNR.Value = iBSStr(GetItemID(LV2, "TEXT_E")).Trim
            L_HOLE_ST("E", Me.H_ETXNR.Value)

            Me.DD_DRU.Text = iBSStr(GetItemID(LV2, "DD_DRU"))

            ' Each flag below follows the same pattern: "T" checks the item, and any other
            ' non-empty value unchecks it. An empty or missing key gives a default that differs by
            ' item. Unlike the flags after it, this value is compared without Trim, and L_SCHRIST
            ' runs only when it is "T".
            If iBSStr(GetItemID(LV2, "tsm_SCHRIST")) = "" Then
                Me.tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(LV2, "tsm_SCHRIST")) = "T" Then
                    Me.tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    Me.tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(LV2, "tsm_ENDE")).Trim = "" Then
                Me.tsm_ENDE.Checked = False
            Else
                If iBSStr(GetItemID(LV2, "tsm_ENDE")).Trim = "T" Then
                    Me.tsm_ENDE.Checked = True
                Else
                    Me.tsm_ENDE.Checked = False
                End If
            End If

            If iBSStr(GetItemID(LV2, "tsm_KEISEI")).Trim = "" Then
                Me.tsm_KEISEI.Checked = False
            Else
                If iBSStr(GetItemID(LV2, "tsm_KEISEI")).Trim = "T" Then
                    Me.tsm_KEISEI.Checked = True
                Else
                    Me.tsm_KEISEI.Checked = False
                End If
            End If

            If iBSStr(GetItemID(LV2, "GW_VOR")).Trim = "" Then
                Me.tsm_GW_VOR.Checked = False
            Else
                If iBSStr(GetItemID(LV2, "GW_VOR")).Trim = "T" Then
                    Me.tsm_GW_VOR.Checked = True
                Else
                    Me.tsm_GW_VOR.Checked = False
                End If
            End If

            ' BIEBA and tsm_OUTLOOK default to checked when nothing is stored. The menu flags
            ' above them default to unchecked.
            If iBSStr(GetItemID(LV2, "BIEBA")).Trim = "" Then
                Me.tsm_BIEBA.Checked = True
            Else
                If iBSStr(GetItemID(LV2, "BIEBA")).Trim = "T" Then
                    Me.tsm_BIEBA.Checked = True
                Else
                    Me.tsm_BIEBA.Checked = False
                End If
            End If

            If iBSStr(GetItemID(LV2, "tsm_OUTLOOK")).Trim = "" Then
                Me.tsm_OUTLOOK.Checked = True
            Else
                If iBSStr(GetItemID(LV2, "tsm_OUTLOOK")).Trim = "T" Then
                    Me.tsm_OUTLOOK.Checked = True
                Else
                    Me.tsm_OUTLOOK.Checked = False
                End If
            End If

            ' The mail checkbox defaults to unchecked, matching the "F" written into new default
            ' settings.
            If iBSStr(GetItemID(LV2, "MAIL")).Trim = "" Then
                Me.CB_EM.Checked = False
            Else
                If iBSStr(GetItemID(LV2, "MAIL")).Trim = "T" Then
                    Me.CB_EM.Checked = True
                Else
                    Me.CB_EM.Checked = False
                End If
            End If

            ' Exactly one of the three items is checked. NeueSeite "T" wins, then Mit_SWJ "T",
            ' otherwise tsm_KSTU. New defaults store NeueSeite "T", which selects tsm_HSTU.
            If iBSStr(GetItemID(LV2, "NeueSeite")).Trim = "T" Then
                Me.tsm_HSTU.Checked = True
            Else
                If iBSStr(GetItemID(LV2, "Mit_SWJ")).Trim = "T" Then
                    Me.tsm_JSTU.Checked = True
                Else
                    Me.tsm_KSTU.Checked = True
                End If
            End If

            ' Output mode letters map as follows: empty or "P" to CB_PDF, "V" to CB_VOR, "D" to
            ' CB_DRD and "W" to CB_DRW. Any other value, such as "X", falls through to CB_EXL.
            If iBSStr(GetItemID(LV2, "AUSGABE")).Trim = "" Then
                Me.CB_PDF.Checked = True
            Else
                If iBSStr(GetItemID(LV2, "AUSGABE")).Trim = "P" Then
                    Me.CB_PDF.Checked = True
                Else
                    If iBSStr(GetItemID(LV2, "AUSGABE")).Trim = "V" Then
                        Me.CB_VOR.Checked = True
                    Else
                        If iBSStr(GetItemID(LV2, "AUSGABE")).Trim = "D" Then
                            Me.CB_DRD.Checked = True
                        Else
                            If iBSStr(GetItemID(LV2, "AUSGABE")).Trim = "W" Then
                                Me.CB_DRW.Checked = True
                            Else
                                Me.CB_EXL.Checked = True
                            End If
                        End If
                    End If
                End If
            End If

            If iBSStr(GetItemID(LV2, "PDF_1")).Trim = "" Then
                Me.CB_PDF_1.Checked = False
            Else
                If iBSStr(GetItemID(LV2, "PDF_1")).Trim = "T" Then
                    Me.CB_PDF_1.Checked = True
                Else
                    Me.CB_PDF_1.Checked = False
                End If
            End If

            ' Mit_BLANKO, Mit_KT, Mit_LT, Mit_VB, Mit_ANSCH and Mit_ST all default to checked when
            ' empty. CB_PDF_1 above defaults to unchecked.
            If iBSStr(GetItemID(LV2, "Mit_BLANKO")).Trim = "" Then
                Me.CB_BLANKO.Checked = True
            Else
                If iBSStr(GetItemID(LV2, "Mit_BLANKO")).Trim = "T" Then
                    Me.CB_BLANKO.Checked = True
                Else
                    Me.CB_BLANKO.Checked = False
                End If
            End If

            If iBSStr(GetItemID(LV2, "Mit_KT")).Trim = "" Then
                Me.CB_KT.Checked = True
            Else
                If iBSStr(GetItemID(LV2, "Mit_KT")).Trim = "T" Then
                    Me.CB_KT.Checked = True
                Else
                    Me.CB_KT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(LV2, "Mit_LT")).Trim = "" Then
                Me.CB_LT.Checked = True
            Else
                If iBSStr(GetItemID(LV2, "Mit_LT")).Trim = "T" Then
                    Me.CB_LT.Checked = True
                Else
                    Me.CB_LT.Checked = False
                End If
            End If

            If iBSStr(GetItemID(LV2, "Mit_VB")).Trim = "" Then
                Me.CB_VB.Checked = True
            Else
                If iBSStr(GetItemID(LV2, "Mit_VB")).Trim = "T" Then
                    Me.CB_VB.Checked = True
                Else
                    Me.CB_VB.Checked = False
                End If
            End If

            If iBSStr(GetItemID(LV2, "Vorlage")).Trim = "" Then
                Me.DD_DV.Value = ""
            Else
                Me.DD_DV.Value = iBSStr(GetItemID(LV2, "Vorlage")).Trim

                Dim LLK As New LLKommentar
                Try
                    Dim gew2 As String()
                    ' Only the text before the first "-->" names the template file. For example,
                    ' "KAL280_STD-->x" reads DRUCKVORLAGEN\KAL280_STD.LST into DRUVOR_KOM.Text.
                    gew2 = CStr(DD_DV.Value).Split(New String() {"-->"}, StringSplitOptions.None)
                    LLK.LeseKommentar(DRUCKVORLAGEN & "\" & gew2(0) & ".LST", iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
                Catch ex As Exception
                End Try
            End If

            If iBSStr(GetItemID(LV2, "Mit_ANSCH")).Trim = "" Then
                Me.CB_ANSCH.Checked = True
            Else
                If iBSStr(GetItemID(LV2, "Mit_ANSCH")).Trim = "T" Then
                    Me.CB_ANSCH.Checked = True
                Else
                    Me.CB_ANSCH.Checked = False
                End If
            End If
            If iBSStr(GetItemID(LV2, "Mit_ST")).Trim = "" Then
                Me.CB_ST.Checked = True
            Else
                If iBSStr(GetItemID(LV2, "Mit_ST")).Trim = "T" Then
                    Me.CB_ST.Checked = True
                Else
                    Me.CB_ST.Checked = False
                End If
            End If

        Catch ex As Exception
            ' Any other exception ends loading at the failing step and is passed to Fehlermeldung
            ' with the current stack trace. Settings after that step keep the form's previous
            ' values.
            Dim B_Method As New Fehlermeldung(New StackTrace(), ex, False, "")
        Finally
            ' The select command is disposed whether loading succeeded or failed. It is still
            ' assigned as daKAVOR.SelectCommand at this point.
            If Not objCmd Is Nothing Then
                objCmd.Dispose()
            End If
        End Try

    End Sub


End Class
